Imports System.Xml
Imports BelviMex.Interop.quameTo
Imports BelviMex.Diagnostics


Partial Public Class UDIReader


#Region " Declarations "


    ' database objects

    ' support objects

    ' class level variables

    ' Date storage variables to avoid duplication


#End Region


#Region " Functions "


    ''' <summary>
    ''' Reads LotSum rows newer than the saved progress time and writes one UDI document per
    ''' row. Returns True when done, disabled, or when nothing is new. Returns False on any
    ''' failure, with progress left at the last fully completed transaction time so the next
    ''' poll retries from there.
    ''' </summary>
    Private Function SelectNewRecords(ByVal LotSum As LotSum) As Boolean

        ' Local time of the current row, used for the query-time cutoff and for progress.
        Dim datRowTransaction As Date       ' transaction of the current row
        ' Starts at DefaultDate(), meaning no row has been taken yet. After the first row it
        ' holds the previous row's raw Trtm, which is UTC when PFVersion45 is set.
        Dim datDefault As Date              ' default date
        ' Progress value, always in local time. The main query takes only rows strictly after
        ' it.
        Dim datStart As Date                ' transaction to start query on

        ' reset status variables
        mblnFailure = False                 ' successful
        ' Cleared so a failure left from an earlier table or poll does not fail this call at
        ' the post-loop check.
        mstrErrorMessage = ""               ' empty message

        ' check if this operation is disabled
        If GetState("LotSum") = False Then
            ' disabled - mark completed
            Return True
        End If

        ' check for global disable
        If mblnEnabled = False Then
            ' disabled - report completed
            Return True
        End If

        ' get default date
        datDefault = DefaultDate()

        ' get progress from last successful read
        datStart = GetLastDate("LotSum")

        ' check for first run
        If IsDefaultDate(datStart) Then

            ' First run only: there is no saved progress, so a start point is taken from the
            ' newest existing data instead of exporting the whole table.
            Try

                ' start processing now
                datStart = Now
                ' Saved before the lookup, so if anything below fails the next poll starts
                ' from this time rather than running the first-run lookup again.
                SetLastDate("LotSum", datStart)

                ' find newest record at or before current time
                LotSum.Buffer = 1
                ' Only one row is needed here: its transaction time becomes the start point.
                LotSum.Trtm = datStart
                If PFVersion45() Then LotSum.Trtm = LotSum.Trtm.ToUniversalTime()
                ' At or before now. The main query is strictly greater than, so the row found
                ' here is not exported; only later rows are.
                LotSum.TrtmFlag = SQLFlagConstants.WhereLessEqual Or SQLFlagConstants.OrderByDescending

                ' find first lower record
                If LotSum.Find(moDatabase, 0) Then

                    ' reset query
                    LotSum.FirstRec()

                    ' retrieve last processed time
                    datStart = LotSum.Trtm

                    ' convert to local if needed.
                    If PFVersion45() Then datStart = datStart.ToLocalTime()

                Else

                    ' no records, verify connection is good
                    If moDatabase.CheckConnection(False) = False Then
                        ' setup for reconnect
                        mblnFailure = True
                        ' The stored progress is already now, so after reconnecting the next
                        ' poll starts from the current time.
                        mstrErrorMessage = "Database Connection Down"

                        ' event
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from LotSum.  Using current time as start!", False)

                        ' failed
                        Return False
                    End If

                End If

                ' validate time found
                If Not IsDefaultDate(datStart) Then

                    ' save start time
                    SetLastDate("LotSum", datStart)

                Else
                    ' no new records
                    Return True
                End If

            Catch oEx As Exception

                ' set return values
                mblnFailure = True

                ' set error message
                mstrErrorMessage = "Error retrieving starting date from LotSum.  Will retry."

                ' log error
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oEx.Message, False)

                ' set alert status
                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If

                ' failed
                Return False

            End Try

        End If

        ' Any exception in the query or the loop returns False. Progress then stays at the
        ' last value written at a transaction-time boundary.
        Try

            ' query setup
            LotSum.Buffer = 30000
            ' Progress is local time. When PFVersion45 is set the next step converts it to UTC
            ' for the query; for example 10:00 local at UTC+2 is sent as 08:00.
            LotSum.Trtm = datStart

            ' convert time to UTC if needed
            If PFVersion45() Then LotSum.Trtm = LotSum.Trtm.ToUniversalTime()

            ' query for records after start time
            LotSum.TrtmFlag = SQLFlagConstants.WhereGreater Or SQLFlagConstants.OrderByAscending

            ' logging
            If mintLoggingLevel >= 4 Then
                ' Logged after the conversion, so this shows the value actually sent to the
                ' query.
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select LotSum GE '" & LotSum.Trtm.ToString & "'", False)
            End If

            ' query [LotSum] table - stop if nothing found
            If Not LotSum.Find(moDatabase, 0) Then

                ' logging
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query LotSum Transaction time GE '" & _
                      datStart.ToString & "' returned no results.", False)
                End If

                ' no records, verify connection is good
                If moDatabase.CheckConnection(False) = False Then
                    ' setup for reconnect
                    mblnFailure = True
                    ' An empty result alone cannot tell "no new rows" from "connection lost".
                    ' Only a failed CheckConnection is treated as a failure; otherwise the
                    ' poll ends successfully with no progress change.
                    mstrErrorMessage = "Database connection lost!"

                    ' event
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

                    ' failed
                    Return False
                End If

                ' no new records
                Return True
            End If

            ' reset query
            LotSum.FirstRec()

            ' update status
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing LotSum table...")

            ' Progress is written only when Trtm changes from the previous row, and it is
            ' written as the time of the last row already saved. Because the query is strictly
            ' greater than, saving in the middle of a group of rows sharing one Trtm would
            ' make the next poll skip the rest of that group. For example, with rows at 10:00,
            ' 10:00, 10:05, progress becomes 10:00 only when the 10:05 row is reached.
            ' Shutdown checks and the queue wait also happen only at these boundaries, so an
            ' early exit never splits a group. After the loop, progress is set to the last
            ' saved row.
            Do

                ' reset errors
                ResetErrors()

                ' convert to local for report
                datRowTransaction = LotSum.Trtm

                ' convert to local if needed.
                If PFVersion45() Then datRowTransaction = datRowTransaction.ToLocalTime()

                ' check transaction time for change
                If datDefault <> LotSum.Trtm Then

                    ' global disable - shutting down application
                    If mblnEnabled = False Then Exit Do

                    ' Queueing mechanism - Wait until we are able to add to the queue.
                    ' If not then we are shutting down.
                    If Not WaitForQueue("LotSum") Then Exit Do

                    ' update progress if past default
                    ' Make sure that we've reached a new datetime before writing this time to the progress file.
                    If Not IsDefaultDate(datDefault) Then

                        ' write previous processing time to progress ini file
                        SetLastDate("LotSum", datStart)

                    End If

                    ' Update the variable used for processing progress ini updates
                    datDefault = LotSum.Trtm

                End If

                ' logging
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "LotSum record retrieved for processing.  " & vbCrLf & _
                          datRowTransaction.ToString & vbCrLf & _
                          GetRecordDetail(LotSum), False)
                End If

                ' Make sure we don't process a record that was written AFTER this list was selected.
                If datRowTransaction >= mdatQueryTime Then

                    ' logging
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & _
                               "LotSum.Trtm(local): " & datRowTransaction.ToString & _
                               "Query Time(local): " & mdatQueryTime.ToString, False)
                    End If

                    ' Stops rather than skips. This row and everything after it wait for the
                    ' next poll. Rows sharing this Trtm are all on the same side of the
                    ' cutoff, so no group is split, and progress holds the last row before it.
                    Exit Do
                End If

                ' logging
                If mintLoggingLevel >= 4 Then
                    ' CreateUDIXml can report failure in two ways, through mblnFailure or by
                    ' returning Nothing. Both are checked below and both abort the poll.
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating LotSum UDI XML document!" & vbCrLf & _
                        GetRecordDetail(LotSum), False)
                End If

                ' Create the document
                Dim udiDoc As XmlNode = CreateUDIXml(LotSum)

                ' check for failure - if so fail
                If mblnFailure Then

                    ' set error
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage

                    ' log error
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & _
                          GetRecordDetail(LotSum), False)

                    ' failed
                    Return False
                End If

                ' check for empty document - writer reports issue.  Will retry!
                If udiDoc Is Nothing Then

                    ' retry
                    mblnFailure = True
                    ' Returns without moving progress, so this row is read again next poll.
                    ' Rows earlier in the same Trtm group that were already saved will be
                    ' written again.
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"

                    ' log error
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & _
                          GetRecordDetail(LotSum), False)

                    ' failed
                    Return False
                End If

                ' set status
                If moStatusEngine IsNot Nothing Then
                    ' Counted as retrieved before the save, so a failed save shows as
                    ' retrieved but not saved.
                    moStatusEngine.SetDocumentRetrieved()
                End If

                ' save 
                If moFileHandler.CreateIDEFDocument(udiDoc.OuterXml, "LotSum", "UDI", 0) = False Then
                    ' do not allow the application to go further
                    mblnFailure = True

                    ' populate error message
                    mstrErrorMessage = "Error saving LotSum IDEF document to disk - Aborting!"

                    ' event
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

                    ' set status
                    If moStatusEngine IsNot Nothing Then
                        ' Returns before datStart moves, so the unsaved row and the rest of
                        ' its Trtm group are read again next poll.
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If

                    ' failed
                    Return False
                End If

                ' set status
                If moStatusEngine IsNot Nothing Then
                    ' datStart moves only after the document is on disk, so progress never
                    ' points past an unsaved row.
                    moStatusEngine.SetDocumentSaved()
                End If

                ' remember last processed transaction time
                datStart = datRowTransaction

            Loop While LotSum.NextRec

            ' check for failure
            If mblnFailure Then
                ' exit with failure
                Return False
            End If

            ' reset progress to last transaction actually processed
            If IsDefaultDate(datDefault) = False Then

                ' write progress to APP log
                SetLastDate("LotSum", datStart)

            End If

            ' return success
            Return True

        Catch oEx As Exception

            ' set return values
            mblnFailure = True

            ' set error message
            mstrErrorMessage = "Error selecting data from table [LotSum]"

            ' log error
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oEx.Message, False)

            ' failed
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Same flow as the LotSum overload, on the JobOp table with its own progress key "JobOp".
    ''' Returns False on failure, with progress at the last completed Trtm group.
    ''' </summary>
    Private Function SelectNewRecords(ByVal JobOp As JobOp) As Boolean

        Dim datRowTransaction As Date       ' transaction of the current row
        Dim datDefault As Date              ' default date
        ' Local time; the main query takes rows strictly after it.
        Dim datStart As Date                ' transaction to start query on

        ' reset status variables
        mblnFailure = False                 ' successful
        mstrErrorMessage = ""               ' empty message

        ' check if this operation is disabled
        If GetState("JobOp") = False Then
            ' disabled - mark completed
            Return True
        End If

        ' check for global disable
        If mblnEnabled = False Then
            ' disabled - report completed
            Return True
        End If

        ' get default date
        datDefault = DefaultDate()

        ' get progress from last successful read
        datStart = GetLastDate("JobOp")

        ' check for first run
        If IsDefaultDate(datStart) Then

            Try

                ' start processing now
                datStart = Now
                ' Saved before the lookup, so a failure below still leaves now as the next
                ' start point.
                SetLastDate("JobOp", datStart)

                ' find newest record at or before current time
                JobOp.Buffer = 1
                JobOp.Trtm = datStart
                If PFVersion45() Then JobOp.Trtm = JobOp.Trtm.ToUniversalTime()
                ' The single row at or before now sets the start; it is not itself exported.
                JobOp.TrtmFlag = SQLFlagConstants.WhereLessEqual Or SQLFlagConstants.OrderByDescending

                ' find first lower record
                If JobOp.Find(moDatabase, 0) Then

                    ' reset query
                    JobOp.FirstRec()

                    ' retrieve last processed time
                    datStart = JobOp.Trtm

                    ' convert to local if needed.
                    If PFVersion45() Then datStart = datStart.ToLocalTime()

                Else

                    ' no records, verify connection is good
                    If moDatabase.CheckConnection(False) = False Then
                        ' setup for reconnect
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"

                        ' event
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from JobOp.  Using current time as start!", False)

                        ' failed
                        Return False
                    End If

                End If

                ' validate time found
                If Not IsDefaultDate(datStart) Then

                    ' save start time
                    SetLastDate("JobOp", datStart)

                Else
                    ' no new records
                    Return True
                End If

            Catch oEx As Exception

                ' set return values
                mblnFailure = True

                ' set error message
                mstrErrorMessage = "Error retrieving starting date from JobOp.  Will retry."

                ' log error
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oEx.Message, False)

                ' set alert status
                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If

                ' failed
                Return False

            End Try

        End If

        Try

            ' query setup
            JobOp.Buffer = 30000
            ' Converted to UTC in the next step when PFVersion45 is set, because progress is
            ' kept in local time.
            JobOp.Trtm = datStart

            ' convert time to UTC if needed
            If PFVersion45() Then JobOp.Trtm = JobOp.Trtm.ToUniversalTime()

            ' query for records after start time
            JobOp.TrtmFlag = SQLFlagConstants.WhereGreater Or SQLFlagConstants.OrderByAscending

            ' logging
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select JobOp GE '" & JobOp.Trtm.ToString & "'", False)
            End If

            ' query [JobOp] table - stop if nothing found
            If Not JobOp.Find(moDatabase, 0) Then

                ' logging
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query JobOp Transaction time GE '" & _
                      datStart.ToString & "' returned no results.", False)
                End If

                ' no records, verify connection is good
                If moDatabase.CheckConnection(False) = False Then
                    ' setup for reconnect
                    mblnFailure = True
                    ' An empty result counts as a failure only when the connection check also
                    ' fails.
                    mstrErrorMessage = "Database connection lost!"

                    ' event
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

                    ' failed
                    Return False
                End If

                ' no new records
                Return True
            End If

            ' reset query
            JobOp.FirstRec()

            ' update status
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing JobOp table...")

            ' Progress is written only when Trtm changes, so a group of JobOp rows sharing one
            ' time is never split across polls by the strictly-greater query.
            Do

                ' reset errors
                ResetErrors()

                ' convert to local for report
                datRowTransaction = JobOp.Trtm

                ' convert to local if needed.
                If PFVersion45() Then datRowTransaction = datRowTransaction.ToLocalTime()

                ' check transaction time for change
                If datDefault <> JobOp.Trtm Then

                    ' global disable - shutting down application
                    If mblnEnabled = False Then Exit Do

                    ' Queueing mechanism - Wait until we are able to add to the queue.
                    ' If not then we are shutting down.
                    If Not WaitForQueue("JobOp") Then Exit Do

                    ' update progress if past default
                    ' Make sure that we've reached a new datetime before writing this time to the progress file.
                    If Not IsDefaultDate(datDefault) Then

                        ' write previous processing time to progress ini file
                        SetLastDate("JobOp", datStart)

                    End If

                    ' Update the variable used for processing progress ini updates
                    datDefault = JobOp.Trtm

                End If

                ' logging
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobOp record retrieved for processing.  " & vbCrLf & _
                          datRowTransaction.ToString & vbCrLf & _
                          GetRecordDetail(JobOp), False)
                End If

                ' Make sure we don't process a record that was written AFTER this list was selected.
                If datRowTransaction >= mdatQueryTime Then

                    ' logging
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & _
                               "JobOp.Trtm(local): " & datRowTransaction.ToString & _
                               "Query Time(local): " & mdatQueryTime.ToString, False)
                    End If

                    ' Stops at the first row at or after the query time. The rest, including
                    ' the rest of its Trtm group, wait for the next poll.
                    Exit Do
                End If

                ' logging
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating JobOp UDI XML document!" & vbCrLf & _
                        GetRecordDetail(JobOp), False)
                End If

                ' Create the document
                Dim udiDoc As XmlNode = CreateUDIXml(JobOp)

                ' check for failure - if so fail
                If mblnFailure Then

                    ' set error
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage

                    ' log error
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & _
                          GetRecordDetail(JobOp), False)

                    ' failed
                    Return False
                End If

                ' check for empty document - writer reports issue.  Will retry!
                If udiDoc Is Nothing Then

                    ' retry
                    mblnFailure = True
                    ' Progress is not moved, so this row is read again next poll.
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"

                    ' log error
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & _
                          GetRecordDetail(JobOp), False)

                    ' failed
                    Return False
                End If

                ' set status
                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentRetrieved()
                End If

                ' save 
                If moFileHandler.CreateIDEFDocument(udiDoc.OuterXml, "JobOp", "UDI", 0) = False Then
                    ' do not allow the application to go further
                    mblnFailure = True

                    ' populate error message
                    mstrErrorMessage = "Error saving JobOp IDEF document to disk - Aborting!"

                    ' event
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

                    ' set status
                    If moStatusEngine IsNot Nothing Then
                        ' Returns before datStart moves, so this row and the rest of its Trtm
                        ' group are read again next poll.
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If

                    ' failed
                    Return False
                End If

                ' set status
                If moStatusEngine IsNot Nothing Then
                    ' datStart advances only after a successful save.
                    moStatusEngine.SetDocumentSaved()
                End If

                ' remember last processed transaction time
                datStart = datRowTransaction

            Loop While JobOp.NextRec

            ' check for failure
            If mblnFailure Then
                ' exit with failure
                Return False
            End If

            ' reset progress to last transaction actually processed
            If IsDefaultDate(datDefault) = False Then

                ' write progress to APP log
                SetLastDate("JobOp", datStart)

            End If

            ' return success
            Return True

        Catch oEx As Exception

            ' set return values
            mblnFailure = True

            ' set error message
            mstrErrorMessage = "Error selecting data from table [JobOp]"

            ' log error
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oEx.Message, False)

            ' failed
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Same flow as the LotSum overload, on the JobOpPrcs table with progress key "JobOpPrcs".
    ''' </summary>
    Private Function SelectNewRecords(ByVal JobOpPrcs As JobOpPrcs) As Boolean

        Dim datRowTransaction As Date       ' transaction of the current row
        Dim datDefault As Date              ' default date
        ' Local time; the main query takes rows strictly after it.
        Dim datStart As Date                ' transaction to start query on

        ' reset status variables
        mblnFailure = False                 ' successful
        mstrErrorMessage = ""               ' empty message

        ' check if this operation is disabled
        If GetState("JobOpPrcs") = False Then
            ' disabled - mark completed
            Return True
        End If

        ' check for global disable
        If mblnEnabled = False Then
            ' disabled - report completed
            Return True
        End If

        ' get default date
        datDefault = DefaultDate()

        ' get progress from last successful read
        datStart = GetLastDate("JobOpPrcs")

        ' check for first run
        If IsDefaultDate(datStart) Then

            Try

                ' start processing now
                datStart = Now
                ' Saved before the lookup so a failure below still leaves a start point.
                SetLastDate("JobOpPrcs", datStart)

                ' find newest record at or before current time
                JobOpPrcs.Buffer = 1
                JobOpPrcs.Trtm = datStart
                If PFVersion45() Then JobOpPrcs.Trtm = JobOpPrcs.Trtm.ToUniversalTime()
                ' The single row at or before now sets the start; it is not itself exported.
                JobOpPrcs.TrtmFlag = SQLFlagConstants.WhereLessEqual Or SQLFlagConstants.OrderByDescending

                ' find first lower record
                If JobOpPrcs.Find(moDatabase, 0) Then

                    ' reset query
                    JobOpPrcs.FirstRec()

                    ' retrieve last processed time
                    datStart = JobOpPrcs.Trtm

                    ' convert to local if needed.
                    If PFVersion45() Then datStart = datStart.ToLocalTime()

                Else

                    ' no records, verify connection is good
                    If moDatabase.CheckConnection(False) = False Then
                        ' setup for reconnect
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"

                        ' event
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from JobOpPrcs.  Using current time as start!", False)

                        ' failed
                        Return False
                    End If

                End If

                ' validate time found
                If Not IsDefaultDate(datStart) Then

                    ' save start time
                    SetLastDate("JobOpPrcs", datStart)

                Else
                    ' no new records
                    Return True
                End If

            Catch oEx As Exception

                ' set return values
                mblnFailure = True

                ' set error message
                mstrErrorMessage = "Error retrieving starting date from JobOpPrcs.  Will retry."

                ' log error
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oEx.Message, False)

                ' set alert status
                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If

                ' failed
                Return False

            End Try

        End If

        Try

            ' query setup
            JobOpPrcs.Buffer = 30000
            ' Converted to UTC in the next step when PFVersion45 is set.
            JobOpPrcs.Trtm = datStart

            ' convert time to UTC if needed
            If PFVersion45() Then JobOpPrcs.Trtm = JobOpPrcs.Trtm.ToUniversalTime()

            ' query for records after start time
            JobOpPrcs.TrtmFlag = SQLFlagConstants.WhereGreater Or SQLFlagConstants.OrderByAscending

            ' logging
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select JobOpPrcs GE '" & JobOpPrcs.Trtm.ToString & "'", False)
            End If

            ' query [JobOpPrcs] table - stop if nothing found
            If Not JobOpPrcs.Find(moDatabase, 0) Then

                ' logging
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query JobOpPrcs Transaction time GE '" & _
                      datStart.ToString & "' returned no results.", False)
                End If

                ' no records, verify connection is good
                If moDatabase.CheckConnection(False) = False Then
                    ' setup for reconnect
                    mblnFailure = True
                    ' An empty result counts as a failure only when the connection check also
                    ' fails.
                    mstrErrorMessage = "Database connection lost!"

                    ' event
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

                    ' failed
                    Return False
                End If

                ' no new records
                Return True
            End If

            ' reset query
            JobOpPrcs.FirstRec()

            ' update status
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing JobOpPrcs table...")

            ' Progress is written only at Trtm changes, so rows sharing one time are finished
            ' together or retried together.
            Do

                ' reset errors
                ResetErrors()

                ' convert to local for report
                datRowTransaction = JobOpPrcs.Trtm

                ' convert to local if needed.
                If PFVersion45() Then datRowTransaction = datRowTransaction.ToLocalTime()

                ' check transaction time for change
                If datDefault <> JobOpPrcs.Trtm Then

                    ' global disable - shutting down application
                    If mblnEnabled = False Then Exit Do

                    ' Queueing mechanism - Wait until we are able to add to the queue.
                    ' If not then we are shutting down.
                    If Not WaitForQueue("JobOpPrcs") Then Exit Do

                    ' update progress if past default
                    ' Make sure that we've reached a new datetime before writing this time to the progress file.
                    If Not IsDefaultDate(datDefault) Then

                        ' write previous processing time to progress ini file
                        SetLastDate("JobOpPrcs", datStart)

                    End If

                    ' Update the variable used for processing progress ini updates
                    datDefault = JobOpPrcs.Trtm

                End If

                ' logging
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobOpPrcs record retrieved for processing.  " & vbCrLf & _
                          datRowTransaction.ToString & vbCrLf & _
                          GetRecordDetail(JobOpPrcs), False)
                End If

                ' Make sure we don't process a record that was written AFTER this list was selected.
                If datRowTransaction >= mdatQueryTime Then

                    ' logging
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & _
                               "JobOpPrcs.Trtm(local): " & datRowTransaction.ToString & _
                               "Query Time(local): " & mdatQueryTime.ToString, False)
                    End If

                    ' Stops at the first row at or after the query time, leaving it for the
                    ' next poll.
                    Exit Do
                End If

                ' logging
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating JobOpPrcs UDI XML document!" & vbCrLf & _
                        GetRecordDetail(JobOpPrcs), False)
                End If

                ' Create the document
                Dim udiDoc As XmlNode = CreateUDIXml(JobOpPrcs)

                ' check for failure - if so fail
                If mblnFailure Then

                    ' set error
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage

                    ' log error
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & _
                          GetRecordDetail(JobOpPrcs), False)

                    ' failed
                    Return False
                End If

                ' check for empty document - writer reports issue.  Will retry!
                If udiDoc Is Nothing Then

                    ' retry
                    mblnFailure = True
                    ' Progress is not moved, so this row is read again next poll.
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"

                    ' log error
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & _
                          GetRecordDetail(JobOpPrcs), False)

                    ' failed
                    Return False
                End If

                ' set status
                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentRetrieved()
                End If

                ' save 
                If moFileHandler.CreateIDEFDocument(udiDoc.OuterXml, "JobOpPrcs", "UDI", 0) = False Then
                    ' do not allow the application to go further
                    mblnFailure = True

                    ' populate error message
                    mstrErrorMessage = "Error saving JobOpPrcs IDEF document to disk - Aborting!"

                    ' event
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

                    ' set status
                    If moStatusEngine IsNot Nothing Then
                        ' Returns before datStart moves, so this row is read again next poll.
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If

                    ' failed
                    Return False
                End If

                ' set status
                If moStatusEngine IsNot Nothing Then
                    ' datStart advances only after a successful save.
                    moStatusEngine.SetDocumentSaved()
                End If

                ' remember last processed transaction time
                datStart = datRowTransaction

            Loop While JobOpPrcs.NextRec

            ' check for failure
            If mblnFailure Then
                ' exit with failure
                Return False
            End If

            ' reset progress to last transaction actually processed
            If IsDefaultDate(datDefault) = False Then

                ' write progress to APP log
                SetLastDate("JobOpPrcs", datStart)

            End If

            ' return success
            Return True

        Catch oEx As Exception

            ' set return values
            mblnFailure = True

            ' set error message
            mstrErrorMessage = "Error selecting data from table [JobOpPrcs]"

            ' log error
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oEx.Message, False)

            ' failed
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Same flow as the LotSum overload, on the JobOpLot table with progress key "JobOpLot".
    ''' </summary>
    Private Function SelectNewRecords(ByVal JobOpLot As JobOpLot) As Boolean

        Dim datRowTransaction As Date       ' transaction of the current row
        Dim datDefault As Date              ' default date
        ' Local time; the main query takes rows strictly after it.
        Dim datStart As Date                ' transaction to start query on

        ' reset status variables
        mblnFailure = False                 ' successful
        mstrErrorMessage = ""               ' empty message

        ' check if this operation is disabled
        If GetState("JobOpLot") = False Then
            ' disabled - mark completed
            Return True
        End If

        ' check for global disable
        If mblnEnabled = False Then
            ' disabled - report completed
            Return True
        End If

        ' get default date
        datDefault = DefaultDate()

        ' get progress from last successful read
        datStart = GetLastDate("JobOpLot")

        ' check for first run
        If IsDefaultDate(datStart) Then

            Try

                ' start processing now
                datStart = Now
                ' Saved before the lookup so a failure below still leaves a start point.
                SetLastDate("JobOpLot", datStart)

                ' find newest record at or before current time
                JobOpLot.Buffer = 1
                JobOpLot.Trtm = datStart
                If PFVersion45() Then JobOpLot.Trtm = JobOpLot.Trtm.ToUniversalTime()
                ' The single row at or before now sets the start; it is not itself exported.
                JobOpLot.TrtmFlag = SQLFlagConstants.WhereLessEqual Or SQLFlagConstants.OrderByDescending

                ' find first lower record
                If JobOpLot.Find(moDatabase, 0) Then

                    ' reset query
                    JobOpLot.FirstRec()

                    ' retrieve last processed time
                    datStart = JobOpLot.Trtm

                    ' convert to local if needed.
                    If PFVersion45() Then datStart = datStart.ToLocalTime()

                Else

                    ' no records, verify connection is good
                    If moDatabase.CheckConnection(False) = False Then
                        ' setup for reconnect
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"

                        ' event
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from JobOpLot.  Using current time as start!", False)

                        ' failed
                        Return False
                    End If

                End If

                ' validate time found
                If Not IsDefaultDate(datStart) Then

                    ' save start time
                    SetLastDate("JobOpLot", datStart)

                Else
                    ' no new records
                    Return True
                End If

            Catch oEx As Exception

                ' set return values
                mblnFailure = True

                ' set error message
                mstrErrorMessage = "Error retrieving starting date from JobOpLot.  Will retry."

                ' log error
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oEx.Message, False)

                ' set alert status
                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If

                ' failed
                Return False

            End Try

        End If

        Try

            ' query setup
            JobOpLot.Buffer = 30000
            ' Converted to UTC in the next step when PFVersion45 is set.
            JobOpLot.Trtm = datStart

            ' convert time to UTC if needed
            If PFVersion45() Then JobOpLot.Trtm = JobOpLot.Trtm.ToUniversalTime()

            ' query for records after start time
            JobOpLot.TrtmFlag = SQLFlagConstants.WhereGreater Or SQLFlagConstants.OrderByAscending

            ' logging
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select JobOpLot GE '" & JobOpLot.Trtm.ToString & "'", False)
            End If

            ' query [JobOpLot] table - stop if nothing found
            If Not JobOpLot.Find(moDatabase, 0) Then

                ' logging
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query JobOpLot Transaction time GE '" & _
                      datStart.ToString & "' returned no results.", False)
                End If

                ' no records, verify connection is good
                If moDatabase.CheckConnection(False) = False Then
                    ' setup for reconnect
                    mblnFailure = True
                    ' An empty result counts as a failure only when the connection check also
                    ' fails.
                    mstrErrorMessage = "Database connection lost!"

                    ' event
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

                    ' failed
                    Return False
                End If

                ' no new records
                Return True
            End If

            ' reset query
            JobOpLot.FirstRec()

            ' update status
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing JobOpLot table...")

            ' Progress is written only at Trtm changes, so rows sharing one time are finished
            ' together or retried together.
            Do

                ' reset errors
                ResetErrors()

                ' convert to local for report
                datRowTransaction = JobOpLot.Trtm

                ' convert to local if needed.
                If PFVersion45() Then datRowTransaction = datRowTransaction.ToLocalTime()

                ' check transaction time for change
                If datDefault <> JobOpLot.Trtm Then

                    ' global disable - shutting down application
                    If mblnEnabled = False Then Exit Do

                    ' Queueing mechanism - Wait until we are able to add to the queue.
                    ' If not then we are shutting down.
                    If Not WaitForQueue("JobOpLot") Then Exit Do

                    ' update progress if past default
                    ' Make sure that we've reached a new datetime before writing this time to the progress file.
                    If Not IsDefaultDate(datDefault) Then

                        ' write previous processing time to progress ini file
                        SetLastDate("JobOpLot", datStart)

                    End If

                    ' Update the variable used for processing progress ini updates
                    datDefault = JobOpLot.Trtm

                End If

                ' logging
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobOpLot record retrieved for processing.  " & vbCrLf & _
                          datRowTransaction.ToString & vbCrLf & _
                          GetRecordDetail(JobOpLot), False)
                End If

                ' Make sure we don't process a record that was written AFTER this list was selected.
                If datRowTransaction >= mdatQueryTime Then

                    ' logging
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & _
                               "JobOpLot.Trtm(local): " & datRowTransaction.ToString & _
                               "Query Time(local): " & mdatQueryTime.ToString, False)
                    End If

                    ' Stops at the first row at or after the query time, leaving it for the
                    ' next poll.
                    Exit Do
                End If

                ' logging
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating JobOpLot UDI XML document!" & vbCrLf & _
                        GetRecordDetail(JobOpLot), False)
                End If

                ' Create the document
                Dim udiDoc As XmlNode = CreateUDIXml(JobOpLot)

                ' check for failure - if so fail
                If mblnFailure Then

                    ' set error
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage

                    ' log error
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & _
                          GetRecordDetail(JobOpLot), False)

                    ' failed
                    Return False
                End If

                ' check for empty document - writer reports issue.  Will retry!
                If udiDoc Is Nothing Then

                    ' retry
                    mblnFailure = True
                    ' Progress is not moved, so this row is read again next poll.
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"

                    ' log error
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & _
                          GetRecordDetail(JobOpLot), False)

                    ' failed
                    Return False
                End If

                ' set status
                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentRetrieved()
                End If

                ' save 
                If moFileHandler.CreateIDEFDocument(udiDoc.OuterXml, "JobOpLot", "UDI", 0) = False Then
                    ' do not allow the application to go further
                    mblnFailure = True

                    ' populate error message
                    mstrErrorMessage = "Error saving JobOpLot IDEF document to disk - Aborting!"

                    ' event
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)

                    ' set status
                    If moStatusEngine IsNot Nothing Then
                        ' Returns before datStart moves, so this row is read again next poll.
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If

                    ' failed
                    Return False
                End If

                ' set status
                If moStatusEngine IsNot Nothing Then
                    ' datStart advances only after a successful save.
                    moStatusEngine.SetDocumentSaved()
                End If

                ' remember last processed transaction time
                datStart = datRowTransaction

            Loop While JobOpLot.NextRec

            ' check for failure
            If mblnFailure Then
                ' exit with failure
                Return False
            End If

            ' reset progress to last transaction actually processed
            If IsDefaultDate(datDefault) = False Then

                ' write progress to APP log
                SetLastDate("JobOpLot", datStart)

            End If

            ' return success
            Return True

        Catch oEx As Exception

            ' set return values
            mblnFailure = True

            ' set error message
            mstrErrorMessage = "Error selecting data from table [JobOpLot]"

            ' log error
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oEx.Message, False)

            ' failed
            Return False

        End Try

    End Function

#End Region


End Class
