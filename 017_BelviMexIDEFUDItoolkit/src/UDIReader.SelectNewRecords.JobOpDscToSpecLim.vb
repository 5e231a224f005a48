Imports BelviMex.Interop
Imports BelviMex.Diagnostics

Imports System.Xml

Partial Public Class UDIReader

#Region " Declarations "
#End Region

#Region " Record Selection Methods "

#Region " Select JobOpDsc "

''' <summary>
''' Exports JobOpDsc records changed since the saved checkpoint as UDI documents in the queue
''' folder. Returns True when the entity or reader is disabled, when nothing matched, or when the
''' pass finished. Returns False with mblnFailure and mstrErrorMessage set on any failure. The
''' checkpoint only moves forward at timestamp boundaries after WaitForQueue returns True.
''' </summary>
Private Function SelectNewRecords(ByVal JobOpDsc As quameTo.JobOpDsc) As Boolean

        ' Cleared per call so a failure left by an earlier call does not block the commit at the
        ' end of this pass.
        mblnFailure = False
        mstrErrorMessage = ""

        '------------------------------------------------------------------------------------------
        ' Do Not Process Entities That are disabled in the configuration
        '------------------------------------------------------------------------------------------
        If GetState("JobOpDsc") = False Then Return True
        If mblnEnabled = False Then Return True

        Dim datDefault       As DateTime = DefaultDate()
        Dim datPrevRecordTime As DateTime
        Dim datRecordTime    As DateTime
        Dim datLastRecordTime As DateTime = GetLastDate("JobOpDsc")

        If IsDefaultDate(datLastRecordTime) Then
            '------------------------------------------------------------------------------------------
            ' Looks like we are starting fresh - get current time as the start.
            '------------------------------------------------------------------------------------------
            Try

                datLastRecordTime = Now()
                ' Written before the lookup, so if the lookup throws or the connection is down,
                ' the current time is what SetLastDate last received.
                SetLastDate("JobOpDsc", datLastRecordTime)

                ' On a fresh start only the first record strictly later than the current time is
                ' read, and its time becomes the start. If there is none, the current time is
                ' kept. Records transacted before the first start are never exported.
                JobOpDsc.Buffer = 1
                JobOpDsc.Trtm = datLastRecordTime
                If PFVersion45() Then JobOpDsc.Trtm = JobOpDsc.Trtm.ToUniversalTime()
                JobOpDsc.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater

                ' A False here with a live connection means there is no later record, so the
                ' current time stays the start.
                If JobOpDsc.Find(moDatabase, 0) Then

                    JobOpDsc.FirstRec()
                    datLastRecordTime = JobOpDsc.Trtm
                    ' Converted to local so the saved start uses the same clock as the checkpoint
                    ' the main query converts back to UTC.
                    If PFVersion45() Then datLastRecordTime = datLastRecordTime.ToLocalTime()

                ElseIf moDatabase.CheckConnection(False) = False Then

                    '------------------------------------------------------------------------------------------
                    ' Got a bad connection - Signal a failure and exit!
                    '------------------------------------------------------------------------------------------
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from JobOpDsc.  Using current time as start!", False)
                    Return False
                End If

                ' A record whose time reads as the default date is not used as the start; the
                ' current time saved above stands.
                If IsDefaultDate(datLastRecordTime) Then Return True
                SetLastDate("JobOpDsc", datLastRecordTime)

            Catch oErr As Exception

                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from JobOpDsc.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oErr.Message, False)
                ' SetLastDate already received the current time at the top of this block, unless
                ' it was the call that threw.
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        '------------------------------------------------------------------------------------------
        ' Query for records of interest.
        '------------------------------------------------------------------------------------------
        Try

            Dim xmlDoc       As XmlNode
            ' The caller's record object is reused as the query. Buffer, Trtm and TrtmFlag are set
            ' again here after the fresh-start lookup changed them.
            JobOpDsc.Buffer = 30000
            JobOpDsc.Trtm = datLastRecordTime

            ' Under PFVersion45 the code treats Trtm as UTC. The checkpoint is kept in local time
            ' and converted here for the query, and record times are converted back to local on
            ' read. Dropping either conversion shifts the selection window by the UTC offset.
            If PFVersion45() Then JobOpDsc.Trtm = JobOpDsc.Trtm.ToUniversalTime()

            ' Only times after the checkpoint, oldest first. The checkpoint is saved only once
            ' every record of its time has been written, so none of them is queued a second time.
            JobOpDsc.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select JobOpDsc GE '" & JobOpDsc.Trtm.ToString & "'", False)

            '------------------------------------------------------------------------------------------
            ' Check to see if we got anything back.
            '------------------------------------------------------------------------------------------
            If JobOpDsc.Find(moDatabase, 0) = False Then
                ' Logs the local checkpoint, while the message above logs the value sent to Find,
                ' which is UTC under PFVersion45.
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query JobOpDsc Transaction time GE '" & datLastRecordTime.ToString & "' returned no results.", False)

                '------------------------------------------------------------------------------------------
                ' Check to see if we are connected - there may be no records to process.
                '------------------------------------------------------------------------------------------
                If moDatabase.CheckConnection(False) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                Else
                    ' No records matched; the checkpoint is left unchanged.
                    Return True
                End If
            End If

            '------------------------------------------------------------------------------------------
            ' Loop until finished with the records
            '------------------------------------------------------------------------------------------
            JobOpDsc.FirstRec()

            '------------------------------------------------------------------------------------------
            ' Update shutdown status
            '------------------------------------------------------------------------------------------
            If moStatusEngine Is Nothing = False Then moStatusEngine.SetStatusMessage("Processing JobOpDsc table...")

            Do

                ResetErrors()
                datRecordTime = JobOpDsc.Trtm
                ' The local copy drives the cutoff and the checkpoint; the raw copy below drives
                ' group detection.
                If PFVersion45() Then datRecordTime = datRecordTime.ToLocalTime()
                datPrevRecordTime = JobOpDsc.Trtm

                ' datDefault holds the raw Trtm of the current timestamp group, so this comparison
                ' uses the unconverted datPrevRecordTime rather than the local datRecordTime. The
                ' disabled check, the queue wait and the checkpoint run once per distinct time,
                ' not once per record. Every record sharing a time is therefore written before the
                ' checkpoint can pass it, and disabling mid-pass only takes effect at the next
                ' time boundary.
                If datDefault <> datPrevRecordTime Then

                    '------------------------------------------------------------------------------------------
                    ' Wait until DirectNet has caught up with last set of updates.  Once the queue is cleaned
                    ' up, then we can set the last updated time to process from. If IDEFAPI dies during this
                    ' process, then we won't lose any records that were processed since those records will be
                    ' before the transaction time of the record we are stalled on. They will get written again,
                    ' but at least they won't be skipped.
                    '------------------------------------------------------------------------------------------
                    If mblnEnabled = False Then Exit Do
                    ' A False from WaitForQueue leaves the loop before this group's records are
                    ' written. The commit after the loop then covers only the groups already
                    ' written.
                    If WaitForQueue("JobOpDsc") = False Then Exit Do
                    ' Commits the previous timestamp group. datLastRecordTime still holds the
                    ' local time of the last document written, not of the current record, so the
                    ' checkpoint never moves past a record that has not been queued. The first
                    ' group skips this, since its time is already the starting point. Example:
                    ' rows at 10:00:01, 10:00:01 and 10:00:02 save nothing on the first row and
                    ' nothing on the second. They save 10:00:01 on the third row and 10:00:02
                    ' after the loop.
                    If IsDefaultDate(datDefault) = False Then SetLastDate("JobOpDsc", datLastRecordTime)
                    ' Starts the new group with the raw time; later records with the same Trtm
                    ' skip the block above.
                    datDefault = JobOpDsc.Trtm
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobOpDsc record retrieved for processing.  " & vbCrLf & datRecordTime.ToString & vbCrLf & GetRecordDetail(JobOpDsc), False)

                '------------------------------------------------------------------------------------------
                ' If we have come to a time in the database that is after our query started then skip out 
                ' of the loop.
                '------------------------------------------------------------------------------------------
                If datRecordTime >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & "JobOpDsc.Trtm(local): " & datRecordTime.ToString & "Query Time(local): " & mdatQueryTime.ToString, False)
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating JobOpDsc UDI XML document!" & vbCrLf & GetRecordDetail(JobOpDsc), False)

                xmlDoc = CreateUDIXml(JobOpDsc)

                If mblnFailure Then

                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & GetRecordDetail(JobOpDsc), False)
                    ' Returns without a commit, so the next pass restarts from the last committed
                    ' group time. It may queue again documents already written in this pass.
                    Return False

                ElseIf xmlDoc Is Nothing Then

                    '------------------------------------------------------------------------------------------
                    ' The most probable reason of this is that a change was being made to the record and that 
                    ' caused DataDirect to return a NULL value for one of the required fields such as Part or 
                    ' Limit Type.  Usually this is caused by the user who is making the change not having the 
                    ' privileges to fetch the value from the database.  This behavior should clear up once the
                    ' user has saved the record.
                    '------------------------------------------------------------------------------------------
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & GetRecordDetail(JobOpDsc), False)
                    Return False

                Else

                    If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentRetrieved()

                    If moFileHandler.CreateIDEFDocument(xmlDoc.OuterXml, "JobOpDsc", "UDI", 0) = False Then

                        '------------------------------------------------------------------------------------------
                        ' Not good.  We couldn't successfully queue the document for processing so we need to
                        ' get out here and make sure an error gets back to the user so they can restart the 
                        ' interface once the queue directory becomes available.
                        '------------------------------------------------------------------------------------------
                        mblnFailure = True
                        mstrErrorMessage = "Error saving JobOpDsc IDEF document to disk - Aborting!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                        Return False
                    Else
                        If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentSaved()
                    End If
                End If

                ' Advanced only after the document is queued, and in local time, the form
                ' SetLastDate receives everywhere in this method.
                datLastRecordTime = datRecordTime

            Loop While JobOpDsc.NextRec()

            ' A failure flag still set when the loop ends keeps the final commit from running;
            ' only group boundaries already committed stand.
            If mblnFailure Then Return False

            ' datDefault is still the default only when the loop left on its first record before
            ' any group started. In that case nothing was written and there is nothing to commit.
            ' After the query-time cutoff or a False from WaitForQueue, this saves the time of the
            ' last written record.
            If IsDefaultDate(datDefault) = False Then SetLastDate("JobOpDsc", datLastRecordTime)

            Return True

        Catch oErr As Exception

            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [JobOpDsc]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oErr.Message, False)
            ' Checkpoints committed at earlier group boundaries in this pass stay, and records
            ' after them are selected again next pass.
            Return False

        End Try

    End Function

#End Region

#Region " Select PartRev "

    ''' <summary>
    ''' Same checkpoint rules as the JobOpDsc overload, keyed by "PartRev" in GetState, GetLastDate,
    ''' SetLastDate and WaitForQueue.
    ''' </summary>
    Private Function SelectNewRecords(ByVal PartRev As quameTo.PartRev) As Boolean

        mblnFailure = False
        mstrErrorMessage = ""

        '------------------------------------------------------------------------------------------
        ' Do Not Process Entities That are disabled in the configuration
        '------------------------------------------------------------------------------------------
        If GetState("PartRev") = False Then Return True
        If mblnEnabled = False Then Return True

        Dim datDefault       As DateTime = DefaultDate()
        Dim datPrevRecordTime As DateTime
        Dim datRecordTime    As DateTime
        Dim datLastRecordTime As DateTime = GetLastDate("PartRev")

        If IsDefaultDate(datLastRecordTime) Then
            '------------------------------------------------------------------------------------------
            ' Looks like we are starting fresh - get current time as the start.
            '------------------------------------------------------------------------------------------
            Try

                datLastRecordTime = Now()
                SetLastDate("PartRev", datLastRecordTime)

                PartRev.Buffer = 1
                PartRev.Trtm = datLastRecordTime
                If PFVersion45() Then PartRev.Trtm = PartRev.Trtm.ToUniversalTime()
                PartRev.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater

                If PartRev.Find(moDatabase, 0) Then

                    PartRev.FirstRec()
                    datLastRecordTime = PartRev.Trtm
                    If PFVersion45() Then datLastRecordTime = datLastRecordTime.ToLocalTime()

                ElseIf moDatabase.CheckConnection(False) = False Then

                    '------------------------------------------------------------------------------------------
                    ' Got a bad connection - Signal a failure and exit!
                    '------------------------------------------------------------------------------------------
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from PartRev.  Using current time as start!", False)
                    Return False
                End If

                If IsDefaultDate(datLastRecordTime) Then Return True
                SetLastDate("PartRev", datLastRecordTime)

            Catch oErr As Exception

                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from PartRev.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oErr.Message, False)
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        '------------------------------------------------------------------------------------------
        ' Query for records of interest.
        '------------------------------------------------------------------------------------------
        Try

            Dim xmlDoc       As XmlNode
            PartRev.Buffer = 30000
            PartRev.Trtm = datLastRecordTime

            ' The checkpoint is local; it is converted to UTC for the query under PFVersion45, and
            ' record times are converted back below.
            If PFVersion45() Then PartRev.Trtm = PartRev.Trtm.ToUniversalTime()

            PartRev.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select PartRev GE '" & PartRev.Trtm.ToString & "'", False)

            '------------------------------------------------------------------------------------------
            ' Check to see if we got anything back.
            '------------------------------------------------------------------------------------------
            If PartRev.Find(moDatabase, 0) = False Then
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query PartRev Transaction time GE '" & datLastRecordTime.ToString & "' returned no results.", False)

                '------------------------------------------------------------------------------------------
                ' Check to see if we are connected - there may be no records to process.
                '------------------------------------------------------------------------------------------
                If moDatabase.CheckConnection(False) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                Else
                    Return True
                End If
            End If

            '------------------------------------------------------------------------------------------
            ' Loop until finished with the records
            '------------------------------------------------------------------------------------------
            PartRev.FirstRec()

            '------------------------------------------------------------------------------------------
            ' Update shutdown status
            '------------------------------------------------------------------------------------------
            If moStatusEngine Is Nothing = False Then moStatusEngine.SetStatusMessage("Processing PartRev table...")

            Do

                ResetErrors()
                datRecordTime = PartRev.Trtm
                If PFVersion45() Then datRecordTime = datRecordTime.ToLocalTime()
                datPrevRecordTime = PartRev.Trtm

                If datDefault <> datPrevRecordTime Then

                    '------------------------------------------------------------------------------------------
                    ' Wait until DirectNet has caught up with last set of updates.  Once the queue is cleaned
                    ' up, then we can set the last updated time to process from. If IDEFAPI dies during this
                    ' process, then we won't lose any records that were processed since those records will be
                    ' before the transaction time of the record we are stalled on. They will get written again,
                    ' but at least they won't be skipped.
                    '------------------------------------------------------------------------------------------
                    If mblnEnabled = False Then Exit Do
                    If WaitForQueue("PartRev") = False Then Exit Do
                    ' Commits only the previous timestamp group, never the current record; see the
                    ' JobOpDsc overload for a worked example.
                    If IsDefaultDate(datDefault) = False Then SetLastDate("PartRev", datLastRecordTime)
                    datDefault = PartRev.Trtm
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartRev record retrieved for processing.  " & vbCrLf & datRecordTime.ToString & vbCrLf & GetRecordDetail(PartRev), False)

                '------------------------------------------------------------------------------------------
                ' If we have come to a time in the database that is after our query started then skip out 
                ' of the loop.
                '------------------------------------------------------------------------------------------
                If datRecordTime >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & "PartRev.Trtm(local): " & datRecordTime.ToString & "Query Time(local): " & mdatQueryTime.ToString, False)
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating PartRev UDI XML document!" & vbCrLf & GetRecordDetail(PartRev), False)

                xmlDoc = CreateUDIXml(PartRev)

                If mblnFailure Then

                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & GetRecordDetail(PartRev), False)
                    Return False

                ElseIf xmlDoc Is Nothing Then

                    '------------------------------------------------------------------------------------------
                    ' The most probable reason of this is that a change was being made to the record and that 
                    ' caused DataDirect to return a NULL value for one of the required fields such as Part or 
                    ' Limit Type.  Usually this is caused by the user who is making the change not having the 
                    ' privileges to fetch the value from the database.  This behavior should clear up once the
                    ' user has saved the record.
                    '------------------------------------------------------------------------------------------
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & GetRecordDetail(PartRev), False)
                    Return False

                Else

                    If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentRetrieved()

                    If moFileHandler.CreateIDEFDocument(xmlDoc.OuterXml, "PartRev", "UDI", 0) = False Then

                        '------------------------------------------------------------------------------------------
                        ' Not good.  We couldn't successfully queue the document for processing so we need to
                        ' get out here and make sure an error gets back to the user so they can restart the 
                        ' interface once the queue directory becomes available.
                        '------------------------------------------------------------------------------------------
                        mblnFailure = True
                        mstrErrorMessage = "Error saving PartRev IDEF document to disk - Aborting!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                        Return False
                    Else
                        If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentSaved()
                    End If
                End If

                datLastRecordTime = datRecordTime

            Loop While PartRev.NextRec()

            If mblnFailure Then Return False

            If IsDefaultDate(datDefault) = False Then SetLastDate("PartRev", datLastRecordTime)

            Return True

        Catch oErr As Exception

            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [PartRev]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oErr.Message, False)
            Return False

        End Try

    End Function

#End Region

#Region " Select LimTyp "

    ''' <summary>
    ''' Same checkpoint rules as the JobOpDsc overload, keyed by "LimTyp" in GetState, GetLastDate,
    ''' SetLastDate and WaitForQueue.
    ''' </summary>
    Private Function SelectNewRecords(ByVal LimTyp As quameTo.LimTyp) As Boolean

        mblnFailure = False
        mstrErrorMessage = ""

        '------------------------------------------------------------------------------------------
        ' Do Not Process Entities That are disabled in the configuration
        '------------------------------------------------------------------------------------------
        If GetState("LimTyp") = False Then Return True
        If mblnEnabled = False Then Return True

        Dim datDefault       As DateTime = DefaultDate()
        Dim datPrevRecordTime As DateTime
        Dim datRecordTime    As DateTime
        Dim datLastRecordTime As DateTime = GetLastDate("LimTyp")

        If IsDefaultDate(datLastRecordTime) Then
            '------------------------------------------------------------------------------------------
            ' Looks like we are starting fresh - get current time as the start.
            '------------------------------------------------------------------------------------------
            Try

                datLastRecordTime = Now()
                SetLastDate("LimTyp", datLastRecordTime)

                LimTyp.Buffer = 1
                LimTyp.Trtm = datLastRecordTime
                If PFVersion45() Then LimTyp.Trtm = LimTyp.Trtm.ToUniversalTime()
                LimTyp.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater

                If LimTyp.Find(moDatabase, 0) Then

                    LimTyp.FirstRec()
                    datLastRecordTime = LimTyp.Trtm
                    If PFVersion45() Then datLastRecordTime = datLastRecordTime.ToLocalTime()

                ElseIf moDatabase.CheckConnection(False) = False Then

                    '------------------------------------------------------------------------------------------
                    ' Got a bad connection - Signal a failure and exit!
                    '------------------------------------------------------------------------------------------
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from LimTyp.  Using current time as start!", False)
                    Return False
                End If

                If IsDefaultDate(datLastRecordTime) Then Return True
                SetLastDate("LimTyp", datLastRecordTime)

            Catch oErr As Exception

                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from LimTyp.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oErr.Message, False)
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        '------------------------------------------------------------------------------------------
        ' Query for records of interest.
        '------------------------------------------------------------------------------------------
        Try

            Dim xmlDoc       As XmlNode
            LimTyp.Buffer = 30000
            LimTyp.Trtm = datLastRecordTime

            ' The checkpoint is local; it is converted to UTC for the query under PFVersion45, and
            ' record times are converted back below.
            If PFVersion45() Then LimTyp.Trtm = LimTyp.Trtm.ToUniversalTime()

            LimTyp.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select LimTyp GE '" & LimTyp.Trtm.ToString & "'", False)

            '------------------------------------------------------------------------------------------
            ' Check to see if we got anything back.
            '------------------------------------------------------------------------------------------
            If LimTyp.Find(moDatabase, 0) = False Then
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query LimTyp Transaction time GE '" & datLastRecordTime.ToString & "' returned no results.", False)

                '------------------------------------------------------------------------------------------
                ' Check to see if we are connected - there may be no records to process.
                '------------------------------------------------------------------------------------------
                If moDatabase.CheckConnection(False) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                Else
                    Return True
                End If
            End If

            '------------------------------------------------------------------------------------------
            ' Loop until finished with the records
            '------------------------------------------------------------------------------------------
            LimTyp.FirstRec()

            '------------------------------------------------------------------------------------------
            ' Update shutdown status
            '------------------------------------------------------------------------------------------
            If moStatusEngine Is Nothing = False Then moStatusEngine.SetStatusMessage("Processing LimTyp table...")

            Do

                ResetErrors()
                datRecordTime = LimTyp.Trtm
                If PFVersion45() Then datRecordTime = datRecordTime.ToLocalTime()
                datPrevRecordTime = LimTyp.Trtm

                If datDefault <> datPrevRecordTime Then

                    '------------------------------------------------------------------------------------------
                    ' Wait until DirectNet has caught up with last set of updates.  Once the queue is cleaned
                    ' up, then we can set the last updated time to process from. If IDEFAPI dies during this
                    ' process, then we won't lose any records that were processed since those records will be
                    ' before the transaction time of the record we are stalled on. They will get written again,
                    ' but at least they won't be skipped.
                    '------------------------------------------------------------------------------------------
                    If mblnEnabled = False Then Exit Do
                    If WaitForQueue("LimTyp") = False Then Exit Do
                    ' Commits only the previous timestamp group, never the current record; see the
                    ' JobOpDsc overload for a worked example.
                    If IsDefaultDate(datDefault) = False Then SetLastDate("LimTyp", datLastRecordTime)
                    datDefault = LimTyp.Trtm
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "LimTyp record retrieved for processing.  " & vbCrLf & datRecordTime.ToString & vbCrLf & GetRecordDetail(LimTyp), False)

                '------------------------------------------------------------------------------------------
                ' If we have come to a time in the database that is after our query started then skip out 
                ' of the loop.
                '------------------------------------------------------------------------------------------
                If datRecordTime >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & "LimTyp.Trtm(local): " & datRecordTime.ToString & "Query Time(local): " & mdatQueryTime.ToString, False)
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating LimTyp UDI XML document!" & vbCrLf & GetRecordDetail(LimTyp), False)

                xmlDoc = CreateUDIXml(LimTyp)

                If mblnFailure Then

                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & GetRecordDetail(LimTyp), False)
                    Return False

                ElseIf xmlDoc Is Nothing Then

                    '------------------------------------------------------------------------------------------
                    ' The most probable reason of this is that a change was being made to the record and that 
                    ' caused DataDirect to return a NULL value for one of the required fields such as Part or 
                    ' Limit Type.  Usually this is caused by the user who is making the change not having the 
                    ' privileges to fetch the value from the database.  This behavior should clear up once the
                    ' user has saved the record.
                    '------------------------------------------------------------------------------------------
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & GetRecordDetail(LimTyp), False)
                    Return False

                Else

                    If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentRetrieved()

                    If moFileHandler.CreateIDEFDocument(xmlDoc.OuterXml, "LimTyp", "UDI", 0) = False Then

                        '------------------------------------------------------------------------------------------
                        ' Not good.  We couldn't successfully queue the document for processing so we need to
                        ' get out here and make sure an error gets back to the user so they can restart the 
                        ' interface once the queue directory becomes available.
                        '------------------------------------------------------------------------------------------
                        mblnFailure = True
                        mstrErrorMessage = "Error saving LimTyp IDEF document to disk - Aborting!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                        Return False
                    Else
                        If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentSaved()
                    End If
                End If

                datLastRecordTime = datRecordTime

            Loop While LimTyp.NextRec()

            If mblnFailure Then Return False

            If IsDefaultDate(datDefault) = False Then SetLastDate("LimTyp", datLastRecordTime)

            Return True

        Catch oErr As Exception

            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [LimTyp]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oErr.Message, False)
            Return False

        End Try

    End Function

#End Region

#Region " Select SpecLim "

    ''' <summary>
    ''' Same checkpoint rules as the JobOpDsc overload, keyed by "SpecLim" in GetState, GetLastDate,
    ''' SetLastDate and WaitForQueue.
    ''' </summary>
    Private Function SelectNewRecords(ByVal SpecLim As quameTo.SpecLim) As Boolean

        mblnFailure = False
        mstrErrorMessage = ""

        '------------------------------------------------------------------------------------------
        ' Do Not Process Entities That are disabled in the configuration
        '------------------------------------------------------------------------------------------
        If GetState("SpecLim") = False Then Return True
        If mblnEnabled = False Then Return True

        Dim datDefault       As DateTime = DefaultDate()
        Dim datPrevRecordTime As DateTime
        Dim datRecordTime    As DateTime
        Dim datLastRecordTime As DateTime = GetLastDate("SpecLim")

        If IsDefaultDate(datLastRecordTime) Then
            '------------------------------------------------------------------------------------------
            ' Looks like we are starting fresh - get current time as the start.
            '------------------------------------------------------------------------------------------
            Try

                datLastRecordTime = Now()
                SetLastDate("SpecLim", datLastRecordTime)

                SpecLim.Buffer = 1
                SpecLim.Trtm = datLastRecordTime
                If PFVersion45() Then SpecLim.Trtm = SpecLim.Trtm.ToUniversalTime()
                SpecLim.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater

                If SpecLim.Find(moDatabase, 0) Then

                    SpecLim.FirstRec()
                    datLastRecordTime = SpecLim.Trtm
                    If PFVersion45() Then datLastRecordTime = datLastRecordTime.ToLocalTime()

                ElseIf moDatabase.CheckConnection(False) = False Then

                    '------------------------------------------------------------------------------------------
                    ' Got a bad connection - Signal a failure and exit!
                    '------------------------------------------------------------------------------------------
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from SpecLim.  Using current time as start!", False)
                    Return False
                End If

                If IsDefaultDate(datLastRecordTime) Then Return True
                SetLastDate("SpecLim", datLastRecordTime)

            Catch oErr As Exception

                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from SpecLim.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oErr.Message, False)
                If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        '------------------------------------------------------------------------------------------
        ' Query for records of interest.
        '------------------------------------------------------------------------------------------
        Try

            Dim xmlDoc       As XmlNode
            SpecLim.Buffer = 30000
            SpecLim.Trtm = datLastRecordTime

            ' The checkpoint is local; it is converted to UTC for the query under PFVersion45, and
            ' record times are converted back below.
            If PFVersion45() Then SpecLim.Trtm = SpecLim.Trtm.ToUniversalTime()

            SpecLim.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select SpecLim GE '" & SpecLim.Trtm.ToString & "'", False)

            '------------------------------------------------------------------------------------------
            ' Check to see if we got anything back.
            '------------------------------------------------------------------------------------------
            If SpecLim.Find(moDatabase, 0) = False Then
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query SpecLim Transaction time GE '" & datLastRecordTime.ToString & "' returned no results.", False)

                '------------------------------------------------------------------------------------------
                ' Check to see if we are connected - there may be no records to process.
                '------------------------------------------------------------------------------------------
                If moDatabase.CheckConnection(False) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                Else
                    Return True
                End If
            End If

            '------------------------------------------------------------------------------------------
            ' Loop until finished with the records
            '------------------------------------------------------------------------------------------
            SpecLim.FirstRec()

            '------------------------------------------------------------------------------------------
            ' Update shutdown status
            '------------------------------------------------------------------------------------------
            If moStatusEngine Is Nothing = False Then moStatusEngine.SetStatusMessage("Processing SpecLim table...")

            Do

                ResetErrors()
                datRecordTime = SpecLim.Trtm
                If PFVersion45() Then datRecordTime = datRecordTime.ToLocalTime()
                datPrevRecordTime = SpecLim.Trtm

                If datDefault <> datPrevRecordTime Then

                    '------------------------------------------------------------------------------------------
                    ' Wait until DirectNet has caught up with last set of updates.  Once the queue is cleaned
                    ' up, then we can set the last updated time to process from. If IDEFAPI dies during this
                    ' process, then we won't lose any records that were processed since those records will be
                    ' before the transaction time of the record we are stalled on. They will get written again,
                    ' but at least they won't be skipped.
                    '------------------------------------------------------------------------------------------
                    If mblnEnabled = False Then Exit Do
                    If WaitForQueue("SpecLim") = False Then Exit Do
                    ' Commits only the previous timestamp group, never the current record; see the
                    ' JobOpDsc overload for a worked example.
                    If IsDefaultDate(datDefault) = False Then SetLastDate("SpecLim", datLastRecordTime)
                    datDefault = SpecLim.Trtm
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "SpecLim record retrieved for processing.  " & vbCrLf & datRecordTime.ToString & vbCrLf & GetRecordDetail(SpecLim), False)

                '------------------------------------------------------------------------------------------
                ' If we have come to a time in the database that is after our query started then skip out 
                ' of the loop.
                '------------------------------------------------------------------------------------------
                If datRecordTime >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & "SpecLim.Trtm(local): " & datRecordTime.ToString & "Query Time(local): " & mdatQueryTime.ToString, False)
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating SpecLim UDI XML document!" & vbCrLf & GetRecordDetail(SpecLim), False)

                xmlDoc = CreateUDIXml(SpecLim)

                If mblnFailure Then

                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & GetRecordDetail(SpecLim), False)
                    Return False

                ElseIf xmlDoc Is Nothing Then

                    '------------------------------------------------------------------------------------------
                    ' The most probable reason of this is that a change was being made to the record and that 
                    ' caused DataDirect to return a NULL value for one of the required fields such as Part or 
                    ' Limit Type.  Usually this is caused by the user who is making the change not having the 
                    ' privileges to fetch the value from the database.  This behavior should clear up once the
                    ' user has saved the record.
                    '------------------------------------------------------------------------------------------
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & vbCrLf & GetRecordDetail(SpecLim), False)
                    Return False

                Else

                    If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentRetrieved()

                    If moFileHandler.CreateIDEFDocument(xmlDoc.OuterXml, "SpecLim", "UDI", 0) = False Then

                        '------------------------------------------------------------------------------------------
                        ' Not good.  We couldn't successfully queue the document for processing so we need to
                        ' get out here and make sure an error gets back to the user so they can restart the 
                        ' interface once the queue directory becomes available.
                        '------------------------------------------------------------------------------------------
                        mblnFailure = True
                        mstrErrorMessage = "Error saving SpecLim IDEF document to disk - Aborting!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                        Return False
                    Else
                        If moStatusEngine Is Nothing = False Then moStatusEngine.SetDocumentSaved()
                    End If
                End If

                datLastRecordTime = datRecordTime

            Loop While SpecLim.NextRec()

            If mblnFailure Then Return False

            If IsDefaultDate(datDefault) = False Then SetLastDate("SpecLim", datLastRecordTime)

            Return True

        Catch oErr As Exception

            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [SpecLim]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbCrLf & oErr.Message, False)
            Return False

        End Try

    End Function

#End Region

#End Region

End Class
