' Reconciles one parsed PrcsStateLog record with its database row. Process clears the outcome
' fields and, when SubType is PrcsStateLog, stamps Crtm, Edtm and User onto the parsed record.
' FindRecord then builds a search record from the parsed Id, or from the Prcs, Part and Time keys,
' and looks it up. On the find result, Process either inserts through AddRecord, or fills unset
' parsed fields with MergeRecords and writes changed fields through UpdateRecord, or skips the
' write when SubType names another table. Each step reports through four shared fields (error
' flag, last message, retry flag, status code), which callers read through the read-only
' properties after Process returns. Per-field flag values decide SQL use: UpdateField marks a
' value to write, and WhereEqual marks a search key.
Imports BelviMex.Diagnostics
Imports BelviMex.Interop

''' <summary>
''' Holds the outcome of the latest Process call for its caller; the properties reflect only that
''' call, because each call resets the backing fields before any work.
''' </summary>
Friend Class UDIPrcsStateLog
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Carries the most recent message; failure paths in the helpers append this earlier text at
    ''' the end of the new message, so one string can hold a chain of causes.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Set when the caller should resubmit the document later. This happens on a find exception, on
    ''' a referenced row missing while the record came from another SubType, and on a failed or
    ''' throwing insert or edit.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Starts at scNone and is overwritten by whichever step last classifies the outcome; skip
    ''' paths such as stale data or disabled updates leave it at scNone.
    ''' </summary>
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
    ''' Returns True when the row was inserted, updated, found unchanged, deliberately skipped, or
    ''' when no parsed record was given. Returns False for missing keys, a referenced row missing
    ''' under a foreign SubType, and find, insert or edit failures. The helpers change
    ''' IDEFPrcsStateLog's fields in place, so the caller sees the merged and stamped values
    ''' afterwards.
    ''' </summary>
    Friend Function Process( _
                                ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                                ByRef Database As quameTo.Database, _
                                ByRef IDEFPrcsStateLog As quameTo.PrcsStateLog, _
                                ByRef DBPrcsDat As quameTo.PrcsDat, _
                                ByRef DBPrcsStateDef As quameTo.PrcsStateDef, _
                                ByRef DBPartDat As quameTo.PartDat, _
                                ByRef DBWkstInf As quameTo.WkstInf, _
                                ByVal UpdateFields As Boolean, _
                                ByVal SubType As String, _
                                ByRef DBUser As quameTo.EmplInf, _
                                ByVal Crtm As System.DateTime, _
                                ByVal Edtm As System.DateTime _
                                ) As Boolean

        Dim DBPrcsStateLog As quameTo.PrcsStateLog
        Dim eFindRecordResult As UDIToolkit.FindResults

        ' Error, message, retry flag and StatusCode are cleared on every call.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing PrcsStateLog record!")

        ' A missing parsed record is not treated as a failure: True is returned with status scNone
        ' and no lookup is attempted.
        If IDEFPrcsStateLog Is Nothing Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsStateLog record not available")
            Return True
        End If

        ' The caller's Crtm and Edtm apply only when SubType equals PrcsStateLog, compared
        ' case-insensitively. A value IsDefaultDate rejects, such as 1970-01-01 or DateTime's
        ' default, leaves the parsed field untouched. Accepted values are converted to UTC before
        ' storing.
        If StrComp(SubType, "PrcsStateLog", CompareMethod.Text) = 0 Then
            If Not IsDefaultDate(Crtm) Then
                IDEFPrcsStateLog.Crtm = Crtm.ToUniversalTime()
                IDEFPrcsStateLog.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If Not IsDefaultDate(Edtm) Then
                IDEFPrcsStateLog.Edtm = Edtm.ToUniversalTime()
                IDEFPrcsStateLog.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If Not DBUser Is Nothing Then
                ' A User the parser already flagged as UpdateField takes priority over DBUser; the
                ' bit test keeps that explicit value and only fills User when the document left it
                ' unset.
                If (IDEFPrcsStateLog.UserFlag And quameTo.SQLFlagConstants.UpdateField) <> quameTo.SQLFlagConstants.UpdateField Then
                    IDEFPrcsStateLog.User = DBUser.Empl
                    IDEFPrcsStateLog.UserFlag = quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If

        ' Search record that FindRecord fills with WhereEqual keys; after a successful Find it
        ' holds the stored row, which MergeRecords and UpdateRecord compare against.
        DBPrcsStateLog = New quameTo.PrcsStateLog

        eFindRecordResult = FindRecord(EventLogger, Database, IDEFPrcsStateLog, DBPrcsStateLog, DBPrcsDat, DBPartDat, SubType, DBUser)


        Select Case eFindRecordResult
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for PrcsStateLog record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage)
                Process = False

            Case UDIToolkit.FindResults.RecordNotFound
                ' An empty SubType or PrcsStateLog means the record came from its own table, so a
                ' missing row is inserted. Any other SubType means the record was only a
                ' reference, so the document is flagged for retry with scReferenceNotFound instead
                ' of creating a row.
                If SubType.Length > 0 And StrComp(SubType, "PrcsStateLog", CompareMethod.Text) <> 0 Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for PrcsStateLog because it was sourced from " & SubType & " table")
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False
                Else
                    mstrLastMessage = "Performing Insert of PrcsStateLog record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    ' AddRecord's result becomes the return value; on failure it sets its own
                    ' error flag, retry flag, message and status.
                    Process = AddRecord(EventLogger, Database, IDEFPrcsStateLog, DBPrcsStateLog, SubType, DBPrcsDat, DBPrcsStateDef, DBPartDat, DBWkstInf, DBUser)
                End If

            Case UDIToolkit.FindResults.Success
                ' Same SubType test as the not-found branch: a record sourced from another table
                ' must not overwrite the stored row.
                If SubType.Length > 0 And StrComp(SubType, "PrcsStateLog", CompareMethod.Text) <> 0 Then
                    'Do not overwrite prcsstatelog with data retrieved from userprcs
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for PrcsStateLog because it was sourced from " & SubType & " table")
                    'merge current state of prcs_state_log into IDEF structure to preserve data
                    IDEFPrcsStateLog.AddRec(DBPrcsStateLog)
                    Process = True
                Else
                    mstrLastMessage = "Performing Update on PrcsStateLog record"
                    'merge current state of DBPrcsStateLog into IDEFPrcsStateLog
                    MergeRecords(IDEFPrcsStateLog, DBPrcsStateLog)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    ' UpdateRecord sees the merged parsed record, so unflagged fields already
                    ' equal the stored row and cannot count as changes.
                    Process = UpdateRecord(EventLogger, Database, IDEFPrcsStateLog, DBPrcsStateLog, DBPrcsDat, DBPrcsStateDef, DBPartDat, DBWkstInf, UpdateFields, DBUser)
                End If

            ' FindRecord already set the message and scFindRecordException; this branch only sets
            ' the retry flag and the return value.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                Process = False

            ' Reached only if FindRecord returns a FindResults value not handled above; it is
            ' logged as a failure and not retried.
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!")
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Process = False

        End Select

        ' Releases the COM search record created above once the Select completes; the parsed
        ' record and the lookup records belong to the caller and are left alone.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBPrcsStateLog)

    End Function
    ''' <summary>
    ''' Fills DBPrcsStateLog with search keys, then calls Find, which on success leaves the matched
    ''' row's values in DBPrcsStateLog. A nonzero parsed Id is the only key when present. Otherwise
    ''' Prcs is required, Part is added when DBPartDat is given, and Time completes the key.
    ''' </summary>
    Private Function FindRecord( _
                            ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                            ByRef Database As quameTo.Database, _
                            ByRef IDEFPrcsStateLog As quameTo.PrcsStateLog, _
                            ByRef DBPrcsStateLog As quameTo.PrcsStateLog, _
                            ByRef DBPrcsDat As quameTo.PrcsDat, _
                            ByRef DBPartDat As quameTo.PartDat, _
                            ByRef SubType As String, _
                            ByRef DBUser As quameTo.EmplInf _
                        ) As UDIToolkit.FindResults

        Try

            If IDEFPrcsStateLog.Id <> 0 Then
                DBPrcsStateLog.Id = IDEFPrcsStateLog.Id
                DBPrcsStateLog.IdFlag = quameTo.SQLFlagConstants.WhereEqual
            Else

                ' OrElse stops DBPrcsDat.Prcs from being read when DBPrcsDat is Nothing; a zero
                ' Prcs counts as missing as well.
                If DBPrcsDat Is Nothing OrElse DBPrcsDat.Prcs = 0 Then
                    mstrLastMessage = "Missing Required key PrcsStateLog.Prcs"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                    mstrLastMessage & vbCrLf & _
                    "Parsed " & GetRecordDetail("PrcsStateLog.FindRecord", "Parsed from XML", IDEFPrcsStateLog) & vbCrLf & _
                    "Search " & GetRecordDetail("PrcsStateLog.FindRecord", "Parsed from XML", DBPrcsStateLog))
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                Else
                    DBPrcsStateLog.Prcs = DBPrcsDat.Prcs
                    DBPrcsStateLog.PrcsFlag = quameTo.SQLFlagConstants.WhereEqual
                    If Not DBPartDat Is Nothing Then
                        DBPrcsStateLog.Part = DBPartDat.Part
                        DBPrcsStateLog.PartFlag = quameTo.SQLFlagConstants.WhereEqual
                    End If
                End If

                ' A parsed Time that IsDefaultDate treats as empty is replaced with DefaultDate
                ' and flagged UpdateField, so the search then uses 1970-01-01. The warning is
                ' logged only when the parser had not flagged Time itself.
                If IsDefaultDate(IDEFPrcsStateLog.Time) Then
                    If (IDEFPrcsStateLog.TimeFlag And quameTo.SQLFlagConstants.UpdateField) <> quameTo.SQLFlagConstants.UpdateField Then
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Warning, "Date not included in XML package.  Default date assumed.")
                    End If
                    IDEFPrcsStateLog.Time = DefaultDate()
                    IDEFPrcsStateLog.TimeFlag = quameTo.SQLFlagConstants.UpdateField
                End If

                ' After the step above, Time reaches the else branch only when it holds a real
                ' date that the parser never flagged UpdateField, for example a 2020 value with a
                ' zero flag.
                If (IDEFPrcsStateLog.TimeFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                    DBPrcsStateLog.Time = IDEFPrcsStateLog.Time
                    DBPrcsStateLog.TimeFlag = quameTo.SQLFlagConstants.WhereEqual
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Setting PrcsStateLog.Time = '" & IDEFPrcsStateLog.Time.ToString & "'")
                Else
                    ' An unflagged real Time is not trusted as a key, and 1970-01-01 is searched
                    ' instead. Under a foreign SubType this returns Success without calling Find,
                    ' so Process merges this unsearched record into the parsed one. Otherwise it
                    ' is reported as a missing unique key.
                    DBPrcsStateLog.Time = DefaultDate()
                    DBPrcsStateLog.TimeFlag = quameTo.SQLFlagConstants.WhereEqual
                    If SubType.Length > 0 And StrComp(SubType, "PrcsStateLog", CompareMethod.Text) <> 0 Then
                        Return UDIToolkit.FindResults.Success
                    Else
                        mstrLastMessage = "Missing unique key PrcsStateLog.Time"
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                        mstrLastMessage & vbCrLf & _
                        "Parsed " & GetRecordDetail("PrcsStateLog.FindRecord", "Parsed from XML", IDEFPrcsStateLog) & vbCrLf & _
                        "Search " & GetRecordDetail("PrcsStateLog.FindRecord", "Parsed from XML", DBPrcsStateLog))
                        meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                        Return UDIToolkit.FindResults.MissingRequiredKey
                    End If
                End If
            End If

            ' Only a False from Find means not found; an error thrown inside Find goes to the
            ' Catch below.
            If Not DBPrcsStateLog.Find(Database) Then
                mstrLastMessage = "Record not found in PrcsStateLog table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                mstrLastMessage & vbCrLf & _
                "Parsed " & GetRecordDetail("PrcsStateLog.FindRecord", "Parsed from XML", IDEFPrcsStateLog) & vbCrLf & _
                "Search " & GetRecordDetail("PrcsStateLog.FindRecord", "Parsed from XML", DBPrcsStateLog))
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            Else
                mstrLastMessage = "Record found in PrcsStateLog table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage)
                Return UDIToolkit.FindResults.Success
            End If

        Catch ex As System.Exception
            ' Any exception here, including from Find or from reading the record objects, becomes
            ' FindException with retry set. The message is stored but not logged, so the caller
            ' must read ErrorMessage to see it.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during PrcsStateLog Find" & vbCrLf & GetRecordDetail("PrcsStateLog.FindRecord", "Parsed from XML", IDEFPrcsStateLog) & vbCrLf & GetRecordDetail("PrcsStateLog.FindRecord", "Database", DBPrcsStateLog) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function
    ''' <summary>
    ''' Used when no row matched. Copies keys from the supplied lookup records onto the parsed
    ''' record, requires a nonzero State, stamps times when the source is not PrcsStateLog, then
    ''' inserts the parsed record itself through Add.
    ''' </summary>
    Private Function AddRecord( _
                        ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                        ByRef Database As quameTo.Database, _
                        ByRef IDEFPrcsStateLog As quameTo.PrcsStateLog, _
                        ByRef DBPrcsStateLog As quameTo.PrcsStateLog, _
                        ByRef SubType As String, _
                        ByRef DBPrcsDat As quameTo.PrcsDat, _
                        ByRef DBPrcsStateDef As quameTo.PrcsStateDef, _
                        ByRef DBPartDat As quameTo.PartDat, _
                        ByRef DBWkstInf As quameTo.WkstInf, _
                        ByRef DBUser As quameTo.EmplInf _
                    ) As Boolean


        Try

            ' Each lookup record that is present overrides the parsed value and flags it for
            ' writing; an absent one leaves the parsed value as it was.
            If Not DBPrcsDat Is Nothing Then
                IDEFPrcsStateLog.Prcs = DBPrcsDat.Prcs
                IDEFPrcsStateLog.PrcsFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            If Not DBPartDat Is Nothing Then
                IDEFPrcsStateLog.Part = DBPartDat.Part
                IDEFPrcsStateLog.PartFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            If Not DBPrcsStateDef Is Nothing Then
                IDEFPrcsStateLog.State = DBPrcsStateDef.State
                IDEFPrcsStateLog.StateFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            If Not DBWkstInf Is Nothing Then
                IDEFPrcsStateLog.Wkst = DBWkstInf.Wkst
                IDEFPrcsStateLog.WkstFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            ' State can come from the document or from DBPrcsStateDef; zero from both blocks the
            ' insert with scMissingForeignKey and no retry.
            If IDEFPrcsStateLog.State = 0 Then
                mblnError = True
                mstrLastMessage = "Record Missing Required PrcsStateLog.State Key." & vbCrLf & GetRecordDetail("PrcsStateLog.AddRecord", "Parsed from XML", IDEFPrcsStateLog) & vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                Return False
            End If

            ' Any SubType other than PrcsStateLog, including an empty one, stamps Crtm and Edtm
            ' with the current UTC time. This also replaces values set earlier, because Process
            ' applies caller times only when SubType is PrcsStateLog.
            If StrComp(SubType, "PrcsStateLog", CompareMethod.Text) <> 0 Then
                IDEFPrcsStateLog.Crtm = Now.ToUniversalTime()
                IDEFPrcsStateLog.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
                IDEFPrcsStateLog.Edtm = Now.ToUniversalTime()
                IDEFPrcsStateLog.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            ' A nonzero parsed Id selects a different Add options value than the NoAutomaticDate
            ' used when Id is zero. Both failure paths set the error and retry flags with
            ' scInsertFailure.
            If IDEFPrcsStateLog.Id <> 0 Then
                If Not IDEFPrcsStateLog.Add(Database, CType(&H60000000, quameTo.DatabaseAddConstants)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PrcsStateLog record.  Will Retry." & vbCrLf & GetRecordDetail("PrcsStateLog.AddRecord", "Parsed from XML", IDEFPrcsStateLog) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsStateLog record successfully added to database")
                End If
            Else
                If Not IDEFPrcsStateLog.Add(Database, quameTo.DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PrcsStateLog record." & vbCrLf & GetRecordDetail("PrcsStateLog.AddRecord", "Parsed from XML", IDEFPrcsStateLog) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            ' Logged after either Add path succeeds, so a nonzero-Id insert writes two success
            ' entries.
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to PrcsStateLog table.")

            Return True

        Catch ex As System.Exception
            ' An exception during key copying or Add is reported as scInsertRecordException and
            ' retried, with the earlier message kept at the end.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding PrcsStateLog record" & vbCrLf & GetRecordDetail("PrcsStateLog.AddRecord", "Parsed from XML", IDEFPrcsStateLog) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try


    End Function
    ''' <summary>
    ''' Copies flagged, differing fields from the merged parsed record onto DBPrcsStateLog and calls
    ''' Edit only when at least one differs. Stale data, disabled updates and no-change cases all
    ''' return True, so Process reports success without a write.
    ''' </summary>
    Private Function UpdateRecord( _
                        ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                        ByRef Database As quameTo.Database, _
                        ByRef IDEFPrcsStateLog As quameTo.PrcsStateLog, _
                        ByRef DBPrcsStateLog As quameTo.PrcsStateLog, _
                        ByRef DBPrcsDat As quameTo.PrcsDat, _
                        ByRef DBPrcsStateDef As quameTo.PrcsStateDef, _
                        ByRef DBPartDat As quameTo.PartDat, _
                        ByRef DBWkstInf As quameTo.WkstInf, _
                        ByVal UpdateFields As Boolean, _
                        ByRef DBUser As quameTo.EmplInf _
                    ) As Boolean

        Dim blnChanged As Boolean

        ' Stale check: when the parsed Edtm is flagged and is not later than the stored Edtm,
        ' nothing is written. For example, parsed 10:00 against stored 10:00 is skipped, while
        ' parsed 10:01 continues. An unflagged Edtm was copied from the row by MergeRecords and
        ' bypasses this check.
        If (IDEFPrcsStateLog.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
            If DateTime.Compare(IDEFPrcsStateLog.Edtm, DBPrcsStateLog.Edtm) <= 0 Then
                mstrLastMessage = "Stale PrcsStateLog data detected - Update Aborted"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFPrcsStateLog.Edtm.ToString & "] <= DB[" & DBPrcsStateLog.Edtm.ToString & "]")
                Return True
            End If
        End If

        ' With updates disabled, a found row is still a success; the check runs before any field
        ' is touched.
        If Not UpdateFields Then
            mstrLastMessage = "PrcsStateLog record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage)
            Return True
        End If

        Try

            ' Lookup records override parsed keys as in AddRecord. Prcs and Part are set on the
            ' parsed record but not compared below, so they never trigger an Edit.
            If Not DBPrcsDat Is Nothing Then
                IDEFPrcsStateLog.Prcs = DBPrcsDat.Prcs
                IDEFPrcsStateLog.PrcsFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            If Not DBPartDat Is Nothing Then
                IDEFPrcsStateLog.Part = DBPartDat.Part
                IDEFPrcsStateLog.PartFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            If Not DBPrcsStateDef Is Nothing Then
                IDEFPrcsStateLog.State = DBPrcsStateDef.State
                IDEFPrcsStateLog.StateFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            If Not DBWkstInf Is Nothing Then
                IDEFPrcsStateLog.Wkst = DBWkstInf.Wkst
                IDEFPrcsStateLog.WkstFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            ' Each block below follows one rule: only fields flagged UpdateField on the parsed
            ' record are compared. A differing value is copied onto DBPrcsStateLog and flagged so
            ' Edit writes it, while unflagged fields keep the found row's values.
            If (IDEFPrcsStateLog.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DateTime.Compare(DBPrcsStateLog.Crtm, IDEFPrcsStateLog.Crtm) <> 0 Then
                    blnChanged = True
                    DBPrcsStateLog.Crtm = IDEFPrcsStateLog.Crtm
                    DBPrcsStateLog.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsStateLog.Crtm field updated!")
                End If
            End If

            If (IDEFPrcsStateLog.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DateTime.Compare(DBPrcsStateLog.Edtm, IDEFPrcsStateLog.Edtm) <> 0 Then
                    blnChanged = True
                    DBPrcsStateLog.Edtm = IDEFPrcsStateLog.Edtm
                    DBPrcsStateLog.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsStateLog.Edtm field updated!")
                End If
            End If

            If (IDEFPrcsStateLog.StateFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsStateLog.State <> IDEFPrcsStateLog.State Then
                    blnChanged = True
                    DBPrcsStateLog.State = IDEFPrcsStateLog.State
                    DBPrcsStateLog.StateFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsStateLog.State field updated!")
                End If
            End If

            If (IDEFPrcsStateLog.FntmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DateTime.Compare(DBPrcsStateLog.Fntm, IDEFPrcsStateLog.Fntm) <> 0 Then
                    blnChanged = True
                    DBPrcsStateLog.Fntm = IDEFPrcsStateLog.Fntm
                    DBPrcsStateLog.FntmFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsStateLog.Fntm field updated!")
                End If
            End If

            If (IDEFPrcsStateLog.WkstFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsStateLog.Wkst <> IDEFPrcsStateLog.Wkst Then
                    blnChanged = True
                    DBPrcsStateLog.Wkst = IDEFPrcsStateLog.Wkst
                    DBPrcsStateLog.WkstFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsStateLog.Wkst field updated!")
                End If
            End If

            If (IDEFPrcsStateLog.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsStateLog.User <> IDEFPrcsStateLog.User Then
                    blnChanged = True
                    DBPrcsStateLog.User = IDEFPrcsStateLog.User
                    DBPrcsStateLog.UserFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsStateLog.User field updated!")
                End If
            End If

            If (IDEFPrcsStateLog.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsStateLog.Dsbl <> IDEFPrcsStateLog.Dsbl Then
                    blnChanged = True
                    DBPrcsStateLog.Dsbl = IDEFPrcsStateLog.Dsbl
                    DBPrcsStateLog.DsblFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsStateLog.Dsbl field updated!")
                End If
            End If

            If (IDEFPrcsStateLog.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsStateLog.Rfc <> IDEFPrcsStateLog.Rfc Then
                    blnChanged = True
                    DBPrcsStateLog.Rfc = IDEFPrcsStateLog.Rfc
                    DBPrcsStateLog.RfcFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsStateLog.Rfc field updated!")
                End If
            End If

            If (IDEFPrcsStateLog.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField Then
                If DBPrcsStateLog.User <> IDEFPrcsStateLog.User Then
                    blnChanged = True
                    DBPrcsStateLog.User = IDEFPrcsStateLog.User
                    DBPrcsStateLog.UserFlag = quameTo.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsStateLog.User field updated!")
                End If
            End If

            ' blnChanged starts False, so a record whose flagged fields all match the row returns
            ' True without calling Edit.
            If Not blnChanged Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The PrcsStateLog record matches the record in the database - no update performed")
                Return True
            Else
                If Not UpdateFields Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The PrcsStateLog table not updated - UpdateFields Flag is False")
                    Return True
                End If

                ' Edit writes only the fields flagged above on the found row; a False result sets
                ' retry and scUpdateFailure.
                If Not DBPrcsStateLog.Edit(Database) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Unable to edit PrcsStateLog record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & GetRecordDetail("PrcsStateLog.UpdateRecord", "Database", DBPrcsStateLog) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                    Return False
                Else
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsStateLog record successfully updated")
                    Return True
                End If
            End If
        Catch ex As System.Exception
            ' Any exception during comparison or Edit becomes scUpdateRecordException with retry
            ' set.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating PrcsStateLog record" & vbCrLf & GetRecordDetail("PrcsStateLog.UpdateRecord", "Database", DBPrcsStateLog) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Fills each parsed field not flagged UpdateField with the found row's value, so the parsed
    ''' record becomes complete. The flags are left unchanged, so merged values never count as
    ''' changes in UpdateRecord. Prcs, Part and Time are not merged here.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFPrcsStateLog As quameTo.PrcsStateLog, ByVal DBPrcsStateLog As quameTo.PrcsStateLog)

        ' The test is against zero, so any other flag bits do not matter; only the UpdateField bit
        ' protects a parsed value from being overwritten.
        If (IDEFPrcsStateLog.IdFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateLog.Id = DBPrcsStateLog.Id
        End If

        If (IDEFPrcsStateLog.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateLog.Crtm = DBPrcsStateLog.Crtm
        End If

        If (IDEFPrcsStateLog.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateLog.Edtm = DBPrcsStateLog.Edtm
        End If

        If (IDEFPrcsStateLog.StateFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateLog.State = DBPrcsStateLog.State
        End If

        If (IDEFPrcsStateLog.FntmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateLog.Fntm = DBPrcsStateLog.Fntm
        End If

        If (IDEFPrcsStateLog.WkstFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateLog.Wkst = DBPrcsStateLog.Wkst
        End If

        If (IDEFPrcsStateLog.UserFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateLog.User = DBPrcsStateLog.User
        End If

        If (IDEFPrcsStateLog.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateLog.Dsbl = DBPrcsStateLog.Dsbl
        End If

        If (IDEFPrcsStateLog.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateLog.Rfc = DBPrcsStateLog.Rfc
        End If

        If (IDEFPrcsStateLog.TrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFPrcsStateLog.Trtm = DBPrcsStateLog.Trtm
        End If

    End Sub

    ''' <summary>
    ''' Years up to and including 1970 count as "no date", as do two year-end sentinel values.
    ''' For example, 1970-01-01, 1969-12-31 23:59:59 and 1960-06-01 give True, and 1971-01-01
    ''' gives False.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As System.DateTime) As Boolean

        Dim ignoredate As System.DateTime
        Dim ignoredate2 As System.DateTime

        ignoredate = New DateTime(1960, 12, 31, 23, 59, 59)
        ignoredate2 = New DateTime(1969, 12, 31, 23, 59, 59)

        If value = ignoredate Then
            Return True
        End If
        If value = ignoredate2 Then
            Return True
        End If
        ' This year test also covers DateTime's default (year 1) and DefaultDate's 1970-01-01, so
        ' a Time filled in by DefaultDate still reads as empty.
        If value.Year <= 1970 Then
            Return True
        End If

        Return False
    End Function
    ''' <summary>
    ''' Placeholder used for a missing Time. IsDefaultDate returns True for it, so FindRecord treats
    ''' a record already given this value as having no date on a later pass.
    ''' </summary>
    Private Function DefaultDate() As System.DateTime
        Return DateSerial(1970, 1, 1)
    End Function
    ''' <summary>
    ''' Builds the multi-line text placed in log entries and error messages, one line per field. A
    ''' Nothing record yields a short "&lt;record empty&gt;" block, so callers can pass a record
    ''' that was never created.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal PrcsStateLog As quameTo.PrcsStateLog) As String
        If PrcsStateLog Is Nothing Then
            GetRecordDetail = "Reported From: " & Section & " [" & Source & "]" & vbCrLf & _
                "<record empty>"
        Else
            GetRecordDetail = "Reported From: " & Section & " [" & Source & "]" & "--- start of PrcsStateLog record ---" & vbCrLf & _
                            "  PrcsStateLog.Id: '" & PrcsStateLog.Id.ToString & "'" & vbCrLf & _
                            "  PrcsStateLog.Crtm: '" & PrcsStateLog.Crtm.ToString & "'" & vbCrLf & _
                            "  PrcsStateLog.Edtm: '" & PrcsStateLog.Edtm.ToString & "'" & vbCrLf & _
                            "  PrcsStateLog.Prcs: '" & PrcsStateLog.Prcs.ToString & "'" & vbCrLf & _
                            "  PrcsStateLog.State: '" & PrcsStateLog.State.ToString & "'" & vbCrLf & _
                            "  PrcsStateLog.Part: '" & PrcsStateLog.Part.ToString & "'" & vbCrLf & _
                            "  PrcsStateLog.Time: '" & PrcsStateLog.Time.ToString & "'" & vbCrLf & _
                            "  PrcsStateLog.Fntm: '" & PrcsStateLog.Fntm.ToString & "'" & vbCrLf & _
                            "  PrcsStateLog.Wkst: '" & PrcsStateLog.Wkst.ToString & "'" & vbCrLf & _
                            "  PrcsStateLog.User: '" & PrcsStateLog.User.ToString & "'" & vbCrLf & _
                            "  PrcsStateLog.Dsbl: '" & PrcsStateLog.Dsbl.ToString & "'" & vbCrLf & _
                            "  PrcsStateLog.Rfc: '" & PrcsStateLog.Rfc.ToString & "'" & vbCrLf & _
                            "  PrcsStateLog.Trtm: '" & PrcsStateLog.Trtm.ToString & "'" & vbCrLf & _
                            "--- end of PrcsStateLog record ---" & vbCrLf
        End If
    End Function
End Class
