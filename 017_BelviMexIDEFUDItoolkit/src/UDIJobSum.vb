' Reconciles one parsed JobSum record against the JobSum table. Process first stamps the creation
' time, edit time and user onto the parsed record. FindRecord then looks up the stored row, either
' by the record's own Jbsm value or by the Job, Part and Test keys of the parent records passed
' in. Depending on the result, Process either inserts through AddRecord, or fills the parsed
' record from the stored row with MergeRecords and lets UpdateRecord copy only changed, flagged
' fields onto that row and save it. Every step writes shared error, retry, status and message
' fields, which callers read through the read-only properties after Process returns; only a
' SubType of JobSum, or an empty one, may insert or update.
Imports System.Runtime.InteropServices
Imports BelviMex.Diagnostics
Imports BelviMex.Interop

''' <summary>
''' Keeps state between calls only in the four result fields, and Process resets all of them first,
''' so one instance can handle record after record as long as the caller reads the results before
''' the next call.
''' </summary>
Friend Class UDIJobSum


#Region " Class Variables "


    ''' <summary>
    ''' Set on outcomes treated as errors: missing required keys, an unrecognized find result, and a
    ''' failed or throwing insert or edit. A skipped non-JobSum insert and a find exception both
    ''' return False while this stays False.
    ''' </summary>
    Private mblnError As Boolean = False

    ''' <summary>
    ''' Holds progress text as well as failure text. Failure paths put new detail in front of
    ''' whatever is already here, so the text grows within one Process call; a failed insert, for
    ''' example, ends with "Performing Insert of JobSum record." set earlier by Process.
    ''' </summary>
    Private mstrLastMessage As String = ""
    ''' <summary>
    ''' Set when the same document may succeed on a later attempt: a JobSum row not yet stored for a
    ''' non-JobSum source, a find exception, or a failed or throwing insert or edit. Missing
    ''' required keys and unrecognized find results leave it False.
    ''' </summary>
    Private mblnRetryDocument As Boolean
    ''' <summary>
    ''' Set by the helper methods on most outcomes; Process clears it at the start.
    ''' </summary>
    Private meStatusCode As UDIToolkit.StatusCodes = UDIToolkit.StatusCodes.scNone

#End Region

#Region " Public Properties "


    'Returns the current Error
    Friend ReadOnly Property [Error]() As Boolean
        Get
            ' Read after Process returns. A False result does not by itself mean this is True,
            ' because skipped non-JobSum inserts and find exceptions fail with only the retry flag
            ' set.
            Return mblnError
        End Get
    End Property

    'Gets the status code
    Friend ReadOnly Property StatusCode() As UDIToolkit.StatusCodes
        Get
            ' Holds the code from the last outcome that set one. After a successful insert, a
            ' successful update or a skipped non-JobSum merge it reads scNone; after missing keys
            ' it keeps the scMissingForeignKey written by FindRecord.
            Return meStatusCode
        End Get
    End Property

    'Gets the last error message
    Friend ReadOnly Property ErrorMessage() As String
        Get
            ' On failures this can contain whole record dumps from GetRecordDetail separated by
            ' vbCrLf, so the text spans several lines.
            Return mstrLastMessage
        End Get
    End Property

    'returns the flag that indicates the document should be retried later because a needed key doesn't exist
    Friend ReadOnly Property RetryDocument() As Boolean
        Get
            ' True together with a False result means the input may succeed later, for example
            ' once a JobSum source has created the row that a non-JobSum SubType refers to.
            Return mblnRetryDocument
        End Get
    End Property

#End Region

#Region " Public Methods "


    ''' <summary>
    ''' Returns True when there is nothing to do, when the record is inserted or updated, when the
    ''' data is stale or already matches, when updates are disabled, or when a non-JobSum source
    ''' finds an existing row. Of the ByRef arguments, only the IDEFJobSum object has its fields
    ''' changed here.
    ''' </summary>
    Friend Function Process(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, _
            ByRef IDEFJobSum As quameTo.JobSum, ByRef DBJobDat As quameTo.JobDat, _
            ByRef DBPartDat As quameTo.PartDat, ByRef DBTestDat As quameTo.TestDat, _
            ByVal UpdateFields As Boolean, ByVal SubType As String, ByRef DBUser As quameTo.EmplInf, _
            ByVal Crtm As Date, ByVal Edtm As Date) As Boolean

        ' These resets must come before the early return so a caller never reads the previous
        ' record's error, retry flag or status code.
        mblnError = False
        mstrLastMessage = ""
        mblnRetryDocument = False
        meStatusCode = UDIToolkit.StatusCodes.scNone
        EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Processing JobSum record!", False)

        ' A missing record counts as success: the caller sees True, scNone and no retry, because
        ' the resets above have already run.
        If IDEFJobSum Is Nothing Then
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum record not available", False)
            Return True 'Nothing to do
        End If

        ' Stamps apply only when SubType equals JobSum, ignoring case. An empty SubType therefore
        ' skips them here, even though it is later allowed to insert or update.
        If StrComp(SubType, "JobSum", vbTextCompare) = 0 Then
            ' Example: a Crtm of 12/31/1969 11:59:59 PM counts as default and leaves the parsed
            ' Crtm and its flag untouched. A value in any year after 1970 is converted with
            ' ToUniversalTime, which treats a date of unspecified kind as local time.
            If IsDefaultDate(Crtm) = False Then
                ' Setting UpdateField marks Crtm as supplied, so MergeRecords will not overwrite
                ' it and UpdateRecord will compare it with the stored value.
                IDEFJobSum.Crtm = Crtm.ToUniversalTime
                IDEFJobSum.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If IsDefaultDate(Edtm) = False Then
                ' A flagged Edtm also turns on the stale-data check at the start of UpdateRecord.
                IDEFJobSum.Edtm = Edtm.ToUniversalTime
                IDEFJobSum.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            ' The user is stamped only when the parsed record does not already carry a User
            ' flagged for update, so a User taken from the document wins over DBUser.Empl. The
            ' AndAlso keeps the flag test from running when DBUser is Nothing.
            If DBUser IsNot Nothing AndAlso (IDEFJobSum.UserFlag And quameTo.SQLFlagConstants.UpdateField) <> quameTo.SQLFlagConstants.UpdateField Then
                IDEFJobSum.User = DBUser.Empl
                IDEFJobSum.UserFlag = quameTo.SQLFlagConstants.UpdateField
            End If
        End If

        ' Every branch of the Select below assigns this before the release and return.
        Dim Result As Boolean
        ' Fresh search object. FindRecord fills in its equality criteria, and after a hit the rest
        ' of Process reads its fields as the stored row. Process creates it, so Process releases
        ' it before returning.
        Dim DBJobSum As quameTo.JobSum = New quameTo.JobSum

        ' FindRecord can already have changed the message, the status code and the retry flag by
        ' the time a case is chosen here.
        Select Case FindRecord(EventLogger, Database, IDEFJobSum, DBJobSum, DBJobDat, DBPartDat, DBTestDat, SubType, DBUser)
            Case UDIToolkit.FindResults.MissingRequiredKey
                'Missing a required Key, so treat as an invalid record!
                mblnError = True
                ' The status stays scMissingForeignKey from FindRecord and the retry flag stays
                ' False, so the document is rejected rather than retried. The specific key name
                ' written by FindRecord is replaced by this generic text but still appears in the
                ' log.
                mstrLastMessage = "Missing Required Keys for JobSum record"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Result = False    'failed to add record

            ' VB's And evaluates both sides without short-circuiting. An empty SubType fails the
            ' length test and falls through to the insert path, the same as JobSum.
            Case UDIToolkit.FindResults.RecordNotFound
                'record not found, so try to add

                'Check to see if the SubType is something other than JobSum
                If SubType.Length > 0 And Not (StrComp(SubType, "JobSum", vbTextCompare) = 0) Then
                    'Cannot insert from anything but JobSum
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Add Record Skipped for JobSum because it was sourced from " & SubType & " table", False)
                    ' Example: any SubType other than JobSum with no matching row yields False,
                    ' RetryDocument True, Error False and scReferenceNotFound, so the caller can
                    ' try again once a JobSum source has inserted the row.
                    meStatusCode = UDIToolkit.StatusCodes.scReferenceNotFound
                    mblnRetryDocument = True
                    Result = False
                Else
                    'process a record not found message
                    mstrLastMessage = "Performing Insert of JobSum record."
                    ' Clears the scRecordNotFound that FindRecord set, so a successful insert
                    ' reports scNone; AddRecord writes its own code on failure.
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Result = AddRecord(EventLogger, Database, IDEFJobSum, DBJobSum, SubType, DBJobDat, DBPartDat, DBTestDat, DBUser)
                End If

            Case UDIToolkit.FindResults.Success
                'Found the record, so update it

                'first, make sure we're not deleting an impact
                If SubType.Length > 0 And Not (StrComp(SubType, "JobSum", vbTextCompare) = 0) Then
                    'Cannot merge from anything but JobSum, so skip
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Update Record Skipped for JobSum because it was sourced from " & SubType & " table", False)
                    ' Non-JobSum sources never write the JobSum row. The found row is passed to
                    ' the parsed record through AddRec, and the call reports True with status
                    ' scNone.
                    IDEFJobSum.AddRec(DBJobSum)
                    Result = True
                Else
                    ' This text becomes the tail of any failure message UpdateRecord builds.
                    ' MergeRecords must run before UpdateRecord: it fills the parsed record's
                    ' unflagged fields from the stored row, and because their flags stay unset,
                    ' UpdateRecord's comparisons still skip them.
                    mstrLastMessage = "Performing Update on JobSum record"
                    'Merge the records
                    MergeRecords(IDEFJobSum, DBJobSum)
                    meStatusCode = UDIToolkit.StatusCodes.scNone
                    Result = UpdateRecord(EventLogger, Database, IDEFJobSum, DBJobSum, DBJobDat, DBPartDat, _
                        DBTestDat, UpdateFields, DBUser)
                End If

            Case UDIToolkit.FindResults.FindException
                ' FindRecord has already set the retry flag, scFindRecordException and the
                ' message. Error stays False, so this outcome is a retry rather than a rejection.
                mblnRetryDocument = True
                Result = False    'failed to update record

            Case Else
                ' Handles any FindResults value beyond the four above as an error that is not
                ' retried. As written, FindRecord itself only returns those four.
                mblnError = True
                mblnRetryDocument = False
                EventLogger.LogEvent(EventLogger.EventSeverity.Failure, "Unrecognized FindResult Processed!", False)
                meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
                Result = False    'failed to update record
        End Select

        ' Releases the runtime callable wrapper of the search object created in this call, so
        ' DBJobSum must not be used after this point. The parsed record and the parent records
        ' belong to the caller and are not released here.
        Marshal.ReleaseComObject(DBJobSum)
        Return Result

    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Builds equality criteria on DBJobSum and runs Find. A nonzero Jbsm is used alone. Otherwise
    ''' Job, Part and Test come from the parent records, checked in that order, and the first one
    ''' that is Nothing or zero stops the search. Example: Job 12 present and DBPartDat Nothing
    ''' gives MissingRequiredKey with "Missing Required key JobSum.Part"; the logged search dump
    ''' shows Job 12, with Part and Test not yet set.
    ''' </summary>
    Private Function FindRecord(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, _
            ByRef IDEFJobSum As quameTo.JobSum, ByRef DBJobSum As quameTo.JobSum, _
            ByRef DBJobDat As quameTo.JobDat, ByRef DBPartDat As quameTo.PartDat, _
            ByRef DBTestDat As quameTo.TestDat, ByRef SubType As String, ByRef DBUser As quameTo.EmplInf) As UDIToolkit.FindResults

        Try
            ' A Jbsm from the document identifies the row directly, so this branch does not need
            ' the parent records and works even if they are Nothing.
            If IDEFJobSum.Jbsm <> 0 Then
                DBJobSum.Jbsm = IDEFJobSum.Jbsm
                DBJobSum.JbsmFlag = quameTo.SQLFlagConstants.WhereEqual
            Else
                'Required Keys
                If DBJobDat Is Nothing OrElse DBJobDat.Job = 0 Then
                    ' OrElse keeps DBJobDat.Job from being read when the parent is Nothing; a zero
                    ' key counts as missing just like Nothing.
                    mstrLastMessage = "Missing Required key JobSum.Job"
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("JobSum.FindRecord", "Parsed from XML", IDEFJobSum) & vbCrLf & "Search " & GetRecordDetail("JobSum.FindRecord", "Parsed from XML", DBJobSum), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                Else
                    DBJobSum.Job = DBJobDat.Job
                    DBJobSum.JobFlag = quameTo.SQLFlagConstants.WhereEqual
                End If
                If DBPartDat Is Nothing OrElse DBPartDat.Part = 0 Then
                    mstrLastMessage = "Missing Required key JobSum.Part"
                    ' Reached only after the Job criterion was set, so the search dump logged here
                    ' already includes that Job value.
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("JobSum.FindRecord", "Parsed from XML", IDEFJobSum) & vbCrLf & "Search " & GetRecordDetail("JobSum.FindRecord", "Parsed from XML", DBJobSum), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                Else
                    DBJobSum.Part = DBPartDat.Part
                    DBJobSum.PartFlag = quameTo.SQLFlagConstants.WhereEqual
                End If
                If DBTestDat Is Nothing OrElse DBTestDat.Test = 0 Then
                    mstrLastMessage = "Missing Required key JobSum.Test"
                    ' Reached only after Job and Part were both set, so the search dump logged
                    ' here includes both values.
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("JobSum.FindRecord", "Parsed from XML", IDEFJobSum) & vbCrLf & "Search " & GetRecordDetail("JobSum.FindRecord", "Parsed from XML", DBJobSum), False)
                    meStatusCode = UDIToolkit.StatusCodes.scMissingForeignKey
                    Return UDIToolkit.FindResults.MissingRequiredKey
                Else
                    DBJobSum.Test = DBTestDat.Test
                    DBJobSum.TestFlag = quameTo.SQLFlagConstants.WhereEqual
                End If

            End If

            ' Find runs with whichever criteria were set above. A hit is reported as Success
            ' without touching the status code, which stays scNone from the reset in Process.
            If DBJobSum.Find(Database, 0) = True Then
                mstrLastMessage = "Record found in JobSum table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
                Return UDIToolkit.FindResults.Success
            Else
                mstrLastMessage = "Record not found in JobSum table"
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Parsed " & GetRecordDetail("JobSum.FindRecord", "Parsed from XML", IDEFJobSum) & vbCrLf & "Search " & GetRecordDetail("JobSum.FindRecord", "Parsed from XML", DBJobSum), False)
                ' Process then replaces this code: with scNone before an insert, or with
                ' scReferenceNotFound when the source is not JobSum.
                meStatusCode = UDIToolkit.StatusCodes.scRecordNotFound
                Return UDIToolkit.FindResults.RecordNotFound
            End If
        Catch ex As Exception
            ' Any exception, whether from Find or from building the log text, becomes
            ' FindException with a retry. Nothing is logged here, so the detail reaches the caller
            ' only through ErrorMessage.
            mblnRetryDocument = True
            ' Dumps both the parsed record and the search object, followed by the exception text,
            ' and ends with whatever message was current when the exception was thrown.
            mstrLastMessage = "Exception during JobSum Find" & vbCrLf & GetRecordDetail("JobSum.FindRecord", "Parsed from XML", IDEFJobSum) & vbCrLf & GetRecordDetail("JobSum.FindRecord", "Database", DBJobSum) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scFindRecordException
            Return UDIToolkit.FindResults.FindException
        End Try

    End Function

    ''' <summary>
    ''' Inserts the parsed record itself after giving it the parent keys. Returns True on success.
    ''' On a failed Add or an exception it sets Error and the retry flag together, with
    ''' scInsertFailure or scInsertRecordException.
    ''' </summary>
    Private Function AddRecord(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, _
            ByRef IDEFJobSum As quameTo.JobSum, ByRef DBJobSum As quameTo.JobSum, _
            ByRef SubType As String, ByRef DBJobDat As quameTo.JobDat, ByRef DBPartDat As quameTo.PartDat, _
            ByRef DBTestDat As quameTo.TestDat, ByRef DBUser As quameTo.EmplInf) As Boolean

        Try

            'Set foreign keys not provided by the XML document
            If DBJobDat IsNot Nothing Then
                ' Parent keys overwrite whatever the document held. A parent that is Nothing
                ' leaves the parsed value and its flag unchanged, so the insert then uses whatever
                ' the document supplied for that key.
                IDEFJobSum.Job = DBJobDat.Job
                IDEFJobSum.JobFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If DBPartDat IsNot Nothing Then
                IDEFJobSum.Part = DBPartDat.Part
                IDEFJobSum.PartFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If DBTestDat IsNot Nothing Then
                IDEFJobSum.Test = DBTestDat.Test
                IDEFJobSum.TestFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            'Check to see if the SubType is something other than "JobSum"
            If StrComp(SubType, "JobSum", vbTextCompare) = 0 Then
                'This IS a JobSum record, so attempt to preserve the Crtm and Edtm data in the XML
            Else
                'Cannot preserve Crtm and Edtm
                IDEFJobSum.Crtm = Now.ToUniversalTime
                ' Reached for any SubType other than JobSum, including an empty one, which is the
                ' only other value Process lets insert. Crtm and Edtm both become the current UTC
                ' time, taken from two separate Now calls, so the two can differ slightly.
                IDEFJobSum.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
                IDEFJobSum.Edtm = Now.ToUniversalTime
                IDEFJobSum.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            'Attempt to add the record to the database
            If IDEFJobSum.Jbsm <> 0 Then
                ' The Add option depends on whether the document supplied a Jbsm: NoAutomaticID
                ' when it did, NoAutomaticDate when it did not. The ElseIf below is the only Add
                ' call when Jbsm is zero.
                If IDEFJobSum.Add(Database, quameTo.DatabaseAddConstants.NoAutomaticID) = False Then
                    mblnError = True
                    mblnRetryDocument = True
                    ' The prior text is kept at the end, so this message finishes with the insert
                    ' notice that Process set just before calling.
                    mstrLastMessage = "Failure adding JobSum record.  Will Retry." & vbCrLf & GetRecordDetail("JobSum.AddRecord", "Parsed from XML", IDEFJobSum) & vbCrLf & mstrLastMessage
                    meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                    Return False    'failed to update record
                Else
                    EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum record successfully added to database", False)
                End If
            ElseIf IDEFJobSum.Add(Database, quameTo.DatabaseAddConstants.NoAutomaticDate) = False Then
                mblnError = True
                mblnRetryDocument = True
                mstrLastMessage = "Failure adding JobSum record." & vbCrLf & GetRecordDetail("JobSum.AddRecord", "Parsed from XML", IDEFJobSum) & vbCrLf & mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scInsertFailure
                Return False    'failed to update record
            End If

            ' Logged after either Add path succeeds, so the path with a supplied Jbsm logs two
            ' success lines.
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, "Record successfully saved to JobSum table.", False)
            Return True

        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            ' Unlike the Find handler, this dump covers only the parsed record, because the insert
            ' works from IDEFJobSum alone.
            mstrLastMessage = "Exception adding JobSum record" & vbCrLf & GetRecordDetail("JobSum.AddRecord", "Parsed from XML", IDEFJobSum) & vbCrLf & ex.Message & vbCrLf & mstrLastMessage
            meStatusCode = UDIToolkit.StatusCodes.scInsertRecordException
            Return False    'failed to update record

        End Try
    End Function

    ''' <summary>
    ''' Compares the flagged fields of the merged parsed record with the stored row, copies each
    ''' difference onto DBJobSum with an update flag, and calls Edit only when at least one field
    ''' changed. Returns True for stale data, disabled updates, no changes or a successful edit;
    ''' returns False only when Edit fails or an exception is thrown.
    ''' </summary>
    Private Function UpdateRecord(ByRef EventLogger As EventLogger, ByRef Database As quameTo.Database, _
            ByRef IDEFJobSum As quameTo.JobSum, ByRef DBJobSum As quameTo.JobSum, _
            ByRef DBJobDat As quameTo.JobDat, ByRef DBPartDat As quameTo.PartDat, _
            ByRef DBTestDat As quameTo.TestDat, ByVal UpdateFields As Boolean, ByRef DBUser As quameTo.EmplInf) As Boolean
        'Default to False - don't update (if changes are found, then update)
        Dim ForceUpdate As Boolean = False

        ' The stale check runs first, and only when Edtm was supplied; equal times also abort.
        ' Example: a parsed Edtm of 10:05 against a stored 10:05 returns True with no write, while
        ' 10:06 continues. When Edtm was not flagged, MergeRecords has copied the stored value in,
        ' but this check is skipped.
        If (IDEFJobSum.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField _
                AndAlso IDEFJobSum.Edtm <= DBJobSum.Edtm Then
            mstrLastMessage = "Stale JobSum data detected - Update Aborted"
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage & vbCrLf & "Edit Times: IDEF[" & IDEFJobSum.Edtm.ToString & "] <= DB[" & DBJobSum.Edtm.ToString & "]", False)
            Return True 'No need to do anything (already updated or IDEF is older than a known - should log)
        End If

        If UpdateFields = False Then
            ' Database Updates are disabled!
            mstrLastMessage = "JobSum record found - Updates Disabled!"
            ' Still returns True, so the record counts as processed without any comparison or
            ' write.
            EventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrLastMessage, False)
            Return True
        End If

        Try

            'figure out if we need to update or not
            'assume that we are already caught up because this infrastructure is designed to
            ' compare for changes.  If we are missing changes, it will only catch the newly changed
            ' fields when we lay them into the database.  If our current record is included in the
            ' database record, we are caught up.
            'Check to see if the current data (Parsed XML) is different than the database
            ' NOTE: we need to get rid of the "client layer" concept.  All data that permeates
            ' our system is in the database and is not controlled by the client, but if the
            ' client is logging a refresh (which this infrastructure SHOULD NOT DO) or some
            ' other client-otherwise initiated change, the client log will play a role in the
            ' decision to update.

            If DBJobDat IsNot Nothing Then
                ' These keys land on the parsed record only. The comparisons below do not include
                ' Job, Part or Test, so DBJobSum keeps the key values it was found with.
                IDEFJobSum.Job = DBJobDat.Job
                IDEFJobSum.JobFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If DBPartDat IsNot Nothing Then
                IDEFJobSum.Part = DBPartDat.Part
                IDEFJobSum.PartFlag = quameTo.SQLFlagConstants.UpdateField
            End If
            If DBTestDat IsNot Nothing Then
                IDEFJobSum.Test = DBTestDat.Test
                IDEFJobSum.TestFlag = quameTo.SQLFlagConstants.UpdateField
            End If

            'Check Crtm field
            If (IDEFJobSum.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Crtm <> IDEFJobSum.Crtm Then
                'IDEFJobSum.Crtm and DBJobSum.Crtm are different
                ForceUpdate = True
                ' Every block below follows one rule. A field counts only when the parsed record
                ' flags it for update and its value differs from the stored one; the stored object
                ' then takes the new value and its own update flag, and ForceUpdate records that
                ' an Edit is needed. Example: a flagged Mean of 5.2 against a stored 5.0 sets
                ' DBJobSum.Mean to 5.2.
                DBJobSum.Crtm = IDEFJobSum.Crtm
                DBJobSum.CrtmFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Crtm field updated!", False)
            End If

            'Check Edtm field
            If (IDEFJobSum.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Edtm <> IDEFJobSum.Edtm Then
                'IDEFJobSum.Edtm and DBJobSum.Edtm are different
                ForceUpdate = True
                ' A flagged Edtm that gets this far is always later than the stored value, because
                ' equal or earlier times already returned at the stale check.
                DBJobSum.Edtm = IDEFJobSum.Edtm
                DBJobSum.EdtmFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Edtm field updated!", False)
            End If

            'Check Usl field
            If (IDEFJobSum.UslFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Usl <> IDEFJobSum.Usl Then
                'IDEFJobSum.Usl and DBJobSum.Usl are different
                ForceUpdate = True
                DBJobSum.Usl = IDEFJobSum.Usl
                DBJobSum.UslFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Usl field updated!", False)
            End If

            'Check Tar field
            If (IDEFJobSum.TarFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Tar <> IDEFJobSum.Tar Then
                'IDEFJobSum.Tar and DBJobSum.Tar are different
                ForceUpdate = True
                DBJobSum.Tar = IDEFJobSum.Tar
                DBJobSum.TarFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Tar field updated!", False)
            End If

            'Check Lsl field
            If (IDEFJobSum.LslFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Lsl <> IDEFJobSum.Lsl Then
                'IDEFJobSum.Lsl and DBJobSum.Lsl are different
                ForceUpdate = True
                DBJobSum.Lsl = IDEFJobSum.Lsl
                DBJobSum.LslFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Lsl field updated!", False)
            End If

            'Check Url field
            If (IDEFJobSum.UrlFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Url <> IDEFJobSum.Url Then
                'IDEFJobSum.Url and DBJobSum.Url are different
                ForceUpdate = True
                DBJobSum.Url = IDEFJobSum.Url
                DBJobSum.UrlFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Url field updated!", False)
            End If

            'Check Lrl field
            If (IDEFJobSum.LrlFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Lrl <> IDEFJobSum.Lrl Then
                'IDEFJobSum.Lrl and DBJobSum.Lrl are different
                ForceUpdate = True
                DBJobSum.Lrl = IDEFJobSum.Lrl
                DBJobSum.LrlFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Lrl field updated!", False)
            End If

            'Check Eflag field
            If (IDEFJobSum.EflagFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Eflag <> IDEFJobSum.Eflag Then
                'IDEFJobSum.Eflag and DBJobSum.Eflag are different
                ForceUpdate = True
                DBJobSum.Eflag = IDEFJobSum.Eflag
                DBJobSum.EflagFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Eflag field updated!", False)
            End If

            'Check Size field
            If (IDEFJobSum.SizeFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Size <> IDEFJobSum.Size Then
                'IDEFJobSum.Size and DBJobSum.Size are different
                ForceUpdate = True
                DBJobSum.Size = IDEFJobSum.Size
                DBJobSum.SizeFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Size field updated!", False)
            End If

            'Check Cnt field
            If (IDEFJobSum.CntFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Cnt <> IDEFJobSum.Cnt Then
                'IDEFJobSum.Cnt and DBJobSum.Cnt are different
                ForceUpdate = True
                ' Unflagged fields were filled from this same stored row by MergeRecords, so they
                ' compare equal and never reach this assignment whatever their flag state.
                DBJobSum.Cnt = IDEFJobSum.Cnt
                DBJobSum.CntFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Cnt field updated!", False)
            End If

            'Check Mean field
            If (IDEFJobSum.MeanFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Mean <> IDEFJobSum.Mean Then
                'IDEFJobSum.Mean and DBJobSum.Mean are different
                ForceUpdate = True
                DBJobSum.Mean = IDEFJobSum.Mean
                DBJobSum.MeanFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Mean field updated!", False)
            End If

            'Check Sp field
            If (IDEFJobSum.SpFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Sp <> IDEFJobSum.Sp Then
                'IDEFJobSum.Sp and DBJobSum.Sp are different
                ForceUpdate = True
                DBJobSum.Sp = IDEFJobSum.Sp
                DBJobSum.SpFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Sp field updated!", False)
            End If

            'Check Min field
            If (IDEFJobSum.MinFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Min <> IDEFJobSum.Min Then
                'IDEFJobSum.Min and DBJobSum.Min are different
                ForceUpdate = True
                DBJobSum.Min = IDEFJobSum.Min
                DBJobSum.MinFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Min field updated!", False)
            End If

            'Check Max field
            If (IDEFJobSum.MaxFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Max <> IDEFJobSum.Max Then
                'IDEFJobSum.Max and DBJobSum.Max are different
                ForceUpdate = True
                DBJobSum.Max = IDEFJobSum.Max
                DBJobSum.MaxFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Max field updated!", False)
            End If

            'Check Oos field
            If (IDEFJobSum.OosFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Oos <> IDEFJobSum.Oos Then
                'IDEFJobSum.Oos and DBJobSum.Oos are different
                ForceUpdate = True
                DBJobSum.Oos = IDEFJobSum.Oos
                DBJobSum.OosFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Oos field updated!", False)
            End If

            'Check Oor field
            If (IDEFJobSum.OorFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Oor <> IDEFJobSum.Oor Then
                'IDEFJobSum.Oor and DBJobSum.Oor are different
                ForceUpdate = True
                DBJobSum.Oor = IDEFJobSum.Oor
                DBJobSum.OorFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Oor field updated!", False)
            End If

            'Check Evct field
            If (IDEFJobSum.EvctFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Evct <> IDEFJobSum.Evct Then
                'IDEFJobSum.Evct and DBJobSum.Evct are different
                ForceUpdate = True
                DBJobSum.Evct = IDEFJobSum.Evct
                DBJobSum.EvctFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Evct field updated!", False)
            End If

            'Check Pp field
            If (IDEFJobSum.PpFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Pp <> IDEFJobSum.Pp Then
                'IDEFJobSum.Pp and DBJobSum.Pp are different
                ForceUpdate = True
                DBJobSum.Pp = IDEFJobSum.Pp
                DBJobSum.PpFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Pp field updated!", False)
            End If

            'Check Ppk field
            If (IDEFJobSum.PpkFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Ppk <> IDEFJobSum.Ppk Then
                'IDEFJobSum.Ppk and DBJobSum.Ppk are different
                ForceUpdate = True
                DBJobSum.Ppk = IDEFJobSum.Ppk
                DBJobSum.PpkFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Ppk field updated!", False)
            End If

            'Check Sttm field
            If (IDEFJobSum.SttmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Sttm <> IDEFJobSum.Sttm Then
                'IDEFJobSum.Sttm and DBJobSum.Sttm are different
                ForceUpdate = True
                DBJobSum.Sttm = IDEFJobSum.Sttm
                DBJobSum.SttmFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Sttm field updated!", False)
            End If

            'Check Fntm field
            If (IDEFJobSum.FntmFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Fntm <> IDEFJobSum.Fntm Then
                'IDEFJobSum.Fntm and DBJobSum.Fntm are different
                ForceUpdate = True
                DBJobSum.Fntm = IDEFJobSum.Fntm
                DBJobSum.FntmFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Fntm field updated!", False)
            End If

            'Check User field
            If (IDEFJobSum.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.User <> IDEFJobSum.User Then
                'IDEFJobSum.User and DBJobSum.User are different
                ForceUpdate = True
                ' User can be flagged either by the document or by Process from DBUser.Empl. A
                ' current user that differs from the stored one is therefore enough on its own to
                ' trigger an Edit.
                DBJobSum.User = IDEFJobSum.User
                DBJobSum.UserFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.User field updated!", False)
            End If

            'Check Dsbl field
            If (IDEFJobSum.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Dsbl <> IDEFJobSum.Dsbl Then
                'IDEFJobSum.Dsbl and DBJobSum.Dsbl are different
                ForceUpdate = True
                DBJobSum.Dsbl = IDEFJobSum.Dsbl
                DBJobSum.DsblFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Dsbl field updated!", False)
            End If

            'Check Rfc field
            If (IDEFJobSum.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.Rfc <> IDEFJobSum.Rfc Then
                'IDEFJobSum.Rfc and DBJobSum.Rfc are different
                ForceUpdate = True
                DBJobSum.Rfc = IDEFJobSum.Rfc
                DBJobSum.RfcFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.Rfc field updated!", False)
            End If

            'Check User field
            If (IDEFJobSum.UserFlag And quameTo.SQLFlagConstants.UpdateField) = quameTo.SQLFlagConstants.UpdateField AndAlso _
                    DBJobSum.User <> IDEFJobSum.User Then
                'IDEFJobSum.User and DBJobSum.User are different
                ForceUpdate = True
                DBJobSum.User = IDEFJobSum.User
                DBJobSum.UserFlag = quameTo.SQLFlagConstants.UpdateField
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum.User field updated!", False)
            End If


            'Attempt to update the record if changes exist
            If ForceUpdate = False Then
                ' No flagged field differed, so nothing is written and the result is still True.
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The JobSum record matches the record in the database - no update performed", False)
                Return True
            End If

            If UpdateFields = False Then
                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "The JobSum table not updated - UpdateFields Flag is False", False)
                Return True
            End If

            ' Edit runs on the stored object, where the blocks above have set UpdateField only on
            ' the fields that changed.
            If DBJobSum.Edit(Database) = False Then


                mblnError = True
                mblnRetryDocument = True
                ' The prior text is kept at the end, so this message finishes with the update
                ' notice that Process set before merging.
                mstrLastMessage = "Unable to edit JobSum record.  Edit Failed!  Will Retry in 5 seconds." & vbCrLf & _
                        GetRecordDetail("JobSum.UpdateRecord", "Database", DBJobSum) & vbCrLf & _
                        mstrLastMessage
                meStatusCode = UDIToolkit.StatusCodes.scUpdateFailure
                Return False  'Failed to update record

            Else

                EventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum record successfully updated", False)
                Return True

            End If


        Catch ex As Exception
            mblnError = True
            mblnRetryDocument = True
            mstrLastMessage = "Excepion updating JobSum record" & vbCrLf & _
                    GetRecordDetail("JobSum.UpdateRecord", "Database", DBJobSum) & vbCrLf & _
                    ex.Message & vbCrLf & mstrLastMessage
            ' Reported separately from scUpdateFailure so callers can tell a thrown exception from
            ' an Edit that returned False.
            meStatusCode = UDIToolkit.StatusCodes.scUpdateRecordException
            Return False  'Failed to update record
        End Try

    End Function

    ''' <summary>
    ''' Fills every field the parsed record has not flagged for update with the stored value and
    ''' leaves the flags as they are. The parsed record becomes a complete copy while UpdateRecord
    ''' still ignores these fields. Job, Part and Test are not merged; Jbsm and Trtm are. Example: a
    ''' document flagging only Cnt keeps its Cnt and takes every other listed field from DBJobSum,
    ''' which is only read.
    ''' </summary>
    Private Sub MergeRecords(ByRef IDEFJobSum As quameTo.JobSum, ByVal DBJobSum As quameTo.JobSum)
        'Ensure that the IDEF record has all the appropriate fields

        'Check Jbsm field
        If (IDEFJobSum.JbsmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            ' When the Jbsm flag lacks UpdateField, the parsed record takes the stored identifier,
            ' for example after a search by Job, Part and Test.
            IDEFJobSum.Jbsm = DBJobSum.Jbsm
        End If

        'Check Crtm field
        If (IDEFJobSum.CrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Crtm = DBJobSum.Crtm
        End If

        'Check Edtm field
        If (IDEFJobSum.EdtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            ' An Edtm copied in here stays unflagged, so UpdateRecord's stale check skips it.
            IDEFJobSum.Edtm = DBJobSum.Edtm
        End If

        'Check Usl field
        If (IDEFJobSum.UslFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Usl = DBJobSum.Usl
        End If

        'Check Tar field
        If (IDEFJobSum.TarFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Tar = DBJobSum.Tar
        End If

        'Check Lsl field
        If (IDEFJobSum.LslFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Lsl = DBJobSum.Lsl
        End If

        'Check Url field
        If (IDEFJobSum.UrlFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Url = DBJobSum.Url
        End If

        'Check Lrl field
        If (IDEFJobSum.LrlFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Lrl = DBJobSum.Lrl
        End If

        'Check Eflag field
        If (IDEFJobSum.EflagFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Eflag = DBJobSum.Eflag
        End If

        'Check Size field
        If (IDEFJobSum.SizeFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Size = DBJobSum.Size
        End If

        'Check Cnt field
        If (IDEFJobSum.CntFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Cnt = DBJobSum.Cnt
        End If

        'Check Mean field
        If (IDEFJobSum.MeanFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Mean = DBJobSum.Mean
        End If

        'Check Sp field
        If (IDEFJobSum.SpFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Sp = DBJobSum.Sp
        End If

        'Check Min field
        If (IDEFJobSum.MinFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Min = DBJobSum.Min
        End If

        'Check Max field
        If (IDEFJobSum.MaxFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Max = DBJobSum.Max
        End If

        'Check Oos field
        If (IDEFJobSum.OosFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Oos = DBJobSum.Oos
        End If

        'Check Oor field
        If (IDEFJobSum.OorFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Oor = DBJobSum.Oor
        End If

        'Check Evct field
        If (IDEFJobSum.EvctFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Evct = DBJobSum.Evct
        End If

        'Check Pp field
        If (IDEFJobSum.PpFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Pp = DBJobSum.Pp
        End If

        'Check Ppk field
        If (IDEFJobSum.PpkFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Ppk = DBJobSum.Ppk
        End If

        'Check Sttm field
        If (IDEFJobSum.SttmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Sttm = DBJobSum.Sttm
        End If

        'Check Fntm field
        If (IDEFJobSum.FntmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Fntm = DBJobSum.Fntm
        End If

        'Check User field
        If (IDEFJobSum.UserFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.User = DBJobSum.User
        End If

        'Check Dsbl field
        If (IDEFJobSum.DsblFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Dsbl = DBJobSum.Dsbl
        End If

        'Check Rfc field
        If (IDEFJobSum.RfcFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            IDEFJobSum.Rfc = DBJobSum.Rfc
        End If

        'Check Trtm field
        If (IDEFJobSum.TrtmFlag And quameTo.SQLFlagConstants.UpdateField) = 0 Then
            ' Trtm is only merged. UpdateRecord has no block for it, so a Trtm from the document
            ' never causes an Edit.
            IDEFJobSum.Trtm = DBJobSum.Trtm
        End If

    End Sub

    ''' <summary>
    ''' Returns True for any date in 1970 or earlier, including the two exact values declared
    ''' below. Example: 1/1/1970 and 12/31/1969 11:59:59 PM give True, and 1/2/1971 gives False.
    ''' Process only writes Crtm or Edtm when this returns False.
    ''' </summary>
    Private Function IsDefaultDate(ByVal value As Date) As Boolean
        ' Both named values fall in years before 1970, so the year test below would give them the
        ' same answer; these comparisons only return earlier.
        Dim DefaultDateExcel As Date = #12/31/1960 11:59:59 PM#
        Dim DefaultDateTelnet As Date = #12/31/1969 11:59:59 PM#
        If value = DefaultDateExcel Then Return True
        If value = DefaultDateTelnet Then Return True
        ' Uses the calendar year alone, so the time of day and the Kind of the value play no role.
        ' Process applies this test before any conversion to UTC.
        Return (value.Year <= 1970)
    End Function

    Private Function DefaultDate() As Date
        ' Midnight at the start of 1970, a value IsDefaultDate classifies as default.
        Return DateSerial(1970, 1, 1)
    End Function

    ''' <summary>
    ''' Builds the multi-line dump used in log entries and failure messages. It is Friend, so code
    ''' outside this class can call it too. Section and Source only label the header line.
    ''' </summary>
    Friend Function GetRecordDetail(ByVal Section As String, ByVal Source As String, _
            ByVal JobSum As quameTo.JobSum) As String
        If JobSum Is Nothing Then
            ' A Nothing record yields a short placeholder instead of reading fields. This matters
            ' because callers build this text inside Catch blocks.
            Return "Reported From: " & Section & " [" & Source & "]" & vbCrLf & "<record empty>"
        Else
            ' No line break separates the header from the start marker, so both appear on one
            ' line. Each field then follows on its own line as JobSum.Name: 'value', using the
            ' value's ToString, and the dump ends with a trailing vbCrLf.
            Return "Reported From: " & Section & " [" & Source & "]" & _
                    "--- start of JobSum record ---" & vbCrLf & _
                    "  JobSum.Jbsm: '" & JobSum.Jbsm.ToString & "'" & vbCrLf & _
                    "  JobSum.Crtm: '" & JobSum.Crtm.ToString & "'" & vbCrLf & _
                    "  JobSum.Edtm: '" & JobSum.Edtm.ToString & "'" & vbCrLf & _
                    "  JobSum.Job: '" & JobSum.Job.ToString & "'" & vbCrLf & _
                    "  JobSum.Part: '" & JobSum.Part.ToString & "'" & vbCrLf & _
                    "  JobSum.Test: '" & JobSum.Test.ToString & "'" & vbCrLf & _
                    "  JobSum.Usl: '" & JobSum.Usl.ToString & "'" & vbCrLf & _
                    "  JobSum.Tar: '" & JobSum.Tar.ToString & "'" & vbCrLf & _
                    "  JobSum.Lsl: '" & JobSum.Lsl.ToString & "'" & vbCrLf & _
                    "  JobSum.Url: '" & JobSum.Url.ToString & "'" & vbCrLf & _
                    "  JobSum.Lrl: '" & JobSum.Lrl.ToString & "'" & vbCrLf & _
                    "  JobSum.Eflag: '" & JobSum.Eflag.ToString & "'" & vbCrLf & _
                    "  JobSum.Size: '" & JobSum.Size.ToString & "'" & vbCrLf & _
                    "  JobSum.Cnt: '" & JobSum.Cnt.ToString & "'" & vbCrLf & _
                    "  JobSum.Mean: '" & JobSum.Mean.ToString & "'" & vbCrLf & _
                    "  JobSum.Sp: '" & JobSum.Sp.ToString & "'" & vbCrLf & _
                    "  JobSum.Min: '" & JobSum.Min.ToString & "'" & vbCrLf & _
                    "  JobSum.Max: '" & JobSum.Max.ToString & "'" & vbCrLf & _
                    "  JobSum.Oos: '" & JobSum.Oos.ToString & "'" & vbCrLf & _
                    "  JobSum.Oor: '" & JobSum.Oor.ToString & "'" & vbCrLf & _
                    "  JobSum.Evct: '" & JobSum.Evct.ToString & "'" & vbCrLf & _
                    "  JobSum.Pp: '" & JobSum.Pp.ToString & "'" & vbCrLf & _
                    "  JobSum.Ppk: '" & JobSum.Ppk.ToString & "'" & vbCrLf & _
                    "  JobSum.Sttm: '" & JobSum.Sttm.ToString & "'" & vbCrLf & _
                    "  JobSum.Fntm: '" & JobSum.Fntm.ToString & "'" & vbCrLf & _
                    "  JobSum.User: '" & JobSum.User.ToString & "'" & vbCrLf & _
                    "  JobSum.Dsbl: '" & JobSum.Dsbl.ToString & "'" & vbCrLf & _
                    "  JobSum.Rfc: '" & JobSum.Rfc.ToString & "'" & vbCrLf & _
                    "  JobSum.Trtm: '" & JobSum.Trtm.ToString & "'" & vbCrLf & _
                    "--- end of JobSum record ---" & vbCrLf
        End If
    End Function

#End Region


End Class
