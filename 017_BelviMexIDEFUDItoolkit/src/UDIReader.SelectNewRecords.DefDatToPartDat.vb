' Exports new rows from four tables (DefDat, JobDat, JobDsc and PartDat) as UDI XML documents, one
' document per row, through four SelectNewRecords overloads that differ only in record type, table
' name and message text. Each overload reads a per-table checkpoint time with GetLastDate and,
' when none is stored, seeds it from the newest existing row. It then queries rows strictly newer
' than that time in ascending order, builds each document with CreateUDIXml and writes it through
' moFileHandler.CreateIDEFDocument. SetLastDate advances the checkpoint only after every row
' sharing one time has been written, and again at the end of a clean pass, so a failed pass
' restarts after the last finished group. The overloads share the class fields mblnFailure,
' mstrErrorMessage, mblnEnabled and mdatQueryTime, along with the logger, status engine and
' database handle. Every False return leaves mblnFailure set with a message, while True covers
' success, a disabled exporter and an empty result.
Imports BelviMex
Imports BelviMex.Interop
Imports BelviMex.Diagnostics
Imports BelviMex.IDEF

Imports System.Xml


Partial Public Class UDIReader


#Region " Private Member Variables "

#End Region


#Region " DefDat Methods "

    ' select and process a DefDat record
    Private Function SelectNewRecords(ByVal DefDat As quameTo.DefDat) As Boolean

        ' Three times drive the checkpointing: datTrtmLocal is the current row's time in local
        ' form, datLastTrtm is the local time of the last row fully written (the value that
        ' becomes the checkpoint), and datLastPass is the raw database time of the group being
        ' worked on, used to spot where one time ends and the next begins.
        Dim datTrtmLocal As DateTime
        Dim datLastTrtm As DateTime
        Dim datLastPass As DateTime
        Dim xmlNode As XmlNode

        ' Reset local variables
        mblnFailure = False
        ' These fields are shared by all overloads and the helpers they call, so they are cleared
        ' on entry; otherwise a failure left by an earlier call would carry into this pass's
        ' result.
        mstrErrorMessage = ""

        ' Make sure this exporter is enabled
        If (Not GetState("DefDat")) Then Return True
        ' Both the per-table switch from GetState and the exporter-wide mblnEnabled flag are
        ' checked; being off is not an error, so True is returned and no checkpoint is touched.
        If (Not mblnEnabled) Then Return True

        ' Check if there are missed transactions to process
        datLastPass = DefaultDate()
        ' GetLastDate gives the stored checkpoint for this table in local time, and the default
        ' date means none is stored yet, which sends control into the seeding block. datLastPass,
        ' set to the same default just above, marks that no time group has been opened.
        datLastTrtm = GetLastDate("DefDat")

        ' First run only: instead of exporting the whole history, the checkpoint is seeded from
        ' the newest row at or before now, so only rows added after it are exported. Example: rows
        ' at 09:00 and 09:30, now 10:00: the seed is 09:30 and the next query exports neither
        ' existing row.
        If (IsDefaultDate(datLastTrtm)) Then
            Try
                ' Retrieve the last DefDat.Trtm Transaction Time
                datLastTrtm = Now()
                ' Saving the current time first means a failure later in this block still leaves a
                ' checkpoint, at this time, in place.
                SetLastDate("DefDat", datLastTrtm)

                ' Only one record is needed here: the newest at or before now.
                DefDat.Buffer = 1
                DefDat.Trtm = datLastTrtm
                ' When PFVersion45 is true, the table's times are compared in UTC, so the local
                ' checkpoint is converted before it becomes the filter value; a found time is
                ' turned back with ToLocalTime below.
                If PFVersion45() Then DefDat.Trtm = DefDat.Trtm.ToUniversalTime()
                DefDat.TrtmFlag = quameTo.SQLFlagConstants.WhereLessEqual Or quameTo.SQLFlagConstants.OrderByDescending
                ' Find reports whether the query returned rows; FirstRec positions on the single
                ' newest row before its Trtm is read.
                If (DefDat.Find(moDatabase, 0)) Then
                    DefDat.FirstRec()
                    datLastTrtm = DefDat.Trtm
                    ' Converting back keeps every stored checkpoint in local time, the same form
                    ' as Now() and mdatQueryTime.
                    If PFVersion45() Then datLastTrtm = datLastTrtm.ToLocalTime()
                Else
                    ' No row can mean an empty table or a dead connection, and only the latter is
                    ' a failure; with the connection up, datLastTrtm stays at now, so the export
                    ' starts with rows newer than this moment.
                    If Not moDatabase.CheckConnection(False) Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage + _
                            "Unable to find last transaction time from DefDat.  Using current time as start!", False)
                        ' The checkpoint written above is left at the current time.
                        Return False
                    End If
                End If
                ' A found row whose time is the default date gives no usable start, so the pass
                ' ends quietly.
                If (IsDefaultDate(datLastTrtm)) Then Return True
                ' Replaces the provisional current time with the newest row's time, or writes the
                ' current time again when the table was empty.
                SetLastDate("DefDat", datLastTrtm)

            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from DefDat.  Will retry."
                ' Any exception while seeding is logged, reported to the status engine as a
                ' document error and returned as False, ending this pass.
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)
                If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        ' Create xml document for each unprocessed DefDat transaction starting with the earliest
        Try
            ' Obtain all records from this table which are greater than the transaction time from the database
            DefDat.Buffer = 30000
            ' The search takes only times after the checkpoint, oldest first. The checkpoint is
            ' saved only once every record of its time has been written, so a record at it
            ' was exported already.
            DefDat.Trtm = datLastTrtm

            ' Same UTC conversion as the seeding query; this converted value is what the "Select
            ' ... GE" log line below prints.
            If PFVersion45() Then
                DefDat.Trtm = DefDat.Trtm.ToUniversalTime()
            End If

            ' WhereGreater excludes rows at the checkpoint itself, and OrderByAscending makes the
            ' loop meet time groups oldest first, which the checkpoint logic depends on: every row
            ' at or before a saved time must already have been written.
            DefDat.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            ' On PFVersion45 this logs the UTC filter value, while the no-results message below
            ' logs the local checkpoint, so the two can show different clock times for the same
            ' query.
            If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                    "Select DefDat GE '" + DefDat.Trtm.ToString() + "'", False)
            End If

            ' False here is not an error by itself: with the connection still up it means there
            ' are no new rows, and True is returned with the checkpoint unchanged.
            If (Not DefDat.Find(moDatabase, 0)) Then
                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "Query DefDat Transaction time GE '" + datLastTrtm.ToString() + "' returned no results.", False)
                End If

                If Not moDatabase.CheckConnection(False) Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, _
                        mstrErrorMessage, False)
                    Return False
                End If

                Return True
            End If

            ' Positions on the oldest new row; the Do ... Loop While form handles this row before
            ' NextRec is first called.
            DefDat.FirstRec()

            If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetStatusMessage("Processing DefDat table...")
            Do
                ResetErrors()

                ' The local copy serves logging, the mdatQueryTime cut-off and the checkpoint,
                ' while the raw DefDat.Trtm is kept for the group comparison so both sides of it
                ' are in the same form.
                datTrtmLocal = DefDat.Trtm
                If PFVersion45() Then datTrtmLocal = datTrtmLocal.ToLocalTime()

                ' You have moved onto a new record with another tnx time - Save last time for next query!
                If (datLastPass <> DefDat.Trtm) Then
                    ' The stop checks (mblnEnabled, WaitForQueue) and the checkpoint write happen
                    ' only here, at the first row of a new time, so these exits fall between
                    ' groups and the checkpoint written here never splits a group.
                    If Not mblnEnabled Then Exit Do

                    ' Let's Check the Queue size
                    If Not WaitForQueue("DefDat") Then Exit Do

                    ' Example with rows at 10:00, 10:00, 10:05: the first 10:00 row finds
                    ' datLastPass at the default, so nothing is saved; the second matches
                    ' datLastPass and skips this block; the 10:05 row saves datLastTrtm, which is
                    ' 10:00 once both 10:00 rows are written, then opens 10:05.
                    If Not IsDefaultDate(datLastPass) Then
                        SetLastDate("DefDat", datLastTrtm)
                    End If
                    ' Stored raw, not as datTrtmLocal, because the next comparison is against
                    ' DefDat.Trtm as read from the row.
                    datLastPass = DefDat.Trtm
                End If


                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "DefDat record retrieved for processing.  " + ControlChars.NewLine + _
                        datTrtmLocal.ToString() + ControlChars.NewLine + _
                        GetRecordDetail(DefDat), False)
                End If

                ' Do not attempt to reach past the query start time
                If (datTrtmLocal >= mdatQueryTime) Then
                    ' Rows at or after mdatQueryTime are left for a later pass; rows sharing a
                    ' time give the same answer, so the stop comes at the first row of a group and
                    ' nothing of that group has been written.
                    If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                            "Transacted after query already started - Skipped until next query" + _
                            "DefDat.Trtm(local): " + datTrtmLocal.ToString() + _
                            "Query Time(local): " + mdatQueryTime.ToString(), False)
                    End If
                    ' Exit Do instead of Return, so the checkpoint write after the loop still runs
                    ' for the rows already written.
                    Exit Do
                End If

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "Creating DefDat UDI XML document!" + ControlChars.NewLine + _
                        GetRecordDetail(DefDat), False)
                End If

                ' Create the UDI Document
                xmlNode = CreateUDIXml(DefDat)
                ' mblnFailure is a class field, so CreateUDIXml can report a problem through it
                ' and mstrErrorMessage while still returning, and the message gets this prefix.
                ' Returning here skips every checkpoint write, so the next call starts after the
                ' last saved time and rows of the open group already written are written again.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " + mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                        mstrErrorMessage + ControlChars.NewLine + _
                        GetRecordDetail(DefDat), False)
                    Return False
                End If
                ' A Nothing result without the flag is also a failure, with the same effect: the
                ' pass ends and the checkpoint stays where it was.
                If (xmlNode Is Nothing) Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                    mstrErrorMessage + ControlChars.NewLine + _
                    GetRecordDetail(DefDat), False)
                    Return False
                End If

                ' Retrieved is signalled before the write attempt and saved only after it
                ' succeeds, so the status engine sees a saved event only for rows actually
                ' written.
                If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentRetrieved()
                ' The row goes to the file handler as serialized XML text (OuterXml) under the
                ' table name and the document type "UDI"; False from it ends the pass without a
                ' checkpoint write, as an XML failure does.
                If Not moFileHandler.CreateIDEFDocument(xmlNode.OuterXml, _
                    "DefDat", "UDI", 0) _
                Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving DefDat IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                End If

                If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentSaved()

                ' Only after the file is saved does this row's local time become the candidate
                ' checkpoint; it is written at the next time change or after the loop.
                datLastTrtm = datTrtmLocal

            Loop While DefDat.NextRec()

            ' The loop's own failure paths return directly, so this catches a failure flag raised
            ' by a helper called inside the loop that still let it end; the final checkpoint is
            ' then not written.
            If mblnFailure Then Return False

            ' datLastPass still at the default means the loop left on its first row before opening
            ' a group, so nothing is saved. Otherwise datLastTrtm is the last written row's time,
            ' or the starting checkpoint if none was written; in the 10:00, 10:00, 10:05 example
            ' this stores 10:05.
            If Not IsDefaultDate(datLastPass) Then
                SetLastDate("DefDat", datLastTrtm)
            End If

            Return True

        Catch ex As Exception
            mblnFailure = True
            ' Unlike the seeding handler, this one does not notify the status engine; the
            ' checkpoint keeps its last saved value, so rows after it are fetched again next time.
            mstrErrorMessage = "Error selecting data from table [DefDat]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)
            Return False
        End Try

    End Function

#End Region

#Region " JobDat Methods "

    ' select and process a JobDat record
    Private Function SelectNewRecords(ByVal JobDat As quameTo.JobDat) As Boolean

        ' Same algorithm as the DefDat overload with JobDat rows and the "JobDat" checkpoint key:
        ' datLastTrtm holds the local time of the last written row, datLastPass the raw time of
        ' the open group.
        Dim datTrtmLocal As DateTime
        Dim datLastTrtm As DateTime
        Dim datLastPass As DateTime
        Dim xmlNode As XmlNode

        ' Reset local variables
        mblnFailure = False
        ' Cleared on entry because these fields are shared with the other overloads.
        mstrErrorMessage = ""

        ' Make sure this exporter is enabled
        If (Not GetState("JobDat")) Then Return True
        If (Not mblnEnabled) Then Return True

        ' Check if there are missed transactions to process
        datLastPass = DefaultDate()
        datLastTrtm = GetLastDate("JobDat")

        ' No stored JobDat checkpoint: seed it from the newest JobDat row at or before now, so
        ' existing history is not exported.
        If (IsDefaultDate(datLastTrtm)) Then
            Try
                ' Retrieve the last JobDat.Trtm Transaction Time
                datLastTrtm = Now()
                ' Saved before the lookup, so a failure below still leaves a checkpoint in place.
                SetLastDate("JobDat", datLastTrtm)

                JobDat.Buffer = 1
                JobDat.Trtm = datLastTrtm
                If PFVersion45() Then JobDat.Trtm = JobDat.Trtm.ToUniversalTime()
                JobDat.TrtmFlag = quameTo.SQLFlagConstants.WhereLessEqual Or quameTo.SQLFlagConstants.OrderByDescending
                ' One row, newest first, is all this lookup needs.
                If (JobDat.Find(moDatabase, 0)) Then
                    JobDat.FirstRec()
                    datLastTrtm = JobDat.Trtm
                    If PFVersion45() Then datLastTrtm = datLastTrtm.ToLocalTime()
                Else
                    ' An empty JobDat table with a live connection keeps the current time as the
                    ' start.
                    If Not moDatabase.CheckConnection(False) Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage + _
                            "Unable to find last transaction time from JobDat.  Using current time as start!", False)
                        Return False
                    End If
                End If
                ' A default-date row gives nothing to start from; the pass ends without error.
                If (IsDefaultDate(datLastTrtm)) Then Return True
                SetLastDate("JobDat", datLastTrtm)

            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from JobDat.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)
                ' Seeding errors reach the status engine as a document error and end this pass
                ' with False.
                If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        ' Create xml document for each unprocessed JobDat transaction starting with the earliest
        Try
            ' Obtain all records from this table which are greater than the transaction time from the database
            JobDat.Buffer = 30000
            ' Only times after the checkpoint, oldest first, as for DefDat.
            JobDat.Trtm = datLastTrtm

            If PFVersion45() Then
                JobDat.Trtm = JobDat.Trtm.ToUniversalTime()
            End If

            ' Strictly newer rows in ascending order, so JobDat time groups arrive oldest first.
            JobDat.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                    "Select JobDat GE '" + JobDat.Trtm.ToString() + "'", False)
            End If

            ' No newer JobDat rows and a live connection means nothing to do; the checkpoint is
            ' unchanged.
            If (Not JobDat.Find(moDatabase, 0)) Then
                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "Query JobDat Transaction time GE '" + datLastTrtm.ToString() + "' returned no results.", False)
                End If

                If Not moDatabase.CheckConnection(False) Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, _
                        mstrErrorMessage, False)
                    Return False
                End If

                Return True
            End If

            JobDat.FirstRec()

            If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetStatusMessage("Processing JobDat table...")
            Do
                ResetErrors()

                ' Raw JobDat.Trtm stays for the group test; the local copy drives the cut-off and
                ' the checkpoint.
                datTrtmLocal = JobDat.Trtm
                If PFVersion45() Then datTrtmLocal = datTrtmLocal.ToLocalTime()

                ' You have moved onto a new record with another tnx time - Save last time for next query!
                If (datLastPass <> JobDat.Trtm) Then
                    ' Stopping and checkpointing only at a new time keeps each JobDat group whole
                    ' behind the saved checkpoint.
                    If Not mblnEnabled Then Exit Do

                    ' Let's Check the Queue size
                    If Not WaitForQueue("JobDat") Then Exit Do

                    ' Skipped for the first row, because datLastPass still holds the default date.
                    If Not IsDefaultDate(datLastPass) Then
                        SetLastDate("JobDat", datLastTrtm)
                    End If
                    datLastPass = JobDat.Trtm
                End If


                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "JobDat record retrieved for processing.  " + ControlChars.NewLine + _
                        datTrtmLocal.ToString() + ControlChars.NewLine + _
                        GetRecordDetail(JobDat), False)
                End If

                ' Do not attempt to reach past the query start time
                If (datTrtmLocal >= mdatQueryTime) Then
                    ' JobDat rows at or after mdatQueryTime wait for a later pass; Exit Do lets
                    ' the final save still run.
                    If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                            "Transacted after query already started - Skipped until next query" + _
                            "JobDat.Trtm(local): " + datTrtmLocal.ToString() + _
                            "Query Time(local): " + mdatQueryTime.ToString(), False)
                    End If
                    Exit Do
                End If

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "Creating JobDat UDI XML document!" + ControlChars.NewLine + _
                        GetRecordDetail(JobDat), False)
                End If

                ' Create the UDI Document
                xmlNode = CreateUDIXml(JobDat)
                ' A flag set during CreateUDIXml aborts the pass without saving, so the open group
                ' is fetched again next time.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " + mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                        mstrErrorMessage + ControlChars.NewLine + _
                        GetRecordDetail(JobDat), False)
                    Return False
                End If
                If (xmlNode Is Nothing) Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                    mstrErrorMessage + ControlChars.NewLine + _
                    GetRecordDetail(JobDat), False)
                    Return False
                End If

                ' Retrieved is signalled before the write attempt, saved only after it succeeds.
                If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentRetrieved()
                If Not moFileHandler.CreateIDEFDocument(xmlNode.OuterXml, _
                    "JobDat", "UDI", 0) _
                Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving JobDat IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                End If

                If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentSaved()

                ' Candidate checkpoint, written at the next time change or after the loop.
                datLastTrtm = datTrtmLocal

            Loop While JobDat.NextRec()

            ' A failure flagged inside the loop without a return skips the final save.
            If mblnFailure Then Return False

            ' Saves the last written JobDat time unless the loop stopped before opening its first
            ' group.
            If Not IsDefaultDate(datLastPass) Then
                SetLastDate("JobDat", datLastTrtm)
            End If

            Return True

        Catch ex As Exception
            mblnFailure = True
            ' Query or processing exceptions leave the JobDat checkpoint at its last saved value.
            mstrErrorMessage = "Error selecting data from table [JobDat]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)
            Return False
        End Try

    End Function

#End Region

#Region " JobDsc Methods "

    ' select and process a JobDsc record
    Private Function SelectNewRecords(ByVal JobDsc As quameTo.JobDsc) As Boolean

        ' Mirrors the DefDat overload for JobDsc rows under the "JobDsc" checkpoint key; the three
        ' dates play the same roles.
        Dim datTrtmLocal As DateTime
        Dim datLastTrtm As DateTime
        Dim datLastPass As DateTime
        Dim xmlNode As XmlNode

        ' Reset local variables
        mblnFailure = False
        ' Shared error fields, cleared so an earlier table's failure does not affect this result.
        mstrErrorMessage = ""

        ' Make sure this exporter is enabled
        If (Not GetState("JobDsc")) Then Return True
        ' Disabled is a normal outcome: True with no checkpoint change.
        If (Not mblnEnabled) Then Return True

        ' Check if there are missed transactions to process
        datLastPass = DefaultDate()
        datLastTrtm = GetLastDate("JobDsc")

        ' Missing checkpoint: start from the newest JobDsc row at or before now rather than from
        ' the start of the table.
        If (IsDefaultDate(datLastTrtm)) Then
            Try
                ' Retrieve the last JobDsc.Trtm Transaction Time
                datLastTrtm = Now()
                SetLastDate("JobDsc", datLastTrtm)

                JobDsc.Buffer = 1
                JobDsc.Trtm = datLastTrtm
                ' UTC for the query when PFVersion45 is true; the found time goes back to local
                ' below.
                If PFVersion45() Then JobDsc.Trtm = JobDsc.Trtm.ToUniversalTime()
                JobDsc.TrtmFlag = quameTo.SQLFlagConstants.WhereLessEqual Or quameTo.SQLFlagConstants.OrderByDescending
                If (JobDsc.Find(moDatabase, 0)) Then
                    JobDsc.FirstRec()
                    datLastTrtm = JobDsc.Trtm
                    If PFVersion45() Then datLastTrtm = datLastTrtm.ToLocalTime()
                Else
                    ' Only a lost connection counts as failure; an empty JobDsc table keeps the
                    ' current time as its start.
                    If Not moDatabase.CheckConnection(False) Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage + _
                            "Unable to find last transaction time from JobDsc.  Using current time as start!", False)
                        Return False
                    End If
                End If
                ' No usable start time, so the pass ends with True.
                If (IsDefaultDate(datLastTrtm)) Then Return True
                SetLastDate("JobDsc", datLastTrtm)

            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from JobDsc.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)
                If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        ' Create xml document for each unprocessed JobDsc transaction starting with the earliest
        Try
            ' Obtain all records from this table which are greater than the transaction time from the database
            JobDsc.Buffer = 30000
            ' Only times after the checkpoint, oldest first, as for DefDat.
            JobDsc.Trtm = datLastTrtm

            If PFVersion45() Then
                JobDsc.Trtm = JobDsc.Trtm.ToUniversalTime()
            End If

            ' Rows strictly after the checkpoint, oldest first.
            JobDsc.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                    "Select JobDsc GE '" + JobDsc.Trtm.ToString() + "'", False)
            End If

            ' An empty result with the connection up returns True; with it down, False and the
            ' failure flag.
            If (Not JobDsc.Find(moDatabase, 0)) Then
                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "Query JobDsc Transaction time GE '" + datLastTrtm.ToString() + "' returned no results.", False)
                End If

                If Not moDatabase.CheckConnection(False) Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, _
                        mstrErrorMessage, False)
                    Return False
                End If

                Return True
            End If

            JobDsc.FirstRec()

            If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetStatusMessage("Processing JobDsc table...")
            Do
                ResetErrors()

                ' Local copy for the cut-off and the checkpoint, raw value for the group test.
                datTrtmLocal = JobDsc.Trtm
                If PFVersion45() Then datTrtmLocal = datTrtmLocal.ToLocalTime()

                ' You have moved onto a new record with another tnx time - Save last time for next query!
                If (datLastPass <> JobDsc.Trtm) Then
                    ' A time change is the only point where this pass may stop or save, so the
                    ' checkpoint written here always follows a complete JobDsc group.
                    If Not mblnEnabled Then Exit Do

                    ' Let's Check the Queue size
                    If Not WaitForQueue("JobDsc") Then Exit Do

                    ' No save on the first row: datLastPass is still the default date.
                    If Not IsDefaultDate(datLastPass) Then
                        SetLastDate("JobDsc", datLastTrtm)
                    End If
                    datLastPass = JobDsc.Trtm
                End If


                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "JobDsc record retrieved for processing.  " + ControlChars.NewLine + _
                        datTrtmLocal.ToString() + ControlChars.NewLine + _
                        GetRecordDetail(JobDsc), False)
                End If

                ' Do not attempt to reach past the query start time
                If (datTrtmLocal >= mdatQueryTime) Then
                    ' Cut-off at mdatQueryTime; later JobDsc rows are left for the next pass.
                    If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                            "Transacted after query already started - Skipped until next query" + _
                            "JobDsc.Trtm(local): " + datTrtmLocal.ToString() + _
                            "Query Time(local): " + mdatQueryTime.ToString(), False)
                    End If
                    Exit Do
                End If

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "Creating JobDsc UDI XML document!" + ControlChars.NewLine + _
                        GetRecordDetail(JobDsc), False)
                End If

                ' Create the UDI Document
                xmlNode = CreateUDIXml(JobDsc)
                ' Returning without a save means the next pass reads again from the last saved
                ' JobDsc checkpoint.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " + mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                        mstrErrorMessage + ControlChars.NewLine + _
                        GetRecordDetail(JobDsc), False)
                    Return False
                End If
                If (xmlNode Is Nothing) Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                    mstrErrorMessage + ControlChars.NewLine + _
                    GetRecordDetail(JobDsc), False)
                    Return False
                End If

                If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentRetrieved()
                ' The XML text is written as a "UDI" document for JobDsc; a False result aborts
                ' the pass.
                If Not moFileHandler.CreateIDEFDocument(xmlNode.OuterXml, _
                    "JobDsc", "UDI", 0) _
                Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving JobDsc IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                End If

                If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentSaved()

                ' Saved only at the next time change or after the loop.
                datLastTrtm = datTrtmLocal

            Loop While JobDsc.NextRec()

            If mblnFailure Then Return False

            ' Skipped when no group was opened; otherwise the last written JobDsc time becomes the
            ' checkpoint.
            If Not IsDefaultDate(datLastPass) Then
                SetLastDate("JobDsc", datLastTrtm)
            End If

            Return True

        Catch ex As Exception
            mblnFailure = True
            ' An exception here ends the pass; rows after the last saved JobDsc checkpoint are
            ' fetched again.
            mstrErrorMessage = "Error selecting data from table [JobDsc]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)
            Return False
        End Try

    End Function

#End Region

#Region " PartDat Methods "

    ' select and process a PartDat record
    Private Function SelectNewRecords(ByVal PartDat As quameTo.PartDat) As Boolean

        ' Same flow as the DefDat overload for PartDat rows and the "PartDat" checkpoint key.
        Dim datTrtmLocal As DateTime
        Dim datLastTrtm As DateTime
        Dim datLastPass As DateTime
        Dim xmlNode As XmlNode

        ' Reset local variables
        mblnFailure = False
        ' Reset because the error fields are shared across overloads.
        mstrErrorMessage = ""

        ' Make sure this exporter is enabled
        If (Not GetState("PartDat")) Then Return True
        If (Not mblnEnabled) Then Return True

        ' Check if there are missed transactions to process
        datLastPass = DefaultDate()
        datLastTrtm = GetLastDate("PartDat")

        ' First PartDat run: seed the checkpoint from the newest row at or before now.
        If (IsDefaultDate(datLastTrtm)) Then
            Try
                ' Retrieve the last PartDat.Trtm Transaction Time
                datLastTrtm = Now()
                SetLastDate("PartDat", datLastTrtm)

                PartDat.Buffer = 1
                PartDat.Trtm = datLastTrtm
                ' PFVersion45 tables are queried in UTC; the result is converted back to local.
                If PFVersion45() Then PartDat.Trtm = PartDat.Trtm.ToUniversalTime()
                PartDat.TrtmFlag = quameTo.SQLFlagConstants.WhereLessEqual Or quameTo.SQLFlagConstants.OrderByDescending
                If (PartDat.Find(moDatabase, 0)) Then
                    PartDat.FirstRec()
                    datLastTrtm = PartDat.Trtm
                    If PFVersion45() Then datLastTrtm = datLastTrtm.ToLocalTime()
                Else
                    ' Only a lost connection fails; an empty PartDat table keeps the current time
                    ' as start.
                    If Not moDatabase.CheckConnection(False) Then
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage + _
                            "Unable to find last transaction time from PartDat.  Using current time as start!", False)
                        Return False
                    End If
                End If
                ' No usable start time, so the pass ends with True.
                If (IsDefaultDate(datLastTrtm)) Then Return True
                SetLastDate("PartDat", datLastTrtm)

            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from PartDat.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)
                If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        ' Create xml document for each unprocessed PartDat transaction starting with the earliest
        Try
            ' Obtain all records from this table which are greater than the transaction time from the database
            PartDat.Buffer = 30000
            ' Only times after the checkpoint, oldest first, as for DefDat.
            PartDat.Trtm = datLastTrtm

            If PFVersion45() Then
                PartDat.Trtm = PartDat.Trtm.ToUniversalTime()
            End If

            ' Strictly newer PartDat rows, oldest time group first.
            PartDat.TrtmFlag = quameTo.SQLFlagConstants.WhereGreater Or quameTo.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                    "Select PartDat GE '" + PartDat.Trtm.ToString() + "'", False)
            End If

            ' No new PartDat rows: True if the connection is up, False if it is down.
            If (Not PartDat.Find(moDatabase, 0)) Then
                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "Query PartDat Transaction time GE '" + datLastTrtm.ToString() + "' returned no results.", False)
                End If

                If Not moDatabase.CheckConnection(False) Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, _
                        mstrErrorMessage, False)
                    Return False
                End If

                Return True
            End If

            PartDat.FirstRec()

            If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetStatusMessage("Processing PartDat table...")
            Do
                ResetErrors()

                ' Local time for the cut-off and checkpoint; the raw value marks the group.
                datTrtmLocal = PartDat.Trtm
                If PFVersion45() Then datTrtmLocal = datTrtmLocal.ToLocalTime()

                ' You have moved onto a new record with another tnx time - Save last time for next query!
                If (datLastPass <> PartDat.Trtm) Then
                    ' PartDat passes stop and save only when the time changes, keeping groups
                    ' whole in the checkpoint.
                    If Not mblnEnabled Then Exit Do

                    ' Let's Check the Queue size
                    If Not WaitForQueue("PartDat") Then Exit Do

                    ' The first row only opens a group; nothing is finished yet to save.
                    If Not IsDefaultDate(datLastPass) Then
                        SetLastDate("PartDat", datLastTrtm)
                    End If
                    datLastPass = PartDat.Trtm
                End If


                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "PartDat record retrieved for processing.  " + ControlChars.NewLine + _
                        datTrtmLocal.ToString() + ControlChars.NewLine + _
                        GetRecordDetail(PartDat), False)
                End If

                ' Do not attempt to reach past the query start time
                If (datTrtmLocal >= mdatQueryTime) Then
                    ' PartDat rows at or after mdatQueryTime are deferred; the loop exits so the
                    ' final save runs.
                    If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                            "Transacted after query already started - Skipped until next query" + _
                            "PartDat.Trtm(local): " + datTrtmLocal.ToString() + _
                            "Query Time(local): " + mdatQueryTime.ToString(), False)
                    End If
                    Exit Do
                End If

                If mintLoggingLevel >= EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, _
                        "Creating PartDat UDI XML document!" + ControlChars.NewLine + _
                        GetRecordDetail(PartDat), False)
                End If

                ' Create the UDI Document
                xmlNode = CreateUDIXml(PartDat)
                ' An XML build failure returns without saving, so the open PartDat group is read
                ' again next pass.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " + mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                        mstrErrorMessage + ControlChars.NewLine + _
                        GetRecordDetail(PartDat), False)
                    Return False
                End If
                If (xmlNode Is Nothing) Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, _
                    mstrErrorMessage + ControlChars.NewLine + _
                    GetRecordDetail(PartDat), False)
                    Return False
                End If

                If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentRetrieved()
                ' Writes the PartDat document; on failure the pass aborts with the checkpoint
                ' unchanged.
                If Not moFileHandler.CreateIDEFDocument(xmlNode.OuterXml, _
                    "PartDat", "UDI", 0) _
                Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving PartDat IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                End If

                If (moStatusEngine IsNot Nothing) Then moStatusEngine.SetDocumentSaved()

                ' Becomes the checkpoint at the next time change or after the loop.
                datLastTrtm = datTrtmLocal

            Loop While PartDat.NextRec()

            ' A failure flagged during the loop skips the final PartDat save.
            If mblnFailure Then Return False

            ' Saves the last written PartDat time unless the loop never opened a group.
            If Not IsDefaultDate(datLastPass) Then
                SetLastDate("PartDat", datLastTrtm)
            End If

            Return True

        Catch ex As Exception
            mblnFailure = True
            ' Exceptions leave the PartDat checkpoint at its last saved value for the next pass.
            mstrErrorMessage = "Error selecting data from table [PartDat]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)
            Return False
        End Try

    End Function

#End Region

End Class
