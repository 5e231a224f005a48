''' <summary>
''' Imports one department record per Process call. Error, ErrorMessage and RetryDocument
''' describe the most recent call. StatusCode is cleared when a call starts and set by its
''' steps.
''' </summary>
Friend Class UDIDeptInf
    ''' <summary>
    ''' Set only on real failures: missing keys, an unrecognized find result, and failed or throwing
    ''' inserts and edits. A skipped add for a record sourced from another table sets the retry flag
    ''' but leaves this False.
    ''' </summary>
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Holds progress text as well as errors. For example, "Performing Update on DeptInf record" is
    ''' still here after a successful update. The failure branches put their new detail in front of
    ''' the current text, so earlier messages from the same call pile up at the end.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Set by unresolved references from another table, find exceptions, and failed or throwing
    ''' adds and edits. It is cleared at the start of each Process call and explicitly in the
    ''' unrecognized-result branch.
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
    ''' Returns True when there is nothing to do, when an existing row is only referenced, or when
    ''' the add or update path returns True. The update path also returns True for stale, disabled
    ''' or unchanged updates. SubType decides the mode. An empty SubType or "DeptInf" (any case)
    ''' lets the row be inserted or updated. Any other value, such as "CharInf", only lets an
    ''' existing row be referenced. The caller keeps ownership of every passed object; only the
    ''' search record created here is released.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                            ByRef Database As BelviMex.Interop.quameTo.Database, _
                            ByRef IDEFDeptInf As BelviMex.Interop.quameTo.DeptInf, _
                            ByRef DBSiteInf As BelviMex.Interop.quameTo.SiteInf, _
                            ByVal UpdateFields As Boolean, ByVal SubType As String, _
                            ByRef DBUser As BelviMex.Interop.quameTo.EmplInf, _
                            ByVal Crtm As Date, _
                            ByVal Edtm As Date) As Boolean
        ' Created below as the search record. FindRecord fills it with criteria, the later steps
        ' treat it as the stored row, and it is released at the end.
        Dim DBDeptInf As BelviMex.Interop.quameTo.DeptInf

        ' All four result fields are reset so that values left by the previous record never leak
        ' into this call's results.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone
        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing DeptInf record!", False)

        ' An absent record is not a failure: the call returns True with Error False and status
        ' scNone. DBDeptInf has not been created yet, so there is nothing to release on this path.
        If IDEFDeptInf Is Nothing Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DeptInf record not available", False)
            Return True
        End If
        'the source of the data came either directly from this table or from one of the following tables:
        'AttrDefs, CharInf, CharTypes, DeptInf, MeasTypes, SiteInf, SpecGrades, SpecRules, SpecSites
        If StrComp(SubType, "DeptInf", CompareMethod.Text) = 0 Then
            'if editing DeptInf itself, then update the audit fields from the item itself
            If Not IsDefaultDate(Crtm) Then
                ' Dates in 1970 or earlier count as unset and leave the parsed Crtm untouched. For
                ' example, 1970-05-01 is skipped, while 2021-03-04 local time is stored as UTC.
                ' Setting the UpdateField flag keeps MergeRecords from overwriting the value and
                ' makes UpdateRecord compare it.
                IDEFDeptInf.Crtm = Crtm.ToUniversalTime
                IDEFDeptInf.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If Not IsDefaultDate(Edtm) Then
                ' Flagging Edtm here also arms the stale-data check in UpdateRecord. That check
                ' aborts whenever this time is not later than the stored Edtm.
                IDEFDeptInf.Edtm = Edtm.ToUniversalTime
                IDEFDeptInf.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If Not DBUser Is Nothing Then
                ' The test is bitwise, so other bits in UserFlag do not matter. A User already
                ' marked for update in the parsed record wins over DBUser.Empl.
                If (IDEFDeptInf.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) <> BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField Then
                    IDEFDeptInf.User = DBUser.Empl
                    IDEFDeptInf.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                End If
            End If
        End If

        'Retrieve any matching records from DeptInf
        DBDeptInf = _
            New BelviMex.Interop.quameTo.DeptInf
        ' FindRecord sets the search criteria on DBDeptInf and may already set the status and the
        ' message. All four outcomes it can return are handled below.
        Select Case FindRecord(EventLogger, Database, IDEFDeptInf, DBDeptInf, DBSiteInf, SubType, DBUser)
            Case UDIToolkit.FindResults.MissingRequiredKey
                ' FindRecord has already set the status to scMissingForeignKey or
                ' scMissingUniqueKey. Only the message is replaced here with a generic one. No
                ' retry is requested.
                mblnError = True
                mstrLastMessage = "Missing Required Keys for DeptInf record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Process = False
            Case UDIToolkit.FindResults.RecordNotFound
                'if not loaded from within deptinf, then skip adds
                If SubType.Length > 0 And StrComp(SubType, "DeptInf", CompareMethod.Text) <> 0 Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for DeptInf because it was sourced from " & SubType & " table", False)
                    ' The document is marked for retry but Error stays False, so callers must
                    ' check RetryDocument as well as Error.
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Process = False
                Else
                    ' If the insert fails, this text ends up at the end of the failure message,
                    ' after the record detail.
                    mstrLastMessage = "Performing Insert of DeptInf record."
                    ' FindRecord left scRecordNotFound. Clearing it means a successful insert
                    ' reports scNone, while AddRecord sets its own code on failure.
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = AddRecord(EventLogger, Database, IDEFDeptInf, DBDeptInf, SubType, DBSiteInf, DBUser)
                End If
            Case UDIToolkit.FindResults.Success
                'if not loaded from within deptinf, then skip updates
                If SubType.Length > 0 And StrComp(SubType, "DeptInf", CompareMethod.Text) <> 0 Then
                    'ensure that line item existence is logged
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for DeptInf because it was sourced from " & SubType & " table", False)
                    ' Nothing is written to the database on this path. When FindRecord returned
                    ' Success early because the name was empty, Find was never run. In that case
                    ' DBDeptInf holds only the Site and empty Name criteria when it is handed to
                    ' AddRec.
                    IDEFDeptInf.AddRec(DBDeptInf)
                    Process = True
                Else
                    '---- perform a merge of IDEF record and DB record prior to update
                    mstrLastMessage = "Performing Update on DeptInf record"
                    ' This runs before UpdateRecord's stale check. It cannot disturb that check,
                    ' because a flagged Edtm is never overwritten by the merge.
                    MergeRecords(IDEFDeptInf, DBDeptInf)
                    ' FindRecord does not touch the status on success, so it is still scNone here.
                    ' UpdateRecord sets a code only when it fails.
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Process = UpdateRecord(EventLogger, Database, IDEFDeptInf, DBDeptInf, DBSiteInf, UpdateFields, DBUser)
                End If
            ' The status here is already scFindRecordException from FindRecord. The search
            ' object below is still released.
            Case UDIToolkit.FindResults.FindException
                ' Error stays False for a find exception. Only the retry flag and the status set
                ' by FindRecord signal it.
                mblnRetryDocument = True
                Process = False
            Case Else
                ' Any other result is treated as a hard failure with no retry, and is reported as
                ' scFindRecordException.
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Process = False
        End Select
        ' Every branch of the Select reaches this line, so the search record is released exactly
        ' once per call after FindRecord ran.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBDeptInf)
    End Function

    ''' <summary>
    '''   Begin the process of checking to see if DeptInf already exists in the database.
    ''' </summary>
    ''' <returns>the result of the search</returns>
    ''' <remarks> Need to determine if the xml node holding deptinf is not blank AND does not
    ''' exist in the database,  blank nodes are ignored by this routine
    ''' This routine requires that the IDEFDeptInf.Name is populated and that it exists as a site in the database.
    ''' </remarks>
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                                ByRef Database As BelviMex.Interop.quameTo.Database, _
                                ByRef IDEFDeptInf As BelviMex.Interop.quameTo.DeptInf, _
                                ByRef DBDeptInf As BelviMex.Interop.quameTo.DeptInf, _
                                ByRef DBSiteInf As BelviMex.Interop.quameTo.SiteInf,
                                ByRef SubType As String, _
                                ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As UDIToolkit.FindResults
        ' The key choice works like this. A nonzero parsed Dept is searched on alone. Otherwise a
        ' site from DBSiteInf plus Name is needed. Example: Dept 0, Site 12, Name "QA" searches
        ' Site=12 and Name="QA". Dept 0 with DBSiteInf missing or Site 0 fails with
        ' scMissingForeignKey whatever the name.
        Try
            '----perform lookup based on data from IDEF XML
            If IDEFDeptInf.Dept <> 0 Then
                ' When Dept is known, Site and Name are not added as criteria, so the match
                ' depends on Dept only.
                DBDeptInf.Dept = IDEFDeptInf.Dept
                DBDeptInf.DeptFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
            Else
                ' OrElse short-circuits, so Site is never read from a missing DBSiteInf.
                If DBSiteInf Is Nothing OrElse DBSiteInf.Site = 0 Then
                    mstrLastMessage = "Missing Required key DeptInf.Site"
                    ' At this point the search record still has no criteria set. The second detail
                    ' block therefore shows its initial field values.
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                         mstrLastMessage & vbCrLf & _
                                         "Parsed " & _
                                         GetRecordDetail("DeptInf.FindRecord", "Parsed from XML", _
                                                         IDEFDeptInf) & _
                                         vbCrLf & _
                                         "Search " & _
                                         GetRecordDetail("DeptInf.FindRecord", "Parsed from XML", _
                                                         DBDeptInf), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                Else
                    DBDeptInf.Site = DBSiteInf.Site
                    DBDeptInf.SiteFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                    ' A non-empty name becomes a second equality criterion next to Site, and the
                    ' chosen value is logged.
                    If IDEFDeptInf.Name.Length > 0 Then
                        DBDeptInf.Name = IDEFDeptInf.Name
                        DBDeptInf.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Setting DeptInf.Name = '" & IDEFDeptInf.Name.ToString & "'", False)
                    Else
                        ' The empty name is set as a criterion even though both branches below
                        ' return before any search runs.
                        DBDeptInf.Name = ""
                        DBDeptInf.NameFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereEqual
                        ' For a record sourced from another table, an empty name returns Success
                        ' without querying. Process then takes its reference-only branch. For
                        ' SubType "" or "DeptInf", an empty name is a missing unique key.
                        If SubType.Length > 0 And StrComp(SubType, "DeptInf", CompareMethod.Text) <> 0 Then
                            Return UDIToolkit.FindResults.Success
                        Else
                            mstrLastMessage = "Missing unique key DeptInf.Name"
                            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                                 mstrLastMessage & vbCrLf & _
                                                 "Parsed " & _
                                                 GetRecordDetail("DeptInf.FindRecord", _
                                                                 "Parsed from XML", _
                                                                 IDEFDeptInf) & _
                                                 vbCrLf & _
                                                 "Search " & _
                                                 GetRecordDetail("DeptInf.FindRecord", _
                                                                 "Parsed from XML", _
                                                                 DBDeptInf), False)
                            meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                            Return UDIToolkit.FindResults.MissingRequiredKey
                        End If
                    End If
                End If
            End If
            ' After a True result, the rest of the class treats DBDeptInf as the stored row.
            ' MergeRecords reads it, and UpdateRecord compares against it and edits it.
            If DBDeptInf.Find(Database, 0) Then
                mstrLastMessage = "Record found in DeptInf table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                ' The function-name assignment sets the return value, and control leaves through
                ' End Try. The status is left unchanged at scNone.
                FindRecord = UDIToolkit.FindResults.Success
            Else
                '---- Record was not found in DeptInf table
                mstrLastMessage = "Record not found in DeptInf table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                     mstrLastMessage & vbCrLf & _
                                     "Parsed " & _
                                     GetRecordDetail("DeptInf.FindRecord", "Parsed from XML", _
                                                     IDEFDeptInf) & _
                                     vbCrLf & _
                                     "Search " & _
                                     GetRecordDetail("DeptInf.FindRecord", "Parsed from XML", _
                                                     DBDeptInf), False)
                ' Process overwrites this code. It becomes scNone before an insert, or
                ' scReferenceNotFound for a record sourced from another table.
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            End If
        Catch excp As Exception
            ' Nothing is logged in this handler. The exception detail, both records and any
            ' earlier message are reachable only through ErrorMessage.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during DeptInf Find" & vbCrLf & _
                GetRecordDetail("DeptInf.FindRecord", "Parsed from XML", _
                                IDEFDeptInf) & vbCrLf & _
                GetRecordDetail("DeptInf.FindRecord", "Database", _
                                DBDeptInf) & vbCrLf & _
                excp.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try
    End Function

    ''' <summary>
    '''   Add the IDEF record to the DeptInf table in the database.
    ''' </summary>
    ''' <returns>true if successful else false.</returns>
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger,
                               ByRef Database As BelviMex.Interop.quameTo.Database, _
                               ByRef IDEFDeptInf As BelviMex.Interop.quameTo.DeptInf,
                               ByRef DBDeptInf As BelviMex.Interop.quameTo.DeptInf,
                               ByRef SubType As String, ByRef DBSiteInf As BelviMex.Interop.quameTo.SiteInf, _
                               ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
        ' Process calls this only when SubType is empty or "DeptInf". The not-"DeptInf" test below
        ' is therefore met only by an empty SubType.
        Try
            'setup record with discovered FKs
            If Not DBSiteInf Is Nothing Then
                ' The site found by the caller overrides any Site parsed with the record.
                IDEFDeptInf.Site = DBSiteInf.Site
                IDEFDeptInf.SiteFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            If StrComp(SubType, "DeptInf", CompareMethod.Text) <> 0 Then
                '-- update the record with the current time. 
                IDEFDeptInf.Crtm = Now.ToUniversalTime
                IDEFDeptInf.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                IDEFDeptInf.Edtm = Now.ToUniversalTime
                IDEFDeptInf.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If
            'modify AddRecord call based on optional keys
            If IDEFDeptInf.Dept <> 0 Then
                '---- The optional key was located on the record, use the DBDeptInf.Dept value.
                If IDEFDeptInf.Add(Database, BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate Or _
                                             BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticID) = False Then
                    ' A failed add is an error and is marked for retry. The record detail goes in
                    ' front of the earlier "Performing Insert" text. It is not logged here.
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding DeptInf record.  Will Retry." & vbCrLf & _
                        GetRecordDetail("DeptInf.AddRecord", _
                                        "Parsed from XML", IDEFDeptInf) & vbCrLf & _
                        mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                Else
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DeptInf record successfully added to database", False)
                End If
            Else
                ' This path is used when the parsed Dept is 0, and it passes NoAutomaticDate only.
                If IDEFDeptInf.Add(Database, BelviMex.Interop.quameTo.DatabaseAddConstants.NoAutomaticDate) = False Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding DeptInf record." & vbCrLf & _
                        GetRecordDetail("DeptInf.AddRecord", _
                                        "Parsed from XML", IDEFDeptInf) & vbCrLf & _
                        mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to DeptInf table.", False)
            Return True
        Catch excp As Exception
            ' A thrown add is reported the same way as a failed one, but with
            ' scInsertRecordException.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding DeptInf record" & vbCrLf & _
                GetRecordDetail("DeptInf.AddRecord", _
                                "Parsed from XML", IDEFDeptInf) & vbCrLf & _
                excp.Message & vbCrLf & _
                mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    '''   Perform the update of the found record in the department information table.
    ''' </summary>
    ''' <returns>True if successfull else false</returns>
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                                  ByRef Database As BelviMex.Interop.quameTo.Database,
                                  ByRef IDEFDeptInf As  BelviMex.Interop.quameTo.DeptInf,
                                  ByRef DBDeptInf As BelviMex.Interop.quameTo.DeptInf,
                                  ByRef DBSiteInf as BelviMex.Interop.quameTo.SiteInf,
                                  ByVal UpdateFields As Boolean, ByRef DBUser As BelviMex.Interop.quameTo.EmplInf) As Boolean
        ' This starts False and becomes True only when at least one flagged field differs from the
        ' stored row.
        Dim blnUpdate As Boolean

        ' This check runs only when the parsed Edtm is flagged. Example: parsed 10:00 UTC against
        ' stored 10:00 is stale, so the update is aborted. Returning True with no error means the
        ' caller treats the record as handled.
        If (IDEFDeptInf.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso IDEFDeptInf.Edtm <= DBDeptInf.Edtm Then
            mstrLastMessage = "Stale DeptInf data detected - Update Aborted"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                                 mstrLastMessage & vbCrLf & _
                                     "Edit Times: IDEF[" & IDEFDeptInf.Edtm.ToString & "] <= DB[" & DBDeptInf.Edtm.ToString & "]", False)
            Return True
        End If
        ' Disabled updates return before any comparison. Nothing is written and the status stays
        ' scNone.
        If Not UpdateFields Then
            mstrLastMessage = "DeptInf record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If
        Try
            'copy site data to child element
            If DBSiteInf IsNot Nothing Then
                ' Site is copied into the parsed record only. It is not among the fields compared
                ' below, so a different site alone does not cause an edit.
                IDEFDeptInf.Site = DBSiteInf.Site
                IDEFDeptInf.SiteFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
            End If

            ' Each block below follows one rule. A field is copied into the stored row and marked
            ' for writing only when the parsed record flags it and the values differ. Example: a
            ' flagged Abbr "QC" against a stored "QA" is copied, while a flagged Text equal to the
            ' stored text is not. Dept, Name and Trtm are never copied.
            If (IDEFDeptInf.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso DBDeptInf.Crtm <> IDEFDeptInf.Crtm Then
                blnUpdate = True
                DBDeptInf.Crtm = IDEFDeptInf.Crtm
                DBDeptInf.CrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DeptInf.Crtm field updated!", False)
            End If

            If (IDEFDeptInf.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso DBDeptInf.Edtm <> IDEFDeptInf.Edtm Then
                blnUpdate = True
                DBDeptInf.Edtm = IDEFDeptInf.Edtm
                DBDeptInf.EdtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DeptInf.Edtm field updated!", False)
            End If

            If (IDEFDeptInf.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso DBDeptInf.Text <> IDEFDeptInf.Text Then
                blnUpdate = True
                DBDeptInf.Text = IDEFDeptInf.Text
                DBDeptInf.TextFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DeptInf.Text field updated!", False)
            End If

            If (IDEFDeptInf.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso DBDeptInf.Abbr <> IDEFDeptInf.Abbr Then
                blnUpdate = True
                DBDeptInf.Abbr = IDEFDeptInf.Abbr
                DBDeptInf.AbbrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DeptInf.Abbr field updated!", False)
            End If

            If (IDEFDeptInf.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso DBDeptInf.Fctr <> IDEFDeptInf.Fctr Then
                blnUpdate = True
                DBDeptInf.Fctr = IDEFDeptInf.Fctr
                DBDeptInf.FctrFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DeptInf.Fctr field updated!", False)
            End If

            If (IDEFDeptInf.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso DBDeptInf.User <> IDEFDeptInf.User Then
                blnUpdate = True
                DBDeptInf.User = IDEFDeptInf.User
                DBDeptInf.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DeptInf.User field updated!", False)
            End If

            If (IDEFDeptInf.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso DBDeptInf.Dsbl <> IDEFDeptInf.Dsbl Then
                blnUpdate = True
                DBDeptInf.Dsbl = IDEFDeptInf.Dsbl
                DBDeptInf.DsblFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DeptInf.Dsbl field updated!", False)
            End If

            If (IDEFDeptInf.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso DBDeptInf.Rfc <> IDEFDeptInf.Rfc Then
                blnUpdate = True
                DBDeptInf.Rfc = IDEFDeptInf.Rfc
                DBDeptInf.RfcFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DeptInf.Rfc field updated!", False)
            End If

            If (IDEFDeptInf.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField AndAlso DBDeptInf.User <> IDEFDeptInf.User Then
                blnUpdate = True
                DBDeptInf.User = IDEFDeptInf.User
                DBDeptInf.UserFlag = BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DeptInf.User field updated!", False)
            End If

            ' When nothing differs, Edit is never called and the result is True.
            If Not blnUpdate Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The DeptInf record matches the record in the database - no update performed", False)
                Return True
            End If

            '---- edit the record
            If Not UpdateFields Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The DeptInf table not updated - UpdateFields Flag is False", False)
                Return True
            End If
            ' Edit writes DBDeptInf, carrying the UpdateField flags set above. A False result is
            ' recorded as scUpdateFailure and marked for retry, with the stored-row detail put in
            ' front of the earlier message.
            If DBDeptInf.Edit(Database) = False Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit DeptInf record.  Edit Failed!  Will Retry in 5 seconds." & _
                    vbCrLf & _
                    GetRecordDetail("DeptInf.UpdateRecord", "Database", _
                                                          DBDeptInf) & vbCrLf & _
                    mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            Else
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "DeptInf record successfully updated", False)
            End If
            Return True
        Catch excp As Exception
            ' A thrown edit is reported like a failed one, but with scUpdateRecordException.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating DeptInf record" & vbCrLf & _
                GetRecordDetail("DeptInf.UpdateRecord", "Database", _
                                                           DBDeptInf) & vbCrLf & _
                excp.Message & vbCrLf & _
                mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' This fills every field the parsed record did not mark for update with the stored value. The
    ''' parsed record then describes the full row. The test is bitwise, so a flag holding only
    ''' WhereEqual still counts as unflagged and is overwritten. Site and Name are not merged.
    ''' DBDeptInf is only read, and although it is passed ByVal, the same object is shared.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFDeptInf As BelviMex.Interop.quameTo.DeptInf, ByVal DBDeptInf As BelviMex.Interop.quameTo.DeptInf)
        If (IDEFDeptInf.DeptFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFDeptInf.Dept = DBDeptInf.Dept
        If (IDEFDeptInf.CrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFDeptInf.Crtm = DBDeptInf.Crtm
        If (IDEFDeptInf.EdtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFDeptInf.Edtm = DBDeptInf.Edtm
        If (IDEFDeptInf.TextFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFDeptInf.Text = DBDeptInf.Text
        If (IDEFDeptInf.AbbrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFDeptInf.Abbr = DBDeptInf.Abbr
        If (IDEFDeptInf.FctrFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFDeptInf.Fctr = DBDeptInf.Fctr
        If (IDEFDeptInf.UserFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFDeptInf.User = DBDeptInf.User
        If (IDEFDeptInf.DsblFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFDeptInf.Dsbl = DBDeptInf.Dsbl
        If (IDEFDeptInf.RfcFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFDeptInf.Rfc = DBDeptInf.Rfc
        If (IDEFDeptInf.TrtmFlag And BelviMex.Interop.quameTo.SQLFlagConstants.UpdateField) = 0 Then IDEFDeptInf.Trtm = DBDeptInf.Trtm
    End Sub

    ''' <summary>
    ''' Any date in 1970 or earlier counts as unset, as do the two exact values below. For
    ''' example, 1965-06-01, 1970-06-01 and 1969-12-31 23:59:59 give True, while 1971-01-01
    ''' gives False.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        Dim dt As Date = New DateTime(1960, 12, 31, 23, 59, 59)
        Dim dt2 As Date = New DateTime(1969, 12, 31, 23, 59, 59)
        If value = dt Then
            Return True
        End If
        If value = dt2 Then
            Return True
        End If
        ' Year is read as the Date holds it. Process calls this before converting to UTC, so a
        ' local time late on 1970-12-31 counts as unset even if its UTC form falls in 1971.
        If value.Year <= 1970 Then
            Return True
        End If
        Return Not True
    End Function

    Private Function DefaultDate() As Date
        ' This gives 1970-01-01 at midnight, which IsDefaultDate treats as unset.
        Return DateSerial(1970, 1, 1)
    End Function

    'Build a string given a DeptInf record
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal DeptInf As BelviMex.Interop.quameTo.DeptInf) As String
        ' A missing record gives a two-line placeholder. Otherwise the result is a header, one
        ' quoted line per field (Name and Trtm included) and a footer ending in a line break. The
        ' callers join several of these into one message.
        If DeptInf Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & _
                "<record empty>"
        Else
            Return "Reported From: " & Section & " [" & Source & "]--- start of DeptInf record ---" & vbCrLf & _
                      "  DeptInf.Dept: '" & DeptInf.Dept.ToString & "'" & vbCrLf & _
                      "  DeptInf.Crtm: '" & DeptInf.Crtm.ToString & "'" & vbCrLf & _
                      "  DeptInf.Edtm: '" & DeptInf.Edtm.ToString & "'" & vbCrLf & _
                      "  DeptInf.Site: '" & DeptInf.Site.ToString & "'" & vbCrLf & _
                      "  DeptInf.Name: '" & DeptInf.Name.ToString & "'" & vbCrLf & _
                      "  DeptInf.Text: '" & DeptInf.Text.ToString & "'" & vbCrLf & _
                      "  DeptInf.Abbr: '" & DeptInf.Abbr.ToString & "'" & vbCrLf & _
                      "  DeptInf.Fctr: '" & DeptInf.Fctr.ToString & "'" & vbCrLf & _
                      "  DeptInf.User: '" & DeptInf.User.ToString & "'" & vbCrLf & _
                      "  DeptInf.Dsbl: '" & DeptInf.Dsbl.ToString & "'" & vbCrLf & _
                      "  DeptInf.Rfc: '" & DeptInf.Rfc.ToString & "'" & vbCrLf & _
                      "  DeptInf.Trtm: '" & DeptInf.Trtm.ToString & "'" & vbCrLf & _
                      "--- end of DeptInf record ---" & vbCrLf
        End If
    End Function

End Class
