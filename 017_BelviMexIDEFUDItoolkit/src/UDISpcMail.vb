Imports BelviMex.Diagnostics
Imports BelviMex.Interop.quameTo
''' <summary>
''' Holds the outcome of the last Process call for the caller to read. Process resets Error,
''' ErrorMessage, RetryDocument and StatusCode on each call.
''' </summary>
Friend Class UDISpcMail

    Private mblnError As Boolean = False
    Private mstrLastMessage As String = ""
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
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Processes the specified UDI Spc Mail record.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As EventLogger,
                            ByRef Database As Database,
                            ByRef IDEFSpcMail As BelviMex.Interop.quameTo.SpcMail,
                            ByRef DBPartGrp As BelviMex.Interop.quameTo.PartGrp,
                            ByRef DBPartDat As BelviMex.Interop.quameTo.PartDat,
                            ByRef DBPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp,
                            ByRef DBPrcsDat As BelviMex.Interop.quameTo.PrcsDat,
                            ByRef DBTestGrp As BelviMex.Interop.quameTo.TestGrp,
                            ByRef DBTestDat As BelviMex.Interop.quameTo.TestDat,
                            ByRef DBEmplInf As BelviMex.Interop.quameTo.EmplInf,
                            ByVal UpdateFields As Boolean,
                            ByVal SubType As String,
                            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf,
                            ByVal Crtm As Date,
                            ByVal Edtm As Date) As Boolean

        Dim DBSpcMail As BelviMex.Interop.quameTo.SpcMail
        ' Clear the per-call results before any early return, so a success after a failed
        ' document does not report the earlier error or retry.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing SpcMail record!")

        'first check to see if the IDEF object is available
        If IDEFSpcMail Is Nothing Then
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpcMail record not available")
            ' A missing incoming record counts as success and touches no table.
            Return True
        End If
        'Crtm and Edtm Fields need to be populated
        'Populate from the supplied values when the subtype is SpcMail.

        If StrComp(SubType, "SpcMail", CompareMethod.Text) = 0 Then
            ' Supplied times are used only when they are real values (see IsDefaultDate).
            ' ToUniversalTime treats Local and Unspecified kinds as local time and leaves Utc
            ' values unchanged.
            If IsDefaultDate(Crtm) = False Then
                IDEFSpcMail.Crtm = Crtm.ToUniversalTime
                IDEFSpcMail.CrtmFlag = SQLFlagConstants.UpdateField
            End If
            If IsDefaultDate(Edtm) = False Then
                IDEFSpcMail.Edtm = Edtm.ToUniversalTime
                IDEFSpcMail.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            If Not DBUser Is Nothing Then
                ' A User the incoming record already flagged wins. DBUser only fills the field
                ' when the feed did not send one.
                If (IDEFSpcMail.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
                    IDEFSpcMail.User = DBUser.Empl
                    IDEFSpcMail.UserFlag = SQLFlagConstants.UpdateField
                End If
            End If
        End If
        'Find record
        DBSpcMail = New SpcMail

        Select Case FindRecord(EventLogger, Database, IDEFSpcMail, DBSpcMail, DBPartGrp, DBPartDat, DBPrcsGrp, DBPrcsDat, DBTestGrp, DBTestDat, DBEmplInf, SubType, DBUser)
            ' FindRecord has already set the status to scMissingForeignKey. This is a hard
            ' error with no retry, since resending the same document cannot supply the missing
            ' key.
            Case UDIToolkit.FindResults.MissingRequiredKey
                'missing a required field - error!
                mblnError = True
                mstrLastMessage = "Missing Required Keys for SpcMail record"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage)
                Process = False
            Case UDIToolkit.FindResults.RecordNotFound
                'will bypass add if SubType isn't SpcMail
                If SubType.Length > 0 And StrComp(SubType, "SpcMail", CompareMethod.Text) <> 0 Then
                    'bypass add
                    'The down stream update should populate this table correctly
                    'when this part is populated and updated.
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for SpcMail because it was sourced from " & SubType & " table")
                    ' Error stays False. The document is only marked for retry, so it can be
                    ' resent once the upstream record exists.
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False
                Else
                    'insert
                    mstrLastMessage = "Performing Insert of SpcMail record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = AddRecord(EventLogger, Database, IDEFSpcMail, DBSpcMail, SubType, DBPartGrp, DBPartDat, DBPrcsGrp, DBPrcsDat, DBTestGrp, DBTestDat, DBEmplInf, DBUser)
                End If
            Case UDIToolkit.FindResults.Success
                'update
                'will bypass update if SubType isn't SpcMail
                If SubType.Length > 0 And StrComp(SubType, "SpcMail", CompareMethod.Text) <> 0 Then
                    'bypass update
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for SpcMail because it was sourced from " & SubType & " table")
                    ' Nothing is written to the table on this path, yet the call counts as
                    ' success. The found record is passed to AddRec on the incoming object.
                    IDEFSpcMail.AddRec(DBSpcMail)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = True
                Else
                    mstrLastMessage = "Performing Update on SpcMail record"
                    ' Must run before UpdateRecord. It fills every unflagged field from the
                    ' database and leaves the flags as they are, so merged values never count
                    ' as changes.
                    MergeRecords(IDEFSpcMail, DBSpcMail)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = UpdateRecord(EventLogger, Database, IDEFSpcMail, DBSpcMail, DBPartGrp, DBPartDat, DBPrcsGrp, DBPrcsDat, DBTestGrp, DBTestDat, DBEmplInf, UpdateFields, DBUser)
                End If

            ' FindRecord has already set the message and scFindRecordException. The document
            ' is retried, but Error is not set.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                Process = False
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!")
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Process = False
        End Select
        'release the object so we don't leave a dangling connection
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBSpcMail)
    End Function

    ''' <summary>
    ''' Attempts to locate a matching record
    ''' </summary>
    ''' <param name="EventLogger">Instance of EventLogger</param>
    ''' <param name="Database">Instance of Database</param>
    ''' <param name="IDEFSpcMail">Reference to IDEF SpcMail object</param>
    ''' <param name="DBSpcMail">Database object to be populated</param>
    ''' <returns>A FindResults value describing the outcome of the search</returns>
    ''' <remarks>DBSpcMail will represent the database record if a matching record is located or the search criteria if one is not</remarks>
    Private Function FindRecord(ByRef EventLogger As EventLogger,
                                ByRef Database As Database,
                                ByRef IDEFSpcMail As BelviMex.Interop.quameTo.SpcMail,
                                ByRef DBSpcMail As BelviMex.Interop.quameTo.SpcMail,
                                ByRef DBPartGrp As BelviMex.Interop.quameTo.PartGrp,
                                ByRef DBPartDat As BelviMex.Interop.quameTo.PartDat,
                                ByRef DBPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp,
                                ByRef DBPrcsDat As BelviMex.Interop.quameTo.PrcsDat,
                                ByRef DBTestGrp As BelviMex.Interop.quameTo.TestGrp,
                                ByRef DBTestDat As BelviMex.Interop.quameTo.TestDat,
                                ByRef DBEmplInf As BelviMex.Interop.quameTo.EmplInf,
                                ByRef SubType As String _
                                , ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As UDIToolkit.FindResults

        Try
            'Establish the SQL where clause of the request
            'Use the Mail number if available.  Otherwise use Part and Test if possible.
            ' the PowerPack will sort everything else out
            If IDEFSpcMail.Mail Then
                ' A nonzero Mail number is the whole search key, and the Part, Process, Test
                ' and Empl keys are ignored. Mail = 0 falls through to the key-based search
                ' below.
                DBSpcMail.Mail = IDEFSpcMail.Mail
                DBSpcMail.MailFlag = SQLFlagConstants.WhereEqual
            Else
                'for the find we need at least an empl
                If DBEmplInf Is Nothing OrElse DBEmplInf.Empl = 0 Then
                    'we're hosed.  can't figure out who this belongs to!
                    mstrLastMessage = "Missing Required key SpcMail.Empl"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & ControlChars.NewLine & "Parsed " & GetRecordDetail("SpcMail.FindRecord", "Parsed from XML", IDEFSpcMail) & ControlChars.NewLine & "Search " & GetRecordDetail("SpcMail.FindRecord", "Parsed from XML", DBSpcMail))
                    ' Without an Empl the search cannot be scoped at all. Process turns this
                    ' result into a non-retried error.
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If

                'we need to supply the top level keys: empl
                DBSpcMail.Empl = DBEmplInf.Empl
                DBSpcMail.EmplFlag = SQLFlagConstants.WhereEqual
                'if the user didn't give us the group they can choose all by not sending it
                If Not DBPartGrp Is Nothing Then
                    ' Each optional key narrows the search only when it was resolved. An
                    ' absent one is left out of the where clause rather than matched against
                    ' zero.
                    DBSpcMail.Ptgp = DBPartGrp.Ptgp
                    DBSpcMail.PtgpFlag = SQLFlagConstants.WhereEqual
                End If
                'If the Part is missing it's not a show-stopper
                If Not DBPartDat Is Nothing Then
                    DBSpcMail.Part = DBPartDat.Part
                    DBSpcMail.PartFlag = SQLFlagConstants.WhereEqual
                End If
                If Not DBPrcsGrp Is Nothing Then
                    DBSpcMail.Prgp = DBPrcsGrp.Prgp
                    DBSpcMail.PrgpFlag = SQLFlagConstants.WhereEqual
                End If
                If Not DBPrcsDat Is Nothing Then
                    DBSpcMail.Prcs = DBPrcsDat.Prcs
                    DBSpcMail.PrcsFlag = SQLFlagConstants.WhereEqual
                End If
                If Not DBTestGrp Is Nothing Then
                    DBSpcMail.Tsgp = DBTestGrp.Tsgp
                    DBSpcMail.TsgpFlag = SQLFlagConstants.WhereEqual
                End If

                If Not DBTestDat Is Nothing Then
                    DBSpcMail.Test = DBTestDat.Test
                    DBSpcMail.TestFlag = SQLFlagConstants.WhereEqual
                End If
            End If

            ' On a miss, DBSpcMail still holds only the search criteria. The insert path
            ' writes IDEFSpcMail, not this object.
            If DBSpcMail.Find(Database, 0) = False Then
                mstrLastMessage = "Record not found in SpcMail table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & ControlChars.NewLine & "Parsed " & GetRecordDetail("SpcMail.FindRecord", "Parsed from XML", IDEFSpcMail) & ControlChars.NewLine & "Search " & GetRecordDetail("SpcMail.FindRecord", "Parsed from XML", DBSpcMail))
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            Else
                mstrLastMessage = "Record found in SpcMail table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage)
                Return UDIToolkit.FindResults.Success
            End If
        Catch ex As Exception
            ' Any exception here, including one from Find itself, is reported as retryable.
            ' The text of the previous step stays at the end of the message.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during SpcMail Find" & ControlChars.NewLine & GetRecordDetail("SpcMail.FindRecord", "Parsed from XML", IDEFSpcMail) & ControlChars.NewLine & GetRecordDetail("SpcMail.FindRecord", "Database", DBSpcMail) & ControlChars.NewLine & ex.Message & ControlChars.NewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try
    End Function

    ''' <summary>
    ''' Updates an existing record
    ''' </summary>
    ''' <param name="EventLogger">Instance of EventLogger object</param>
    ''' <param name="Database">Instance of Database object</param>
    ''' <param name="IDEFSpcMail">Reference to IDEF SpcMail object</param>
    ''' <param name="DBSpcMail">Reference to Database SpcMail object</param>
    ''' <param name="DBPartGrp">Reference to Database PartGrp object</param>
    ''' <param name="DBPartDat">Reference to Database PartDat object</param>
    ''' <param name="DBPrcsGrp">Reference to Database PrcsGrp object</param>
    ''' <param name="DBPrcsDat">Reference to Database PrcsDat object</param>
    ''' <param name="DBTestGrp">Reference to Database TestGrp object </param>
    ''' <param name="DBTestDat">Reference to Database TestDat object</param>
    ''' <param name="DBEmplInf">Reference to Database EmplInf object</param>
    ''' <returns>True if successfully updated, false otherwise.</returns>
    Private Function UpdateRecord(ByRef EventLogger As EventLogger,
                                  ByRef Database As Database,
                                  ByRef IDEFSpcMail As BelviMex.Interop.quameTo.SpcMail,
                                  ByRef DBSpcMail As BelviMex.Interop.quameTo.SpcMail,
                                  ByRef DBPartGrp As BelviMex.Interop.quameTo.PartGrp,
                                  ByRef DBPartDat As BelviMex.Interop.quameTo.PartDat,
                                  ByRef DBPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp,
                                  ByRef DBPrcsDat As BelviMex.Interop.quameTo.PrcsDat,
                                  ByRef DBTestGrp As BelviMex.Interop.quameTo.TestGrp,
                                  ByRef DBTestDat As BelviMex.Interop.quameTo.TestDat,
                                  ByRef DBEmplInf As BelviMex.Interop.quameTo.EmplInf,
                                  ByVal UpdateFields As Boolean,
                                  ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        ' Set only by the field comparisons below. It decides whether Edit is called at all.
        Dim blnChanges As Boolean

        With IDEFSpcMail
            'AV-5664
            'even though the find may have determined this was an update
            'now we need to verify that the data is in fact newer than
            'what's already been determined in the database
            If ((.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso (.Edtm <= DBSpcMail.Edtm) Then
                mstrLastMessage = "Stale SpcMail data detected - Update Aborted"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & ControlChars.NewLine & "Edit Times: IDEF[" & .Edtm.ToString & "] <= DB[" & DBSpcMail.Edtm.ToString & "]")
                Return True
            End If

            ' Checked after the stale test, so stale data is logged as stale even when updates
            ' are off. Both paths return success without writing.
            If UpdateFields = False Then
                mstrLastMessage = "SpcMail record found - Updates Disabled!"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage)
                Return True
            End If

            Try

                ''''''''''''''''''''''''''''''''''
                'Populate Foreign Keys
                'only if the key values were available who's tables would not catch them.

                If Not DBPartGrp Is Nothing Then
                    ' These keys go onto the incoming object only. DBSpcMail, which Edit
                    ' saves, is not given them, and the checks below skip them, so a change of
                    ' keys alone never causes a save.
                    .Ptgp = DBPartGrp.Ptgp
                    .PtgpFlag = SQLFlagConstants.UpdateField
                End If
                'If the Part is missing it's not a show-stopper
                If Not DBPartDat Is Nothing Then
                    .Part = DBPartDat.Part
                    .PartFlag = SQLFlagConstants.UpdateField
                End If
                If Not DBPrcsGrp Is Nothing Then
                    .Prgp = DBPrcsGrp.Prgp
                    .PrgpFlag = SQLFlagConstants.UpdateField
                End If
                If Not DBPrcsDat Is Nothing Then
                    .Prcs = DBPrcsDat.Prcs
                    .PrcsFlag = SQLFlagConstants.UpdateField
                End If
                If Not DBTestGrp Is Nothing Then
                    .Tsgp = DBTestGrp.Tsgp
                    .TsgpFlag = SQLFlagConstants.UpdateField
                End If
                If Not DBTestDat Is Nothing Then
                    .Test = DBTestDat.Test
                    .TestFlag = SQLFlagConstants.UpdateField
                End If

                If Not DBEmplInf Is Nothing Then
                    .Empl = DBEmplInf.Empl
                    .EmplFlag = SQLFlagConstants.UpdateField
                End If


                ''''''''''''''''''''''''''''''''''''''''''''''''


                'for those fields that have been populated from the IDEF record
                'see if what is in the database is different or if it is the same.
                'if they are the same then the record does not need to be updated.
                blnChanges = False

                '.Mail key
                'Don't populate this field.  If it is changing you have
                'find a new record and send it along

                '.Crtm field
                If ((.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso Not (DBSpcMail.Crtm = .Crtm) Then
                    ' A field counts only when the feed flagged it and its value differs. Only
                    ' differing fields get the UpdateField flag on DBSpcMail, so matching
                    ' values are not rewritten.
                    blnChanges = True
                    DBSpcMail.Crtm = .Crtm
                    DBSpcMail.CrtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpcMail.Crtm field updated!")
                End If

                '.Edtm field
                If ((.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso Not (DBSpcMail.Edtm = .Edtm) Then
                    ' Whenever Edtm is flagged, it is strictly newer than the database value,
                    ' because the stale check has already returned otherwise. A flagged Edtm
                    ' therefore always marks the record as changed.
                    blnChanges = True
                    DBSpcMail.Edtm = .Edtm
                    DBSpcMail.EdtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpcMail.Edtm field updated!")
                End If

                'not using .Ptgp, .Part, .Prgp, .Prcs, .Tsgp, .Test or .Empl fields
                '.Flag field
                If ((.FlagFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso Not (DBSpcMail.Flag = .Flag) Then
                    blnChanges = True
                    DBSpcMail.Flag = .Flag
                    DBSpcMail.FlagFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpcMail.Flag field updated!")
                End If
                '.User field
                If ((.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso Not (DBSpcMail.User = .User) Then
                    blnChanges = True
                    DBSpcMail.User = .User
                    DBSpcMail.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpcMail.User field updated!")
                End If


                '.Dsbl
                If ((.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso Not (DBSpcMail.Dsbl = .Dsbl) Then
                    blnChanges = True
                    DBSpcMail.Dsbl = .Dsbl
                    DBSpcMail.DsblFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpcMail.Dsbl field updated!")
                End If
                '.Rfc
                If ((.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso Not (DBSpcMail.Rfc = .Rfc) Then
                    blnChanges = True
                    DBSpcMail.Rfc = .Rfc
                    DBSpcMail.RfcFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpcMail.Rfc field updated!")
                End If


                '.User field
                If ((.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso Not (DBSpcMail.User = .User) Then
                    blnChanges = True
                    DBSpcMail.User = .User
                    DBSpcMail.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpcMail.User field updated!")
                End If

                ' An identical record is a success with Error False and retry off. The status
                ' keeps the scNone set by Process.
                If blnChanges = False Then
                    'no change no record update
                    'INF-192 IDEF does not treat this as an error
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The SpcMail record matches the record in the database - no update performed")
                    Return True
                End If

                If Not UpdateFields Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The SpcMail table not updated - UpdateFields Flag is False")
                    Return True
                End If

                'Attempt the save based on locating the record
                If Not DBSpcMail.Edit(Database) Then
                    ' A failed Edit is both an error and retryable, so the caller will resend
                    ' the document.
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Unable to edit SpcMail record.  Edit Failed!  Will Retry in 5 seconds." & ControlChars.NewLine & GetRecordDetail("SpcMail.UpdateRecord", "Database", DBSpcMail) & ControlChars.NewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                    Return False
                End If

                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpcMail record successfully updated")
            Catch ex As Exception
                ' The message leads with the database record's values at the time of the
                ' failure, including any fields already copied above.
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Excepion updating SpcMail record" & ControlChars.NewLine & GetRecordDetail("SpcMail.UpdateRecord", "Database", DBSpcMail) & ControlChars.NewLine & ex.Message & ControlChars.NewLine & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
                Return False
            End Try
        End With
        Return True
    End Function
    'SM-16880
    Private Function AddRecord(ByRef EventLogger As EventLogger,
                                ByRef Database As Database,
                                ByRef IDEFSpcMail As BelviMex.Interop.quameTo.SpcMail,
                                ByRef DBSpcMail As BelviMex.Interop.quameTo.SpcMail,
                                ByRef SubType As String,
                                ByRef DBPartGrp As BelviMex.Interop.quameTo.PartGrp,
                                ByRef DBPartDat As BelviMex.Interop.quameTo.PartDat,
                                ByRef DBPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp,
                                ByRef DBPrcsDat As BelviMex.Interop.quameTo.PrcsDat,
                                ByRef DBTestGrp As BelviMex.Interop.quameTo.TestGrp,
                                ByRef DBTestDat As BelviMex.Interop.quameTo.TestDat,
                                ByRef DBEmplInf As BelviMex.Interop.quameTo.EmplInf,
                                ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        Try
            ''''''''''''''''''''''''''''''''''
            'Populate Foreign Keys

            If Not DBPartGrp Is Nothing Then
                ' On insert the resolved keys are flagged UpdateField on the incoming object
                ' so the add writes them. Keys that were not resolved keep whatever the feed
                ' sent.
                IDEFSpcMail.Ptgp = DBPartGrp.Ptgp
                IDEFSpcMail.PtgpFlag = SQLFlagConstants.UpdateField
            End If
            'If the Part is missing it's not a show-stopper
            If Not DBPartDat Is Nothing Then
                IDEFSpcMail.Part = DBPartDat.Part
                IDEFSpcMail.PartFlag = SQLFlagConstants.UpdateField
            End If
            If Not DBPrcsGrp Is Nothing Then
                IDEFSpcMail.Prgp = DBPrcsGrp.Prgp
                IDEFSpcMail.PrgpFlag = SQLFlagConstants.UpdateField
            End If
            If Not DBPrcsDat Is Nothing Then
                IDEFSpcMail.Prcs = DBPrcsDat.Prcs
                IDEFSpcMail.PrcsFlag = SQLFlagConstants.UpdateField
            End If
            If Not DBTestGrp Is Nothing Then
                IDEFSpcMail.Tsgp = DBTestGrp.Tsgp
                IDEFSpcMail.TsgpFlag = SQLFlagConstants.UpdateField
            End If
            If Not DBTestDat Is Nothing Then
                IDEFSpcMail.Test = DBTestDat.Test
                IDEFSpcMail.TestFlag = SQLFlagConstants.UpdateField
            End If

            If Not DBEmplInf Is Nothing Then
                IDEFSpcMail.Empl = DBEmplInf.Empl
                IDEFSpcMail.EmplFlag = SQLFlagConstants.UpdateField
            End If


            'Default the Crtm and Edtm when the record was not sourced from the SpcMail table.
            'Spc Mail table crtm and edtm fields previously were not populated by the add.
            ' In this version of UDI Toolkit, we will set the values to server time.

            If StrComp(SubType, "SpcMail", CompareMethod.Text) <> 0 Then
                ' Process reaches this method only for an empty SubType or "SpcMail", so in
                ' practice this stamping runs only for an empty SubType. Because there are two
                ' separate Now calls, Edtm can be a few ticks later than Crtm.
                IDEFSpcMail.Crtm = Now.ToUniversalTime()
                IDEFSpcMail.CrtmFlag = SQLFlagConstants.UpdateField

                IDEFSpcMail.Edtm = Now.ToUniversalTime()
                IDEFSpcMail.EdtmFlag = SQLFlagConstants.UpdateField
            End If


            ''''''''''''''''''''''''''''''''''''''''''''''''
            If IDEFSpcMail.Mail Then
                'Insert allowed with Mail key populated 
                If Not IDEFSpcMail.Add(Database, CType(&H60000000, DatabaseAddConstants)) Then
                    ' This branch is taken for a nonzero Mail number, which is inserted with
                    ' the add options above. A failure is an error and is retried.
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding SpcMail record.  Will Retry." & ControlChars.NewLine & GetRecordDetail("SpcMail.AddRecord", "Parsed from XML", IDEFSpcMail) & ControlChars.NewLine & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpcMail record successfully added to database")
                End If
            ElseIf Not IDEFSpcMail.Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
                ' With Mail = 0 the add uses NoAutomaticDate, so Crtm and Edtm come from the
                ' feed, from Process or from the stamping above.
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Failure adding SpcMail record." & ControlChars.NewLine & GetRecordDetail("SpcMail.AddRecord", "Parsed from XML", IDEFSpcMail) & ControlChars.NewLine & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                Return False
            End If

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to SpcMail table.")
            Return True

        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding SpcMail record" & ControlChars.NewLine & GetRecordDetail("SpcMail.AddRecord", "Parsed from XML", IDEFSpcMail) & ControlChars.NewLine & ex.Message & ControlChars.NewLine & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies database values into every incoming field the feed did not flag with UpdateField
    ''' and leaves the flags untouched. UpdateRecord then sees only the fields the feed actually
    ''' sent as candidate changes. Trtm is merged here but never compared or saved there.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFSpcMail As BelviMex.Interop.quameTo.SpcMail, DBSpcMail As BelviMex.Interop.quameTo.SpcMail)

        'Remember this code is only updating key values
        'any non-key field values hold in the data in the DB record.  
        'Even the Edtm important because it gives you the last time
        'the data were verified! The core of IDEF is designed around
        'making sure the data on both sides is being sent and updated
        'at the same time so if you are not getting a update on the
        'matching record you need to reconcile that some how anyway
        'do not change a field that IDEF did not send and the powerpack did not recognize!
        'NOTE the powerpack USES the findmsg to reconcile keys.
        If (IDEFSpcMail.MailFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then _
                            IDEFSpcMail.Mail = DBSpcMail.Mail
        If (IDEFSpcMail.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then _
                            IDEFSpcMail.Crtm = DBSpcMail.Crtm
        If (IDEFSpcMail.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then _
                            IDEFSpcMail.Edtm = DBSpcMail.Edtm
        If (IDEFSpcMail.FlagFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then _
                       IDEFSpcMail.Flag = DBSpcMail.Flag
        If (IDEFSpcMail.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then _
         IDEFSpcMail.User = DBSpcMail.User
        If (IDEFSpcMail.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then _
                        IDEFSpcMail.Dsbl = DBSpcMail.Dsbl
        If (IDEFSpcMail.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then _
                      IDEFSpcMail.Rfc = DBSpcMail.Rfc
        If (IDEFSpcMail.TrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then _
                     IDEFSpcMail.Trtm = DBSpcMail.Trtm

    End Sub
    'SM-16880
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        ' A date counts as "default" when its year is 1970 or earlier, including the two
        ' exact values below. For example, 1970-06-01, the .NET minimum date and
        ' 1969-12-31 23:59:59 are default, while any date in 1971 is not.
        Dim Dec31st1960 As Date = New DateTime(1960, 12, 31, 23, 59, 59)
        Dim Dec31st1969 As Date = New DateTime(1969, 12, 31, 23, 59, 59)

        If value = Dec31st1960 Then
            Return True
        End If

        If value = Dec31st1969 Then
            Return True
        End If

        ' Compared by year only, so any time on 1970-12-31 is still default.
        If value.Year <= 1970 Then
            Return True
        End If

        Return False

    End Function
    Private Function DefaultDate() As DateTime
        Return DateSerial(1970, 1, 1)

    End Function

    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal SpcMail As BelviMex.Interop.quameTo.SpcMail) As String
        ' A missing record still yields the section header, so log lines keep the same shape.
        If SpcMail Is Nothing Then Return "Reported From: " & Section & " [" & Source & "]" & ControlChars.NewLine & "<record empty>"
        Return "Reported From: " & Section & " [" & Source & "]" _
                    & "--- start of SpcMail record ---" & ControlChars.NewLine _
                    & "  SpcMail.Mail: '" & SpcMail.Mail.ToString & "'" & ControlChars.NewLine _
                    & "  SpcMail.Crtm: '" & SpcMail.Crtm.ToString & "'" & ControlChars.NewLine _
                    & "  SpcMail.Edtm: '" & SpcMail.Edtm.ToString & "'" & ControlChars.NewLine _
                    & "  SpcMail.Ptgp: '" & SpcMail.Ptgp.ToString & "'" & ControlChars.NewLine _
                    & "  SpcMail.Part: '" & SpcMail.Part.ToString & "'" & ControlChars.NewLine _
                    & "  SpcMail.Prgp: '" & SpcMail.Prgp.ToString & "'" & ControlChars.NewLine _
                    & "  SpcMail.Prcs: '" & SpcMail.Prcs.ToString & "'" & ControlChars.NewLine _
                    & "  SpcMail.Tsgp: '" & SpcMail.Tsgp.ToString & "'" & ControlChars.NewLine _
                    & "  SpcMail.Test: '" & SpcMail.Test.ToString & "'" & ControlChars.NewLine _
                    & "  SpcMail.Empl: '" & SpcMail.Empl.ToString & "'" & ControlChars.NewLine _
                    & "  SpcMail.Flag: '" & SpcMail.Flag.ToString & "'" & ControlChars.NewLine _
                    & "  SpcMail.User: '" & SpcMail.User.ToString & "'" & ControlChars.NewLine _
                    & "  SpcMail.Dsbl: '" & SpcMail.Dsbl.ToString & "'" & ControlChars.NewLine _
                    & "  SpcMail.Rfc: '" & SpcMail.Rfc.ToString & "'" & ControlChars.NewLine _
                    & "  SpcMail.Trtm: '" & SpcMail.Trtm.ToString & "'" & ControlChars.NewLine _
                    & "--- end of SpcMail record ---" & ControlChars.NewLine
    End Function
End Class
