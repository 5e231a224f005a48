' Reconciles one parsed DescGrp record against the DescGrp table and records the outcome in shared
' error, message, retry and status fields. Process stamps timestamps and the user, then FindRecord
' looks the row up using a fresh DescGrp as a search template keyed by Dsgp when nonzero,
' otherwise by Name. Process then inserts the record, updates it or skips it. When a row is found
' for a DescGrp-sourced record, MergeRecords must run before UpdateRecord so that unflagged parsed
' fields hold stored values. A SubType naming another table only references an existing DescGrp: a
' miss asks for a retry and a hit is never edited.
Option Strict On

Imports BelviMex
Imports BelviMex.Diagnostics
Imports BelviMex.Interop
Imports BelviMex.Interop.quameTo

''' <summary>
''' Handles one DescGrp record per Process call. Error, ErrorMessage, RetryDocument and
''' StatusCode are cleared at the start of each call.
''' </summary>
Friend Class UDIDescGrp

    ''' <summary>
    ''' Outcome state shared by Process and the private helpers; each helper writes it directly, so
    ''' callers see the last writer's values through the properties once Process returns.
    ''' </summary>
    Private mblnError As Boolean = False
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Raised by find exceptions, add or edit failures and a missing referenced row, marking the
    ''' whole document for retry.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone
    Friend ReadOnly Property [Error]() As Boolean
        Get
            Return mblnError
        End Get
    End Property

    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
        Get
            Return meStatusCode
        End Get
    End Property

    Friend ReadOnly Property ErrorMessage() As String
        Get
            Return mstrLastMessage
        End Get
    End Property

    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            Return mblnRetryDocument
        End Get
    End Property

    ''' <summary>
    ''' Returns True when the record is Nothing, was added or updated, was judged stale or
    ''' unchanged, had updates disabled, or was found through another table's reference. Returns
    ''' False on a missing key, a missing referenced row, a find exception or an add or edit
    ''' failure. An empty SubType skips the stamping below but can still insert.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, ByRef IDEFDescGrp As quameTo.DescGrp, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As quameTo.EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean
        Dim blnRC As Boolean
        Dim qrcFind As UDIToolkit.FindResults
        Dim DBDescGrp As quameTo.DescGrp

        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing DescGrp record!", False)

        'First, check if the record exists in database and if we need to update it (based on time stamps)
        If Not IDEFDescGrp Is Nothing Then

            ' Only a record sourced from the DescGrp table itself, matched case-insensitively,
            ' gets the caller's timestamps and user; placeholder dates leave the parsed values
            ' untouched.
            If StrComp(SubType, "DescGrp", CompareMethod.Text) = 0 Then

                'Update Crtm field if it exists
                If Not IsDefaultDate(Crtm) Then
                    With IDEFDescGrp
                        ' ToUniversalTime treats an unspecified-kind Date as local, so 1971-01-01
                        ' 00:30 at UTC+2 passes the year test yet is stored as 1970-12-31 22:30.
                        .Crtm = Crtm.ToUniversalTime()
                        .CrtmFlag = SQLFlagConstants.UpdateField
                    End With
                End If

                'Update Edtm field if it exists
                If Not IsDefaultDate(Edtm) Then
                    With IDEFDescGrp
                        .Edtm = Edtm.ToUniversalTime()
                        .EdtmFlag = SQLFlagConstants.UpdateField
                    End With
                End If

                'Update User field with DBUser.Empl value (only if the record has not been updated yet)
                If Not DBUser Is Nothing Then
                    ' Parsed user values win, so DBUser.Empl is used only when the parser left
                    ' User unflagged. Setting the flag also stops MergeRecords from replacing it
                    ' with the stored user and makes UpdateRecord compare it.
                    If (IDEFDescGrp.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
                        IDEFDescGrp.User = DBUser.Empl
                        IDEFDescGrp.UserFlag = quameTo.SQLFlagConstants.UpdateField
                    End If
                End If

            End If

            ' An empty DescGrp serves as FindRecord's search template, and UpdateRecord later
            ' compares it as the stored row; it is released as a COM object after the Select.
            DBDescGrp = New quameTo.DescGrp

            qrcFind = FindRecord(EventLogger, Database, IDEFDescGrp, DBDescGrp, SubType, DBUser)

            Select Case qrcFind
                Case UDIToolkit.FindResults.MissingRequiredKey
                    mblnError = True
                    mstrLastMessage = "Missing Required Keys for DescGrp record"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                    blnRC = False
                Case UDIToolkit.FindResults.RecordNotFound
                    ' A reference from another table must not create the DescGrp, so a miss
                    ' reports scReferenceNotFound with the retry flag and no error flag.
                    If SubType.Length > 0 And (StrComp(SubType, "DescGrp", CompareMethod.Text) <> 0) Then
                        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for DescGrp because it was sourced from " & SubType & " table", False)
                        meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                        mblnRetryDocument = True
                        blnRC = False
                    Else
                        ' AddRecord appends this message to any failure text it builds.
                        mstrLastMessage = "Performing Insert of DescGrp record."
                        meStatusCode = UDIToolkit.StatusCodes.scNone
                        blnRC = AddRecord(EventLogger, Database, IDEFDescGrp, DBDescGrp, SubType, DBUser)
                    End If
                Case UDIToolkit.FindResults.Success
                    ' This branch is also reached, with no database lookup, when FindRecord saw
                    ' neither Dsgp nor Name for a record from another table; DBDescGrp then holds
                    ' only the empty-Name template.
                    If SubType.Length > 0 And (StrComp(SubType, "DescGrp", CompareMethod.Text) <> 0) Then
                        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for DescGrp because it was sourced from " & SubType & " table", False)
                        ' The stored row is handed to the parsed record through AddRec instead of
                        ' being edited, and the call counts as success.
                        IDEFDescGrp.AddRec(DBDescGrp)
                        blnRC = True
                    Else
                        mstrLastMessage = "Performing Update on DescGrp record"
                        ' After merging, unflagged parsed fields equal the stored ones, so
                        ' UpdateRecord counts only flagged fields that differ as changes.
                        MergeRecords(IDEFDescGrp, DBDescGrp)
                        meStatusCode = UDIToolkit.StatusCodes.scNone
                        blnRC = UpdateRecord(EventLogger, Database, IDEFDescGrp, DBDescGrp, UpdateFields, DBUser)
                    End If
                ' FindRecord already set the message and scFindRecordException; mblnError stays
                ' False, and only the retry flag is raised.
                Case UDIToolkit.FindResults.FindException
                    mblnRetryDocument = True
                    blnRC = False
                ' Covers any other FindResults value and, unlike the FindException branch, sets
                ' mblnError.
                Case Else
                    mblnError = True
                    mblnRetryDocument = False
                    EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                    meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                    blnRC = False
            End Select

            'Release our temp object
            Runtime.InteropServices.Marshal.ReleaseComObject(DBDescGrp)
        Else
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DescGrp record not available", False)
            ' An absent record is not an error: Process returns True with all state left cleared.
            blnRC = True
        End If

        Return blnRC

    End Function

    ''' <summary>
    ''' Puts one WhereEqual criterion on DBDescGrp and runs Find. With neither key, a record from
    ''' another table returns Success without searching. A DescGrp-sourced record, or one with an
    ''' empty SubType, instead returns MissingRequiredKey with scMissingUniqueKey. Any exception,
    ''' including one from Find, yields FindException with the retry flag set.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, ByRef IDEFDescGrp As quameTo.DescGrp, ByRef DBDescGrp As quameTo.DescGrp, ByRef SubType As String, ByRef DBUser As quameTo.EmplInf) As UDIToolkit.FindResults
        Try

            ' Example: Dsgp 42 with Name "Sizes" searches by Dsgp only and ignores the Name; Dsgp
            ' 0 with Name "Sizes" searches by Name.
            If IDEFDescGrp.Dsgp <> 0 Then
                DBDescGrp.Dsgp = IDEFDescGrp.Dsgp
                DBDescGrp.DsgpFlag = SQLFlagConstants.WhereEqual
            ElseIf IDEFDescGrp.Name.Length > 0 Then
                DBDescGrp.Name = IDEFDescGrp.Name
                DBDescGrp.NameFlag = SQLFlagConstants.WhereEqual
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Setting DescGrp.Name = '" & IDEFDescGrp.Name.ToString() & "'", False)
            Else
                DBDescGrp.Name = ""
                DBDescGrp.NameFlag = SQLFlagConstants.WhereEqual
                If SubType.Length > 0 And (StrComp(SubType, "DescGrp", CompareMethod.Text) <> 0) Then
                    Return UDIToolkit.FindResults.Success
                Else
                    mstrLastMessage = "Missing unique key DescGrp.Name"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("DescGrp.FindRecord", "Parsed from XML", IDEFDescGrp) & vbNewLine & "Search " & GetRecordDetail("DescGrp.FindRecord", "Parsed from XML", DBDescGrp), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If
            End If

            ' A False result, not an exception, signals a miss; the log shows both the parsed
            ' record and the search template.
            If Not DBDescGrp.Find(Database, 0) Then
                mstrLastMessage = "Record not found in DescGrp table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Parsed " & GetRecordDetail("DescGrp.FindRecord", "Parsed from XML", IDEFDescGrp) & vbNewLine & "Search " & GetRecordDetail("DescGrp.FindRecord", "Parsed from XML", DBDescGrp), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            End If

            mstrLastMessage = "Record found in DescGrp table"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)

            Return UDIToolkit.FindResults.Success
        Catch ex As Exception
            ' mblnError is not set here; Process reads the FindException result and raises only
            ' the retry flag.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during DescGrp Find" & vbNewLine & GetRecordDetail("DescGrp.FindRecord", "Parsed from XML", IDEFDescGrp) & vbNewLine & GetRecordDetail("DescGrp.FindRecord", "Database", DBDescGrp) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try
    End Function

    ''' <summary>
    ''' Inserts the parsed record as it stands. An add that returns False sets mblnError and the
    ''' retry flag with scInsertFailure, and an exception does the same with
    ''' scInsertRecordException. Both messages append the earlier "Performing Insert" text.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFDescGrp As BelviMex.Interop.quameTo.DescGrp, ByRef DBDescGrp As BelviMex.Interop.quameTo.DescGrp, ByRef SubType As String, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
        Try

            ' Process only calls this on a miss with an empty SubType or DescGrp, so this is true
            ' only for an empty SubType. Such a record skipped the stamping in Process, and both
            ' times are overwritten here with the current UTC time.
            If StrComp(SubType, "DescGrp", CompareMethod.Text) <> 0 Then
                'I need to update the Crtm, Edtm fields of the record to be added as we're getting
                'the info from a subrecord (not the actual DescGrp)
                'Since the subrecord does not have this info, I'm defaulting to Now as a way to
                'locate the DescGrp if need be
                IDEFDescGrp.Crtm = Now.ToUniversalTime()
                IDEFDescGrp.CrtmFlag = SQLFlagConstants.UpdateField
                IDEFDescGrp.Edtm = Now.ToUniversalTime()
                IDEFDescGrp.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            If IDEFDescGrp.Dsgp <> 0 Then
                ' The two add calls differ only in NoAutomaticID, which is OR-ed in only when a
                ' nonzero Dsgp was parsed.
                If Not IDEFDescGrp.Add(Database, DatabaseAddConstants.NoAutomaticDate Or DatabaseAddConstants.NoAutomaticID) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding DescGrp record.  Will Retry." & vbNewLine & GetRecordDetail("DescGrp.AddRecord", "Parsed from XML", IDEFDescGrp) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DescGrp record successfully added to database", False)
                End If
            Else
                If Not IDEFDescGrp.Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding DescGrp record." & vbNewLine & GetRecordDetail("DescGrp.AddRecord", "Parsed from XML", IDEFDescGrp) & vbNewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If

            ' Reached after a successful Add on either branch, so the Dsgp branch logs success
            ' twice.
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to DescGrp table.", False)
            Return True
        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding DescGrp record" & vbNewLine & GetRecordDetail("DescGrp.AddRecord", "Parsed from XML", IDEFDescGrp) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies each flagged field that differs from the stored row onto DBDescGrp, flags it there
    ''' and calls Edit once. Name, Dsgp and Trtm are never copied. Only an Edit failure or an
    ''' exception returns False, and both set the retry flag.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFDescGrp As BelviMex.Interop.quameTo.DescGrp, ByRef DBDescGrp As BelviMex.Interop.quameTo.DescGrp, ByVal UpdateFields As Boolean, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
        ' Nothing converts to False for a Boolean, so no change is assumed until a field differs.
        Dim blnUpdate As Boolean = Nothing
        Dim blnRC As Boolean
        '[005] Begin New
        'Check Edtm timestamps.
        '
        '!!!! NOTE THAT A HISTORY RECORD SHOULD NOT BE ADDED AT THIS TIME (in the UpdateRecord) !!!
        '     Adding a history record is the trigger on the server to update the source Edtm fields
        '     on the source record, which validates that the document is "fresh".
        If ((IDEFDescGrp.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso _
           (IDEFDescGrp.Edtm <= DBDescGrp.Edtm) Then

            'initial Error Message prepended to the user added history record
            mstrLastMessage = "Stale DescGrp data detected - Update Aborted"
            ' Example: a parsed Edtm of 10:00 against a stored 10:00 or 11:00 aborts, while 10:01
            ' proceeds. The flag test matters because MergeRecords copies the stored Edtm into an
            ' unflagged record, which would always compare equal. mblnError stays False, so
            ' Process returns True.
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbNewLine & "Edit Times: IDEF[" & IDEFDescGrp.Edtm.ToString & "] <= DB[" & DBDescGrp.Edtm.ToString & "]", False)
            Return True

        End If
        '[005] End New

        If Not UpdateFields Then
            ' Tested after the staleness check, so stale data is reported even when updates are
            ' disabled.
            mstrLastMessage = "DescGrp record found - Updates Disabled!"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try
            'Setting time fields first - these fields will not be put into the history
            'Add
            If ((IDEFDescGrp.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso (DBDescGrp.Crtm <> IDEFDescGrp.Crtm) Then
                blnUpdate = True
                DBDescGrp.Crtm = IDEFDescGrp.Crtm
                DBDescGrp.CrtmFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DescGrp.Crtm field updated!", False)
            End If

            If ((IDEFDescGrp.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso (DBDescGrp.Edtm <> IDEFDescGrp.Edtm) Then
                blnUpdate = True
                DBDescGrp.Edtm = IDEFDescGrp.Edtm
                DBDescGrp.EdtmFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DescGrp.Edtm field updated!", False)
            End If

            'Text
            If ((IDEFDescGrp.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso (DBDescGrp.Text <> IDEFDescGrp.Text) Then
                blnUpdate = True
                DBDescGrp.Text = IDEFDescGrp.Text
                DBDescGrp.TextFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DescGrp.Text field updated!", False)
            End If

            'Abbr
            If ((IDEFDescGrp.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso (DBDescGrp.Abbr <> IDEFDescGrp.Abbr) Then
                blnUpdate = True
                DBDescGrp.Abbr = IDEFDescGrp.Abbr
                DBDescGrp.AbbrFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DescGrp.Abbr field updated!", False)
            End If

            'Fctr
            If ((IDEFDescGrp.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso (DBDescGrp.Fctr <> IDEFDescGrp.Fctr) Then
                blnUpdate = True
                DBDescGrp.Fctr = IDEFDescGrp.Fctr
                DBDescGrp.FctrFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DescGrp.Fctr field updated!", False)
            End If

            'User
            If ((IDEFDescGrp.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso (DBDescGrp.User <> IDEFDescGrp.User) Then
                blnUpdate = True
                DBDescGrp.User = IDEFDescGrp.User
                DBDescGrp.UserFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DescGrp.User field updated!", False)
            End If

            If ((IDEFDescGrp.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso (DBDescGrp.Dsbl <> IDEFDescGrp.Dsbl) Then
                blnUpdate = True
                DBDescGrp.Dsbl = IDEFDescGrp.Dsbl
                DBDescGrp.DsblFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DescGrp.Dsbl field updated!", False)
            End If

            If ((IDEFDescGrp.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso (DBDescGrp.Rfc <> IDEFDescGrp.Rfc) Then
                blnUpdate = True
                DBDescGrp.Rfc = IDEFDescGrp.Rfc
                DBDescGrp.RfcFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DescGrp.Rfc field updated!", False)
            End If

            'Update user field - ONLY if a change was made
            If ((IDEFDescGrp.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso (DBDescGrp.User <> IDEFDescGrp.User) Then
                blnUpdate = True
                DBDescGrp.User = IDEFDescGrp.User
                DBDescGrp.UserFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DescGrp.User field updated!", False)
            End If

            ' Example: if only Abbr was parsed and it equals the stored value, no block fires and
            ' the row is left untouched.
            If Not blnUpdate Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The DescGrp record matches the record in the database - no update performed", False)
                Return True
            End If

            If Not UpdateFields Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The DescGrp table not updated - UpdateFields Flag is False", False)
                Return True
            End If

            ' Edit runs on DBDescGrp, the found row carrying the copied changes, not on the parsed
            ' record.
            If Not DBDescGrp.Edit(Database) Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit DescGrp record.  Edit Failed!  Will Retry in 5 seconds." & vbNewLine & GetRecordDetail("DescGrp.UpdateRecord", "Database", DBDescGrp) & vbNewLine & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "DescGrp record successfully updated", False)
            blnRC = True

        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating DescGrp record" & vbNewLine & GetRecordDetail("DescGrp.UpdateRecord", "Database", DBDescGrp) & vbNewLine & ex.Message & vbNewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try

        Return blnRC

    End Function

    ''' <summary>
    ''' Fills each parsed field whose UpdateField bit is clear with the stored value, so the parsed
    ''' record then reflects the stored row plus any parsed changes. Name is not merged. Fields
    ''' flagged by the parser, and User when flagged by Process, keep their parsed values.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFDescGrp As quameTo.DescGrp, ByVal DBDescGrp As quameTo.DescGrp)
        'Set update values from Database if not set during the parse operation.
        'This is so I can do lookups on the XMLCollector, then copy to the database.  If the
        'record doesn't exist yet, the information should be set during parse, otherwise, load
        'the current data as a starting point for my edit (assuming new data comes in).
        If (IDEFDescGrp.DsgpFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescGrp.Dsgp = DBDescGrp.Dsgp
        End If
        If (IDEFDescGrp.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescGrp.Crtm = DBDescGrp.Crtm
        End If
        If (IDEFDescGrp.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescGrp.Edtm = DBDescGrp.Edtm
        End If
        If (IDEFDescGrp.TextFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescGrp.Text = DBDescGrp.Text
        End If
        If (IDEFDescGrp.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescGrp.Abbr = DBDescGrp.Abbr
        End If
        If (IDEFDescGrp.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescGrp.Fctr = DBDescGrp.Fctr
        End If

        If (IDEFDescGrp.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescGrp.User = DBDescGrp.User
        End If
        If (IDEFDescGrp.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescGrp.Dsbl = DBDescGrp.Dsbl
        End If
        If (IDEFDescGrp.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescGrp.Rfc = DBDescGrp.Rfc
        End If

        If (IDEFDescGrp.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFDescGrp.Trtm = DBDescGrp.Trtm
        End If
    End Sub

    ''' <summary>
    ''' Returns True for any year up to and including 1970, and for the two exact moments below.
    ''' For example, 1970-01-01, Date.MinValue and 1960-12-31 23:59:59 give True, and any date
    ''' in 1971 gives False. Process skips a date when this returns True.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        Dim dtDate As Date = New Date(1960, 12, 31, 23, 59, 59)
        Dim dtDate2 As Date = New Date(1969, 12, 31, 23, 59, 59)

        'Is the date a placeholder time?
        If value = dtDate Then
            Return True
        ElseIf value = dtDate2 Then
            Return True
        Else
            ' Date equality compares ticks only, so 1960-12-31 23:59:58, one second off the first
            ' exact moment, still returns True through this year test.
            If value.Year <= 1970 Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns 1970-01-01, a value IsDefaultDate treats as a placeholder because its year is 1970.
    ''' </summary>
    Private Function DefaultDate() As Date

        Return DateSerial(1970, 1, 1)

    End Function

    ''' <summary>
    ''' Writes a "Reported From" header with the section and source, then each field quoted on its
    ''' own line between start and end markers. A Nothing record yields the header and an
    ''' empty-record note. FindRecord, AddRecord and UpdateRecord embed this text in log and error
    ''' messages.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal DescGrp As BelviMex.Interop.quameTo.DescGrp) As String

        If DescGrp Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & vbNewLine & "<record empty>"
        End If

        Return "Reported From: " & Section & " [" & Source & "]" & _
                "--- start of DescGrp record ---" & _
                vbNewLine & "  DescGrp.Dsgp: '" & DescGrp.Dsgp.ToString & _
                "'" & vbNewLine & "  DescGrp.Crtm: '" & DescGrp.Crtm.ToString & _
                "'" & vbNewLine & "  DescGrp.Edtm: '" & DescGrp.Edtm.ToString & _
                "'" & vbNewLine & "  DescGrp.Name: '" & DescGrp.Name.ToString & _
                "'" & vbNewLine & "  DescGrp.Text: '" & DescGrp.Text.ToString & _
                "'" & vbNewLine & "  DescGrp.Abbr: '" & DescGrp.Abbr.ToString & _
                "'" & vbNewLine & "  DescGrp.Fctr: '" & DescGrp.Fctr.ToString & _
                "'" & vbNewLine & "  DescGrp.User: '" & DescGrp.User.ToString & _
                "'" & vbNewLine & "  DescGrp.Dsbl: '" & DescGrp.Dsbl.ToString & _
                "'" & vbNewLine & "  DescGrp.Rfc: '" & DescGrp.Rfc.ToString & _
                "'" & vbNewLine & "  DescGrp.Trtm: '" & DescGrp.Trtm.ToString & _
                "'" & vbNewLine & "--- end of DescGrp record ---" & vbNewLine
    End Function

End Class
