Imports System.Runtime.InteropServices
Imports BelviMex.IDEF
Imports BelviMex.Interop.quameTo

''' <summary>
''' Handles one JobOp record per Process call: finds it by Jbop, or by its JobDat and Name, then
''' inserts it or updates the changed fields. Results are read afterwards from Error, StatusCode,
''' ErrorMessage and RetryDocument.
''' </summary>
Friend Class UDIJobOp
    ''' <summary>
    ''' Raised by the missing-key, insert-failure, update-failure and unrecognized-find paths, and
    ''' cleared at the start of each Process call. It stays False after a find exception or a
    ''' skipped insert, where only RetryDocument is raised, so callers should check both properties.
    ''' </summary>
    Private mblnError As Boolean = False
    ''' <summary>
    ''' Holds progress text as well as error text. Failure paths prepend their own text to the
    ''' current value, so the earlier step's note follows it. For example, a failed insert reads
    ''' "Failure adding JobOp record." plus the record detail, followed by "Performing Insert of
    ''' JobOp record.".
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Raised on find exceptions, insert and update failures, and when a JobOp referenced from
    ''' another table is not found, so the caller can resubmit the same document later.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Stays scNone on success. The find, add and update steps overwrite it, and Process keeps
    ''' whatever FindRecord set when it reports a missing key.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

    '************************************************************************************
    '************************************************************************************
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
            ' Not limited to errors: after a clean update this can read "Performing Update on
            ' JobOp record" or a later progress note.
            Return mstrLastMessage
        End Get
    End Property

    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            Return mblnRetryDocument
        End Get
    End Property

    '************************************************************************************
    '************************************************************************************
    Public Sub New()

    End Sub
    '************************************************************************************
    '************************************************************************************
    Friend Function Process(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                            ByRef Database As Database, _
                            ByRef IDEFJobOp As JobOp, _
                            ByRef DBJobDat As JobDat, _
                            ByRef DBPartDat As PartDat, _
                            ByVal UpdateFields As Boolean, _
                            ByVal SubType As String, _
                            ByRef DBUser As EmplInf, _
                            ByVal Crtm As DateTime, _
                            ByVal Edtm As DateTime) As Boolean

        ' Starts as an empty search template that FindRecord fills with WhereEqual keys; after a
        ' successful Find it holds the stored row.
        Dim DBJobOp As JobOp                    ' the database record corresponding to the one in the XML document
        Dim eFindResult As Integer              ' result of the attempt to find that database record
        Dim blnResult As Boolean

        ' Clearing all four result fields first keeps a previous call's outcome from showing
        ' through the properties for this record.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone

        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing JobOp record!", False)

        ' A document without a JobOp section is treated as success with no error, so the caller
        ' can carry on with the rest of the document.
        If IDEFJobOp Is Nothing Then
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOp record not available", False)
            Return True
        End If

        ' The comparison ignores case, so "jobop" qualifies too. Only a record sourced from the
        ' JobOp table itself takes the caller's timestamps and user; referencing subtypes keep
        ' whatever the document carried.
        If (StrComp(SubType, "JobOp", CompareMethod.Text) = 0) Then
            ' Dates in year 1970 or earlier, including an unset DateTime, are skipped so they
            ' cannot overwrite real values. Accepted dates are converted to UTC before being
            ' flagged.
            If Not IsDefaultDate(Crtm) Then
                IDEFJobOp.Crtm = Crtm.ToUniversalTime
                IDEFJobOp.CrtmFlag = SQLFlagConstants.UpdateField
            End If
            If Not IsDefaultDate(Edtm) Then
                IDEFJobOp.Edtm = Edtm.ToUniversalTime
                IDEFJobOp.EdtmFlag = SQLFlagConstants.UpdateField
            End If
            If (Not DBUser Is Nothing) Then
                ' A user already flagged in the document wins; DBUser.Empl fills the field only
                ' when the document left it unflagged.
                If (IDEFJobOp.UserFlag And SQLFlagConstants.UpdateField) <> SQLFlagConstants.UpdateField Then
                    IDEFJobOp.User = DBUser.Empl
                    IDEFJobOp.UserFlag = SQLFlagConstants.UpdateField
                End If
            End If
        End If
        ' Released at the end of Process through Marshal.ReleaseComObject. IDEFJobOp belongs to
        ' the caller and is not released here.
        DBJobOp = New JobOp

        ' FindRecord also sets meStatusCode and the message, which the branches below keep unless
        ' they overwrite them.
        eFindResult = FindRecord(EventLogger, Database, IDEFJobOp, DBJobOp, DBJobDat, SubType, DBUser)

        Select Case eFindResult

            ' The status code is the one FindRecord chose, either scMissingForeignKey or
            ' scMissingUniqueKey; it is not replaced here.
            Case UDIToolkit.FindResults.MissingRequiredKey
                mblnError = True
                mstrLastMessage = "Missing Required Keys for JobOp record"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                blnResult = False

            Case UDIToolkit.FindResults.RecordNotFound
                ' An empty SubType or "JobOp" inserts the row; any other subtype, for example
                ' "JobDat", only references the operation. In that case nothing is inserted and
                ' the document is marked for retry with scReferenceNotFound.
                If SubType.Length > 0 _
                And Not (StrComp(SubType, "JobOp", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Add Record Skipped for JobOp because it was sourced from " + SubType + " table", False)
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    blnResult = False
                Else
                    mstrLastMessage = "Performing Insert of JobOp record."
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = AddRecord(EventLogger, Database, IDEFJobOp, DBJobOp, SubType, DBJobDat, DBPartDat, DBUser)
                End If

            ' A referencing subtype must not change the stored operation, so the found row is
            ' handed to IDEFJobOp.AddRec and success is reported without a write. After the early
            ' Success at the empty-name branch in FindRecord, DBJobOp still holds only the search
            ' keys.
            Case UDIToolkit.FindResults.Success
                If SubType.Length > 0 _
                And Not (StrComp(SubType, "JobOp", CompareMethod.Text) = 0) Then
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Update Record Skipped for JobOp because it was sourced from " + SubType + " table", False)
                    IDEFJobOp.AddRec(DBJobOp)
                    blnResult = True
                Else
                    mstrLastMessage = "Performing Update on JobOp record"
                    ' The merge must run before UpdateRecord. It copies values but not flags, so
                    ' UpdateRecord still compares only the fields the document flagged, while
                    ' IDEFJobOp ends up carrying the stored values for the rest.
                    MergeRecords(IDEFJobOp, DBJobOp)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    blnResult = UpdateRecord(EventLogger, Database, IDEFJobOp, DBJobOp, DBJobDat, DBPartDat, UpdateFields, DBUser)
                End If

            ' FindRecord's catch has already set the message and scFindRecordException; mblnError
            ' stays False on this path.
            Case UDIToolkit.FindResults.FindException
                mblnRetryDocument = True
                blnResult = False
            ' Any FindResults value other than the four handled above is treated as a hard error
            ' with no retry.
            Case Else
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                blnResult = False
        End Select

        ' DBJobOp is a COM object from the interop layer, so its reference is released explicitly
        ' once the branch has finished with it.
        Marshal.ReleaseComObject(DBJobOp)
        Return blnResult

    End Function

    '************************************************************************************
    '************************************************************************************
    Private Function FindRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                                ByRef Database As Database, _
                                ByRef IDEFJobOp As JobOp, _
                                ByRef DBJobOp As JobOp, _
                                ByRef DBJobDat As JobDat, _
                                ByRef SubType As String, _
                                ByRef DBUser As EmplInf) As UDIToolkit.FindResults

        ' Every database or property failure inside the search is turned into FindException, so
        ' Process can mark the document for retry instead of failing.
        Try
            ' A nonzero Jbop searches by primary key alone and ignores Job and Name; for example,
            ' Jbop 42 matches only row 42 whatever name the document gives.
            If IDEFJobOp.Jbop <> 0 Then
                DBJobOp.Jbop = IDEFJobOp.Jbop
                DBJobOp.JbopFlag = SQLFlagConstants.WhereEqual
            Else
                ' Without a primary key, the parent JobDat supplies the Job key; a missing parent
                ' or Job 0 ends the search as a missing foreign key.
                If (DBJobDat Is Nothing) OrElse (DBJobDat.Job = 0) Then
                    mstrLastMessage = "Missing Required key JobOp.Job"
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + GetRecordDetail("JobOp.FindRecord", "Parsed from XML", IDEFJobOp) + vbCrLf + "Search " + GetRecordDetail("JobOp.FindRecord", "Parsed from XML", DBJobOp), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                Else
                    DBJobOp.Job = DBJobDat.Job
                    DBJobOp.JobFlag = SQLFlagConstants.WhereEqual
                    ' A non-empty name makes the lookup Job plus Name, the record's unique key
                    ' within its job.
                    If (IDEFJobOp.Name.Length > 0) Then
                        DBJobOp.Name = IDEFJobOp.Name
                        DBJobOp.NameFlag = SQLFlagConstants.WhereEqual
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Setting JobOp.Name = '" + IDEFJobOp.Name.ToString + "'", False)
                    Else
                        ' The empty-name filter is still set up. For a referencing subtype the
                        ' method then returns Success without querying, and Process goes on to
                        ' hand this unsearched template to AddRec.
                        DBJobOp.Name = ""
                        DBJobOp.NameFlag = SQLFlagConstants.WhereEqual
                        If (SubType.Length > 0) _
                        And Not (StrComp(SubType, "JobOp", CompareMethod.Text) = 0) Then
                            Return UDIToolkit.FindResults.Success
                        End If
                        mstrLastMessage = "Missing unique key JobOp.Name"
                        EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + GetRecordDetail("JobOp.FindRecord", "Parsed from XML", IDEFJobOp) + vbCrLf + "Search " + GetRecordDetail("JobOp.FindRecord", "Parsed from XML", DBJobOp), False)
                        meStatusCode = UDIToolkit.StatusCodes.scMissingUniqueKey
                        Return UDIToolkit.FindResults.MissingRequiredKey
                    End If
                End If
            End If

            ' The query uses the fields flagged WhereEqual above. On a hit, DBJobOp is filled with
            ' the stored values that UpdateRecord and MergeRecords compare against.
            If Not DBJobOp.Find(Database, 0) Then
                mstrLastMessage = "Record not found in JobOp table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Parsed " + GetRecordDetail("JobOp.FindRecord", "Parsed from XML", IDEFJobOp) + vbCrLf + "Search " + GetRecordDetail("JobOp.FindRecord", "Parsed from XML", DBJobOp), False)
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            Else
                mstrLastMessage = "Record found in JobOp table"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            End If

        Catch exErr As Exception
            ' The catch prepends to the previous message, so text such as "Setting JobOp.Name"
            ' context or an earlier note is kept after the exception text.
            mblnRetryDocument = True
            mstrLastMessage = "Exception during JobOp Find" + vbCrLf + GetRecordDetail("JobOp.FindRecord", "Parsed from XML", IDEFJobOp) + vbCrLf + GetRecordDetail("JobOp.FindRecord", "Database", DBJobOp) + vbCrLf + exErr.Message + vbCrLf + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function
    '************************************************************************************
    '************************************************************************************
    Private Function AddRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                               ByRef Database As Database, _
                               ByRef IDEFJobOp As JobOp, _
                               ByRef DBJobOp As JobOp, _
                               ByRef SubType As String, _
                               ByRef DBJobDat As JobDat, _
                               ByRef DBPartDat As PartDat, _
                               ByRef DBUser As EmplInf) As Boolean
        Try

            ' Parent keys from the caller override the document's Job and Part. Part is taken only
            ' when nonzero, so a PartDat with Part 0 leaves the document's Part as it was.
            If Not DBJobDat Is Nothing Then
                IDEFJobOp.Job = DBJobDat.Job
                IDEFJobOp.JobFlag = SQLFlagConstants.UpdateField
            End If
            If Not DBPartDat Is Nothing AndAlso DBPartDat.Part <> 0 Then
                IDEFJobOp.Part = DBPartDat.Part
                IDEFJobOp.PartFlag = SQLFlagConstants.UpdateField
            End If

            ' Any SubType other than "JobOp", including an empty one, gets current UTC creation
            ' and edit times. A JobOp-sourced record keeps the times Process set from the caller
            ' or those in the document.
            If (StrComp(SubType, "JobOp", CompareMethod.Text) <> 0) Then
                IDEFJobOp.Crtm = Now.ToUniversalTime
                IDEFJobOp.CrtmFlag = SQLFlagConstants.UpdateField

                IDEFJobOp.Edtm = Now.ToUniversalTime
                IDEFJobOp.EdtmFlag = SQLFlagConstants.UpdateField
            End If

            ' This path is reached when the Jbop lookup found no row, so the insert reuses the
            ' document's key. The else branch covers the Job and Name lookup.
            If IDEFJobOp.Jbop <> 0 Then     'Add and preserve primary key and timestamp values
                If Not IDEFJobOp.Add(Database, DatabaseAddConstants.NoAutomaticID Or DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding JobOp record.  Will Retry." + vbCrLf + GetRecordDetail("JobOp.AddRecord", "Parsed from XML", IDEFJobOp) + vbCrLf + mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOp record successfully added to database", False)
            Else
                ' Only NoAutomaticDate is passed here, so the key is left to the Add call while
                ' the timestamps set above are kept.
                If Not IDEFJobOp.Add(Database, DatabaseAddConstants.NoAutomaticDate) Then
                    mblnError = True
                    mblnRetryDocument = True
                    mstrLastMessage = "Failure adding JobOp record." + vbCrLf + GetRecordDetail("JobOp.AddRecord", "Parsed from XML", IDEFJobOp) + vbCrLf + mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False
                End If
            End If
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Record successfully saved to JobOp table.", False)
            Return True

        Catch exErr As Exception
            ' Insert exceptions are retried like insert failures but carry
            ' scInsertRecordException, so callers can tell a thrown error from a false return.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Exception adding JobOp record" + vbCrLf + GetRecordDetail("JobOp.AddRecord", "Parsed from XML", IDEFJobOp) + vbCrLf + exErr.Message + vbCrLf + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False
        End Try
    End Function
    '************************************************************************************
    '************************************************************************************
    Private Function UpdateRecord(ByRef EventLogger As BelviMex.Diagnostics.EventLogger, _
                                  ByRef Database As Database, _
                                  ByRef IDEFJobOp As JobOp, _
                                  ByRef DBJobOp As JobOp, _
                                  ByRef DBJobDat As JobDat, _
                                  ByRef DBPartDat As PartDat, _
                                  ByVal UpdateFields As Boolean, _
                                  ByRef DBUser As EmplInf) As Boolean
        ' Starts False and is raised by any field copy below; it decides whether Edit is called at
        ' all.
        Dim blnRecordChanged As Boolean

        ' The check runs only when the document flagged Edtm. For example, a document at 10:00 UTC
        ' against a stored 10:05 aborts, and equal times abort too, so a replayed document changes
        ' nothing. The abort returns True with no error or retry.
        If (IDEFJobOp.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
            If (IDEFJobOp.Edtm <= DBJobOp.Edtm) Then
                mstrLastMessage = "Stale JobOp data detected - Update Aborted"
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage + vbCrLf + "Edit Times: IDEF[" + IDEFJobOp.Edtm.ToString + "] <= DB[" + DBJobOp.Edtm.ToString + "]", False)
                Return True
            End If
        End If

        ' The stale check runs before this, so a stale document is logged as stale even when
        ' updates are disabled.
        If Not UpdateFields Then
            mstrLastMessage = "JobOp record found - Updates Disabled!"
            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try

            ' Job is written onto the document record, but no block below copies Job into DBJobOp,
            ' so the stored Job is not part of the changes sent by Edit. Part is compared at the
            ' Part block.
            If Not DBJobDat Is Nothing Then
                IDEFJobOp.Job = DBJobDat.Job
                IDEFJobOp.JobFlag = SQLFlagConstants.UpdateField
            End If
            If Not DBPartDat Is Nothing AndAlso DBPartDat.Part <> 0 Then
                IDEFJobOp.Part = DBPartDat.Part
                IDEFJobOp.PartFlag = SQLFlagConstants.UpdateField
            End If

            ' Each block follows the same rule: a field is copied to DBJobOp and flagged
            ' UpdateField only if the document flagged it and the value differs. For example, Text
            ' "Drill" against a stored "Drill" is skipped, while "Ream" is copied and flagged.
            If (IDEFJobOp.CrtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobOp.Crtm <> IDEFJobOp.Crtm Then
                    blnRecordChanged = True
                    DBJobOp.Crtm = IDEFJobOp.Crtm
                    DBJobOp.CrtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOp.Crtm field updated!", False)
                End If
            End If

            ' When this block runs, the stale check above has already ensured the document's Edtm
            ' is later than the stored one, so a flagged Edtm always differs here.
            If (IDEFJobOp.EdtmFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobOp.Edtm <> IDEFJobOp.Edtm Then
                    blnRecordChanged = True
                    DBJobOp.Edtm = IDEFJobOp.Edtm
                    DBJobOp.EdtmFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOp.Edtm field updated!", False)
                End If
            End If

            If (IDEFJobOp.TextFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobOp.Text <> IDEFJobOp.Text Then
                    blnRecordChanged = True
                    DBJobOp.Text = IDEFJobOp.Text
                    DBJobOp.TextFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOp.Text field updated!", False)
                End If
            End If

            If (IDEFJobOp.AbbrFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobOp.Abbr <> IDEFJobOp.Abbr Then
                    blnRecordChanged = True
                    DBJobOp.Abbr = IDEFJobOp.Abbr
                    DBJobOp.AbbrFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOp.Abbr field updated!", False)
                End If
            End If

            ' A Part supplied by PartDat above is flagged for update, so a changed parent part
            ' moves the stored Part even when the document itself did not carry one.
            If (IDEFJobOp.PartFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobOp.Part <> IDEFJobOp.Part Then
                    blnRecordChanged = True
                    DBJobOp.Part = IDEFJobOp.Part
                    DBJobOp.PartFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOp.Part field updated!", False)
                End If
            End If

            If (IDEFJobOp.OpnoFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobOp.Opno <> IDEFJobOp.Opno Then
                    blnRecordChanged = True
                    DBJobOp.Opno = IDEFJobOp.Opno
                    DBJobOp.OpnoFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOp.Opno field updated!", False)
                End If
            End If

            If (IDEFJobOp.OpenedFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobOp.Opened <> IDEFJobOp.Opened Then
                    blnRecordChanged = True
                    DBJobOp.Opened = IDEFJobOp.Opened
                    DBJobOp.OpenedFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOp.Opened field updated!", False)
                End If
            End If

            If (IDEFJobOp.ClosedFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobOp.Closed <> IDEFJobOp.Closed Then
                    blnRecordChanged = True
                    DBJobOp.Closed = IDEFJobOp.Closed
                    DBJobOp.ClosedFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOp.Closed field updated!", False)
                End If
            End If

            If (IDEFJobOp.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobOp.User <> IDEFJobOp.User Then
                    blnRecordChanged = True
                    DBJobOp.User = IDEFJobOp.User
                    DBJobOp.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOp.User field updated!", False)
                End If
            End If

            If (IDEFJobOp.DsblFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobOp.Dsbl <> IDEFJobOp.Dsbl Then
                    blnRecordChanged = True
                    DBJobOp.Dsbl = IDEFJobOp.Dsbl
                    DBJobOp.DsblFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOp.Dsbl field updated!", False)
                End If
            End If

            If (IDEFJobOp.UserFlag And SQLFlagConstants.UpdateField) = SQLFlagConstants.UpdateField Then
                If DBJobOp.User <> IDEFJobOp.User Then
                    blnRecordChanged = True
                    DBJobOp.User = IDEFJobOp.User
                    DBJobOp.UserFlag = SQLFlagConstants.UpdateField
                    EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOp.User field updated!", False)
                End If
            End If

            ' When no flagged field differs, Edit is skipped and the call still succeeds, so the
            ' database sees no write for an identical document.
            If Not blnRecordChanged Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The JobOp record matches the record in the database - no update performed", False)
                Return True
            End If
            If Not UpdateFields Then
                EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "The JobOp table not updated - UpdateFields Flag is False", False)
                Return True
            End If

            ' The search flags set in FindRecord remain on DBJobOp next to the new UpdateField
            ' flags when Edit is called.
            If Not DBJobOp.Edit(Database) Then
                mblnError = True
                mblnRetryDocument = True 'Database may be temporatily locked
                mstrLastMessage = "Unable to edit JobOp record.  Edit Failed!  Will Retry in 5 seconds." + vbCrLf + GetRecordDetail("JobOp.UpdateRecord", "Database", DBJobOp) + vbCrLf + mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False
            End If

            EventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "JobOp record successfully updated", False)
            Return True

        Catch exErr As Exception
            ' Update exceptions are retried like Edit failures but carry scUpdateRecordException
            ' instead of scUpdateFailure.
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating JobOp record" + vbCrLf + GetRecordDetail("JobOp.UpdateRecord", "Database", DBJobOp) + vbCrLf + exErr.Message + vbCrLf + mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False
        End Try
    End Function

    '************************************************************************************
    '************************************************************************************
    Private Sub MergeRecords(ByRef IDEFJobOp As JobOp, ByVal DBJobOp As JobOp)
        ' Every field the document did not flag takes the stored value, so after a lookup by Job
        ' and Name the document record also carries the database's Jbop. Flagged fields keep the
        ' document's values, so the merge never undoes an incoming change.
        If (IDEFJobOp.JbopFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOp.Jbop = DBJobOp.Jbop
        End If
        If (IDEFJobOp.CrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOp.Crtm = DBJobOp.Crtm
        End If
        If (IDEFJobOp.EdtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOp.Edtm = DBJobOp.Edtm
        End If
        If (IDEFJobOp.TextFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOp.Text = DBJobOp.Text
        End If
        If (IDEFJobOp.AbbrFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOp.Abbr = DBJobOp.Abbr
        End If
        If (IDEFJobOp.JobFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOp.Job = DBJobOp.Job
        End If
        If (IDEFJobOp.PartFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOp.Part = DBJobOp.Part
        End If
        If (IDEFJobOp.OpnoFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOp.Opno = DBJobOp.Opno
        End If
        If (IDEFJobOp.OpenedFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOp.Opened = DBJobOp.Opened
        End If
        If (IDEFJobOp.ClosedFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOp.Closed = DBJobOp.Closed
        End If
        If (IDEFJobOp.UserFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOp.User = DBJobOp.User
        End If
        If (IDEFJobOp.DsblFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOp.Dsbl = DBJobOp.Dsbl
        End If
        If (IDEFJobOp.TrtmFlag And SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobOp.Trtm = DBJobOp.Trtm
        End If
    End Sub
    '************************************************************************************
    '************************************************************************************
    Private Function IsDefaultDate(ByVal value As DateTime) As Boolean
        If value = #12/31/1960 11:59:59 PM# Then Return True
        If value = #12/31/1969 11:59:59 PM# Then Return True
        ' Any year up to and including 1970 counts as unset, including DateTime.MinValue in year
        ' 1. For example, 1965-06-01 returns True and 1971-01-02 returns False.
        If value.Year <= 1970 Then Return True
        Return False
    End Function
    Private Function DefaultDate() As DateTime
        ' Midnight on 1 January 1970, which IsDefaultDate classifies as default because its year
        ' is 1970.
        Return DateSerial(1970, 1, 1)
    End Function

    '************************************************************************************
    '************************************************************************************
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, ByVal JobOp As JobOp) As String
        ' Used by the find, add and update messages to dump both the parsed and the database
        ' record. A Nothing record yields just the header plus "<record empty>", so a missing
        ' object does not stop the message from being built.
        If JobOp Is Nothing Then Return "Reported From: " + Section + " [" + Source + "]" + vbCrLf + _
                                         "<record empty>"
        ' Lists every JobOp field on its own line, quoted, so empty strings and zero keys stay
        ' visible in the log.
        Return "Reported From: " + Section + " [" + Source + "]" + "--- start of JobOp record ---" + vbCrLf + _
                "  JobOp.Jbop: '" + JobOp.Jbop.ToString + "'" + vbCrLf + _
                "  JobOp.Crtm: '" + JobOp.Crtm.ToString + "'" + vbCrLf + _
                "  JobOp.Edtm: '" + JobOp.Edtm.ToString + "'" + vbCrLf + _
                "  JobOp.Job: '" + JobOp.Job.ToString + "'" + vbCrLf + _
                "  JobOp.Name: '" + JobOp.Name.ToString + "'" + vbCrLf + _
                "  JobOp.Text: '" + JobOp.Text.ToString + "'" + vbCrLf + _
                "  JobOp.Abbr: '" + JobOp.Abbr.ToString + "'" + vbCrLf + _
                "  JobOp.Part: '" + JobOp.Part.ToString + "'" + vbCrLf + _
                "  JobOp.Opno: '" + JobOp.Opno.ToString + "'" + vbCrLf + _
                "  JobOp.Opened: '" + JobOp.Opened.ToString + "'" + vbCrLf + _
                "  JobOp.Closed: '" + JobOp.Closed.ToString + "'" + vbCrLf + _
                "  JobOp.User: '" + JobOp.User.ToString + "'" + vbCrLf + _
                "  JobOp.Dsbl: '" + JobOp.Dsbl.ToString + "'" + vbCrLf + _
                "  JobOp.Trtm: '" + JobOp.Trtm.ToString + "'" + vbCrLf + _
                "--- end of JobOp record ---" + vbCrLf
    End Function

End Class
