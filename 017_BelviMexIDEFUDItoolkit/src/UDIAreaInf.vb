' Reconciles one incoming AreaInf record against the AreaInf table. Process normalizes the
' incoming dates and user, then asks FindRecord to locate a matching row by Area, or by Dept plus
' Name. It then either inserts through AddRecord, or merges and updates through MergeRecords and
' UpdateRecord. Every step reports through four shared fields (error, last message, retry flag and
' status code), which Process clears at the start of each call and the read-only properties expose
' afterwards. A record sourced from a table other than AreaInf is only looked up and is never
' passed to AddRecord or UpdateRecord.
Imports DB = BelviMex.Interop.quameTo

Friend Class UDIAreaInf

    ''' <summary>
    ''' Result state of the latest Process call. mblnError marks a failure, mblnRetryDocument is set
    ''' on find exceptions, insert or edit failures and a reference missing from another table,
    ''' mstrLastMessage holds the latest message and meStatusCode the outcome code.
    ''' </summary>
    Private mblnError As Boolean = False
    Private mstrLastMessage As String = ""
    Private mblnRetryDocument As Boolean
    Private meStatusCode As UDIToolkit.StatusCodes = BelviMex.IDEF.UDItoolkit.UDIToolkit.StatusCodes.scNone

    ''' <summary>
    ''' These properties only read the shared fields, so they describe the latest call and are
    ''' meaningful once Process has returned; each new Process call clears them before doing any
    ''' work.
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
    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            Return mblnRetryDocument
        End Get
    End Property

    ''' <summary>
    ''' Returns True when the record is absent, added, updated, left unchanged or skipped as a found
    ''' reference, and False on any find, key, insert or update failure, with the fields telling
    ''' which. IDEFAreaInf is changed in place: dates, user, Dept and merged stored values are
    ''' written into it.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFAreaInf As BelviMex.Interop.quameTo.AreaInf, ByRef DBDeptInf As BelviMex.Interop.quameTo.DeptInf, ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing AreaInf record!", False)

        ' A missing incoming record counts as success, so a document without an AreaInf node still
        ' completes with no error and no retry.
        If IDEFAreaInf Is Nothing Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AreaInf record not available", False)
            Return True
        End If

        ' Date and user normalization happens only when the record came from the AreaInf node
        ' itself, compared case-insensitively. Records referenced from another table keep their
        ' values as parsed.
        If StrComp(SubType, "AreaInf", CompareMethod.Text) = 0 Then
            ' Change/verify incoming dates to GMT (if needed), since DB object insert or updates force the DB server to record the current date/time
            ' If IDEF values are valid (ie provided/not use default), convert to GMT
            If Not IsDefaultDate(Crtm) Then
                ' The default check runs on the local value before conversion. For example, a real
                ' 10:00 local time at five hours behind UTC is stored as 15:00, and the
                ' UpdateField flag lets UpdateRecord compare and copy it later.
                IDEFAreaInf.Crtm = Crtm.ToUniversalTime()
                IDEFAreaInf.CrtmFlag = DB.SQLFlagConstants.UpdateField
            End If
            If Not IsDefaultDate(Edtm) Then
                IDEFAreaInf.Edtm = Edtm.ToUniversalTime()
                IDEFAreaInf.EdtmFlag = DB.SQLFlagConstants.UpdateField
            End If

            ' Set usr (overrides any incoming value)
            If DBUser IsNot Nothing AndAlso Not (IDEFAreaInf.UserFlag() And DB.SQLFlagConstants.UpdateField) = DB.SQLFlagConstants.UpdateField Then
                IDEFAreaInf.User = DBUser.Empl()
                IDEFAreaInf.UserFlag = DB.SQLFlagConstants.UpdateField
            End If

        End If

        ' Fresh search object that FindRecord fills with key criteria and, if found, the stored
        ' row. It is released as a COM object after the Select, which is why every branch assigns
        ' Process instead of returning early.
        Dim DBAreaInf As New DB.AreaInf()

        Select Case FindRecord(EventLogger, Database, IDEFAreaInf, DBAreaInf, DBDeptInf, SubType, DBUser)
            ' A find exception leaves mblnError False but sets the retry flag. FindRecord has
            ' already stored the message and the scFindRecordException status.
            Case BelviMex.IDEF.UDItoolkit.UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                Process = False
            ' The status, either scMissingForeignKey or scMissingUniqueKey, was set by FindRecord.
            ' This case is an error without retry, since resending the same keys cannot succeed.
            Case BelviMex.IDEF.UDItoolkit.UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for AreaInf record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Process = False
            Case BelviMex.IDEF.UDItoolkit.UDIToolkit.FindResults.RecordNotFound
                ' A row referenced from another table must already exist. Instead of being
                ' inserted, the call fails with scReferenceNotFound and the retry flag. An empty
                ' SubType or 'AreaInf' falls through to the insert.
                If SubType.Length > 0 And Not (StrComp(SubType, "AreaInf", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for AreaInf because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False
                Else
                    mstrLastMessage = "Performing Insert of AreaInf record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = AddRecord(EventLogger, Database, IDEFAreaInf, DBAreaInf, SubType, DBDeptInf, DBUser)
                End If
            Case BelviMex.IDEF.UDItoolkit.UDIToolkit.FindResults.Success
                ' For another table's reference, the found row is handed to IDEFAreaInf.AddRec and
                ' nothing is written. When FindRecord returned Success early for an empty Name,
                ' DBAreaInf carries only its search criteria, not stored values.
                If SubType.Length > 0 And Not (StrComp(SubType, "AreaInf", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for AreaInf because it was sourced from " & SubType & " table", False)
                    IDEFAreaInf.AddRec(DBAreaInf)
                    Process = True
                Else
                    mstrLastMessage = "Performing Update on AreaInf record"
                    ' MergeRecords must run before UpdateRecord so the unflagged fields of the
                    ' incoming record take the stored values. Flags stay as they were, so
                    ' UpdateRecord still compares only the flagged fields.
                    MergeRecords(IDEFAreaInf, DBAreaInf)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = UpdateRecord(EventLogger, Database, IDEFAreaInf, DBAreaInf, DBDeptInf, UpdateFields, DBUser)
                End If
            ' Catches any FindResults value not handled above and treats it as a find failure
            ' without retry.
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Process = False
        End Select

        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBAreaInf)

    End Function

    ''' <summary>
    ''' Builds the search criteria on DBAreaInf, runs Find, and sets message and status along the
    ''' way. A nonzero Area is the only criterion; otherwise Dept from DBDeptInf and Name together
    ''' identify the row.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFAreaInf As BelviMex.Interop.quameTo.AreaInf, ByRef DBAreaInf As BelviMex.Interop.quameTo.AreaInf, ByRef DBDeptInf As BelviMex.Interop.quameTo.DeptInf, ByRef SubType As String, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As UDIToolkit.FindResults

        Try
            ' Find record
            If IDEFAreaInf.Area <> 0 Then
                ' Area is primary key, check for it first, if it's there, ignore name
                DBAreaInf.Area = IDEFAreaInf.Area
                ' Example: incoming Area 42 with any Name searches on Area = 42 alone, so the Name
                ' is ignored for matching.
                DBAreaInf.AreaFlag = DB.SQLFlagConstants.WhereEqual
            Else
                ' Without an Area, the parent department is required. A missing DeptInf or a Dept
                ' of 0 fails as a missing foreign key before Name is looked at.
                If DBDeptInf Is Nothing OrElse DBDeptInf.Dept = 0 Then
                    mstrLastMessage = "Missing Required key AreaInf.Dept"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("AreaInf.FindRecord", "Parsed from XML", IDEFAreaInf) & vbCrLf & "Search " & GetRecordDetail("AreaInf.FindRecord", "Parsed from XML", DBAreaInf), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If
                DBAreaInf.Dept = DBDeptInf.Dept()
                DBAreaInf.DeptFlag = DB.SQLFlagConstants.WhereEqual
                ' Check unique Name, if provided
                If IDEFAreaInf.Name.Length > 0 Then
                    DBAreaInf.Name = IDEFAreaInf.Name
                    DBAreaInf.NameFlag = DB.SQLFlagConstants.WhereEqual
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Setting AreaInf.Name = '" & IDEFAreaInf.Name.ToString & "'", False)
                Else
                    ' The empty Name is placed in the criteria before either return below, so the
                    ' logged search record and the object returned to Process both carry it.
                    DBAreaInf.Name = ""
                    DBAreaInf.NameFlag = DB.SQLFlagConstants.WhereEqual
                    ' A reference from another table with no Name is accepted as Success without
                    ' running Find, leaving DBAreaInf with only the Dept and empty Name criteria.
                    If SubType.Length > 0 And Not (StrComp(SubType, "AreaInf", CompareMethod.Text) = 0) Then
                        Return UDIToolkit.FindResults.Success
                    End If
                    mstrLastMessage = "Missing unique key AreaInf.Name"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("AreaInf.FindRecord", "Parsed from XML", IDEFAreaInf) & vbCrLf & "Search " & GetRecordDetail("AreaInf.FindRecord", "Parsed from XML", DBAreaInf), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                End If
            End If

            ' On success Find loads the stored values into DBAreaInf, which MergeRecords and
            ' UpdateRecord then read.
            If Not DBAreaInf.Find(Database, 0) Then
                mstrLastMessage = "Record not found in AreaInf table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("AreaInf.FindRecord", "Parsed from XML", IDEFAreaInf) & vbCrLf & "Search " & GetRecordDetail("AreaInf.FindRecord", "Parsed from XML", DBAreaInf), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            End If

            mstrLastMessage = "Record found in AreaInf table"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return UDIToolkit.FindResults.Success

            ' No "Find" exceptions yet, however the DB.Database.AutoRetry exception could occur
        Catch ex As Exception
            ' Nothing is logged here. The message keeps both records, the exception text and any
            ' earlier message, and Process turns FindException into a retry.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during AreaInf Find" & vbCrLf & GetRecordDetail("AreaInf.FindRecord", "Parsed from XML", IDEFAreaInf) & vbCrLf & GetRecordDetail("AreaInf.FindRecord", "Database", DBAreaInf) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Inserts IDEFAreaInf itself, not the search object. Process calls this only when SubType is
    ''' empty or 'AreaInf', so the timestamp branch below runs for an empty SubType.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFAreaInf As BelviMex.Interop.quameTo.AreaInf, ByRef DBAreaInf As BelviMex.Interop.quameTo.AreaInf, ByRef SubType As String, ByRef DBDeptInf As BelviMex.Interop.quameTo.DeptInf, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        Try
            ' Update Dept and User
            If DBDeptInf IsNot Nothing Then
                ' The department resolved for the parent overrides any parsed Dept, so the new row
                ' is stored under that department.
                IDEFAreaInf.Dept = DBDeptInf.Dept()
                IDEFAreaInf.DeptFlag = DB.SQLFlagConstants.UpdateField
            End If

            ' With SubType 'AreaInf', the dates converted in Process are kept, or left unflagged
            ' when they were defaults. With an empty SubType, both dates become the current UTC
            ' time.
            If StrComp(SubType, "AreaInf", CompareMethod.Text) <> 0 Then
                ' Set the create and last edit date (if not sourced from a subtype node)
                IDEFAreaInf.Crtm = Now().ToUniversalTime()
                IDEFAreaInf.CrtmFlag = DB.SQLFlagConstants.UpdateField
                IDEFAreaInf.Edtm = Now().ToUniversalTime()
                IDEFAreaInf.EdtmFlag = DB.SQLFlagConstants.UpdateField

            End If

            If IDEFAreaInf.Area() <> 0 Then 'If Area provided, override to enforce user value (require unique value)!
                ' Insert Record
                If Not IDEFAreaInf.Add(Database, CType(&H60000000, DB.DatabaseAddConstants)) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding AreaInf record.  Will Retry." & vbCrLf & GetRecordDetail("AreaInf.AddRecord", "Parsed from XML", IDEFAreaInf) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    AddRecord = False
                    Exit Function
                End If
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AreaInf record successfully added to database", False)
            Else 'No Area provided
                ' No Area provided, mark edtm to prevent default
                If Not IDEFAreaInf.Add(Database, DB.DatabaseAddConstants.NoAutomaticDate) Then
                    ' Same failure handling as the Area branch; only the message wording differs.
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding AreaInf record." & vbCrLf & GetRecordDetail("AreaInf.AddRecord", "Parsed from XML", IDEFAreaInf) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    AddRecord = False
                    Exit Function
                End If
            End If

            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to AreaInf table.", False)
            Return True

        Catch ex As Exception
            ' Any exception thrown during the insert, including one from Add, is reported as a
            ' retryable scInsertRecordException.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding AreaInf record" & vbCrLf & GetRecordDetail("AreaInf.AddRecord", "Parsed from XML", IDEFAreaInf) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies each flagged incoming field that differs from the stored row onto DBAreaInf, and
    ''' calls Edit only if something changed. Stale data, disabled updates and no differences all
    ''' return True, so none of them count as errors.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, ByRef Database As BelviMex.Interop.quameTo.Database, ByRef IDEFAreaInf As BelviMex.Interop.quameTo.AreaInf, ByRef DBAreaInf As BelviMex.Interop.quameTo.AreaInf, ByRef DBDeptInf As BelviMex.Interop.quameTo.DeptInf, ByVal UpdateFields As Boolean, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean

        Dim blnUpdateRecord As Boolean

        ' Block incoming update, if incoming record is stale (i.e. time comparison only used if both values are valid - greater than default value)
        If (IDEFAreaInf.EdtmFlag() And DB.SQLFlagConstants.UpdateField) = DB.SQLFlagConstants.UpdateField AndAlso IDEFAreaInf.Edtm <= DBAreaInf.Edtm Then
            ' Example: an incoming Edtm of 10:00 against a stored 11:00, or equal times, aborts
            ' with True. An unflagged incoming Edtm skips this check entirely. Because the check
            ' comes before the UpdateFields test, stale data is logged even when updates are off.
            mstrLastMessage = "Stale AreaInf data detected - Update Aborted"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFAreaInf.Edtm.ToString() & "] <= DB[" & DBAreaInf.Edtm.ToString() & "]", False)
            Return True
        End If

        ' Check for disable update flag here so we can parse stale data
        If UpdateFields = False Then
            ' Both Exist
            mstrLastMessage = "AreaInf record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True 'No Update required
        End If

        Try

            ' Update Dept and User
            If DBDeptInf IsNot Nothing Then
                IDEFAreaInf.Dept = DBDeptInf.Dept()
                IDEFAreaInf.DeptFlag = DB.SQLFlagConstants.UpdateField
            End If

            ' Check Create and Edit Times for update
            If (IDEFAreaInf.CrtmFlag() And DB.SQLFlagConstants.UpdateField) = DB.SQLFlagConstants.UpdateField Then
                If DBAreaInf.Crtm <> IDEFAreaInf.Crtm Then
                    blnUpdateRecord = True
                    DBAreaInf.Crtm() = IDEFAreaInf.Crtm
                    DBAreaInf.CrtmFlag = DB.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AreaInf.Crtm field updated!", False)
                End If
            End If
            If (IDEFAreaInf.EdtmFlag() And DB.SQLFlagConstants.UpdateField) = DB.SQLFlagConstants.UpdateField Then
                If DBAreaInf.Edtm <> IDEFAreaInf.Edtm Then
                    blnUpdateRecord = True
                    DBAreaInf.Edtm() = IDEFAreaInf.Edtm
                    DBAreaInf.EdtmFlag = DB.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AreaInf.Edtm field updated!", False)
                End If
            End If

            ' Check Text and Abbr
            If (IDEFAreaInf.TextFlag() And DB.SQLFlagConstants.UpdateField) = DB.SQLFlagConstants.UpdateField Then
                If DBAreaInf.Text <> IDEFAreaInf.Text Then
                    blnUpdateRecord = True
                    DBAreaInf.Text() = IDEFAreaInf.Text
                    DBAreaInf.TextFlag = DB.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AreaInf.Text field updated!", False)
                End If
            End If
            If (IDEFAreaInf.AbbrFlag() And DB.SQLFlagConstants.UpdateField) = DB.SQLFlagConstants.UpdateField Then
                If DBAreaInf.Abbr <> IDEFAreaInf.Abbr Then
                    blnUpdateRecord = True
                    DBAreaInf.Abbr() = IDEFAreaInf.Abbr
                    DBAreaInf.AbbrFlag = DB.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AreaInf.Abbr field updated!", False)
                End If
            End If

            ' Check Fctr, Usr, RFC and Dsbl
            If (IDEFAreaInf.FctrFlag() And DB.SQLFlagConstants.UpdateField) = DB.SQLFlagConstants.UpdateField Then
                If DBAreaInf.Fctr <> IDEFAreaInf.Fctr Then
                    blnUpdateRecord = True
                    DBAreaInf.Fctr() = IDEFAreaInf.Fctr
                    DBAreaInf.FctrFlag = DB.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AreaInf.Fctr field updated!", False)
                End If
            End If
            If (IDEFAreaInf.UserFlag() And DB.SQLFlagConstants.UpdateField) = DB.SQLFlagConstants.UpdateField Then
                If DBAreaInf.User <> IDEFAreaInf.User Then
                    blnUpdateRecord = True
                    DBAreaInf.User() = IDEFAreaInf.User
                    DBAreaInf.UserFlag = DB.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AreaInf.User field updated!", False)
                End If
            End If

            If (IDEFAreaInf.DsblFlag() And DB.SQLFlagConstants.UpdateField) = DB.SQLFlagConstants.UpdateField Then
                If DBAreaInf.Dsbl <> IDEFAreaInf.Dsbl Then
                    blnUpdateRecord = True
                    DBAreaInf.Dsbl() = IDEFAreaInf.Dsbl
                    DBAreaInf.DsblFlag = DB.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AreaInf.Dsbl field updated!", False)
                End If
            End If
            If (IDEFAreaInf.RfcFlag() And DB.SQLFlagConstants.UpdateField) = DB.SQLFlagConstants.UpdateField Then
                If DBAreaInf.Rfc <> IDEFAreaInf.Rfc Then
                    blnUpdateRecord = True
                    DBAreaInf.Rfc() = IDEFAreaInf.Rfc
                    DBAreaInf.RfcFlag = DB.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AreaInf.Rfc field updated!", False)
                End If
            End If
            If (IDEFAreaInf.UserFlag() And DB.SQLFlagConstants.UpdateField) = DB.SQLFlagConstants.UpdateField Then
                If DBAreaInf.User <> IDEFAreaInf.User Then
                    blnUpdateRecord = True
                    DBAreaInf.User() = IDEFAreaInf.User
                    DBAreaInf.UserFlag = DB.SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AreaInf.User field updated!", False)
                End If
            End If

            ' Update record only if an incoming field changed the record
            If Not blnUpdateRecord Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The AreaInf record matches the record in the database - no update performed", False)
                Return True 'No Update required
            ElseIf Not UpdateFields Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The AreaInf table not updated - UpdateFields Flag is False", False)
                Return True 'No Update required
            End If

            ' Edit is issued on DBAreaInf, the row loaded by FindRecord, with UpdateField flags
            ' only on the fields that changed. A failure is retryable with scUpdateFailure.
            If Not DBAreaInf.Edit(Database) Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit AreaInf record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & GetRecordDetail("AreaInf.UpdateRecord", "Database", DBAreaInf) & vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If

            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "AreaInf record successfully updated", False)
            Return True

        Catch ex As Exception
            ' Any exception during the comparison or the Edit becomes a retryable
            ' scUpdateRecordException, with the stored record and the prior message kept.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating AreaInf record" & vbCrLf & GetRecordDetail("AreaInf.UpdateRecord", "Database", DBAreaInf) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fills every field the incoming record did not flag UpdateField with the stored value,
    ''' leaving flagged fields and all flags as they were. Example: Text flagged as 'A' with Abbr
    ''' unflagged gives Text 'A' and the stored Abbr. Dept and Name are not merged.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFAreaInf As BelviMex.Interop.quameTo.AreaInf, ByVal DBAreaInf As BelviMex.Interop.quameTo.AreaInf)

        If (IDEFAreaInf.AreaFlag() And DB.SQLFlagConstants.UpdateField) = 0 Then
            IDEFAreaInf.Area() = DBAreaInf.Area()
        End If
        If (IDEFAreaInf.CrtmFlag() And DB.SQLFlagConstants.UpdateField) = 0 Then
            IDEFAreaInf.Crtm() = DBAreaInf.Crtm()
        End If
        If (IDEFAreaInf.EdtmFlag() And DB.SQLFlagConstants.UpdateField) = 0 Then
            IDEFAreaInf.Edtm() = DBAreaInf.Edtm()
        End If
        If (IDEFAreaInf.TextFlag() And DB.SQLFlagConstants.UpdateField) = 0 Then
            IDEFAreaInf.Text() = DBAreaInf.Text()
        End If
        If (IDEFAreaInf.AbbrFlag() And DB.SQLFlagConstants.UpdateField) = 0 Then
            IDEFAreaInf.Abbr() = DBAreaInf.Abbr()
        End If
        If (IDEFAreaInf.FctrFlag() And DB.SQLFlagConstants.UpdateField) = 0 Then
            IDEFAreaInf.Fctr() = DBAreaInf.Fctr()
        End If
        If (IDEFAreaInf.UserFlag() And DB.SQLFlagConstants.UpdateField) = 0 Then
            IDEFAreaInf.User() = DBAreaInf.User()
        End If
        If (IDEFAreaInf.DsblFlag() And DB.SQLFlagConstants.UpdateField) = 0 Then
            IDEFAreaInf.Dsbl() = DBAreaInf.Dsbl()
        End If
        If (IDEFAreaInf.RfcFlag() And DB.SQLFlagConstants.UpdateField) = 0 Then
            IDEFAreaInf.Rfc() = DBAreaInf.Rfc()
        End If
        If (IDEFAreaInf.TrtmFlag() And DB.SQLFlagConstants.UpdateField) = 0 Then
            IDEFAreaInf.Trtm() = DBAreaInf.Trtm()
        End If

    End Sub

    ''' <summary>
    ''' Only the year decides the outcome: both constants fall in 1970 or earlier, so the equality
    ''' tests agree with the year test. Process applies this to the local value before converting it
    ''' to UTC.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        ' Returns true if value is a default date stamp (year 1970 or earlier), including these two placeholder dates
        Const cstrFirstIncludedDate As Date = #12/31/1960 23:59:59#
        Const cstrLastExcludedDate As Date = #12/31/1969 23:59:59#
        ' Example: 12/31/1969 23:59:59, 12/31/1960 23:59:59, 1/1/1970 00:00:00, or any other
        ' time in 1970 or earlier, counts as default. Anything from 1/1/1971 on counts as real.
        If value = cstrFirstIncludedDate Then Return True
        If value = cstrLastExcludedDate Then Return True
        If value.Year <= 1970 Then Return True
        Return False
    End Function

    ''' <summary>
    ''' The value returned is midnight at the start of 1970, whose year makes IsDefaultDate treat it
    ''' as a default date.
    ''' </summary>
    Private Function DefaultDate() As Date
        ' Returns a date that has a modified time stamp for UpdateRecord (Forces default time stamp update in the DB)
        ' We can't assume that GMT offset is zero, so set to [lowest valid value + 1 day] to avoid adjusting date to below the excluded /12/31/1970 23:59:59
        ' Most (maybe all) timezones are positive offsets from GMT (behind GMT), but this will force the result to be above the offset in all cases
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' Formats a record as a labelled block for the messages built in FindRecord, AddRecord and
    ''' UpdateRecord; Section and Source only label the header. A Nothing record yields the header
    ''' plus '&lt;record empty&gt;', so callers can pass an unset object safely.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal AreaInf As BelviMex.Interop.quameTo.AreaInf) As String

        If AreaInf Is Nothing Then Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>"

        ' Each field value is wrapped in quotes, so an empty string shows as '' and stays
        ' distinguishable from a missing line.
        Return "Reported From: " & Section & " [" & Source & "]" & "--- start of AreaInf record ---" & vbCrLf _
            & "  AreaInf.Area: '" & AreaInf.Area.ToString() & "'" & vbCrLf _
            & "  AreaInf.Crtm: '" & AreaInf.Crtm.ToString() & "'" & vbCrLf _
            & "  AreaInf.Edtm: '" & AreaInf.Edtm.ToString() & "'" & vbCrLf _
            & "  AreaInf.Dept: '" & AreaInf.Dept.ToString() & "'" & vbCrLf _
            & "  AreaInf.Name: '" & AreaInf.Name.ToString() & "'" & vbCrLf _
            & "  AreaInf.Text: '" & AreaInf.Text.ToString() & "'" & vbCrLf _
            & "  AreaInf.Abbr: '" & AreaInf.Abbr.ToString() & "'" & vbCrLf _
            & "  AreaInf.Fctr: '" & AreaInf.Fctr.ToString() & "'" & vbCrLf _
            & "  AreaInf.User: '" & AreaInf.User.ToString() & "'" & vbCrLf _
            & "  AreaInf.Dsbl: '" & AreaInf.Dsbl.ToString() & "'" & vbCrLf _
            & "  AreaInf.Rfc: '" & AreaInf.Rfc.ToString() & "'" & vbCrLf _
            & "  AreaInf.Trtm: '" & AreaInf.Trtm.ToString() & "'" & vbCrLf _
            & "--- end of AreaInf record ---" & vbCrLf

    End Function

End Class
