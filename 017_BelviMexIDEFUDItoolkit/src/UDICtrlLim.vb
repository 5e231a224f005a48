Option Strict On
Imports System.Xml
Imports BelviMex
Imports BelviMex.Interop
Imports BelviMex.IDEF.UDItoolkit.UDIToolkit

''' <summary>
''' This class imports one CtrlLim record from a parsed package. It looks the row up, then inserts
''' it or updates changed fields. Error, RetryDocument, StatusCode and ErrorMessage are read by the
''' caller after Process.
''' </summary>
Friend Class UDICtrlLim

    Private mblnError As Boolean = False
    Private mstrLastMessage As String = ""
    Private mblnRetryDocument As Boolean
    Private meStatusCode As UDIToolkit.StatusCodes = StatusCodes.scNone

    Friend ReadOnly Property [Error]() As Boolean
        Get
            [Error] = mblnError
        End Get
    End Property

    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
        Get
            StatusCode = meStatusCode
        End Get
    End Property

    Friend ReadOnly Property ErrorMessage() As String
        Get
            ErrorMessage = mstrLastMessage
        End Get
    End Property

    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            RetryDocument = mblnRetryDocument
        End Get
    End Property

    ''' <summary>
    ''' This returns True when the record was stored, was found unchanged, or needed no action. On
    ''' False, RetryDocument tells the caller whether to process the package again. IDEFCtrlLim is
    ''' changed in place: times, user, flags, foreign keys and merged database values.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As quameTo.Database, ByRef IDEFCtrlLim As quameTo.CtrlLim, _
                            ByRef DBPartDat As quameTo.PartDat, ByRef DBPrcsDat As quameTo.PrcsDat, ByRef DBTestDat As quameTo.TestDat, _
                            ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As quameTo.EmplInf, _
                            ByVal Crtm As DateTime, ByVal Edtm As DateTime) As Boolean

        '=============================================================================
        'Create a temporary record and pass it to the find routine.
        '=============================================================================

        Dim DBCtrlLim As quameTo.CtrlLim

        Dim FindResult As FindResults

        'Initialize our results
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = StatusCodes.scNone

        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing CtrlLim record!", False)

        ' A missing parsed record is treated as nothing to do and reported as success.
        If IDEFCtrlLim Is Nothing Then
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim record not available", False)
            Return True
        End If

        'Update the user and edit time for the CtrlLim record
        If StrComp(SubType, "CtrlLim", CompareMethod.Text) = 0 Then
            ' Times from the caller are converted to UTC and flagged only for the "CtrlLim"
            ' SubType, compared case-insensitively. Dates in 1970 or earlier are ignored here.
            If Not IsDefaultDate(Crtm) Then
                IDEFCtrlLim.Crtm = Crtm.ToUniversalTime
                IDEFCtrlLim.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            If Not IsDefaultDate(Edtm) Then
                IDEFCtrlLim.Edtm = Edtm.ToUniversalTime
                IDEFCtrlLim.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            If Not DBUser Is Nothing Then
                ' A user already flagged from the parsed package takes precedence. DBUser is
                ' written only when the record has no flagged user of its own.
                If (IDEFCtrlLim.UserFlag And quameTo.SQLFlagConstants.UpdateField) <> quameTo.SQLFlagConstants.UpdateField Then
                    'check to see if CtrlLimuser already exists in the CtrlLim Table
                    IDEFCtrlLim.User = DBUser.Empl
                    IDEFCtrlLim.UserFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If


        'Create two instances of the DBrecord starting with the temporary record
        '   for initial finds
        'Create a separate instance for updates/inserts
        DBCtrlLim = New quameTo.CtrlLim()

        '=============================================================================
        'The Find Routine will manage our search logic and will return one of three
        '   states:  Success, RecordNotFound, or FindException.
        'In the cases where we cannot locate our Part, Prcs or Test record,
        '   the find routine will update the DBrecord with the Part, Prcs or Test
        '   information.
        '=============================================================================
        FindResult = FindRecord(EventLogger, Database, IDEFCtrlLim, DBCtrlLim, DBPartDat, DBPrcsDat, DBTestDat, SubType, DBUser)
        Select Case FindResult
            ' Missing keys set the error but not the retry flag. The same package would fail the
            ' same way again.
            Case FindResults.MissingRequiredKey
                'The failure of the find operation will have set and logged a
                '   more detailed message at the point of the failure
                mblnError = True
                mstrLastMessage = "Missing Required Keys for CtrlLim record"

                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)

                Process = False

            Case FindResults.RecordNotFound
                ' Empty SubType is handled the same as "CtrlLim". SubType must not be Nothing,
                ' because its Length is read before the comparison and And does not short-circuit.
                If SubType.Length > 0 And Not (StrComp(SubType, "CtrlLim", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for CtrlLim because it was sourced from " & SubType & " table", False)
                    ' set to this statuscode so we dont trigger a flatline however this record wont be saving.
                    meStatusCode = StatusCodes.scReferenceNotFound
                    ' No insert happens for a record sourced from another table. Retry is
                    ' requested, but mblnError stays False.
                    mblnRetryDocument = True

                    Process = False
                Else
                    'Since the record was not found, lets try to add it
                    mstrLastMessage = "Performing Insert of CtrlLim record."
                    meStatusCode = StatusCodes.scNone
                    Process = AddRecord(EventLogger, Database, IDEFCtrlLim, DBCtrlLim, SubType, DBPartDat, DBPrcsDat, DBTestDat, DBUser)
                End If

            ' A non-empty SubType other than "CtrlLim" leaves the database untouched. The found
            ' record is handed to the parsed record and the call reports success.
            Case FindResults.Success
                If SubType.Length > 0 And Not (StrComp(SubType, "CtrlLim", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for CtrlLim because it was sourced from " & SubType & " table", False)
                    IDEFCtrlLim.AddRec(DBCtrlLim)
                    Process = True
                Else
                    'Since the record was found, lets Merge the two records and call for an update
                    mstrLastMessage = "Performing Update on CtrlLim record"
                    ' Merging must precede UpdateRecord. Unflagged fields then carry database
                    ' values and only package-supplied fields are compared.
                    MergeRecords(IDEFCtrlLim, DBCtrlLim)
                    meStatusCode = StatusCodes.scNone
                    Process = UpdateRecord(EventLogger, Database, IDEFCtrlLim, DBCtrlLim, DBPartDat, DBPrcsDat, DBTestDat, UpdateFields, DBUser)

                End If

            ' Retry is requested but mblnError is not set, because FindRecord already stored the
            ' message and status code.
            Case FindResults.FindException
                mblnRetryDocument = True
                ' mstrLastMessage is set within the FindRecord Method
                Process = False

            ' An unknown find result is an error that is not retried.
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = StatusCodes.scFindRecordException
                Process = False

        End Select

        ' This releases the COM reference to the search record created in this method. IDEFCtrlLim
        ' and the lookup records belong to the caller and are not released here.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBCtrlLim)

    End Function


    ''' <summary>
    ''' This fills DBCtrlLim with search criteria and runs Find. It sets meStatusCode and
    ''' mstrLastMessage on every non-success path. On Success, DBCtrlLim holds the database row,
    ''' except where the early return below skips Find.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As quameTo.Database, _
                                ByRef IDEFCtrlLim As quameTo.CtrlLim, ByRef DBCtrlLim As quameTo.CtrlLim, _
                                ByRef DBPartDat As quameTo.PartDat, ByRef DBPrcsDat As quameTo.PrcsDat, ByRef DBTestDat As quameTo.TestDat, _
                                ByRef SubType As String, ByRef DBUser As quameTo.EmplInf) As FindResults

        '===============================================================
        'The Find Record method is responsible for attempting to retreive 
        '   a record using either a primary key, or the business
        '   logic speciied as a unique key for the table.
        '
        'It MUST either return a reference to the record found, or 
        '   return a FindResult of Invalid, RecordNotFound or FindError
        'Additionally, if a FindError or RecordNotFound is returned, a valid
        '   value for the DBRecord MUST be provided in order to allow the
        '   creation of a child record. (I.E.  DBCtrlLim.Test=DBTest.Test 
        'The EventLogger will receive two messages for each find activity:
        '   - a short summary to the main window associated with the activity
        '   - a pair of detailed, parsed and search, records.
        '===============================================================

        Try

            'Lookup the Primary Key.
            If Not IDEFCtrlLim.Ctrl = 0 Then
                ' A nonzero Ctrl searches by primary key alone. Part, Prcs, Test and Eftm are not
                ' checked or used on this path.
                DBCtrlLim.Ctrl = IDEFCtrlLim.Ctrl
                DBCtrlLim.CtrlFlag = quameTo.SQLFlagConstants.WhereEqual
            Else

                'Ensure the required foreign keys are present
                If DBPartDat Is Nothing OrElse DBPartDat.Part = 0 Then
                    mstrLastMessage = "Missing Required key CtrlLim.Part"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("CtrlLim.FindRecord", "Parsed from XML", IDEFCtrlLim) & vbCrLf & _
                                                "Search " & GetRecordDetail("CtrlLim.FindRecord", "Parsed from XML", DBCtrlLim), False)
                    meStatusCode = StatusCodes.scMissingForeignKey
                    Return FindResults.MissingRequiredKey
                Else
                    DBCtrlLim.Part = DBPartDat.Part
                    DBCtrlLim.PartFlag = quameTo.SQLFlagConstants.WhereEqual
                End If

                If DBPrcsDat Is Nothing OrElse DBPrcsDat.Prcs = 0 Then
                    mstrLastMessage = "Missing Required key CtrlLim.Prcs"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("CtrlLim.FindRecord", "Parsed from XML", IDEFCtrlLim) & vbCrLf & _
                                                "Search " & GetRecordDetail("CtrlLim.FindRecord", "Parsed from XML", DBCtrlLim), False)
                    meStatusCode = StatusCodes.scMissingForeignKey
                    Return FindResults.MissingRequiredKey
                Else
                    DBCtrlLim.Prcs = DBPrcsDat.Prcs
                    DBCtrlLim.PrcsFlag = quameTo.SQLFlagConstants.WhereEqual
                End If

                If DBTestDat Is Nothing OrElse DBTestDat.Test = 0 Then
                    mstrLastMessage = "Missing Required key CtrlLim.Test"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("CtrlLim.FindRecord", "Parsed from XML", IDEFCtrlLim) & vbCrLf & _
                                                "Search " & GetRecordDetail("CtrlLim.FindRecord", "Parsed from XML", DBCtrlLim), False)
                    meStatusCode = StatusCodes.scMissingForeignKey
                    Return FindResults.MissingRequiredKey
                Else
                    DBCtrlLim.Test = DBTestDat.Test
                    DBCtrlLim.TestFlag = quameTo.SQLFlagConstants.WhereEqual
                End If


                'Ensure the required unique key was provided
                If IsDefaultDate(IDEFCtrlLim.Eftm) Then
                    ' The warning is logged only when the date was absent from the package. A
                    ' flagged date that is merely a default value is normalized silently.
                    If (IDEFCtrlLim.EftmFlag And quameTo.SQLFlagConstants.UpdateField) <> quameTo.SQLFlagConstants.UpdateField Then
                        EventLogger.LogEvent(EventLogger.EventSeverity.Warning, "Date not included in XML package.  Default date assumed.", False)
                    End If
                    ' The flag is set here so the block below always copies the effective date
                    ' into the search once a default date was seen.
                    IDEFCtrlLim.Eftm = DefaultDate()
                    IDEFCtrlLim.EftmFlag = quameTo.SQLFlagConstants.UpdateField
                End If

                'Update the DBCtrlLim.Eftm
                If (IDEFCtrlLim.EftmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                    ' Eftm becomes part of the unique search along with Part, Prcs and Test.
                    DBCtrlLim.Eftm = IDEFCtrlLim.Eftm
                    DBCtrlLim.EftmFlag = quameTo.SQLFlagConstants.WhereEqual
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Setting CtrlLim.Eftm = '" & IDEFCtrlLim.Eftm.ToString & "'", False)
                Else
                    DBCtrlLim.Eftm = DefaultDate()
                    DBCtrlLim.EftmFlag = quameTo.SQLFlagConstants.WhereEqual
                    ' For another table's SubType this returns Success before Find is ever called,
                    ' so DBCtrlLim holds only the search keys.
                    If SubType.Length > 0 And Not (StrComp(SubType, "CtrlLim", CompareMethod.Text) = 0) Then
                        Return FindResults.Success
                    Else
                        ' A CtrlLim-sourced or unsourced record without an effective date cannot
                        ' be matched and is rejected as a missing unique key.
                        mstrLastMessage = "Missing unique key CtrlLim.Eftm"
                        EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("CtrlLim.FindRecord", "Parsed from XML", IDEFCtrlLim) & vbCrLf & _
                                                    "Search " & GetRecordDetail("CtrlLim.FindRecord", "Parsed from XML", DBCtrlLim), False)
                        meStatusCode = StatusCodes.scMissingUniqueKey
                        Return FindResults.MissingRequiredKey
                    End If
                End If

            End If

            'Attempt to find the record.
            If Not DBCtrlLim.Find(Database, 0) Then
                mstrLastMessage = "Record not found in CtrlLim table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("CtrlLim.FindRecord", "Parsed from XML", IDEFCtrlLim) & vbCrLf & _
                                                "Search " & GetRecordDetail("CtrlLim.FindRecord", "Parsed from XML", DBCtrlLim), False)
                ' RecordNotFound leads Process to an insert for "CtrlLim" or empty SubType. Other
                ' SubTypes give a skipped insert with retry.
                meStatusCode = StatusCodes.scRecordNotFound
                Return FindResults.RecordNotFound
            End If

            'Success
            mstrLastMessage = "Record found in CtrlLim table"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return FindResults.Success

        Catch ex As Exception
            ' Any exception during lookup, including a failed database Find, is reported as
            ' FindException with retry requested.
            mblnRetryDocument = True

            ' The earlier mstrLastMessage is kept at the end, so the failing step's context
            ' follows the exception text.
            mstrLastMessage = "Exception during CtrlLim Find" & vbCrLf & _
                GetRecordDetail("CtrlLim.FindRecord", "Parsed from XML", IDEFCtrlLim) & vbCrLf & _
                GetRecordDetail("CtrlLim.FindRecord", "Database", DBCtrlLim) & vbCrLf & _
                ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = StatusCodes.scFindRecordException
            Return FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' This inserts the parsed record. The insert uses the package's Ctrl when it is nonzero;
    ''' otherwise no ID is supplied. Failure sets error, retry and the insert status codes.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As quameTo.Database, _
                               ByRef IDEFCtrlLim As quameTo.CtrlLim, ByRef DBCtrlLim As quameTo.CtrlLim, _
                               ByRef SubType As String, ByRef DBPartDat As quameTo.PartDat, ByRef DBPrcsDat As quameTo.PrcsDat, ByRef DBTestDat As quameTo.TestDat, _
                               ByRef DBUser As quameTo.EmplInf) As Boolean

        'When the add record routine is called:
        'IDEFDBCtrlLim is our Parsed data
        '   and should be used primarily to pull data to populate
        '   the add.
        'DBCtrlLim represents the data retrieved from the database
        '   including the primary key.

        'NOTE TO THOSE WHO WILL COPY-PASTE-EDIT FROM THIS CODE:
        'Use of the DBUser parameter to this function is A BAD IDEA [TM] (i.e. do not
        '   propagate this pattern in future UDI client table handlers that are
        '   written).  It works, but the architecture would work better if instead
        '   this function (AddRecord below) returned to the main UDIRecord class
        '   the records that had been changed but not committed so that insert/update
        '   logic could be batched.  See changes in UDIRecord.vb and FrameWork.vb
        '   for the behavior that would then be centralized in the base classes
        '   and not repeated in the code of each individual UDIxxx class, which
        '   would then be free to just worry about the insert/update logic.
        '   Unfortunately, is a non-trivial change since it affects all
        '   clients; therefore, for version 6.3.0 I went the route of
        '   doing this quick fix, but noting the architectural weakness.

        Try
            'Refresh the key and foreign key field values on the parsed record
            'that are NOT the result of a XPath or RegEx match.
            'These are values obtained during Find() calls.
            If Not (DBPartDat Is Nothing) Then
                ' Foreign keys come from the looked-up Part, Prcs and Test records, not from the
                ' package. The inserted row then references the IDs resolved in this database.
                IDEFCtrlLim.Part = DBPartDat.Part
                IDEFCtrlLim.PartFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If Not (DBPrcsDat Is Nothing) Then
                IDEFCtrlLim.Prcs = DBPrcsDat.Prcs
                IDEFCtrlLim.PrcsFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If Not (DBTestDat Is Nothing) Then
                IDEFCtrlLim.Test = DBTestDat.Test
                IDEFCtrlLim.TestFlag = quameTo.SQLFlagConstants.UpdateField
            End If


            'Lets just set the crtm and edtm to the "Now" which matches the add datetime stamping of an add on line
            ' however, if we are sourcing the data an existing table such as part or prcs we skip this step
            ' if we are adding a record as a whole we will allow it
            If StrComp(SubType, "CtrlLim", CompareMethod.Text) <> 0 Then
                IDEFCtrlLim.Crtm = Now.ToUniversalTime
                IDEFCtrlLim.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
                IDEFCtrlLim.Edtm = Now.ToUniversalTime
                IDEFCtrlLim.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            'If this is an LCL table, we need to call the ADD with the replication add constant as 
            'an argument so that the ID passed in the XML replication package is used (and is therefore the
            ' same as the node). Otherwise, an error of ascending values will translate into ctrl#s on the node
            'and the server being different. In GLOBAL tables this is avoided by not allowing the add to pass
            '    an override value

            If IDEFCtrlLim.Ctrl <> 0 Then
                ' LCL value must be inserted with the replication add constant or it will never be 
                ' inserted in the table as the values of replid and userid exceed the allowable value range
                ' for NEW RECORDS in alvilixDatabaseType.Part
                If Not IDEFCtrlLim.Add(Database, CType(&H60000000, quameTo.DatabaseAddConstants)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding CtrlLim record.  Will Retry." & vbCrLf & GetRecordDetail("CtrlLim.AddRecord", "Parsed from XML", IDEFCtrlLim) & vbCrLf & mstrLastMessage
                    meStatusCode = StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim record successfully added to database", False)
                End If
            Else ' GLOBAL ADD
                ' Ctrl is zero, so no ID from the package is passed and the add call supplies
                ' none.
                If Not IDEFCtrlLim.Add(Database, quameTo.DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding CtrlLim record." & vbCrLf & GetRecordDetail("CtrlLim.AddRecord", "Parsed from XML", IDEFCtrlLim) & vbCrLf & mstrLastMessage
                    meStatusCode = StatusCodes.scInsertFailure
                    Return False
                End If
            End If

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to CtrlLim table.", False)
            Return True

        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding CtrlLim record" & vbCrLf & GetRecordDetail("CtrlLim.AddRecord", "Parsed from XML", IDEFCtrlLim) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = StatusCodes.scInsertRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' This compares each flagged parsed field with the found row and edits only when something
    ''' differs. Returns True for stale data, disabled updates or no change.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As Diagnostics.EventLogger, ByRef Database As quameTo.Database, ByRef IDEFCtrlLim As quameTo.CtrlLim, _
                                  ByRef DBCtrlLim As quameTo.CtrlLim, ByRef DBPartDat As quameTo.PartDat, ByRef DBPrcsDat As quameTo.PrcsDat, _
                                  ByRef DBTestDat As quameTo.TestDat, ByVal UpdateFields As Boolean, ByRef DBUser As quameTo.EmplInf) As Boolean


        'When the Update routine is called:
        'IDEFDBCtrlLim is our parsed data
        'DBCtrlLim represents the records that were returned by the FindRecord Call
        '   and will require updating

        Dim blnRecordChanged As Boolean
        'If the value in the database is newer than the value we are

        If (IDEFCtrlLim.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
            ' An edit time equal to the database one counts as stale, e.g. parsed 10:00:00 against
            ' stored 10:00:00 aborts the update. The check runs only when the package supplied
            ' Edtm. It returns True, so stale data is neither an error nor a retry.
            If IDEFCtrlLim.Edtm <= DBCtrlLim.Edtm Then
                mstrLastMessage = "Stale CtrlLim data detected - Update Aborted"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFCtrlLim.Edtm.ToString & "] <= DB[" & DBCtrlLim.Edtm.ToString & "]", False)
                Return True
            End If
        End If


        ' Checked after the stale test, so stale data is reported as stale even when updates are
        ' disabled. A found record with updates disabled counts as success.
        If Not UpdateFields Then
            'Updates are disabled - the record has been found
            'so we can abort the call
            mstrLastMessage = "CtrlLim record found - Updates Disabled!"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If


        Try

            'Refresh the key and foreign key field values on the parsed record
            'that are NOT the result of a XPath or RegEx match.
            'These are values obtained during Find() calls.
            If Not (DBPartDat Is Nothing) Then
                ' Refreshed foreign keys are not compared below, so they never set
                ' blnRecordChanged on their own.
                IDEFCtrlLim.Part = DBPartDat.Part
                IDEFCtrlLim.PartFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If Not (DBPrcsDat Is Nothing) Then
                IDEFCtrlLim.Prcs = DBPrcsDat.Prcs
                IDEFCtrlLim.PrcsFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If Not (DBTestDat Is Nothing) Then
                IDEFCtrlLim.Test = DBTestDat.Test
                IDEFCtrlLim.TestFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            'Check each field for changes.  If there are
            'Changes, then assign the value to DBCtrlLim and enable that fields
            'update flag.
            If (IDEFCtrlLim.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                ' DBCtrlLim holds the values Find loaded. A field gets UpdateField only when the
                ' flagged parsed value differs, so the edit carries just the changed columns.
                If (DBCtrlLim.Crtm <> IDEFCtrlLim.Crtm) Then
                    blnRecordChanged = True
                    DBCtrlLim.Crtm = IDEFCtrlLim.Crtm
                    DBCtrlLim.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim.Crtm field updated!", False)
                End If
            End If

            If (IDEFCtrlLim.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If (DBCtrlLim.Edtm <> IDEFCtrlLim.Edtm) Then
                    blnRecordChanged = True
                    DBCtrlLim.Edtm = IDEFCtrlLim.Edtm
                    DBCtrlLim.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim.Edtm field updated!", False)
                End If
            End If

            If (IDEFCtrlLim.MeanFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBCtrlLim.Mean <> IDEFCtrlLim.Mean Then
                    blnRecordChanged = True
                    DBCtrlLim.Mean = IDEFCtrlLim.Mean
                    DBCtrlLim.MeanFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim.Mean field updated!", False)
                End If
            End If

            If (IDEFCtrlLim.SpFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBCtrlLim.Sp <> IDEFCtrlLim.Sp Then
                    blnRecordChanged = True
                    DBCtrlLim.Sp = IDEFCtrlLim.Sp
                    DBCtrlLim.SpFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim.Sp field updated!", False)
                End If
            End If

            If (IDEFCtrlLim.SplFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBCtrlLim.Spl <> IDEFCtrlLim.Spl Then
                    blnRecordChanged = True
                    DBCtrlLim.Spl = IDEFCtrlLim.Spl
                    DBCtrlLim.SplFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim.Spl field updated!", False)
                End If
            End If

            If (IDEFCtrlLim.SwFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBCtrlLim.Sw <> IDEFCtrlLim.Sw Then
                    blnRecordChanged = True
                    DBCtrlLim.Sw = IDEFCtrlLim.Sw
                    DBCtrlLim.SwFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim.Sw field updated!", False)
                End If
            End If

            If (IDEFCtrlLim.SwlFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBCtrlLim.Swl <> IDEFCtrlLim.Swl Then
                    blnRecordChanged = True
                    DBCtrlLim.Swl = IDEFCtrlLim.Swl
                    DBCtrlLim.SwlFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim.Swl field updated!", False)
                End If
            End If

            If (IDEFCtrlLim.SttmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBCtrlLim.Sttm <> IDEFCtrlLim.Sttm Then
                    blnRecordChanged = True
                    DBCtrlLim.Sttm = IDEFCtrlLim.Sttm
                    DBCtrlLim.SttmFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim.Sttm field updated!", False)
                End If
            End If

            If (IDEFCtrlLim.FntmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBCtrlLim.Fntm <> IDEFCtrlLim.Fntm Then
                    blnRecordChanged = True
                    DBCtrlLim.Fntm = IDEFCtrlLim.Fntm
                    DBCtrlLim.FntmFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim.Fntm field updated!", False)
                End If
            End If

            If (IDEFCtrlLim.FctrFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBCtrlLim.Fctr <> IDEFCtrlLim.Fctr Then
                    blnRecordChanged = True
                    DBCtrlLim.Fctr = IDEFCtrlLim.Fctr
                    DBCtrlLim.FctrFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim.Fctr field updated!", False)
                End If
            End If

            If (IDEFCtrlLim.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBCtrlLim.User <> IDEFCtrlLim.User Then
                    blnRecordChanged = True
                    DBCtrlLim.User = IDEFCtrlLim.User
                    DBCtrlLim.UserFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim.User field updated!", False)
                End If
            End If

            If (IDEFCtrlLim.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBCtrlLim.Dsbl <> IDEFCtrlLim.Dsbl Then
                    blnRecordChanged = True
                    DBCtrlLim.Dsbl = IDEFCtrlLim.Dsbl
                    DBCtrlLim.DsblFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim.Dsbl field updated!", False)
                End If
            End If

            If (IDEFCtrlLim.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBCtrlLim.Rfc <> IDEFCtrlLim.Rfc Then
                    blnRecordChanged = True
                    DBCtrlLim.Rfc = IDEFCtrlLim.Rfc
                    DBCtrlLim.RfcFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim.Rfc field updated!", False)
                End If
            End If


            If (IDEFCtrlLim.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBCtrlLim.User <> IDEFCtrlLim.User Then
                    blnRecordChanged = True
                    DBCtrlLim.User = IDEFCtrlLim.User
                    DBCtrlLim.UserFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim.User field updated!", False)
                End If
            End If

            'We should now have a DatClass param and DBCtrlLim;  Test for changes:
            If blnRecordChanged = False Then
                'The DBCtrlLim is identical to the values in the database; no need to update
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The CtrlLim record matches the record in the database - no update performed", False)
                Return True
            End If

            'If updates have been disabled, don't update
            If Not UpdateFields Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The CtrlLim table not updated - UpdateFields Flag is False", False)
                Return True
            End If

            'Edit the record
            If DBCtrlLim.Edit(Database) = False Then
                'We were unable to EDIT or ADD the record - We have a database problem
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit CtrlLim record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & GetRecordDetail("CtrlLim.UpdateRecord", "Database", DBCtrlLim) & vbCrLf & mstrLastMessage
                meStatusCode = StatusCodes.scUpdateFailure
                Return False
            Else
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "CtrlLim record successfully updated", False)
                Return True
            End If

        Catch ex As Exception
            ' Exceptions during the update set both error and retry, unlike the find path.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating CtrlLim record" & vbCrLf & GetRecordDetail("CtrlLim.UpdateRecord", "Database", DBCtrlLim) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = StatusCodes.scUpdateRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Only IDEFCtrlLim is modified. DBCtrlLim is read and left unchanged.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFCtrlLim As quameTo.CtrlLim, ByVal DBCtrlLim As quameTo.CtrlLim)

        ' A zero result of the bit test means the field was not flagged from the package. The
        ' database value is copied in so the parsed record holds a full row. The field keeps its
        ' unflagged state, so UpdateRecord never counts it as a change.
        If (IDEFCtrlLim.CtrlFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.Ctrl = DBCtrlLim.Ctrl
        End If

        If (IDEFCtrlLim.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.Crtm = DBCtrlLim.Crtm
        End If

        If (IDEFCtrlLim.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.Edtm = DBCtrlLim.Edtm
        End If

        If (IDEFCtrlLim.MeanFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.Mean = DBCtrlLim.Mean
        End If

        If (IDEFCtrlLim.SpFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.Sp = DBCtrlLim.Sp
        End If

        If (IDEFCtrlLim.SplFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.Spl = DBCtrlLim.Spl
        End If

        If (IDEFCtrlLim.SwFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.Sw = DBCtrlLim.Sw
        End If

        If (IDEFCtrlLim.SwlFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.Swl = DBCtrlLim.Swl
        End If

        If (IDEFCtrlLim.SttmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.Sttm = DBCtrlLim.Sttm
        End If

        If (IDEFCtrlLim.FntmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.Fntm = DBCtrlLim.Fntm
        End If

        If (IDEFCtrlLim.FctrFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.Fctr = DBCtrlLim.Fctr
        End If

        If (IDEFCtrlLim.UserFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.User = DBCtrlLim.User
        End If

        If (IDEFCtrlLim.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.Dsbl = DBCtrlLim.Dsbl
        End If

        If (IDEFCtrlLim.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.Rfc = DBCtrlLim.Rfc
        End If

        If (IDEFCtrlLim.TrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFCtrlLim.Trtm = DBCtrlLim.Trtm
        End If
    End Sub

    ''' <summary>
    ''' True means the date should be treated as not supplied.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        'We should ignore any date that matches one of our standard 
        '   null date values
        Dim dtNullDate As DateTime = New System.DateTime(1960, 12, 31, 23, 59, 59, 0)
        Dim dtNullDate2 As DateTime = New System.DateTime(1969, 12, 31, 23, 59, 59, 0)
        ' These two exact values return True, as does every other date in 1970 or earlier, e.g.
        ' 1970-06-01 is default and 1971-01-01 is not.
        If value = dtNullDate Then Return True
        If value = dtNullDate2 Then Return True

        'If the year is 1970 or earlier, then it's ALSO a null entry.
        'The only way this could return true is if somehow they found a
        'hole in the dates and manipulated the value of 960 or 970 for 
        'datetime to equal a null date. 
        'If year is 1970 or earlier the date should be set back to 1970-1-1
        'This check is completed on our local database
        If value.Year <= 1970 Then Return True

        Return False
    End Function

    Private Function DefaultDate() As Date
        'Return a default of Jan 1, 1970
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' A Nothing record returns a short placeholder instead of throwing. This lets the exception
    ''' handlers call it with any record state.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal CtrlLim As quameTo.CtrlLim) As String
        'This function will return a lengthy description of every
        'field in the "CtrlLim" table, whether or not it is being updated.
        'Everything shall be listed as (CtrlLim.XXX: 'value')
        If (CtrlLim Is Nothing) Then
            Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>"
        End If
        ' Every field is listed whatever its flag, so the dump shows both supplied and unsupplied
        ' values.
        GetRecordDetail = "Reported From: " & Section & " [" & Source & "]--- start of CtrlLim record ---" & vbCrLf & _
                    "  CtrlLim.Ctrl: '" & CtrlLim.Ctrl.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Crtm: '" & CtrlLim.Crtm.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Edtm: '" & CtrlLim.Edtm.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Part: '" & CtrlLim.Part.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Prcs: '" & CtrlLim.Prcs.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Test: '" & CtrlLim.Test.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Eftm: '" & CtrlLim.Eftm.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Mean: '" & CtrlLim.Mean.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Sp: '" & CtrlLim.Sp.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Spl: '" & CtrlLim.Spl.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Sw: '" & CtrlLim.Sw.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Swl: '" & CtrlLim.Swl.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Sttm: '" & CtrlLim.Sttm.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Fntm: '" & CtrlLim.Fntm.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Fctr: '" & CtrlLim.Fctr.ToString & "'" & vbCrLf & _
                    "  CtrlLim.User: '" & CtrlLim.User.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Dsbl: '" & CtrlLim.Dsbl.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Rfc: '" & CtrlLim.Rfc.ToString & "'" & vbCrLf & _
                    "  CtrlLim.Trtm: '" & CtrlLim.Trtm.ToString & "'" & vbCrLf & _
                    "--- end of CtrlLim record ---" & vbCrLf

        Return GetRecordDetail

    End Function

End Class
