''' <summary>
''' Reconciles one parsed PrcsDat record with the PrcsDat table and records the outcome in four
''' private fields, which the read-only properties expose. Process stamps creation and edit times
''' and the user onto the parsed record, then calls FindRecord to look up the row by Prcs or Name.
''' From there it either inserts through AddRecord or merges stored values through MergeRecords and
''' then applies a change-only edit through UpdateRecord. Process resets the outcome fields at the
''' start of every call, so a caller must read Error, StatusCode, ErrorMessage and RetryDocument
''' after a call returns and before the next one. A non-empty SubType other than "PrcsDat" makes the
''' record a reference only: Process looks it up but never reaches AddRecord or UpdateRecord for it.
''' GetRecordDetail builds a field-by-field dump that the find, add and update failure paths put
''' into their messages or log entries.
''' </summary>
Friend Class UDIPrcsDat

#Region " Declarations "
    ''' <summary>
    ''' Set True on missing keys, insert and update failures, and unrecognized find results; only
    ''' the reset at the top of Process clears it.
    ''' </summary>
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Successful paths also overwrite this with progress text such as "Performing Update on
    ''' PrcsDat record", so it is not empty after success. Failure paths append the earlier text at
    ''' the end, so the newest message reads first.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' True for conditions that may pass on a later attempt: find exceptions, insert or edit
    ''' failures, and a reference row that does not exist yet. False for missing keys and
    ''' unrecognized find results.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' FindRecord can set this before Process overrides it. For example, a not-found PrcsDat record
    ''' first gets scRecordNotFound, and Process resets it to scNone before attempting the insert.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = StatusCodes.scNone
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Does nothing; the field initializers set all state, and Process resets it on each call.
    ''' </summary>
    Public Sub New()

    End Sub
#End Region

#Region " Properties "
    ''' <summary>
    ''' The brackets are needed because Error is a Visual Basic keyword.
    ''' </summary>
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
    ''' <summary>
    ''' Read this together with Error: a reference not found returns False with RetryDocument True
    ''' but Error still False.
    ''' </summary>
    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            Return mblnRetryDocument
        End Get
    End Property
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Returns True when the record needs nothing more: no record supplied, a reference-only record
    ''' found, a stale or unchanged update, or a successful insert or edit. Returns False for
    ''' missing keys, a reference not found, find exceptions and insert or edit failures.
    ''' IDEFPrcsDat is changed in place (times, user, keys, merged fields), so the caller sees those
    ''' changes afterward.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                            ByRef Database As BelviMex.Interop.quameTo.Database, _
                            ByRef IDEFPrcsDat As BelviMex.Interop.quameTo.PrcsDat, _
                            ByRef DBPrcsUnt As BelviMex.Interop.quameTo.PrcsUnt, _
                            ByRef DBPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp, _
                            ByVal UpdateFields As Boolean, _
                            ByVal SubType As String, _
                            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, _
                                ByVal Crtm As Date, _
                                ByVal Edtm As Date) As Boolean

        ' Error, message, retry and status code are reset on each call. A branch that sets no
        ' status leaves scNone.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing PrcsDat record!")

        ' Validate that we have a valid PrcsDat instance
        If IDEFPrcsDat Is Nothing Then
            ' A missing record is treated as nothing to do, not as a failure: the result is True,
            ' with no error and scNone. It returns before DBPrcsDat is created, so there is
            ' nothing to release.
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat record not available")
            Return True
        End If

                ' set the PrcsDat rec/edt date if not allready set and not QCCalc form
                If StrComp(SubType, "PrcsDat", CompareMethod.Text) = 0 Then
                    ' IsDefaultDate drops placeholder values, so a Crtm in a year up to 1970
                    ' leaves the record's own Crtm and flag untouched. ToUniversalTime treats
                    ' Local and Unspecified kinds as local time before converting.
                    If (IsDefaultDate(Crtm) = False) Then
                        IDEFPrcsDat.Crtm = Crtm.ToUniversalTime
                        ' The UpdateField flag is what makes UpdateRecord compare this field and
                        ' makes MergeRecords leave it alone.
                        IDEFPrcsDat.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    End If
                    If (IsDefaultDate(Edtm) = False) Then
                        IDEFPrcsDat.Edtm = Edtm.ToUniversalTime
                        IDEFPrcsDat.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    End If

                    ' set PrcsDat.user if not alredy set
                    If (Not (DBUser Is Nothing)) Then
                        ' This is a bitwise test of the flag, so a User already flagged from the
                        ' parsed document wins over DBUser.
                        If (IDEFPrcsDat.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) <> BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                            IDEFPrcsDat.User = DBUser.Empl
                            IDEFPrcsDat.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                        End If
                    End If
                End If

                Dim blnResult As Boolean
                ' A fresh COM object that serves first as the search criteria and then, after a
                ' successful Find, holds the stored row. It is released after the Select, so each
                ' Case must fall through rather than Return, or the reference would not be
                ' released.
                Dim DBPrcsDat As New BelviMex.Interop.quameTo.PrcsDat
        Select Case FindRecord(EventLogger, Database, IDEFPrcsDat, DBPrcsDat, SubType, DBUser)

            ' FindRecord has already logged the record dump and set scMissingUniqueKey; this
            ' branch replaces the message with a shorter one.
            Case FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for PrcsDat record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage)
                blnResult = False

            Case Is = FindResults.RecordNotFound
                ' And (not AndAlso) evaluates both sides, so SubType must not be Nothing. For a
                ' reference-only SubType such as "QCCalc", a missing row is not inserted; the
                ' result is scReferenceNotFound with retry set, so the caller can process the
                ' document again.
                If SubType.Length > 0 And StrComp(SubType, "PrcsDat", CompareMethod.Text) <> 0 Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for PrcsDat because it was sourced from " & SubType & " table")
                    meStatusCode = StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False
                Else
                    mstrLastMessage = "Performing Insert of PrcsDat record."
                    ' Clears the scRecordNotFound that FindRecord just set, so an insert that
                    ' succeeds reports scNone.
                    meStatusCode = StatusCodes.scNone
                    blnResult = AddRecord(EventLogger, Database, IDEFPrcsDat, DBPrcsDat, SubType, DBPrcsUnt, DBPrcsGrp, DBUser)
                End If

            Case Is = FindResults.Success
                If SubType.Length > 0 And StrComp(SubType, "PrcsDat", CompareMethod.Text) <> 0 Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for PrcsDat because it was sourced from " & SubType & " table")
                    ' A found reference record is handed to the parsed record's AddRec, and the
                    ' result is True without any edit.
                    IDEFPrcsDat.AddRec(DBPrcsDat)
                    blnResult = True
                Else
                    mstrLastMessage = "Performing Update on PrcsDat record"
                    ' Merging must happen before UpdateRecord, so that unflagged fields on the
                    ' parsed record hold the stored values rather than defaults.
                    MergeRecords(IDEFPrcsDat, DBPrcsDat)
                        meStatusCode = StatusCodes.scNone
                        blnResult = UpdateRecord( _
                                         EventLogger, _
                                         Database, _
                                         IDEFPrcsDat, _
                                         DBPrcsDat, _
                                         DBPrcsUnt, _
                                         DBPrcsGrp, _
                                         UpdateFields, _
                                         DBUser)
                End If

            ' FindRecord has already set the retry flag, message and scFindRecordException; Error
            ' stays False on this path.
            Case FindResults.FindException
                mblnRetryDocument = True
                blnResult = False

            Case Else

                ' If the find result is unrecognized - set RetryDocument to false to avoid a double post
                ' since we already verified in PrcsDat xml

                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!")
                ' Unlike the other branches, this one reports a failure status without a message
                ' from FindRecord, because no known branch produced it.
                meStatusCode = StatusCodes.scFindRecordException
                blnResult = False
        End Select

        ' release COM references
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBPrcsDat)
        ' The Boolean comes from whichever branch ran; the status, message and flags remain for
        ' the caller to read.
        Return blnResult
    End Function

    ''' <summary>
    ''' Chooses the search key in order: a nonzero Prcs, else a non-empty Name. Failing both, it
    ''' returns Success without querying for reference-only SubTypes and MissingRequiredKey
    ''' otherwise. Only Success, RecordNotFound, MissingRequiredKey and FindException come out of
    ''' it. DBPrcsDat carries the criteria in, and after a successful Find its values are what the
    ''' callers read as the stored row.
    ''' </summary>
    Private Function FindRecord( _
                            ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                            ByRef Database As BelviMex.Interop.quameTo.Database, _
                            ByRef IDEFPrcsDat As BelviMex.Interop.quameTo.PrcsDat, _
                            ByRef DBPrcsDat As BelviMex.Interop.quameTo.PrcsDat, _
                            ByRef SubType As String, _
                            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As UDIToolkit.FindResults
        Try
            ' Parsed as (Prcs = 0) = False, that is, Prcs is nonzero. For example, Prcs 42
            ' searches by Prcs alone and Name is ignored.
            If IDEFPrcsDat.Prcs = 0 = False Then
                DBPrcsDat.Prcs = IDEFPrcsDat.Prcs
                DBPrcsDat.PrcsFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
            Else
                ' Name is read with .Length, so it must not be Nothing.
                If IDEFPrcsDat.Name.Length > 0 Then
                    DBPrcsDat.Name = IDEFPrcsDat.Name
                    DBPrcsDat.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Setting PrcsDat.Name = '" & IDEFPrcsDat.Name.ToString & "'")
                Else
                    DBPrcsDat.Name = ""
                    DBPrcsDat.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                    ' With no Prcs and no Name, SubType "QCCalc" returns Success without calling
                    ' Find. SubType "" or "prcsdat" (the comparison ignores case) returns
                    ' MissingRequiredKey.
                    If SubType.Length > 0 And StrComp(SubType, "PrcsDat", CompareMethod.Text) <> 0 Then
                        Return FindResults.Success
                    Else
                        mstrLastMessage = "Missing unique key PrcsDat.Name"
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                                        mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("PrcsDat.FindRecord", "Parsed from XML", IDEFPrcsDat) & vbCrLf & _
                                                                "Search " & GetRecordDetail("PrcsDat.FindRecord", "Parsed from XML", DBPrcsDat))
                        meStatusCode = StatusCodes.scMissingUniqueKey
                        Return FindResults.MissingRequiredKey
                    End If
                End If
            End If

                ' Only the fields flagged WhereEqual above serve as criteria.
                If DBPrcsDat.Find(Database, 0) = False Then
                    mstrLastMessage = "Record not found in PrcsDat table"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                            mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("PrcsDat.FindRecord", "Parsed from XML", IDEFPrcsDat) & vbCrLf & _
                                                "Search " & GetRecordDetail("PrcsDat.FindRecord", "Parsed from XML", DBPrcsDat))
                    ' Process resets this to scNone on the insert path; it survives only for the
                    ' reference-only skip, which sets its own code.
                    meStatusCode = StatusCodes.scRecordNotFound
                    Return FindResults.RecordNotFound
                Else
                    mstrLastMessage = "Record found in PrcsDat table"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage)
                    Return FindResults.Success
                End If
            Catch ex As Exception
                ' Any exception from building the criteria or from Find marks the document for
                ' retry. The message holds the parsed record, the search record, the exception
                ' text and then the earlier message, in that order.
                mblnRetryDocument = True
                mstrLastMessage = "Exception during PrcsDat Find" & vbCrLf & GetRecordDetail("PrcsDat.FindRecord", "Parsed from XML", IDEFPrcsDat) & vbCrLf & _
                                                                GetRecordDetail("PrcsDat.FindRecord", "Database", DBPrcsDat) & vbCrLf & _
                                                                ex.Message & vbCrLf & _
                                mstrLastMessage
                meStatusCode = StatusCodes.scFindRecordException
                Return FindResults.FindException
            End Try
    End Function

    ''' <summary>
    ''' Resolved unit and group objects override the parsed Prut and Prgp before the key checks, so
    ''' a record with no Prut of its own passes when DBPrcsUnt is supplied. Process calls this only
    ''' when SubType is empty or "PrcsDat".
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                                               ByRef Database As BelviMex.Interop.quameTo.Database, _
                                               ByRef IDEFPrcsDat As BelviMex.Interop.quameTo.PrcsDat, _
                                               ByRef DBPrcsDat As BelviMex.Interop.quameTo.PrcsDat, _
                                               ByRef SubType As String, _
                                               ByRef DBPrcsUnt As BelviMex.Interop.quameTo.PrcsUnt, _
                                               ByRef DBPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp, _
                                               ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
        Try

                If Not (DBPrcsUnt Is Nothing) Then
                    IDEFPrcsDat.Prut = DBPrcsUnt.Prut
                    IDEFPrcsDat.PrutFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                End If
                If Not (DBPrcsGrp Is Nothing) Then
                    IDEFPrcsDat.Prgp = DBPrcsGrp.Prgp
                    IDEFPrcsDat.PrgpFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                End If

                ' With an empty SubType, a zero Prut only records the error and message, and
                ' execution continues to the Prgp check. With "PrcsDat" it returns
                ' scMissingForeignKey.
                If IDEFPrcsDat.Prut = 0 Then
                    mblnError = True
                    mstrLastMessage = "Record Missing Required PrcsDat.Prut Key." & vbCrLf & GetRecordDetail("PrcsDat.AddRecord", "Parsed from XML", IDEFPrcsDat) & vbCrLf & mstrLastMessage
                    If SubType.Length > 0 Then
                        meStatusCode = StatusCodes.scMissingForeignKey
                        Return False
                    End If
                End If
                ' A zero Prgp always stops the insert, whatever SubType is.
                If IDEFPrcsDat.Prgp = 0 Then
                    mblnError = True
                    mstrLastMessage = "Record Missing Required PrcsDat.Prgp Key." & vbCrLf & GetRecordDetail("PrcsDat.AddRecord", "Parsed from XML", IDEFPrcsDat) & vbCrLf & mstrLastMessage
                    meStatusCode = StatusCodes.scMissingForeignKey
                    Return False
                End If

                ' always set rec/edt date when table is sourced from a table other than PrcsDat (QCCalc for example)
                If StrComp(SubType, "PrcsDat", CompareMethod.Text) <> 0 Then
                    IDEFPrcsDat.Crtm = Now.ToUniversalTime
                    IDEFPrcsDat.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                    IDEFPrcsDat.Edtm = Now.ToUniversalTime
                    IDEFPrcsDat.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                End If

                ' The two branches differ in the add option passed and in the failure text; both
                ' failures mark the document for retry with scInsertFailure.
                If IDEFPrcsDat.Prcs <> 0 Then
                    If Not IDEFPrcsDat.Add(Database, CType(&H60000000, BelviMex.Interop.quameTo.DatabaseAddConstants)) Then
                        mblnError = True
                        mblnRetryDocument = True
                        mstrLastMessage = "Failure adding PrcsDat record.  Will Retry." & vbCrLf & GetRecordDetail("PrcsDat.AddRecord", "Parsed from XML", IDEFPrcsDat) & vbCrLf & mstrLastMessage
                        meStatusCode = StatusCodes.scInsertFailure
                        Return False
                    End If

                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat record successfully added to database")
                Else
                If Not IDEFPrcsDat.Add(Database, Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) Then
                        mblnError = True
                        mblnRetryDocument = True
                        mstrLastMessage = "Failure adding PrcsDat record." & vbCrLf & GetRecordDetail("PrcsDat.AddRecord", "Parsed from XML", IDEFPrcsDat) & vbCrLf & mstrLastMessage
                        meStatusCode = StatusCodes.scInsertFailure
                        Return False
                    End If
                End If

            ' Both add branches reach here only after a successful Add.
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to PrcsDat table.")
                Return True
            Catch ex As Exception
                ' Any exception during key resolution or the add is reported as
                ' scInsertRecordException, with retry set.
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Exception adding PrcsDat record" & vbCrLf & GetRecordDetail("PrcsDat.AddRecord", "Parsed from XML", IDEFPrcsDat) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
                meStatusCode = StatusCodes.scInsertRecordException
                Return False
            End Try
    End Function

    ''' <summary>
    ''' Runs in order: a stale-edit check, the UpdateFields gate, key resolution, a field-by-field
    ''' comparison, then one Edit. A parsed field takes part only if it carries UpdateField; fields
    ''' filled by MergeRecords lack the flag and are skipped. DBPrcsDat collects the differing
    ''' values and flags, so only changed fields are flagged when Edit runs.
    ''' </summary>
    Private Function UpdateRecord( _
                        ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                        ByRef Database As BelviMex.Interop.quameTo.Database, _
                        ByRef IDEFPrcsDat As BelviMex.Interop.quameTo.PrcsDat, _
                        ByRef DBPrcsDat As BelviMex.Interop.quameTo.PrcsDat, _
                        ByRef DBPrcsUnt As BelviMex.Interop.quameTo.PrcsUnt, _
                        ByRef DBPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp, _
                        ByVal UpdateFields As Boolean, _
                        ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        Dim FieldDif As Boolean
            ' Only update if Edit is not stale
            If (IDEFPrcsDat.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                ' For example, an incoming Edtm equal to or earlier than the stored Edtm ends the
                ' update with True and no error. An unflagged Edtm skips this check altogether.
                If IDEFPrcsDat.Edtm <= DBPrcsDat.Edtm Then
                    mstrLastMessage = "Stale PrcsDat data detected - Update Aborted"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFPrcsDat.Edtm.ToString & "] <= DB[" & DBPrcsDat.Edtm.ToString & "]")
                    Return True
                End If
            End If

        ' This returns before key resolution, so with updates disabled DBPrcsUnt and DBPrcsGrp are
        ' not applied to the parsed record.
        If UpdateFields = False Then
            mstrLastMessage = "PrcsDat record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage)
            Return True
        End If

            Try

                ' The same override as in AddRecord, applied before comparison so that a changed
                ' unit or group is detected below.
                If Not (DBPrcsUnt Is Nothing) Then
                    IDEFPrcsDat.Prut = DBPrcsUnt.Prut
                    IDEFPrcsDat.PrutFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                End If
                If Not (DBPrcsGrp Is Nothing) Then
                    IDEFPrcsDat.Prgp = DBPrcsGrp.Prgp
                    IDEFPrcsDat.PrgpFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                End If

                ' Only update if Create is not stale
                If (IDEFPrcsDat.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    ' Both fields are flagged here, so a Crtm that differs only in time of day
                    ' still counts as a change.
                    If DBPrcsDat.Crtm <> IDEFPrcsDat.Crtm Then
                        FieldDif = True
                        DBPrcsDat.Crtm = IDEFPrcsDat.Crtm
                        DBPrcsDat.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat.Crtm field updated!")
                    End If
                End If

                ' Second check to see if Edit is stale
                If (IDEFPrcsDat.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    If DBPrcsDat.Edtm <> IDEFPrcsDat.Edtm Then
                        FieldDif = True
                        DBPrcsDat.Edtm = IDEFPrcsDat.Edtm
                        DBPrcsDat.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat.Edtm field updated!")
                    End If
                End If

                If (IDEFPrcsDat.PrutFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    If DBPrcsDat.Prut <> IDEFPrcsDat.Prut Then
                        FieldDif = True
                        DBPrcsDat.Prut = IDEFPrcsDat.Prut
                        DBPrcsDat.PrutFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat.Prut field updated!")
                    End If
                End If
                If (IDEFPrcsDat.PrgpFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    If DBPrcsDat.Prgp <> IDEFPrcsDat.Prgp Then
                        FieldDif = True
                        DBPrcsDat.Prgp = IDEFPrcsDat.Prgp
                        DBPrcsDat.PrgpFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat.Prgp field updated!")
                    End If
                End If

                If (IDEFPrcsDat.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    ' Visual Basic's string <> treats Nothing and "" as equal, so that pair is not
                    ' reported as a change.
                    If DBPrcsDat.Text <> IDEFPrcsDat.Text Then
                        FieldDif = True
                        DBPrcsDat.Text = IDEFPrcsDat.Text
                        DBPrcsDat.TextFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat.Text field updated!")
                    End If
                End If

                If (IDEFPrcsDat.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    If DBPrcsDat.Abbr <> IDEFPrcsDat.Abbr Then
                        FieldDif = True
                        DBPrcsDat.Abbr = IDEFPrcsDat.Abbr
                        DBPrcsDat.AbbrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat.Abbr field updated!")
                    End If
                End If

                If (IDEFPrcsDat.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    If DBPrcsDat.Fctr <> IDEFPrcsDat.Fctr Then
                        FieldDif = True
                        DBPrcsDat.Fctr = IDEFPrcsDat.Fctr
                        DBPrcsDat.FctrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat.Fctr field updated!")
                    End If
                End If

                If (IDEFPrcsDat.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    If DBPrcsDat.User <> IDEFPrcsDat.User Then
                        FieldDif = True
                        DBPrcsDat.User = IDEFPrcsDat.User
                        DBPrcsDat.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat.User field updated!")
                    End If
                End If

                If (IDEFPrcsDat.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    If DBPrcsDat.Dsbl <> IDEFPrcsDat.Dsbl Then
                        FieldDif = True
                        DBPrcsDat.Dsbl = IDEFPrcsDat.Dsbl
                        DBPrcsDat.DsblFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat.Dsbl field updated!")
                    End If
                End If

                If (IDEFPrcsDat.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    If DBPrcsDat.Rfc <> IDEFPrcsDat.Rfc Then
                        FieldDif = True
                        DBPrcsDat.Rfc = IDEFPrcsDat.Rfc
                        DBPrcsDat.RfcFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat.Rfc field updated!")
                    End If
                End If

                If (IDEFPrcsDat.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    If DBPrcsDat.User <> IDEFPrcsDat.User Then
                        FieldDif = True
                        DBPrcsDat.User = IDEFPrcsDat.User
                        DBPrcsDat.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat.User field updated!")
                    End If
                End If

                ' For example, if every flagged field equals the stored value, no Edit is issued
                ' and the result is True with no error.
                If FieldDif = False Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The PrcsDat record matches the record in the database - no update performed")
                    Return True
                End If

                If UpdateFields = False Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The PrcsDat table not updated - UpdateFields Flag is False")
                    Return True
                End If

                ' Edit writes the fields flagged on DBPrcsDat. A False result marks the document
                ' for retry with scUpdateFailure, and the message carries the database-side
                ' record.
                If DBPrcsDat.Edit(Database) = False Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Unable to edit PrcsDat record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & GetRecordDetail("PrcsDat.UpdateRecord", "Database", DBPrcsDat) & vbCrLf & mstrLastMessage
                    meStatusCode = StatusCodes.scUpdateFailure
                    Return False
                Else
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat record successfully updated")
                End If

                Return True

            Catch ex As Exception
                ' Exceptions from the comparisons or from Edit are reported as
                ' scUpdateRecordException, with retry set.
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Excepion updating PrcsDat record" & vbCrLf & GetRecordDetail("PrcsDat.UpdateRecord", "Database", DBPrcsDat) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
                meStatusCode = StatusCodes.scUpdateRecordException
                Return False
            End Try
    End Function

    ''' <summary>
    ''' For each field the parsed record did not flag with UpdateField, copies in the stored value,
    ''' so the parsed record describes the full row. Flags are not touched, so UpdateRecord still
    ''' compares only the fields the document supplied. For example, a record with only Text flagged
    ''' keeps its Text and takes Prcs, the times, the keys and the rest from DBPrcsDat.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFPrcsDat As BelviMex.Interop.quameTo.PrcsDat, _
                                                 ByVal DBPrcsDat As BelviMex.Interop.quameTo.PrcsDat)

        If (IDEFPrcsDat.PrcsFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFPrcsDat.Prcs = DBPrcsDat.Prcs
        If (IDEFPrcsDat.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFPrcsDat.Crtm() = DBPrcsDat.Crtm
        If (IDEFPrcsDat.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFPrcsDat.Edtm() = DBPrcsDat.Edtm
        If (IDEFPrcsDat.PrutFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFPrcsDat.Prut = DBPrcsDat.Prut
        If (IDEFPrcsDat.PrgpFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFPrcsDat.Prgp = DBPrcsDat.Prgp
        If (IDEFPrcsDat.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFPrcsDat.Text() = DBPrcsDat.Text
        If (IDEFPrcsDat.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFPrcsDat.Abbr() = DBPrcsDat.Abbr
        If (IDEFPrcsDat.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFPrcsDat.Fctr = DBPrcsDat.Fctr
        If (IDEFPrcsDat.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFPrcsDat.User = DBPrcsDat.User
        If (IDEFPrcsDat.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFPrcsDat.Dsbl = DBPrcsDat.Dsbl
        If (IDEFPrcsDat.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFPrcsDat.Rfc = DBPrcsDat.Rfc
        If (IDEFPrcsDat.TrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFPrcsDat.Trtm() = DBPrcsDat.Trtm
    End Sub

    ''' <summary>
    ''' Any date in or before 1970 counts as unset, as do the two exact values below. For example,
    ''' 1970-01-01 00:00:00, 1965-06-01 and 1969-12-31 23:59:59 give True and are ignored by
    ''' Process, while 1971-01-01 gives False and is copied.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        Dim Default1 As Date = New Date(1960, 12, 31, 23, 59, 59)
        Dim Default2 As Date = New Date(1969, 12, 31, 23, 59, 59)
        If (value = Default1) Then
            Return True
        ElseIf (value = Default2) Then
            Return True
        ElseIf (value.Year <= 1970) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns midnight at the start of 1970; IsDefaultDate reports that value as unset because its
    ''' year is not after 1970.
    ''' </summary>
    Private Function DefaultDate() As Date
        Dim Crtm As Date = DateSerial(1970, 1, 1)
        Return Crtm
    End Function
    ''' <summary>
    ''' Builds a multi-line dump for logs and messages. A Nothing record gives a two-line
    ''' placeholder instead. Each field is rendered with ToString inside quotes, so Name, Text and
    ''' Abbr must not be Nothing, and dates follow the current culture's format.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal PrcsDat As BelviMex.Interop.quameTo.PrcsDat) As String

        If PrcsDat Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & _
                   "<record empty>"
        End If

        Return "Reported From: " & Section & " [" & Source & "]" & _
                "--- start of PrcsDat record ---" & vbCrLf & _
                "  PrcsDat.Prcs: '" & PrcsDat.Prcs.ToString & "'" & vbCrLf & _
                "  PrcsDat.Crtm: '" & PrcsDat.Crtm.ToString & "'" & vbCrLf & _
                "  PrcsDat.Edtm: '" & PrcsDat.Edtm.ToString & "'" & vbCrLf & _
                "  PrcsDat.Prut: '" & PrcsDat.Prut.ToString & "'" & vbCrLf & _
                "  PrcsDat.Prgp: '" & PrcsDat.Prgp.ToString & "'" & vbCrLf & _
                "  PrcsDat.Name: '" & PrcsDat.Name.ToString & "'" & vbCrLf & _
                "  PrcsDat.Text: '" & PrcsDat.Text.ToString & "'" & vbCrLf & _
                "  PrcsDat.Abbr: '" & PrcsDat.Abbr.ToString & "'" & vbCrLf & _
                "  PrcsDat.Fctr: '" & PrcsDat.Fctr.ToString & "'" & vbCrLf & _
                "  PrcsDat.User: '" & PrcsDat.User.ToString & "'" & vbCrLf & _
                "  PrcsDat.Dsbl: '" & PrcsDat.Dsbl.ToString & "'" & vbCrLf & _
                "  PrcsDat.Rfc: '" & PrcsDat.Rfc.ToString & "'" & vbCrLf & _
                "  PrcsDat.Trtm: '" & PrcsDat.Trtm.ToString & "'" & vbCrLf & _
                "--- end of PrcsDat record ---" & vbCrLf

    End Function

#End Region

End Class
