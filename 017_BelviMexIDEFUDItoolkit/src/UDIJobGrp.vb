' Reconciles one parsed JobGrp record, read from XML according to the log text, with the JobGrp
' table. Process clears the status fields, stamps times and user on a root document, then asks
' FindRecord to look the row up by Jbgp or Name in a fresh search record. The result chooses the
' next step: AddRecord inserts, MergeRecords followed by UpdateRecord writes changed fields, or a
' sub-type record is deferred. Every private step writes the same four status fields, which
' callers read through the read-only properties once Process returns. SQLFlagConstants flags on
' each field mark it either as a value to write (UpdateField) or as a search term (WhereEqual).
Option Explicit On

Imports BelviMex.Interop

''' <summary>
''' An instance keeps the outcome of its most recent Process call only, so read the properties
''' before calling Process again.
''' </summary>
Friend Class UDIJobGrp

    'Error and reporting
    Private mblnError As Boolean = False
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Set True when the document should be submitted again later: a sub-type reference not yet in
    ''' the table, a Find exception, or a failed or throwing insert or update.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Process resets this to scNone at the start of each call.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = StatusCodes.scNone

    ''' <summary>
    ''' True only for a missing key, an unrecognized find result, or an insert or update that failed
    ''' or threw; a Find exception and a deferred sub-type set only RetryDocument.
    ''' </summary>
    Friend ReadOnly Property [Error]() As Boolean
        Get
            Return mblnError
        End Get
    End Property

    ''' <summary>
    ''' Holds the most specific reason from the last call and stays scNone when the record is added,
    ''' updated, skipped as stale or found unchanged.
    ''' </summary>
    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
        Get
            Return meStatusCode
        End Get
    End Property

    ''' <summary>
    ''' Also carries informational text such as the insert or update notice after a success; failure
    ''' messages append the previous text so earlier context is kept.
    ''' </summary>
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

    'Process
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFJobGrp As BelviMex.Interop.quameTo.JobGrp, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

        'Reset Status
        mblnError = False
        ' Clearing these first means a null record or a successful path reports no leftover result
        ' from an earlier call.
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = StatusCodes.scNone

        'Log Start of Process
        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing JobGrp record!", False)

        'Check if record is Nothing
        If (IDEFJobGrp Is Nothing) Then
            'Exit Here because there is no record to look for
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobGrp record not available", False)
            ' A missing record counts as success with status scNone, so the caller carries on with
            ' the document.
            Return True
        End If

        'Update Crtm and Edtm
        If StrComp(SubType, "JobGrp", CompareMethod.Text) = 0 Then
            ' Applies only when SubType is "JobGrp" in any letter case, that is, the root
            ' document; a time in 1970 or earlier is treated as unset and left alone, and any
            ' other time is converted to UTC and flagged for writing.
            If (IsDefaultDate(Crtm) = False) Then
                IDEFJobGrp.Crtm = Crtm.ToUniversalTime
                IDEFJobGrp.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If (IsDefaultDate(Edtm) = False) Then
                IDEFJobGrp.Edtm = Edtm.ToUniversalTime
                IDEFJobGrp.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            'Override User from DB record on root document
            If (DBUser IsNot Nothing) AndAlso ((IDEFJobGrp.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) <> BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) Then
                'override
                IDEFJobGrp.User = DBUser.Empl
                ' This runs only if the parsed record had not already flagged User, so a User
                ' given in the XML takes precedence over DBUser.
                IDEFJobGrp.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
        End If

        ' True means nothing more is needed for this record; False means failure or deferral, and
        ' the caller tells them apart through Error and RetryDocument.
        Dim blnResult As Boolean

        'Create a Database record
        Dim DBJobGrp As New quameTo.JobGrp

        'See if it exists already
        Select Case FindRecord(EventLogger, Database, IDEFJobGrp, DBJobGrp, SubType, DBUser)

            ' FindRecord has already logged the record details and set scMissingUniqueKey; this
            ' case adds the error flag and its own message.
            Case FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for JobGrp record"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                blnResult = False

            ' For example, SubType "" or "jobgrp" leads to an insert, while any other name defers
            ' the record with scReferenceNotFound and RetryDocument set, so the main document can
            ' add it later.
            Case FindResults.RecordNotFound
                'If this is a sub-type then skip instead of Add.  The sub-type will be added later on when we process the main document
                If (SubType.Length > 0) And Not (StrComp(SubType, "JobGrp", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for JobGrp because it was sourced from " & SubType & " table", False)
                    meStatusCode = StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False
                Else
                    mstrLastMessage = "Performing Insert of JobGrp record."
                    meStatusCode = StatusCodes.scNone
                    blnResult = AddRecord(EventLogger, Database, IDEFJobGrp, DBJobGrp, SubType, DBUser)
                End If

            ' A found sub-type record is not written here; the stored row is handed to the parsed
            ' record through AddRec and True is returned.
            Case FindResults.Success
                'If this is a sub-type then skip instead of Update.  The sub-type will be handled later on when we process the main document
                If (SubType.Length > 0) And Not (StrComp(SubType, "JobGrp", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for JobGrp because it was sourced from " & SubType & " table", False)
                    IDEFJobGrp.AddRec(DBJobGrp)  'merge record for later processing
                    blnResult = True
                Else
                    mstrLastMessage = "Performing Update on JobGrp record"
                    ' Merging first gives every field the XML left out its stored value without
                    ' touching the flags, so UpdateRecord still compares and writes only the
                    ' flagged fields.
                    MergeRecords(IDEFJobGrp, DBJobGrp)
                    meStatusCode = StatusCodes.scNone
                    blnResult = UpdateRecord(EventLogger, Database, IDEFJobGrp, DBJobGrp, UpdateFields, DBUser)
                End If

            ' FindRecord has already set the message and scFindRecordException; the failure is
            ' treated as retryable and not as an error.
            Case FindResults.FindException
                mblnRetryDocument = True
                blnResult = False

            ' Catches any FindResults value the cases above do not handle, and is reported as a
            ' non-retryable error.
            Case Else
                'Unrecognized return value from FindRecord...
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = StatusCodes.scFindRecordException
                blnResult = False
        End Select

        ' Every case of the Select falls through to this line, so the search record is released on
        ' each path before the result is returned.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBJobGrp)
        Return blnResult

    End Function

    ''' <summary>
    ''' Builds the search on DBJobGrp: a nonzero Jbgp comes first, then a non-empty Name; with
    ''' neither, a sub-type record returns Success without searching, and a root record returns
    ''' MissingRequiredKey. After a successful Find the caller reads the stored values from
    ''' DBJobGrp, for instance its Edtm in UpdateRecord.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFJobGrp As BelviMex.Interop.quameTo.JobGrp, ByRef DBJobGrp As BelviMex.Interop.quameTo.JobGrp, ByRef SubType As String, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As UDIToolkit.FindResults

        'Find the record and load everything into DBJobGrp
        Try

            'Build Query String
            'Check for Serial Number
            If (IDEFJobGrp.Jbgp <> 0) Then
                'Have Serial Number.  Build search
                DBJobGrp.Jbgp = IDEFJobGrp.Jbgp
                ' WhereEqual marks the field as a search condition, not as a value to write.
                DBJobGrp.JbgpFlag = quameTo.SQLFlagConstants.WhereEqual
            ElseIf (IDEFJobGrp.Name.Length > 0) Then
                'No Serial Number.  Search by Unique Key
                DBJobGrp.Name = IDEFJobGrp.Name
                DBJobGrp.NameFlag = quameTo.SQLFlagConstants.WhereEqual
                ' Only the Name path is logged, so a search by Jbgp leaves no line here.
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Setting JobGrp.Name = '" & IDEFJobGrp.Name.ToString & "'", False)
            Else
                'required record is missing!
                DBJobGrp.Name = ""
                DBJobGrp.NameFlag = quameTo.SQLFlagConstants.WhereEqual
                ' For a sub-type, the Success returned here makes Process pass DBJobGrp, which
                ' holds only the empty Name term, to AddRec on the parsed record.
                If (SubType.Length > 0) And Not (StrComp(SubType, "JobGrp", CompareMethod.Text) = 0) Then
                    'skip this record
                    Return FindResults.Success
                Else
                    'error
                    mstrLastMessage = "Missing unique key JobGrp.Name"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("JobGrp.FindRecord", "Parsed from XML", IDEFJobGrp) & vbCrLf & "Search " & GetRecordDetail("JobGrp.FindRecord", "Parsed from XML", DBJobGrp), False)
                    ' Process turns this result into an error with mblnError set.
                    meStatusCode = StatusCodes.scMissingUniqueKey
                    Return FindResults.MissingRequiredKey
                End If
            End If

            'search
            If (DBJobGrp.Find(Database, 0) = False) Then
                'Record does not exist
                mstrLastMessage = "Record not found in JobGrp table"
                ' Both the parsed and the search record are logged, so the log shows which key the
                ' lookup used.
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("JobGrp.FindRecord", "Parsed from XML", IDEFJobGrp) & vbCrLf & "Search " & GetRecordDetail("JobGrp.FindRecord", "Parsed from XML", DBJobGrp), False)
                meStatusCode = StatusCodes.scRecordNotFound
                Return FindResults.RecordNotFound
            End If

            'Record Found
            mstrLastMessage = "Record found in JobGrp table"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return FindResults.Success

        Catch ex As Exception
            'Error processing Find Record
            mblnRetryDocument = True
            ' Exception text goes before the earlier message, and no event is logged here; the
            ' caller reads ErrorMessage.
            mstrLastMessage = "Exception during JobGrp Find" & vbCrLf & GetRecordDetail("JobGrp.FindRecord", "Parsed from XML", IDEFJobGrp) & vbCrLf & GetRecordDetail("JobGrp.FindRecord", "Database", DBJobGrp) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = StatusCodes.scFindRecordException
            Return FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Inserts the parsed record itself, not DBJobGrp, so all of its flagged fields reach the
    ''' table.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFJobGrp As BelviMex.Interop.quameTo.JobGrp, ByRef DBJobGrp As BelviMex.Interop.quameTo.JobGrp, ByRef SubType As String, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        ' A record that is not the root document, including an empty SubType, gets the current UTC
        ' time as both Crtm and Edtm; the root document keeps the times Process set from the
        ' arguments.
        Try

            'Update CRTM and EDTM
            If StrComp(SubType, "JobGrp", CompareMethod.Text) <> 0 Then
                'set crtm and edtm
                '*****UTC Conversion*****
                IDEFJobGrp.Crtm = Now.ToUniversalTime
                IDEFJobGrp.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
                '*****UTC Conversion*****
                IDEFJobGrp.Edtm = Now.ToUniversalTime
                IDEFJobGrp.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            'Check for serial number
            If Not (IDEFJobGrp.Jbgp = 0) Then
                'Add the record
                If Not (IDEFJobGrp.Add(Database, (quameTo.DatabaseAddConstants.NoAutomaticDate Or quameTo.DatabaseAddConstants.NoAutomaticID))) Then
                    ' This branch passed NoAutomaticID because the record already carries a
                    ' nonzero Jbgp serial; both branches pass NoAutomaticDate so the record's own
                    ' Crtm and Edtm are used.
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding JobGrp record.  Will Retry." & vbCrLf & GetRecordDetail("JobGrp.AddRecord", "Parsed from XML", IDEFJobGrp) & vbCrLf & mstrLastMessage
                    meStatusCode = StatusCodes.scInsertFailure
                    Return (False)
                Else
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobGrp record successfully added to database", False)
                End If
            Else
                'Add the record
                If Not (IDEFJobGrp.Add(Database, (quameTo.DatabaseAddConstants.NoAutomaticDate))) Then
                    ' Without a serial the Add leaves out NoAutomaticID, so automatic ID handling
                    ' is not suppressed; a false return is still marked for retry.
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding JobGrp record." & vbCrLf & GetRecordDetail("JobGrp.AddRecord", "Parsed from XML", IDEFJobGrp) & vbCrLf & mstrLastMessage
                    meStatusCode = StatusCodes.scInsertFailure
                    Return (False)
                End If
            End If

            'Record successfully added
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to JobGrp table.", False)
            Return (True)

        Catch ex As Exception
            'Error adding changes
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding JobGrp record" & vbCrLf & GetRecordDetail("JobGrp.AddRecord", "Parsed from XML", IDEFJobGrp) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            ' Any exception in the time stamping or the Add lands here with the same retry flags
            ' as a false Add, but with scInsertRecordException.
            meStatusCode = StatusCodes.scInsertRecordException
            Return (False)
        End Try

    End Function

    ''' <summary>
    ''' Runs three checks in order: a stale edit time, the UpdateFields switch, then a
    ''' field-by-field comparison. Only fields the XML flagged and whose values differ are copied
    ''' onto DBJobGrp before a single Edit.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFJobGrp As BelviMex.Interop.quameTo.JobGrp, ByRef DBJobGrp As BelviMex.Interop.quameTo.JobGrp, ByVal UpdateFields As Boolean, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        ' Starts False and becomes True as soon as any flagged field differs from the stored
        ' value.
        Dim blnChangesMade As Boolean

        'Check if we have stale data
        If ((IDEFJobGrp.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (IDEFJobGrp.Edtm <= DBJobGrp.Edtm) Then
            ' Applies only when the XML flagged Edtm; an edit time equal to or earlier than the
            ' stored one ends the update with True and status scNone, and nothing is written.
            mstrLastMessage = "Stale JobGrp data detected - Update Aborted"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFJobGrp.Edtm.ToString & "] <= DB[" & DBJobGrp.Edtm.ToString & "]", False)
            Return True
        End If

        'If we did not continue then 
        If Not (UpdateFields) Then
            ' With updates disabled a found record is left as stored and the call still succeeds,
            ' before any field is compared.
            mstrLastMessage = "JobGrp record found - Updates Disabled!"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        'Start Updating Record
        Try

            '1. Update all editable fields
            'Crtm - Record Creation Time, 1960-12-31T23:59:59= empty time
            If ((IDEFJobGrp.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobGrp.Crtm <> IDEFJobGrp.Crtm) Then
                'Update the record
                blnChangesMade = True
                DBJobGrp.Crtm = IDEFJobGrp.Crtm
                ' Setting UpdateField on the database copy marks this field for the Edit call
                ' below; each following block repeats this flag-and-compare pattern for its own
                ' field.
                DBJobGrp.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobGrp.Crtm field updated!", False)
            End If
            'Edtm - Record Edit Time, 1969-12-31T23:59:59 = empty time
            If ((IDEFJobGrp.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobGrp.Edtm <> IDEFJobGrp.Edtm) Then
                'Update the record
                blnChangesMade = True
                DBJobGrp.Edtm = IDEFJobGrp.Edtm
                DBJobGrp.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
                ' Edtm is copied only when it differs, and since the stale check has already
                ' passed, a flagged Edtm here is later than the stored one.
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobGrp.Edtm field updated!", False)
            End If
            'Text - Foreign Language
            If ((IDEFJobGrp.TextFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobGrp.Text <> IDEFJobGrp.Text) Then
                'Update the record
                blnChangesMade = True
                DBJobGrp.Text = IDEFJobGrp.Text
                DBJobGrp.TextFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobGrp.Text field updated!", False)
            End If
            'Abbr - Abbreviation
            If ((IDEFJobGrp.AbbrFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobGrp.Abbr <> IDEFJobGrp.Abbr) Then
                'Update the record
                blnChangesMade = True
                DBJobGrp.Abbr = IDEFJobGrp.Abbr
                DBJobGrp.AbbrFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobGrp.Abbr field updated!", False)
            End If
            'Fctr - Factor
            If ((IDEFJobGrp.FctrFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobGrp.Fctr <> IDEFJobGrp.Fctr) Then
                'Update the record
                blnChangesMade = True
                DBJobGrp.Fctr = IDEFJobGrp.Fctr
                DBJobGrp.FctrFlag = quameTo.SQLFlagConstants.UpdateField
                ' The Fctr test uses <> on the stored and parsed values, so a field flagged in the
                ' XML but holding the same value causes no write.
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobGrp.Fctr field updated!", False)
            End If
            'User - Last User
            If ((IDEFJobGrp.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobGrp.User <> IDEFJobGrp.User) Then
                'Update the record
                blnChangesMade = True
                DBJobGrp.User = IDEFJobGrp.User
                DBJobGrp.UserFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobGrp.User field updated!", False)
            End If
            'Dsbl - Disable
            If ((IDEFJobGrp.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobGrp.Dsbl <> IDEFJobGrp.Dsbl) Then
                'Update the record
                blnChangesMade = True
                DBJobGrp.Dsbl = IDEFJobGrp.Dsbl
                DBJobGrp.DsblFlag = quameTo.SQLFlagConstants.UpdateField
                ' Dsbl follows the same rule: flagged in the parsed record and different from the
                ' stored value, or it is left untouched.
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobGrp.Dsbl field updated!", False)
            End If
            'Rfc - Configuration Change
            If ((IDEFJobGrp.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobGrp.Rfc <> IDEFJobGrp.Rfc) Then
                'Update the record
                blnChangesMade = True
                DBJobGrp.Rfc = IDEFJobGrp.Rfc
                DBJobGrp.RfcFlag = quameTo.SQLFlagConstants.UpdateField
                ' Name and Jbgp are never copied here, because they were the lookup keys for the
                ' row being edited.
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobGrp.Rfc field updated!", False)
            End If
            'User - Last User
            If ((IDEFJobGrp.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField) AndAlso (DBJobGrp.User <> IDEFJobGrp.User) Then
                'Update the record
                blnChangesMade = True
                DBJobGrp.User = IDEFJobGrp.User
                DBJobGrp.UserFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobGrp.User field updated!", False)
            End If


            'Determine if we have updates to save
            If (blnChangesMade = False) Then
                ' When nothing differs, the database is not called at all and the call succeeds.
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The JobGrp record matches the record in the database - no update performed", False)
                Return (True)
            End If
            If (UpdateFields = False) Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The JobGrp table not updated - UpdateFields Flag is False", False)
                Return (True)
            End If

            '2. Update Database
            If Not (DBJobGrp.Edit(Database)) Then
                ' A false Edit is retryable; the message includes the database copy with its new
                ' values.
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit JobGrp record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & GetRecordDetail("JobGrp.UpdateRecord", "Database", DBJobGrp) & vbCrLf & mstrLastMessage
                meStatusCode = StatusCodes.scUpdateFailure
                Return (False)
            End If

            'Everything is updated Successfully.  Lets exit
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobGrp record successfully updated", False)
            Return (True)

        Catch ex As Exception
            'Error updating change
            mblnError = True
            mblnRetryDocument = True
            ' Exceptions from the comparisons or from Edit land here, again marked for retry.
            mstrLastMessage = "Excepion updating JobGrp record" & vbCrLf & GetRecordDetail("JobGrp.UpdateRecord", "Database", DBJobGrp) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = StatusCodes.scUpdateRecordException
            Return (False)
        End Try

    End Function

    ''' <summary>
    ''' For each field the parsed record did not flag UpdateField, the stored value is copied in and
    ''' the flags stay as they are. Name is not in this list. DBJobGrp is only read.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFJobGrp As BelviMex.Interop.quameTo.JobGrp, ByVal DBJobGrp As BelviMex.Interop.quameTo.JobGrp)

        'Updates the fields in source with the fields from target when the source was not read from XML
        With IDEFJobGrp
            'If field WAS NOT included in the IDEF XML versus looing at the UpdateField flag
            If (.JbgpFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then .Jbgp = DBJobGrp.Jbgp
            If (.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then .Crtm = DBJobGrp.Crtm
            If (.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then .Edtm = DBJobGrp.Edtm
            If (.TextFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then .Text = DBJobGrp.Text
            If (.AbbrFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then .Abbr = DBJobGrp.Abbr
            If (.FctrFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then .Fctr = DBJobGrp.Fctr
            If (.UserFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then .User = DBJobGrp.User
            If (.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then .Dsbl = DBJobGrp.Dsbl
            If (.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then .Rfc = DBJobGrp.Rfc
            If (.TrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then .Trtm = DBJobGrp.Trtm
        End With

    End Sub

    ''' <summary>
    ''' Any value in 1970 or earlier returns True and any later value returns False, so the two
    ''' exact matches below give the same answer as the year test.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        Dim datDefaultDate1 As New Date(1960, 12, 31, 23, 59, 59)
        Dim datDefaultDate2 As New Date(1969, 12, 31, 23, 59, 59)

        If value = datDefaultDate1 Then
            Return True
        End If
        If value = datDefaultDate2 Then
            Return True
        End If
        If value.Year <= 1970 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns midnight on the first day of 1970; because its year is 1970, IsDefaultDate also
    ''' treats this value as a default.
    ''' </summary>
    Private Function DefaultDate() As Date
        Return (DateSerial(1970, 1, 1))
    End Function

    ''' <summary>
    ''' Builds the text block used in log and error messages, one field per line between start and
    ''' end markers, labelled with Section and Source; a missing record gives a short "&lt;record
    ''' empty&gt;" note instead.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal JobGrp As quameTo.JobGrp) As String
        If (JobGrp Is Nothing) Then
            Return ("Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>")
        End If

        With JobGrp
            Dim strReportString As String = "Reported From: " & Section & " [" & Source & "]--- start of JobGrp record ---" & vbCrLf & _
                "  JobGrp.Jbgp: '" & .Jbgp.ToString & "'" & vbCrLf & _
                "  JobGrp.Crtm: '" & .Crtm.ToString & "'" & vbCrLf & _
                "  JobGrp.Edtm: '" & .Edtm.ToString & "'" & vbCrLf & _
                "  JobGrp.Name: '" & .Name.ToString & "'" & vbCrLf & _
                "  JobGrp.Text: '" & .Text.ToString & "'" & vbCrLf & _
                "  JobGrp.Abbr: '" & .Abbr.ToString & "'" & vbCrLf & _
                "  JobGrp.Fctr: '" & .Fctr.ToString & "'" & vbCrLf & _
                "  JobGrp.User: '" & .User.ToString & "'" & vbCrLf & _
                "  JobGrp.Dsbl: '" & .Dsbl.ToString & "'" & vbCrLf & _
                "  JobGrp.Rfc: '" & .Rfc.ToString & "'" & vbCrLf & _
                "  JobGrp.Trtm: '" & .Trtm.ToString & "'" & vbCrLf & _
                "--- end of JobGrp record ---" & vbCrLf
            Return (strReportString)
        End With
    End Function


End Class
