Imports System.Xml
Imports BelviMex.Interop.quameTo

''' <summary>
''' Handles one part-group record from an imported document. It resolves the record against the
''' PartGrp table, then inserts, updates or skips it, and exposes the outcome through Error,
''' StatusCode, ErrorMessage and RetryDocument.
''' </summary>
Friend Class UDIPartGrp
    ''' <summary>
    ''' Set True on a missing key, an insert or edit failure, an insert or update exception, or an
    ''' unrecognized find result, and cleared at the start of each Process call. A find exception
    ''' leaves it False and signals only through RetryDocument.
    ''' </summary>
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Latest status text for the caller. The failure branches put the new text in front of the
    ''' previous value, so after a failed insert the message ends with the earlier "Performing
    ''' Insert of PartGrp record." line and shows the steps taken in this call.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' True when the caller should offer the document again. This is set when a referenced group is
    ''' not found, on a find exception, and on insert or edit failures or exceptions.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Holds the outcome code of the last Process call. FindRecord sets scRecordNotFound or
    ''' scMissingUniqueKey, and Process then overwrites it with scNone before an insert or update is
    ''' tried.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

    ''' <summary>
    ''' Reflects only the most recent Process call, because Process resets all four backing fields
    ''' before it does any work.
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
    ''' Entry point for one record. It stamps the times and user when needed, looks the record up
    ''' with FindRecord, and then either inserts it, updates it or skips it. It returns True when
    ''' the record was handled or skipped without error. SubType must not be Nothing once a find
    ''' result reaches the Select, because its Length is read there.
    ''' </summary>
    Friend Function Process(
            ByRef EventLogger As BelviMex.Diagnostics.EventLogger,
            ByRef Database As BelviMex.Interop.quameTo.Database,
            ByRef IDEFPartGrp As BelviMex.Interop.quameTo.PartGrp,
            ByVal UpdateFields As Boolean,
            ByVal SubType As String,
            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf,
            ByVal Crtm As Date,
            ByVal Edtm As Date
    ) As Boolean
        Dim DBPartGrp As BelviMex.Interop.quameTo.PartGrp
        Dim eResult As UDIToolkit.FindResults

        ' The resets come first so that the properties never report results left over from an
        ' earlier record processed by the same instance.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing PartGrp record!", False)
        ' A missing record counts as success and the database is never touched. The properties
        ' keep the reset values.
        If (IDEFPartGrp Is Nothing) Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PartGrp record not available", False)
            Return True
        End If

        ' The compare is case-insensitive, so "partgrp" matches too. Only a record whose own
        ' subtype is PartGrp takes the caller's create and edit times and user. A record
        ' referenced from another table keeps whatever was parsed.
        If (StrComp(SubType, "PartGrp", CompareMethod.Text) = 0) Then
            ' IsDefaultDate drops placeholder dates, such as any date in 1970 or earlier. Times
            ' that are kept are converted to UTC and flagged UpdateField, and that flag is what
            ' the stale check, UpdateRecord and MergeRecords look for.
            If (Not IsDefaultDate(Crtm)) Then
                IDEFPartGrp.Crtm = Crtm.ToUniversalTime
                IDEFPartGrp.CrtmFlag = SQLFlagConstants.UpdateField
            End If
            If (Not IsDefaultDate(Edtm)) Then
                IDEFPartGrp.Edtm = Edtm.ToUniversalTime
                IDEFPartGrp.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            ' DBUser's Empl is stamped only when the document has not already flagged User for
            ' update, so a user value given in the document is kept.
            If (Not DBUser Is Nothing) AndAlso ((IDEFPartGrp.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField) Then
                IDEFPartGrp.User = DBUser.Empl
                IDEFPartGrp.UserFlag = SQLFlagConstants.UpdateField
            End If
        End If

        ' A fresh search object. FindRecord puts the key on it and Find loads the matching row
        ' into it. The COM reference is released at the end of Process, so it must not be used
        ' after that.
        DBPartGrp = New BelviMex.Interop.quameTo.PartGrp

        eResult = Me.FindRecord(EventLogger, Database, IDEFPartGrp, DBPartGrp, SubType, DBUser)

        Select Case eResult
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for PartGrp record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Process = False

            Case UDIToolkit.FindResults.RecordNotFound
                ' A non-empty SubType other than PartGrp means the group was reached through
                ' another record. Such a group is never created here. The call reports
                ' scReferenceNotFound and asks for a retry instead.
                If SubType.Length > 0 And Not (StrComp(SubType, "PartGrp", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for PartGrp because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False
                Else
                    ' The status is cleared before the insert. AddRecord sets its own status,
                    ' error and retry flags only if the insert fails.
                    mstrLastMessage = "Performing Insert of PartGrp record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = AddRecord(EventLogger, Database, IDEFPartGrp, DBPartGrp, SubType, DBUser)
                End If

            Case UDIToolkit.FindResults.Success
                ' The record was found through a reference, so the table is not edited. The loaded
                ' row is passed to IDEFPartGrp.AddRec, and the call counts as success.
                If SubType.Length > 0 And Not (StrComp(SubType, "PartGrp", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for PartGrp because it was sourced from " & SubType & " table", False)
                    IDEFPartGrp.AddRec(DBPartGrp)
                    Process = True
                Else
                    mstrLastMessage = "Performing Update on PartGrp record"
                    ' The merge must run before UpdateRecord. It fills every field the document
                    ' left unflagged with the database value, so the caller's object ends up
                    ' complete. UpdateRecord compares only flagged fields, so the merged values
                    ' never trigger an edit on their own.
                    Call MergeRecords(IDEFPartGrp, DBPartGrp)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = UpdateRecord(EventLogger, Database, IDEFPartGrp, DBPartGrp, UpdateFields, DBUser)
                End If

            ' FindRecord has already set the message, the scFindRecordException status and the
            ' retry flag. Here the call only returns False.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                Process = False

            ' Reached only if FindRecord returns a value outside the four handled results. The
            ' document is marked as an error and no retry is requested.
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Process = False
        End Select
        ' Every case assigns to Process instead of returning. Because of that, this release is
        ' reached for each find result that completes without throwing.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBPartGrp)
    End Function

    ''' <summary>
    ''' Chooses the lookup key and runs the query. A nonzero Ptgp takes priority over Name. For
    ''' example, Ptgp 42 with Name "A" searches on Ptgp only. With neither key, the result depends
    ''' on SubType. Exceptions are turned into FindException instead of being thrown.
    ''' </summary>
    Private Function FindRecord(
            ByRef EventLogger As BelviMex.Diagnostics.EventLogger,
            ByRef Database As BelviMex.Interop.quameTo.Database,
            ByRef IDEFPartGrp As BelviMex.Interop.quameTo.PartGrp,
            ByRef DBPartGrp As BelviMex.Interop.quameTo.PartGrp,
            ByRef SubType As String,
            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf
    ) As UDIToolkit.FindResults

        Try
            If IDEFPartGrp.Ptgp <> 0 Then 'Check primary key first
                DBPartGrp.Ptgp = IDEFPartGrp.Ptgp
                DBPartGrp.PtgpFlag = SQLFlagConstants.WhereEqual
            ElseIf IDEFPartGrp.Name.Length > 0 Then 'Check Secondary Key
                DBPartGrp.Name = IDEFPartGrp.Name
                DBPartGrp.NameFlag = SQLFlagConstants.WhereEqual

                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Setting PartGrp.Name = '" & IDEFPartGrp.Name.ToString & "'", False)
            Else 'No keys setup
                ' No usable key. A group reached from another table returns Success without
                ' calling Find, so Process takes its skip path with this unloaded search object. A
                ' PartGrp record without a key is rejected as MissingRequiredKey.
                DBPartGrp.Name = ""
                DBPartGrp.NameFlag = SQLFlagConstants.WhereEqual
                If SubType.Length > 0 And Not (StrComp(SubType, "PartGrp", CompareMethod.Text) = 0) Then
                    Return UDIToolkit.FindResults.Success
                Else
                    mstrLastMessage = "Missing unique key PartGrp.Name"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("PartGrp.FindRecord", "Parsed from XML", IDEFPartGrp) & vbCrLf & "Search " & GetRecordDetail("PartGrp.FindRecord", "Parsed from XML", DBPartGrp), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If
            End If

            ' Find loads the matching row into DBPartGrp. The log shows both the parsed record and
            ' the search criteria so that failed lookups can be traced.
            If DBPartGrp.Find(Database, 0) = False Then
                mstrLastMessage = "Record not found in PartGrp table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("PartGrp.FindRecord", "Parsed from XML", IDEFPartGrp) & vbCrLf & "Search " & GetRecordDetail("PartGrp.FindRecord", "Parsed from XML", DBPartGrp), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            Else
                mstrLastMessage = "Record found in PartGrp table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            End If
        Catch ex As Exception
            ' Any exception during key setup or Find maps to FindException and a retry. The
            ' message includes both records, the exception text and the previous message.
            Me.mblnRetryDocument = True
            Me.mstrLastMessage = "Exception during PartGrp Find" & Chr(13) & Chr(10) & _
             Me.GetRecordDetail("PartGrp.FindRecord", "Parsed from XML", IDEFPartGrp) & Chr(13) & Chr(10) & _
             Me.GetRecordDetail("PartGrp.FindRecord", "Database", DBPartGrp) & Chr(13) & Chr(10) & _
             ex.Message & Chr(13) & Chr(10) & mstrLastMessage
            Me.meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try
    End Function

    ''' <summary>
    ''' Inserts the parsed record. A nonzero Ptgp selects a different DatabaseAddConstants value
    ''' than the NoAutomaticDate used when Ptgp is zero. Failures and exceptions set Error and
    ''' RetryDocument and return False.
    ''' </summary>
    Private Function AddRecord(
            ByRef EventLogger As BelviMex.Diagnostics.EventLogger,
            ByRef Database As BelviMex.Interop.quameTo.Database,
            ByRef IDEFPartGrp As BelviMex.Interop.quameTo.PartGrp,
            ByRef DBPartGrp As BelviMex.Interop.quameTo.PartGrp,
            ByRef SubType As String,
            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf
    ) As Boolean

        Try
            ' Process reaches this method only when SubType is empty or PartGrp, so this branch
            ' covers the empty SubType. For example, with SubType "" StrComp returns nonzero, and
            ' both times are set to the current UTC time and flagged for writing.
            If (StrComp(SubType, "PartGrp", CompareMethod.Text) <> 0) Then
                IDEFPartGrp.Crtm = Now().ToUniversalTime
                IDEFPartGrp.CrtmFlag = SQLFlagConstants.UpdateField
                IDEFPartGrp.Edtm = Now().ToUniversalTime
                IDEFPartGrp.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            If IDEFPartGrp.Ptgp <> 0 Then
                If IDEFPartGrp.Add(Database, CType(&H60000000, BelviMex.Interop.quameTo.DatabaseAddConstants)) = False Then
                    mblnError = True
                    mblnRetryDocument = True
                    ' The new failure text goes in front of the earlier message, which at this
                    ' point is "Performing Insert of PartGrp record.".
                    mstrLastMessage = "Failure adding PartGrp record.  Will Retry." & vbCrLf & Me.GetRecordDetail("PartGrp.AddRecord", "Parsed from XML", IDEFPartGrp) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PartGrp record successfully added to database", False)
                End If
            Else
                If IDEFPartGrp.Add(Database, BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) = False Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding PartGrp record." & vbCrLf & Me.GetRecordDetail("PartGrp.AddRecord", "Parsed from XML", IDEFPartGrp) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If

            ' Both add branches reach this line on success. The Ptgp branch has already logged its
            ' own success line before this one.
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to PartGrp table.", False)
            Return True
        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding PartGrp record" & vbCrLf & _
                Me.GetRecordDetail("PartGrp.AddRecord", "Parsed from XML", IDEFPartGrp) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes document changes to the loaded row. It returns True without editing when the document
    ''' is stale, when updates are disabled or when nothing differs. It returns False only on an
    ''' Edit failure or an exception.
    ''' </summary>
    Private Function UpdateRecord(
            ByRef EventLogger As BelviMex.Diagnostics.EventLogger,
            ByRef Database As BelviMex.Interop.quameTo.Database,
            ByRef IDEFPartGrp As BelviMex.Interop.quameTo.PartGrp,
            ByRef DBPartGrp As BelviMex.Interop.quameTo.PartGrp,
            ByVal UpdateFields As Boolean,
            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf
    ) As Boolean
        Dim blnRecordChanged As Boolean

        ' The stale check applies only when the document flagged Edtm. For example, a document
        ' time of 10:00 UTC against a database time of 10:05 aborts the update. Equal times also
        ' abort, so importing the same document again changes nothing. Both cases return True and
        ' are not errors.
        If (IDEFPartGrp.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField AndAlso DateTime.Compare(IDEFPartGrp.Edtm, DBPartGrp.Edtm) <= 0 Then
            mstrLastMessage = "Stale PartGrp data detected - Update Aborted"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFPartGrp.Edtm.ToString & "] <= DB[" & DBPartGrp.Edtm.ToString & "]", False)

            Return True
        End If

        ' With updates disabled, a found record counts as handled and the database is left as it
        ' is.
        If UpdateFields = False Then
            mstrLastMessage = "PartGrp record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)

            Return True
        End If

        Try
            ' Each block copies a field to DBPartGrp only when the document flagged it and the
            ' value differs. The UpdateField flag set on DBPartGrp tells Edit which columns to
            ' write. Ptgp, Name and Trtm are not among the fields copied.
            If ((IDEFPartGrp.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DateTime.Compare(DBPartGrp.Crtm, IDEFPartGrp.Crtm) <> 0 Then
                blnRecordChanged = True
                DBPartGrp.Crtm = IDEFPartGrp.Crtm
                DBPartGrp.CrtmFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PartGrp.Crtm field updated!", False)
            End If

            If ((IDEFPartGrp.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DateTime.Compare(DBPartGrp.Edtm, IDEFPartGrp.Edtm) <> 0 Then
                blnRecordChanged = True
                DBPartGrp.Edtm = IDEFPartGrp.Edtm
                DBPartGrp.EdtmFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PartGrp.Edtm field updated!", False)
            End If

            If ((IDEFPartGrp.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DBPartGrp.Text <> IDEFPartGrp.Text Then
                blnRecordChanged = True
                DBPartGrp.Text = IDEFPartGrp.Text
                DBPartGrp.TextFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PartGrp.Text field updated!", False)
            End If

            If ((IDEFPartGrp.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DBPartGrp.Abbr <> IDEFPartGrp.Abbr Then
                blnRecordChanged = True
                DBPartGrp.Abbr = IDEFPartGrp.Abbr
                DBPartGrp.AbbrFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PartGrp.Abbr field updated!", False)
            End If

            If ((IDEFPartGrp.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DBPartGrp.Fctr <> IDEFPartGrp.Fctr Then
                blnRecordChanged = True
                DBPartGrp.Fctr = IDEFPartGrp.Fctr
                DBPartGrp.FctrFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PartGrp.Fctr field updated!", False)
            End If

            If ((IDEFPartGrp.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DBPartGrp.User <> IDEFPartGrp.User Then
                blnRecordChanged = True
                DBPartGrp.User = IDEFPartGrp.User
                DBPartGrp.UserFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PartGrp.User field updated!", False)
            End If
            If ((IDEFPartGrp.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DBPartGrp.Dsbl <> IDEFPartGrp.Dsbl Then
                blnRecordChanged = True
                DBPartGrp.Dsbl = IDEFPartGrp.Dsbl
                DBPartGrp.DsblFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PartGrp.Dsbl field updated!", False)
            End If
            If ((IDEFPartGrp.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DBPartGrp.Rfc <> IDEFPartGrp.Rfc Then
                blnRecordChanged = True
                DBPartGrp.Rfc = IDEFPartGrp.Rfc
                DBPartGrp.RfcFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PartGrp.Rfc field updated!", False)
            End If

            If ((IDEFPartGrp.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField) AndAlso DBPartGrp.User <> IDEFPartGrp.User Then
                blnRecordChanged = True
                DBPartGrp.User = IDEFPartGrp.User
                DBPartGrp.UserFlag = SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PartGrp.User field updated!", False)
            End If

            ' Nothing differed, so Edit is not called. This keeps unchanged records from being
            ' rewritten.
            If blnRecordChanged = False Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The PartGrp record matches the record in the database - no update performed", False)

                Return True
            End If

            If UpdateFields = False Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The PartGrp table not updated - UpdateFields Flag is False", False)

                Return True
            End If

            ' Edit writes only the fields flagged on DBPartGrp. A False result is reported as
            ' scUpdateFailure with a retry request, and the message shows the database record as
            ' it was staged.
            If DBPartGrp.Edit(Database) = False Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit PartGrp record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & Me.GetRecordDetail("PartGrp.UpdateRecord", "Database", DBPartGrp) & vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            Else
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "PartGrp record successfully updated", False)
                Return True
            End If
        Catch ex As Exception
            ' Any exception while comparing or editing becomes scUpdateRecordException with a
            ' retry request. The message includes the staged database record, the exception text
            ' and the previous message.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating PartGrp record" & vbCrLf & _
                Me.GetRecordDetail("PartGrp.UpdateRecord", "Database", DBPartGrp) & vbCrLf & _
                ex.Message & vbCrLf & mstrLastMessage
            Me.meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills each field the document did not flag with UpdateField from the database row. For
    ''' example, if only Text is flagged, every other listed field takes the database value. The
    ''' flags are not changed, so merged fields stay unflagged. Name is not merged.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFPartGrp As BelviMex.Interop.quameTo.PartGrp, ByVal DBPartGrp As BelviMex.Interop.quameTo.PartGrp)
        If ((IDEFPartGrp.PtgpFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPartGrp.Ptgp = DBPartGrp.Ptgp
        End If
        If ((IDEFPartGrp.CrtmFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPartGrp.Crtm = DBPartGrp.Crtm
        End If
        If ((IDEFPartGrp.EdtmFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPartGrp.Edtm = DBPartGrp.Edtm
        End If
        If ((IDEFPartGrp.TextFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPartGrp.Text = DBPartGrp.Text
        End If
        If ((IDEFPartGrp.AbbrFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPartGrp.Abbr = DBPartGrp.Abbr
        End If
        If ((IDEFPartGrp.FctrFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPartGrp.Fctr = DBPartGrp.Fctr
        End If
        If ((IDEFPartGrp.UserFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPartGrp.User = DBPartGrp.User
        End If
        If ((IDEFPartGrp.DsblFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPartGrp.Dsbl = DBPartGrp.Dsbl
        End If
        If ((IDEFPartGrp.RfcFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPartGrp.Rfc = DBPartGrp.Rfc
        End If
        If ((IDEFPartGrp.TrtmFlag And SQLFlagConstants.UpdateField) = 0) Then
            IDEFPartGrp.Trtm = DBPartGrp.Trtm
        End If
    End Sub

    ''' <summary>
    ''' The last test already covers both named dates, so in practice any date in the year 1970 or
    ''' earlier counts as default. For example, 1970-06-01 gives True and 1971-01-01 gives False. An
    ''' uninitialized Date, year 1, also gives True.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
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
    ''' Returns 1 January 1970, a date that IsDefaultDate treats as default.
    ''' </summary>
    Private Function DefaultDate() As Date
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' Builds a multi-line dump of every field for log and error messages. A record that is Nothing
    ''' gives a short "&lt;record empty&gt;" form. In the full form, the header and the start marker
    ''' share one line.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal PartGrp As BelviMex.Interop.quameTo.PartGrp) As String
        If PartGrp Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & Chr(13) & Chr(10) & "<record empty>"
        Else
            Return "Reported From: " & Section & " [" & Source & "]" & "--- start of PartGrp record ---" & Chr(13) & Chr(10) & "  PartGrp.Ptgp: '" & PartGrp.Ptgp.ToString & "'" & Chr(13) & Chr(10) & "  PartGrp.Crtm: '" & PartGrp.Crtm.ToString & "'" & Chr(13) & Chr(10) & "  PartGrp.Edtm: '" & PartGrp.Edtm.ToString & "'" & Chr(13) & Chr(10) & "  PartGrp.Name: '" & PartGrp.Name.ToString & "'" & Chr(13) & Chr(10) & "  PartGrp.Text: '" & PartGrp.Text.ToString & "'" & Chr(13) & Chr(10) & "  PartGrp.Abbr: '" & PartGrp.Abbr.ToString & "'" & Chr(13) & Chr(10) & "  PartGrp.Fctr: '" & PartGrp.Fctr.ToString & "'" & Chr(13) & Chr(10) & "  PartGrp.User: '" & PartGrp.User.ToString & "'" & Chr(13) & Chr(10) & "  PartGrp.Dsbl: '" & PartGrp.Dsbl.ToString & "'" & Chr(13) & Chr(10) & "  PartGrp.Rfc: '" & PartGrp.Rfc.ToString & "'" & Chr(13) & Chr(10) & "  PartGrp.Trtm: '" & PartGrp.Trtm.ToString & "'" & Chr(13) & Chr(10) & "--- end of PartGrp record ---" & Chr(13) & Chr(10)
        End If
    End Function
End Class
