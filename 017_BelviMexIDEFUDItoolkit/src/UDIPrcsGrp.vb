' Reconciles one PrcsGrp record parsed from an incoming document with the matching database row.
' Process clears the per-call state, optionally stamps create and edit times and the user, and
' then asks FindRecord to look the row up by Prgp or by Name. On a miss it calls AddRecord; on a
' match it calls MergeRecords and then UpdateRecord. When SubType names another table, the record
' is only looked up and is never inserted or updated. Each call overwrites the Error,
' ErrorMessage, RetryDocument and StatusCode properties, so callers must read them after Process
' returns and before the next call.
Imports System.Xml
Imports BelviMex.Interop.quameTo

Friend Class UDIPrcsGrp
    ''' <summary>
    ''' Set to True on a missing key, an unrecognised find result, or an insert or update failure.
    ''' It stays False on find exceptions and on missing referenced records, which are reported only
    ''' through RetryDocument and StatusCode.
    ''' </summary>
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Several failure paths put new text in front of the current value, so after an error this
    ''' holds a chain of messages with the newest first.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' True when the document should be processed again later: after a find exception, a missing
    ''' referenced record, or an insert or update failure or exception.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Holds the status of the last outcome. The insert and update branches of Process reset it to
    ''' scNone before calling AddRecord or UpdateRecord, so on success it stays scNone.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

    ''' <summary>
    ''' These read-only properties expose the state left by the most recent Process call.
    ''' </summary>
    Friend ReadOnly Property [Error]() As Boolean
        Get
            Return Me.mblnError
        End Get
    End Property

    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
        Get
            Return Me.meStatusCode
        End Get
    End Property

    Friend ReadOnly Property ErrorMessage() As String
        Get
            Return Me.mstrLastMessage
        End Get
    End Property

    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            Return mblnRetryDocument
        End Get
    End Property

    ''' <summary>
    ''' Returns True when the record was added, updated, skipped as stale or unchanged, or found as
    ''' a reference; otherwise it returns False. An empty SubType, or "PrcsGrp" in any letter case,
    ''' marks the main record; any other value marks a record referenced from that table. SubType
    ''' must not be Nothing, because its Length is read in several branches.
    ''' </summary>
    Friend Function Process(
            ByRef EventLogger As BelviMex.Diagnostics.EventLogger,
            ByRef Database As BelviMex.Interop.quameTo.Database,
            ByRef IDEFPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp,
            ByVal UpdateFields As Boolean,
            ByVal SubType As String,
            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf,
            ByVal Crtm As Date,
            ByVal Edtm As Date
    ) As Boolean
        Dim DBPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp
        Dim eResult As UDIToolkit.FindResults

        ' Error, message, retry state and status code are cleared per call.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone
        ' A Nothing record is treated as nothing to do and reported as success, before any
        ' database object is created.
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing PrcsGrp record!", False)
        If (IDEFPrcsGrp Is Nothing) Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsGrp record not available", False)
            Return True
        End If

        If (StrComp(SubType, "PrcsGrp", CompareMethod.Text) = 0) Then
            ' Only the main record takes the passed times, converted to UTC and flagged for
            ' update. For example, a Crtm in 1965 counts as a default and leaves the parsed Crtm
            ' untouched.
            If (Not IsDefaultDate(Crtm)) Then
                IDEFPrcsGrp.Crtm = Crtm.ToUniversalTime
                IDEFPrcsGrp.CrtmFlag = SQLFlagConstants.UpdateField
            End If
            If (Not IsDefaultDate(Edtm)) Then
                IDEFPrcsGrp.Edtm = Edtm.ToUniversalTime
                IDEFPrcsGrp.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            'In the event that the user is null. Update it with the user from the DBUser parent.
            If (Not DBUser Is Nothing) AndAlso ((IDEFPrcsGrp.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField) Then
                ' DBUser fills User only when the parsed record has not already flagged its own
                ' User for update.
                IDEFPrcsGrp.User = DBUser.Empl
                IDEFPrcsGrp.UserFlag = SQLFlagConstants.UpdateField
            End If
        End If

        ' This is a fresh search object: FindRecord sets its key fields, and Process then reads
        ' the matched values from it. It is released once the Select ends.
        DBPrcsGrp = New BelviMex.Interop.quameTo.PrcsGrp

        ' FindRecord sets mstrLastMessage and meStatusCode itself, so most cases below only decide
        ' the return value and the retry state.
        eResult = Me.FindRecord(EventLogger, Database, IDEFPrcsGrp, DBPrcsGrp, SubType, DBUser)

        Select Case eResult
            Case UDIToolkit.FindResults.MissingRequiredKey
                ' The status scMissingUniqueKey was already set by FindRecord.
                mblnError = True
                mstrLastMessage = "Missing Required Keys for PrcsGrp record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Process = False

            Case UDIToolkit.FindResults.RecordNotFound
                ' A referenced record that does not exist is never inserted from here; the
                ' document is flagged for retry with scReferenceNotFound instead.
                If SubType.Length > 0 And Not (StrComp(SubType, "PrcsGrp", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for PrcsGrp because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False
                Else
                    'Record not found, Add Record
                    mstrLastMessage = "Performing Insert of PrcsGrp record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    ' At this point DBPrcsGrp holds only search keys, and AddRecord inserts the
                    ' parsed record itself.
                    Process = AddRecord(EventLogger, Database, IDEFPrcsGrp, DBPrcsGrp, SubType, DBUser)
                End If

            Case UDIToolkit.FindResults.Success
                ' A referenced record that exists is never updated; the database object is passed
                ' to AddRec on the parsed record, and the call reports success.
                If SubType.Length > 0 And Not (StrComp(SubType, "PrcsGrp", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for PrcsGrp because it was sourced from " & SubType & " table", False)
                    IDEFPrcsGrp.AddRec(DBPrcsGrp)
                    Process = True
                Else
                    'Return from find of record
                    mstrLastMessage = "Performing Update on PrcsGrp record"
                    ' MergeRecords must run first, so the caller's record is completed from the
                    ' stored row. Because merged fields keep their flags clear, UpdateRecord still
                    ' writes only the incoming fields.
                    Call MergeRecords(IDEFPrcsGrp, DBPrcsGrp)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = UpdateRecord(EventLogger, Database, IDEFPrcsGrp, DBPrcsGrp, UpdateFields, DBUser)
                End If

            ' The message and scFindRecordException status come from FindRecord; the error flag is
            ' left False here.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                Process = False

            Case Else
                'Error condition - unrecognized return from Find Routine
                mblnError = True
                ' This marks a hard failure that a retry is not expected to fix, unlike the
                ' find-exception case above.
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Process = False
        End Select
        ' This release runs after every case, because the cases assign Process rather than
        ' returning early.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBPrcsGrp)
    End Function

    ''' <summary>
    ''' Keys are tried in order: a non-zero Prgp is used first, then a non-empty Name. For example,
    ''' Prgp 0 with Name "Mix" searches by Name alone.
    ''' </summary>
    Private Function FindRecord(
            ByRef EventLogger As BelviMex.Diagnostics.EventLogger,
            ByRef Database As BelviMex.Interop.quameTo.Database,
            ByRef IDEFPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp,
            ByRef DBPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp,
            ByRef SubType As String,
            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf
    ) As UDIToolkit.FindResults

        Try
            'Setup search keys
            If IDEFPrcsGrp.Prgp <> 0 Then 'Check primary key first
                DBPrcsGrp.Prgp = IDEFPrcsGrp.Prgp
                DBPrcsGrp.PrgpFlag = SQLFlagConstants.WhereEqual
            ElseIf IDEFPrcsGrp.Name.Length > 0 Then 'Check Secondary Key
                DBPrcsGrp.Name = IDEFPrcsGrp.Name
                DBPrcsGrp.NameFlag = SQLFlagConstants.WhereEqual

                ' The key value is logged so that a later not-found or exception message can be
                ' tied to the search that produced it.
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Setting PrcsGrp.Name = '" & IDEFPrcsGrp.Name.ToString & "'", False)
            Else 'No keys setup
                ' With no usable key, an empty-Name equality search is prepared. For a referenced
                ' record, Success is returned without running Find, so Process hands this
                ' unsearched object to AddRec.
                DBPrcsGrp.Name = ""
                DBPrcsGrp.NameFlag = SQLFlagConstants.WhereEqual
                'If sub-elements will cause exceptions but we want to mark processing successful to log a better message in UDIPrcsProc.vb
                If SubType.Length > 0 And Not (StrComp(SubType, "PrcsGrp", CompareMethod.Text) = 0) Then
                    Return UDIToolkit.FindResults.Success
                Else
                    ' Only the main record treats a missing key as an error, reported as
                    ' scMissingUniqueKey.
                    mstrLastMessage = "Missing unique key PrcsGrp.Name"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("PrcsGrp.FindRecord", "Parsed from XML", IDEFPrcsGrp) & vbCrLf & "Search " & GetRecordDetail("PrcsGrp.FindRecord", "Parsed from XML", DBPrcsGrp), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If
            End If

            ' On success, DBPrcsGrp carries the matched row's values, which MergeRecords and
            ' UpdateRecord rely on.
            If DBPrcsGrp.Find(Database, 0) = False Then
                'Record not found
                mstrLastMessage = "Record not found in PrcsGrp table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("PrcsGrp.FindRecord", "Parsed from XML", IDEFPrcsGrp) & vbCrLf & "Search " & GetRecordDetail("PrcsGrp.FindRecord", "Parsed from XML", DBPrcsGrp), False)
                ' Process turns this result into an insert for the main record, or into
                ' scReferenceNotFound for a referenced one.
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            Else
                'Record found!
                mstrLastMessage = "Record found in PrcsGrp table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            End If
        Catch ex As Exception
            ' Any exception from Find or from the key setup becomes a retryable FindException,
            ' with both records' details in the message; mblnError is not set.
            Me.mblnRetryDocument = True
            Me.mstrLastMessage = "Exception during PrcsGrp Find" & Chr(13) & Chr(10) & _
             Me.GetRecordDetail("PrcsGrp.FindRecord", "Parsed from XML", IDEFPrcsGrp) & Chr(13) & Chr(10) & _
             Me.GetRecordDetail("PrcsGrp.FindRecord", "Database", DBPrcsGrp) & Chr(13) & Chr(10) & _
             ex.Message & Chr(13) & Chr(10) & mstrLastMessage
            Me.meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try
    End Function

    ''' <summary>
    ''' Process calls this only for the main record, so SubType here is either empty or "PrcsGrp".
    ''' The parsed record is inserted directly, and DBPrcsGrp is used only for logging.
    ''' </summary>
    Private Function AddRecord(
            ByRef EventLogger As BelviMex.Diagnostics.EventLogger,
            ByRef Database As BelviMex.Interop.quameTo.Database,
            ByRef IDEFPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp,
            ByRef DBPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp,
            ByRef SubType As String,
            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf
    ) As Boolean

        Try
            ' With an empty SubType, both times are stamped with the current UTC time. With
            ' "PrcsGrp", the times set earlier in Process, or the parsed ones, are kept.
            If (StrComp(SubType, "PrcsGrp", CompareMethod.Text) <> 0) Then
                IDEFPrcsGrp.Crtm = Now().ToUniversalTime
                IDEFPrcsGrp.CrtmFlag = SQLFlagConstants.UpdateField
                IDEFPrcsGrp.Edtm = Now().ToUniversalTime
                IDEFPrcsGrp.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            ' When the parsed record carries its own Prgp, Add receives a different option value
            ' than the NoAutomaticDate option used when Prgp is zero.
            If IDEFPrcsGrp.Prgp <> 0 Then
                If IDEFPrcsGrp.Add(Database, CType(&H60000000, BelviMex.Interop.quameTo.DatabaseAddConstants)) = False Then
                    ' A failed Add, whichever option was used, is treated as retryable and
                    ' reported as scInsertFailure.
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PrcsGrp record.  Will Retry." & vbCrLf & Me.GetRecordDetail("PrcsGrp.AddRecord", "Parsed from XML", IDEFPrcsGrp) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsGrp record successfully added to database", False)
                End If
            Else
                If IDEFPrcsGrp.Add(Database, BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) = False Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PrcsGrp record." & vbCrLf & Me.GetRecordDetail("PrcsGrp.AddRecord", "Parsed from XML", IDEFPrcsGrp) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If

            'Log add was successful
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to PrcsGrp table.", False)
            Return True
        Catch ex As Exception
            ' An exception during Add is also retryable, but it is reported as
            ' scInsertRecordException rather than scInsertFailure.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding PrcsGrp record" & vbCrLf & _
                Me.GetRecordDetail("PrcsGrp.AddRecord", "Parsed from XML", IDEFPrcsGrp) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes to the database only the flagged fields that differ from the stored row, through
    ''' DBPrcsGrp.Edit. A stale edit time or disabled updates return True without writing anything.
    ''' </summary>
    Private Function UpdateRecord(
            ByRef EventLogger As BelviMex.Diagnostics.EventLogger,
            ByRef Database As BelviMex.Interop.quameTo.Database,
            ByRef IDEFPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp,
            ByRef DBPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp,
            ByVal UpdateFields As Boolean,
            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf
    ) As Boolean
        Dim blnRecordChanged As Boolean

        'Check for stale record
        If (IDEFPrcsGrp.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DateTime.Compare(IDEFPrcsGrp.Edtm, DBPrcsGrp.Edtm) <= 0 Then
            mstrLastMessage = "Stale PrcsGrp data detected - Update Aborted"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFPrcsGrp.Edtm.ToString & "] <= DB[" & DBPrcsGrp.Edtm.ToString & "]", False)

            Return True
        End If

        'Check if we are not supposed to update fields.  If not, simply return successful.
        If UpdateFields = False Then
            mstrLastMessage = "PrcsGrp record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)

            Return True
        End If

        Try
            'Compare fields
            If ((IDEFPrcsGrp.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DateTime.Compare(DBPrcsGrp.Crtm, IDEFPrcsGrp.Crtm) <> 0 Then
                blnRecordChanged = True
                DBPrcsGrp.Crtm = IDEFPrcsGrp.Crtm
                DBPrcsGrp.CrtmFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsGrp.Crtm field updated!", False)
            End If

            If ((IDEFPrcsGrp.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DateTime.Compare(DBPrcsGrp.Edtm, IDEFPrcsGrp.Edtm) <> 0 Then
                blnRecordChanged = True
                DBPrcsGrp.Edtm = IDEFPrcsGrp.Edtm
                DBPrcsGrp.EdtmFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsGrp.Edtm field updated!", False)
            End If

            ' Text, Abbr, Fctr, User, Dsbl and Rfc are compared with the <> operator, so the type
            ' of each property decides how the comparison works.
            If ((IDEFPrcsGrp.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DBPrcsGrp.Text <> IDEFPrcsGrp.Text Then
                blnRecordChanged = True
                DBPrcsGrp.Text = IDEFPrcsGrp.Text
                DBPrcsGrp.TextFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsGrp.Text field updated!", False)
            End If

            If ((IDEFPrcsGrp.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DBPrcsGrp.Abbr <> IDEFPrcsGrp.Abbr Then
                blnRecordChanged = True
                DBPrcsGrp.Abbr = IDEFPrcsGrp.Abbr
                DBPrcsGrp.AbbrFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsGrp.Abbr field updated!", False)
            End If

            If ((IDEFPrcsGrp.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DBPrcsGrp.Fctr <> IDEFPrcsGrp.Fctr Then
                blnRecordChanged = True
                DBPrcsGrp.Fctr = IDEFPrcsGrp.Fctr
                DBPrcsGrp.FctrFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsGrp.Fctr field updated!", False)
            End If

            If ((IDEFPrcsGrp.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DBPrcsGrp.User <> IDEFPrcsGrp.User Then
                blnRecordChanged = True
                DBPrcsGrp.User = IDEFPrcsGrp.User
                DBPrcsGrp.UserFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsGrp.User field updated!", False)
            End If
            If ((IDEFPrcsGrp.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DBPrcsGrp.Dsbl <> IDEFPrcsGrp.Dsbl Then
                blnRecordChanged = True
                DBPrcsGrp.Dsbl = IDEFPrcsGrp.Dsbl
                DBPrcsGrp.DsblFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsGrp.Dsbl field updated!", False)
            End If
            If ((IDEFPrcsGrp.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DBPrcsGrp.Rfc <> IDEFPrcsGrp.Rfc Then
                blnRecordChanged = True
                DBPrcsGrp.Rfc = IDEFPrcsGrp.Rfc
                DBPrcsGrp.RfcFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsGrp.Rfc field updated!", False)
            End If

            'Check for changes in record
            If ((IDEFPrcsGrp.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DBPrcsGrp.User <> IDEFPrcsGrp.User Then
                blnRecordChanged = True
                DBPrcsGrp.User = IDEFPrcsGrp.User
                DBPrcsGrp.UserFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsGrp.User field updated!", False)
            End If

            'Do not update if record has not changed
            If blnRecordChanged = False Then
                ' When no field differs, Edit is never called and the call counts as success.
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The PrcsGrp record matches the record in the database - no update performed", False)

                Return True
            End If

            'Do not update if the update flag is disabled
            If UpdateFields = False Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The PrcsGrp table not updated - UpdateFields Flag is False", False)

                Return True
            End If

            ' Edit writes DBPrcsGrp, whose flags mark only the fields changed above. A failure is
            ' retryable and reported as scUpdateFailure.
            If DBPrcsGrp.Edit(Database) = False Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit PrcsGrp record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & Me.GetRecordDetail("PrcsGrp.UpdateRecord", "Database", DBPrcsGrp) & vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            Else
                'Log event and return successful
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PrcsGrp record successfully updated", False)
                Return True
            End If
        Catch ex As Exception
            ' Any exception from the comparisons or from Edit is retryable and reported as
            ' scUpdateRecordException, with the database record's details in the message.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating PrcsGrp record" & vbCrLf & _
                Me.GetRecordDetail("PrcsGrp.UpdateRecord", "Database", DBPrcsGrp) & vbCrLf & _
                ex.Message & vbCrLf & mstrLastMessage
            Me.meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Every field whose UpdateField bit is clear in the parsed record takes the stored value. For
    ''' example, an unflagged Text takes the stored "Mix". The flags themselves are left as they
    ''' are, and Name is not copied.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp, ByVal DBPrcsGrp As BelviMex.Interop.quameTo.PrcsGrp)
        If ((IDEFPrcsGrp.PrgpFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPrcsGrp.Prgp = DBPrcsGrp.Prgp
        End If
        If ((IDEFPrcsGrp.CrtmFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPrcsGrp.Crtm = DBPrcsGrp.Crtm
        End If
        If ((IDEFPrcsGrp.EdtmFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPrcsGrp.Edtm = DBPrcsGrp.Edtm
        End If
        If ((IDEFPrcsGrp.TextFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPrcsGrp.Text = DBPrcsGrp.Text
        End If
        If ((IDEFPrcsGrp.AbbrFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPrcsGrp.Abbr = DBPrcsGrp.Abbr
        End If
        If ((IDEFPrcsGrp.FctrFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPrcsGrp.Fctr = DBPrcsGrp.Fctr
        End If
        If ((IDEFPrcsGrp.UserFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPrcsGrp.User = DBPrcsGrp.User
        End If
        If ((IDEFPrcsGrp.DsblFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPrcsGrp.Dsbl = DBPrcsGrp.Dsbl
        End If
        If ((IDEFPrcsGrp.RfcFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPrcsGrp.Rfc = DBPrcsGrp.Rfc
        End If
        If ((IDEFPrcsGrp.TrtmFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPrcsGrp.Trtm = DBPrcsGrp.Trtm
        End If
    End Sub

    ''' <summary>
    ''' Returns True for any date in 1970 or earlier, including the two exact default values below.
    ''' For example, 1965-06-01 gives True, 1960-12-31 23:59:59 gives True and
    ''' 1971-01-01 gives False.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        ' Date equality ignores DateTimeKind, so a UTC value and a local value with the same
        ' fields compare equal against these defaults.
        Dim idefDefault As Date = New Date(1960, 12, 31, 23, 59, 59)
        Dim dbDefault As Date = New Date(1969, 12, 31, 23, 59, 59)
        If (value = (idefDefault)) Then
            Return True
        ElseIf (value = (dbDefault)) Then
            Return True
        Else
            Return value.Year <= 1970
        End If
    End Function

    ''' <summary>
    ''' Returns midnight on 1970-01-01, which IsDefaultDate also treats as a default because of its
    ''' year test.
    ''' </summary>
    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' Builds a CRLF-separated text block for logs and error messages, with one quoted line per
    ''' field. For example, Section "PrcsGrp.FindRecord" with Source "Database" starts "Reported
    ''' From: PrcsGrp.FindRecord [Database]--- start of PrcsGrp record ---", since the header and
    ''' the start marker share a line.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal PrcsGrp As BelviMex.Interop.quameTo.PrcsGrp) As String
        If PrcsGrp Is Nothing Then
            ' A Nothing record gives the header followed by a placeholder line instead of field
            ' values.
            Return "Reported From: " & Section & " [" & Source & "]" & Chr(13) & Chr(10) & "<record empty>"
        Else
            Return "Reported From: " & Section & " [" & Source & "]" & "--- start of PrcsGrp record ---" & Chr(13) & Chr(10) & "  PrcsGrp.Prgp: '" & PrcsGrp.Prgp.ToString & "'" & Chr(13) & Chr(10) & "  PrcsGrp.Crtm: '" & PrcsGrp.Crtm.ToString & "'" & Chr(13) & Chr(10) & "  PrcsGrp.Edtm: '" & PrcsGrp.Edtm.ToString & "'" & Chr(13) & Chr(10) & "  PrcsGrp.Name: '" & PrcsGrp.Name.ToString & "'" & Chr(13) & Chr(10) & "  PrcsGrp.Text: '" & PrcsGrp.Text.ToString & "'" & Chr(13) & Chr(10) & "  PrcsGrp.Abbr: '" & PrcsGrp.Abbr.ToString & "'" & Chr(13) & Chr(10) & "  PrcsGrp.Fctr: '" & PrcsGrp.Fctr.ToString & "'" & Chr(13) & Chr(10) & "  PrcsGrp.User: '" & PrcsGrp.User.ToString & "'" & Chr(13) & Chr(10) & "  PrcsGrp.Dsbl: '" & PrcsGrp.Dsbl.ToString & "'" & Chr(13) & Chr(10) & "  PrcsGrp.Rfc: '" & PrcsGrp.Rfc.ToString & "'" & Chr(13) & Chr(10) & "  PrcsGrp.Trtm: '" & PrcsGrp.Trtm.ToString & "'" & Chr(13) & Chr(10) & "--- end of PrcsGrp record ---" & Chr(13) & Chr(10)
        End If
    End Function
End Class
