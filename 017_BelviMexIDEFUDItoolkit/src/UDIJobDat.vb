' Reconciles one incoming job record with the stored row in the job table. The log text calls the
' incoming record "Parsed from XML". It finds the stored row by Job number or else by Name, then
' inserts it, updates it or skips it. Process is the entry point: it resets the outcome state,
' calls FindRecord, then dispatches to AddRecord, or to MergeRecords followed by UpdateRecord,
' according to the find result and SubType. The helpers report back only through the shared error,
' message, retry and status fields, which callers read through the read-only properties after
' Process returns. Throughout, a field counts as supplied only when its paired Flag value has the
' UpdateField bit.
Imports BelviMex.Interop
Imports BelviMex.Interop.quameTo
Imports BelviMex.Diagnostics


''' <summary>
''' Outcome state is kept in instance fields and overwritten at the start of every Process call, so
''' the properties describe only the latest call.
''' </summary>
Friend Class UDIJobDat

    ''' <summary>
    ''' Set by missing keys, insert or edit failures and unrecognised find results. A FindRecord
    ''' exception, a stale record or a skipped subtype pass leaves it False.
    ''' </summary>
    Private mblnError As Boolean
    ''' <summary>
    ''' Later messages are usually put in front of earlier ones, with the older text kept after a
    ''' line break, so the newest reason reads first.
    ''' </summary>
    Private mstrLastMessage As String
    ''' <summary>
    ''' Asks the caller to resubmit the same document later. It is set for find exceptions, insert
    ''' and edit failures, and for a root row not yet present during a subtype pass. New does not
    ''' assign it, so it starts as False.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Finer-grained reason code; success paths leave or reset it to scNone.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes
    '*****************************************************************
    '* Note: this Template file is a starting point for developing
    '* your UDI Table Handler.   Adapt as makes sense for your table
    '* layouts, and any autonumber fields, date/time fields, 
    '* computer calculated fields, and constraints that may exist 
    '* on this table
    '*****************************************************************

    Sub New()
        mblnError = False
        mstrLastMessage = ""
        meStatusCode = UDIToolkit.StatusCodes.scNone
    End Sub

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
    ''' Returns True when the record was added, updated, found unchanged, skipped, or was Nothing.
    ''' Returns False when the caller must inspect Error and RetryDocument. SubType names the source
    ''' table: empty or "JobDat" (compared case-insensitively) means a root pass, and any other
    ''' value means a subtype pass that only reads the root row. SubType must not be Nothing,
    ''' because its Length is read below.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As EventLogger, _
    ByRef Database As Database, _
    ByRef IDEFJobDat As JobDat, _
    ByRef DBSiteInf As SiteInf, _
    ByRef DBJobGrp As JobGrp, _
    ByVal UpdateFields As Boolean, _
    ByVal SubType As String, _
    ByRef DBUser As EmplInf, _
    ByVal Crtm As DateTime, ByVal Edtm As DateTime) As Boolean

        Dim DBJobDat As JobDat
        Dim enumFindResult As UDIToolkit.FindResults
        Dim blnResult As Boolean

        ' These are reset on every call so a previous record's failure does not carry over.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        'See if we have anything to do...bail out if not
        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing JobDat record!", False)

        ' Returning True here, before any lookup, means a document without a job record is neither
        ' failed nor retried.
        If IDEFJobDat Is Nothing Then
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat record not available", False)
            Return True
        End If

        'Set crtm/edtm
        If StrComp(SubType, "JobDat", CompareMethod.Text) = 0 Then
            ' The caller's Crtm and Edtm are applied only on a root pass named "JobDat". They are
            ' converted to UTC and flagged as supplied. A value IsDefaultDate rejects, such as any
            ' year up to 1970, leaves the parsed value and flag as they were.
            If IsDefaultDate(Crtm) = False Then
                IDEFJobDat.Crtm = Crtm.ToUniversalTime
                IDEFJobDat.CrtmFlag = SQLFlagConstants.UpdateField
            End If
            If IsDefaultDate(Edtm) = False Then
                IDEFJobDat.Edtm = Edtm.ToUniversalTime
                IDEFJobDat.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            If Not DBUser Is Nothing Then
                ' DBUser is stamped only when the parsed record does not already carry a flagged
                ' User, so an explicitly supplied user wins.
                If (IDEFJobDat.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
                    IDEFJobDat.User = DBUser.Empl
                    IDEFJobDat.UserFlag = SQLFlagConstants.UpdateField
                End If
            End If
        End If

        ' Search object that FindRecord fills with the key and, after a successful Find, with the
        ' stored row; it is released as a COM object before returning.
        DBJobDat = New JobDat

        '*****************************************************************
        '* Check to see if record is in system
        '* seStatusCode diagnostic code is set through FindRecord if not 
        '* found
        '*****************************************************************
        enumFindResult = FindRecord(EventLogger, Database, IDEFJobDat, DBJobDat, SubType, DBUser)

        Select Case enumFindResult

            ' Error is raised here so the caller can decide whether subtables of this record
            ' should still be processed.
            Case UDIToolkit.FindResults.MissingRequiredKey
                '*****************************************************************
                '* Record missing required unique key - should we process subtables
                '* if we can't process the root?
                '* Fix this in the calling function by checking the mblnError flag
                '*****************************************************************
                mblnError = True
                mstrLastMessage = "Missing Required Keys for JobDat record"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                blnResult = False

            Case UDIToolkit.FindResults.RecordNotFound
                '*****************************************************************
                '* In this case, we cannot call AddRecord if we need to add subtype
                '* records since the root record should already be in the database
                '* (added from an earlier pass). Check if using subtype information and
                '* request a retry if so...otherwise add the root record
                '*****************************************************************
                If SubType.Length > 0 And StrComp(SubType, "JobDat", CompareMethod.Text) <> 0 Then
                    ' On a subtype pass, the document is marked for retry with scReferenceNotFound
                    ' and False is returned instead of inserting. Error stays False, so the caller
                    ' can tell a retry apart from a hard failure.
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for JobDat because it was sourced from " & SubType & " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False
                Else
                    mstrLastMessage = "Performing Insert of JobDat record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    ' Root pass: the insert result becomes the result of Process.
                    blnResult = AddRecord(EventLogger, Database, IDEFJobDat, DBJobDat, SubType, DBSiteInf, DBJobGrp, DBUser)
                End If

            Case UDIToolkit.FindResults.Success
                '*****************************************************************
                '* In this case, we cannot peform updates on the record if we need 
                '* to update subtype records since the root record could have been 
                '* modified and we don't want to overwrite these changes with data 
                '* from the subtype tables for this index. Simply return true
                '*****************************************************************
                If SubType.Length > 0 And StrComp(SubType, "JobDat", CompareMethod.Text) <> 0 Then
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for JobDat because it was sourced from " & SubType & " table", False)
                    ' The stored row is passed to the parsed record through AddRec, and nothing is
                    ' written. When FindRecord returned Success early for a keyless subtype
                    ' record, DBJobDat holds only the empty Name search value, not a fetched row.
                    IDEFJobDat.AddRec(DBJobDat)
                    blnResult = True
                Else
                    mstrLastMessage = "Performing Update on JobDat record"
                    ' MergeRecords must run before UpdateRecord. It fills the parsed record's
                    ' unsupplied fields from the stored row, while the flags still mark which
                    ' fields were actually supplied.
                    MergeRecords(IDEFJobDat, DBJobDat)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = UpdateRecord(EventLogger, Database, IDEFJobDat, DBJobDat, DBSiteInf, DBJobGrp, UpdateFields, DBUser)
                End If

            Case UDIToolkit.FindResults.FindException
                ' FindRecord already set the message and scFindRecordException; only the retry
                ' request is added, and Error stays False.
                mblnRetryDocument = True
                blnResult = False

            Case Else
                ' Catches any FindResults value not handled above and treats it as a hard failure
                ' with no retry.
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                blnResult = False

        End Select

        'Release the DB Record
        System.Runtime.InteropServices.Marshal.ReleaseComObject(DBJobDat)
        ' Every Case assigns blnResult rather than returning directly, so the release above runs
        ' on each handled path.
        Return blnResult

    End Function

    ''' <summary>
    ''' Builds a WhereEqual search on DBJobDat from the first usable key and runs Find against the
    ''' database. Returns Success, RecordNotFound, MissingRequiredKey or FindException, setting the
    ''' status code on each non-success path. Exceptions are caught and never escape.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFJobDat As JobDat, ByRef DBJobDat As JobDat, ByRef SubType As String, ByRef DBUser As EmplInf) As UDIToolkit.FindResults

        Try

            ' Job takes precedence over Name. For example, with Job 42 and Name "Press", only Job
            ' 42 is searched and the Name is ignored.
            If IDEFJobDat.Job <> 0 Then

                'Lookup Key value is present
                DBJobDat.Job = IDEFJobDat.Job
                DBJobDat.JobFlag = SQLFlagConstants.WhereEqual

            ElseIf IDEFJobDat.Name.Length > 0 Then
                DBJobDat.Name = IDEFJobDat.Name
                DBJobDat.NameFlag = SQLFlagConstants.WhereEqual
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Setting JobDat.Name = '" + IDEFJobDat.Name.ToString + "'", False)
            Else 'Don't fall out if we are using subtype tables
                ' With neither key, the search still receives an empty Name. A subtype pass then
                ' reports Success without querying, so Process takes its skip branch instead of
                ' failing the document.
                DBJobDat.Name = ""
                DBJobDat.NameFlag = SQLFlagConstants.WhereEqual
                If SubType.Length > 0 And StrComp(SubType, "JobDat", CompareMethod.Text) <> 0 Then
                    Return UDIToolkit.FindResults.Success
                End If

                ' A root pass with no key ends with scMissingUniqueKey, and the log shows the
                ' parsed record and the search record one after the other.
                mstrLastMessage = "Missing unique key JobDat.Name"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("JobDat.FindRecord", "Parsed from XML", IDEFJobDat) & vbCrLf & "Search " & GetRecordDetail("JobDat.FindRecord", "Parsed from XML", DBJobDat), False)
                meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                Return UDIToolkit.FindResults.MissingRequiredKey

            End If

            ' Find is reached through the _JobDat interface. False only means no matching row,
            ' which Process turns into an insert or a retry.
            If CType(DBJobDat, _JobDat).Find(Database, 0) = False Then
                mstrLastMessage = "Record not found in JobDat table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("JobDat.FindRecord", "Parsed from XML", IDEFJobDat) & vbCrLf & "Search " & GetRecordDetail("JobDat.FindRecord", "Parsed from XML", DBJobDat), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            End If

            mstrLastMessage = "Record found in JobDat table"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return UDIToolkit.FindResults.Success

        Catch exp As Exception
            ' Any exception, including one raised while logging, yields FindException with retry
            ' requested. The earlier message text is kept at the end.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during JobDat Find" & vbCrLf & GetRecordDetail("JobDat.FindRecord", "Parsed from XML", IDEFJobDat) & vbCrLf & GetRecordDetail("JobDat.FindRecord", "Database", DBJobDat) & vbCrLf & exp.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Inserts the parsed record after filling its foreign keys from the site and job-group
    ''' lookups, which override parsed values when present. Returns True only after Add succeeds.
    ''' Every failure sets Error, and insert failures and exceptions also set RetryDocument.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFJobDat As JobDat, ByRef DBJobDat As JobDat, ByRef SubType As String, ByRef DBSiteInf As SiteInf, ByRef DBJobGrp As JobGrp, ByRef DBUser As EmplInf) As Boolean

        Try

            If Not DBSiteInf Is Nothing Then
                IDEFJobDat.Site = DBSiteInf.Site
                IDEFJobDat.SiteFlag = SQLFlagConstants.UpdateField
            End If

            If Not DBJobGrp Is Nothing Then
                IDEFJobDat.Jbgp = DBJobGrp.Jbgp
                IDEFJobDat.JbgpFlag = SQLFlagConstants.UpdateField
            End If

            'Look for required relational Key
            If IDEFJobDat.Site = 0 Then
                ' A Site of 0 means no site. When SubType is "JobDat", this stops the insert with
                ' scMissingForeignKey. With an empty SubType, execution continues to the Jbgp
                ' check and the insert, leaving Error True and this message in place.
                mblnError = True
                mstrLastMessage = "Record Missing Required JobDat.Site Key." & vbCrLf & GetRecordDetail("JobDat.AddRecord", "Parsed from XML", IDEFJobDat) & vbCrLf & mstrLastMessage
                If SubType.Length > 0 Then
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return False
                End If
            End If
            ' A missing job group stops the insert whatever the SubType is.
            If IDEFJobDat.Jbgp = 0 Then
                mblnError = True
                mstrLastMessage = "Record Missing Required JobDat.Jbgp Key." & vbCrLf & GetRecordDetail("JobDat.AddRecord", "Parsed from XML", IDEFJobDat) & vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                Return False
            End If

            '*********************************************************************************
            '*
            '* Set the create and edit date/times to be the current system date/time
            '*
            '*********************************************************************************
            If StrComp(SubType, "JobDat", CompareMethod.Text) <> 0 Then

                ' Within the Process flow this branch runs only for an empty SubType. The stamps
                ' are overwritten with the current UTC time, while a "JobDat" pass keeps the Crtm
                ' and Edtm that Process already applied.
                IDEFJobDat.Crtm = Now.ToUniversalTime
                IDEFJobDat.CrtmFlag = SQLFlagConstants.UpdateField

                IDEFJobDat.Edtm = Now.ToUniversalTime
                IDEFJobDat.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            ' A nonzero Job means the key value is supplied explicitly, and Add receives the
            ' combined option value shown. Otherwise Add receives NoAutomaticDate. Both failure
            ' paths request a retry with scInsertFailure.
            If IDEFJobDat.Job <> 0 Then
                'Key Field
                If CType(IDEFJobDat, _JobDat).Add(Database, CType(&H60000000, DatabaseAddConstants)) = False Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding JobDat record.  Will Retry." & vbCrLf & GetRecordDetail("JobDat.AddRecord", "Parsed from XML", IDEFJobDat) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat record successfully added to database", False)
            Else
                'Not Key Record(default Dates should be used)
                If CType(IDEFJobDat, _JobDat).Add(Database, DatabaseAddConstants.NoAutomaticDate) = False Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding JobDat record." & vbCrLf & GetRecordDetail("JobDat.AddRecord", "Parsed from XML", IDEFJobDat) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If


            ' Reached only after a successful Add on either branch.
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to JobDat table.", False)
            Return True

        Catch exp As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding JobDat record" & vbCrLf & GetRecordDetail("JobDat.AddRecord", "Parsed from XML", IDEFJobDat) & vbCrLf & exp.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies each supplied field that differs from the merged parsed record onto the stored row
    ''' DBJobDat, flags it, and calls Edit once if anything changed. Stale data, disabled updates
    ''' and no differences all return True without writing. Only an Edit failure or an exception
    ''' returns False, setting Error, RetryDocument and a status code.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As EventLogger, ByRef Database As Database, ByRef IDEFJobDat As JobDat, ByRef DBJobDat As JobDat, ByRef DBSiteInf As SiteInf, ByRef DBJobGrp As JobGrp, ByVal UpdateFields As Boolean, ByRef DBUser As EmplInf) As Boolean
        Dim blnRecordChanged As Boolean

        'Check if we have newer record already
        If (IDEFJobDat.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
            ' Only a supplied Edtm is compared, and an equal or older value aborts with success.
            ' For example, incoming 10:00 against stored 10:05 is stale, and so is 10:05 against
            ' 10:05. An unsupplied Edtm skips this check.
            If IDEFJobDat.Edtm <= DBJobDat.Edtm Then
                mstrLastMessage = "Stale JobDat data detected - Update Aborted"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFJobDat.Edtm.ToString & "] <= DB[" & DBJobDat.Edtm.ToString & "]", False)
                Return True
            End If
        End If

        ' With updates disabled, the method returns before any comparison, so it reports success
        ' even when the rows differ.
        If UpdateFields = False Then
            'Record already present and not updateable
            mstrLastMessage = "JobDat record found - Updates Disabled!"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try

            ' As in AddRecord, the lookups win over parsed Site and Jbgp, and their flags make
            ' them count as supplied for the comparisons below.
            If Not DBSiteInf Is Nothing Then
                IDEFJobDat.Site = DBSiteInf.Site
                IDEFJobDat.SiteFlag = SQLFlagConstants.UpdateField
            End If

            If Not DBJobGrp Is Nothing Then
                IDEFJobDat.Jbgp = DBJobGrp.Jbgp
                IDEFJobDat.JbgpFlag = SQLFlagConstants.UpdateField
            End If

            'Copy Keys so we can update them if they are present
            'Update all fields that are present in XML
            blnRecordChanged = False

            ' Each block follows one pattern: a field is compared only if the parsed record
            ' flagged it, and is copied with an UpdateField flag only if it differs, so Edit
            ' writes just the changed columns. Job, Name and Trtm have no block, so they never
            ' cause a write.
            If (IDEFJobDat.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.Crtm <> IDEFJobDat.Crtm Then
                    blnRecordChanged = True
                    DBJobDat.Crtm = IDEFJobDat.Crtm
                    DBJobDat.CrtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.Crtm field updated!", False)
                End If
            End If

            If (IDEFJobDat.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.Edtm <> IDEFJobDat.Edtm Then
                    blnRecordChanged = True
                    DBJobDat.Edtm = IDEFJobDat.Edtm
                    DBJobDat.EdtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.Edtm field updated!", False)
                End If
            End If

            If (IDEFJobDat.SiteFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.Site <> IDEFJobDat.Site Then
                    blnRecordChanged = True
                    DBJobDat.Site = IDEFJobDat.Site
                    DBJobDat.SiteFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.Site field updated!", False)
                End If
            End If

            If (IDEFJobDat.JbgpFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.Jbgp <> IDEFJobDat.Jbgp Then
                    blnRecordChanged = True
                    DBJobDat.Jbgp = IDEFJobDat.Jbgp
                    DBJobDat.JbgpFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.Jbgp field updated!", False)
                End If
            End If

            If (IDEFJobDat.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.Text <> IDEFJobDat.Text Then
                    blnRecordChanged = True
                    DBJobDat.Text = IDEFJobDat.Text
                    DBJobDat.TextFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.Text field updated!", False)
                End If
            End If

            If (IDEFJobDat.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.Abbr <> IDEFJobDat.Abbr Then
                    blnRecordChanged = True
                    DBJobDat.Abbr = IDEFJobDat.Abbr
                    DBJobDat.AbbrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.Abbr field updated!", False)
                End If
            End If

            If (IDEFJobDat.SttmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.Sttm <> IDEFJobDat.Sttm Then
                    blnRecordChanged = True
                    DBJobDat.Sttm = IDEFJobDat.Sttm
                    DBJobDat.SttmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.Sttm field updated!", False)
                End If
            End If

            If (IDEFJobDat.FntmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.Fntm <> IDEFJobDat.Fntm Then
                    blnRecordChanged = True
                    DBJobDat.Fntm = IDEFJobDat.Fntm
                    DBJobDat.FntmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.Fntm field updated!", False)
                End If
            End If

            If (IDEFJobDat.HoldFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.Hold <> IDEFJobDat.Hold Then
                    blnRecordChanged = True
                    DBJobDat.Hold = IDEFJobDat.Hold
                    DBJobDat.HoldFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.Hold field updated!", False)
                End If
            End If

            If (IDEFJobDat.StatFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.Stat <> IDEFJobDat.Stat Then
                    blnRecordChanged = True
                    DBJobDat.Stat = IDEFJobDat.Stat
                    DBJobDat.StatFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.Stat field updated!", False)
                End If
            End If

            If (IDEFJobDat.FctrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.Fctr <> IDEFJobDat.Fctr Then
                    blnRecordChanged = True
                    DBJobDat.Fctr = IDEFJobDat.Fctr
                    DBJobDat.FctrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.Fctr field updated!", False)
                End If
            End If

            If (IDEFJobDat.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.User <> IDEFJobDat.User Then
                    blnRecordChanged = True
                    DBJobDat.User = IDEFJobDat.User
                    DBJobDat.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.User field updated!", False)
                End If
            End If

            If (IDEFJobDat.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.Dsbl <> IDEFJobDat.Dsbl Then
                    blnRecordChanged = True
                    DBJobDat.Dsbl = IDEFJobDat.Dsbl
                    DBJobDat.DsblFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.Dsbl field updated!", False)
                End If
            End If

            If (IDEFJobDat.RfcFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.Rfc <> IDEFJobDat.Rfc Then
                    blnRecordChanged = True
                    DBJobDat.Rfc = IDEFJobDat.Rfc
                    DBJobDat.RfcFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.Rfc field updated!", False)
                End If
            End If

            If (IDEFJobDat.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobDat.User <> IDEFJobDat.User Then
                    blnRecordChanged = True
                    DBJobDat.User = IDEFJobDat.User
                    DBJobDat.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat.User field updated!", False)
                End If
            End If

            ' No supplied field differed, so Edit is not called and the record counts as
            ' processed.
            If blnRecordChanged = False Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The JobDat record matches the record in the database - no update performed", False)
                Return True
            End If

            'Updates Disabled...but records do not match so indicate to user
            If UpdateFields = False Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The JobDat table not updated - UpdateFields Flag is False", False)
                Return True
            End If

            ' Edit runs on the stored row, not on the parsed record; the changed fields carry
            ' UpdateField from the blocks above.
            If DBJobDat.Edit(Database) = False Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Unable to edit JobDat record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & GetRecordDetail("JobDat.UpdateRecord", "Database", DBJobDat) & vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If

            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobDat record successfully updated", False)
            Return True

        Catch exp As Exception
            mblnError = True
            mblnRetryDocument = True
            ' The logged detail is of the stored row as modified so far, followed by the exception
            ' text and the earlier message.
            mstrLastMessage = "Excepion updating JobDat record" & vbCrLf & GetRecordDetail("JobDat.UpdateRecord", "Database", DBJobDat) & vbCrLf & exp.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try

    End Function

    ''' <summary>
    ''' For every field the parsed record did not flag, copies the stored value into it, so supplied
    ''' values take priority and the rest come from the database. Flags are not changed, so merged
    ''' fields stay unflagged and UpdateRecord ignores them. For example, with only Text flagged as
    ''' "B" and the stored row holding Text "A" and Abbr "X", the result is Text "B" and Abbr "X",
    ''' and only Text is written later. Name is not merged.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFJobDat As JobDat, ByVal DBJobDat As JobDat)
        'Merge Database and XML fields that are present.
        If (IDEFJobDat.JobFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Job = DBJobDat.Job
        End If
        If (IDEFJobDat.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Crtm = DBJobDat.Crtm
        End If
        If (IDEFJobDat.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Edtm = DBJobDat.Edtm
        End If
        If (IDEFJobDat.SiteFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Site = DBJobDat.Site
        End If
        If (IDEFJobDat.JbgpFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Jbgp = DBJobDat.Jbgp
        End If
        If (IDEFJobDat.TextFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Text = DBJobDat.Text
        End If
        If (IDEFJobDat.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Abbr = DBJobDat.Abbr
        End If
        If (IDEFJobDat.SttmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Sttm = DBJobDat.Sttm
        End If
        If (IDEFJobDat.FntmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Fntm = DBJobDat.Fntm
        End If
        If (IDEFJobDat.HoldFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Hold = DBJobDat.Hold
        End If
        If (IDEFJobDat.StatFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Stat = DBJobDat.Stat
        End If
        If (IDEFJobDat.FctrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Fctr = DBJobDat.Fctr
        End If
        If (IDEFJobDat.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.User = DBJobDat.User
        End If
        If (IDEFJobDat.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Dsbl = DBJobDat.Dsbl
        End If
        If (IDEFJobDat.RfcFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Rfc = DBJobDat.Rfc
        End If
        If (IDEFJobDat.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobDat.Trtm = DBJobDat.Trtm

        End If
    End Sub

    ''' <summary>
    ''' Two exact values, 12/31/1960 11:59:59 PM and 12/31/1969 11:59:59 PM, are defaults, as is
    ''' any other value with year up to 1970. For example, 1/1/1970 and 12/31/1969 11:59:59 PM
    ''' return True.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As DateTime) As Boolean

        'Only legacy apps may care about this
        If value = #12/31/1960 11:59:59 PM# Then
            Return True
        End If

        'Only legacy apps may care about this
        If value = #12/31/1969 11:59:59 PM# Then
            Return True
        End If

        'The default for this software in many cases
        If value.Year <= 1970 Then
            Return True
        End If

        'The record didn't match any of the legacy dates or the current dates
        Return False

    End Function

    ''' <summary>
    ''' Returns midnight at the start of 1970, which IsDefaultDate classifies as a default date.
    ''' </summary>
    Private Function DefaultDate() As DateTime
        Return DateSerial(1970, 1, 1)
    End Function

    '*****************************************************************
    '* Function GetRecordDetail Template for use in UDI Handlers
    '* Provides a common way to dump records in XML or EasyOQL format
    '* for logging purposes
    '*****************************************************************
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal JobDat As JobDat) As String
        ' A Nothing record yields only the header and "<record empty>", so logging a missing
        ' record does not throw.
        If JobDat Is Nothing Then
            Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>"
        Else
            ' There is no line break between the header and the start marker, so they share one
            ' line. Each field then follows on its own line in single quotes, so empty strings
            ' remain visible in the log.
            Return "Reported From: " & Section & " [" & Source & "]" & _
                    "--- start of JobDat record ---" & vbCrLf & _
                    "  JobDat.Job: '" & JobDat.Job.ToString & "'" & vbCrLf & _
                    "  JobDat.Crtm: '" & JobDat.Crtm.ToString & "'" & vbCrLf & _
                    "  JobDat.Edtm: '" & JobDat.Edtm.ToString & "'" & vbCrLf & _
                    "  JobDat.Site: '" & JobDat.Site.ToString & "'" & vbCrLf & _
                    "  JobDat.Jbgp: '" & JobDat.Jbgp.ToString & "'" & vbCrLf & _
                    "  JobDat.Name: '" & JobDat.Name.ToString & "'" & vbCrLf & _
                    "  JobDat.Text: '" & JobDat.Text.ToString & "'" & vbCrLf & _
                    "  JobDat.Abbr: '" & JobDat.Abbr.ToString & "'" & vbCrLf & _
                    "  JobDat.Sttm: '" & JobDat.Sttm.ToString & "'" & vbCrLf & _
                    "  JobDat.Fntm: '" & JobDat.Fntm.ToString & "'" & vbCrLf & _
                    "  JobDat.Hold: '" & JobDat.Hold.ToString & "'" & vbCrLf & _
                    "  JobDat.Stat: '" & JobDat.Stat.ToString & "'" & vbCrLf & _
                    "  JobDat.Fctr: '" & JobDat.Fctr.ToString & "'" & vbCrLf & _
                    "  JobDat.User: '" & JobDat.User.ToString & "'" & vbCrLf & _
                    "  JobDat.Dsbl: '" & JobDat.Dsbl.ToString & "'" & vbCrLf & _
                    "  JobDat.Rfc: '" & JobDat.Rfc.ToString & "'" & vbCrLf & _
                    "  JobDat.Trtm: '" & JobDat.Trtm.ToString & "'" & vbCrLf & _
                    "--- end of JobDat record ---" & vbCrLf
        End If
    End Function

End Class
