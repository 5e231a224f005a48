' Turns newly transacted records from several tables into UDI XML documents and writes each one to
' disk as an IDEF document, resuming each table from a date saved by name.
' CreateUDIXml_ForProcessState sets one cutoff time for the batch and then calls the
' SelectNewRecords overloads for PrcsStateDef and then PrcsStateLog, stopping at the first one
' that returns False. Each SelectNewRecords overload seeds a start date if none is saved and
' queries records from that date on. For each record it builds XML with CreateUDIXml and hands it
' to moFileHandler, saving a checkpoint through SetLastDate when the transaction time changes and
' again at the end. The class fields mblnFailure, mstrErrorMessage, mdatQueryTime and
' mintLoggingLevel are shared by all of them, so mdatQueryTime must be set by the batch entry
' point before any overload runs.
Imports System.Xml
Imports BelviMex.Utility.INI

Partial Public Class UDIReader

#Region " Class Level Variables "

#End Region

#Region " ProcessState Udi "

    Public Function CreateUDIXml_ForProcessState(ByVal BatchTime As Date) As Boolean

        ' The cutoff is taken once per batch, so every table in the batch compares its records
        ' against the same time; records stamped at or after it are left for a later batch.
        mdatQueryTime = CurrentTimeStamp(BatchTime)

        'Retrieve the detail logging option from the ini. Fillter for "1"
        mintLoggingLevel = IniFile.GetValue(HiveConstants.LocalMachine, moEventLogger.ComponentName, "LoggingLevelFilter", 1)

        ' Without a database connection the batch fails at once, before any logging, without
        ' setting mstrErrorMessage and without applying the offset below.
        If DatabaseConnected() = False Then
            Return False
        End If

        'Begin the try-catch
        Try
            If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Starting Processing Batch!", False)
            End If

            ' Offset to give AIM a chance to create its files.
            If mintSelectTimeOffset > 0 Then
                ' Worked example: with mintSelectTimeOffset at 30 and a cutoff of 10:00:00, the
                ' cutoff becomes 09:59:30, so records stamped in the last 30 seconds wait for the
                ' next batch. A zero or negative offset leaves the cutoff unchanged.
                mdatQueryTime = DateAdd(Microsoft.VisualBasic.DateInterval.Second, -mintSelectTimeOffset, mdatQueryTime)
            End If

            'Select new records in the PrcsStateDef and PrcsStateLog table
            If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Beginning to process PrcsStateDef table!", False)
            End If

            ' PrcsStateDef runs before PrcsStateLog; if it fails, the log table is not touched in
            ' this batch, and the reason set by the overload is appended from mstrErrorMessage.
            If SelectNewRecords(New BelviMex.Interop.quameTo.PrcsStateDef()) = False Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Selecting data from table [PrcsStateDef] failed!" & ControlChars.NewLine & mstrErrorMessage, False)
                Return False
            End If

            If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Beginning to process PrcsStateLog table!", False)
            End If

            ' The batch reaches this table only after the PrcsStateDef selection has returned
            ' True.
            If SelectNewRecords(New BelviMex.Interop.quameTo.PrcsStateLog()) = False Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Selecting data from table [PrcsStateLog] failed!" & ControlChars.NewLine & mstrErrorMessage, False)
                Return False
            End If

            If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Processing of UDI Documents Completed", False)
            End If

            ' Reached only when both selections returned True.
            Return True

        Catch anException As Exception
            ' Exceptions thrown in the steps above land here. The failure is recorded in the
            ' shared fields and passed to the status engine, if one is attached, with False as the
            ' second argument. The file-save failure in the overloads passes True instead.
            mblnFailure = True
            mstrErrorMessage = "Error creating new UDI Documents"
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, "Error creating new UDI documents from changes in table" & ControlChars.NewLine & anException.Message, False)
            If moStatusEngine IsNot Nothing Then
                moStatusEngine.SetDocumentError(mstrErrorMessage, False)
            End If
            Return False
        End Try
    End Function

#End Region

#Region " Select New Records "

    '*******************************************************************************************
    '* CoInf
    '*******************************************************************************************

    Private Function SelectNewRecords(ByVal CoInf As BelviMex.Interop.quameTo.CoInf) As Boolean

        ' local_stamp is the current record's time in local form, and utc_stamp is its raw Trtm.
        ' local_lastXmlTime is the raw Trtm of the time group now being processed. local_lastDate
        ' is the local time of the last record written to disk, and it becomes the saved
        ' checkpoint.
        Dim local_stamp As DateTime
        Dim local_lastXmlTime As DateTime
        Dim local_lastDate As DateTime
        Dim utc_stamp As DateTime

        ' The shared failure state is cleared on entry, so a failure left by an earlier table does
        ' not make the checks after CreateUDIXml or after the loop return False.
        mblnFailure = False
        mstrErrorMessage = ""

        ' A table switched off by GetState, or a reader with mblnEnabled cleared, counts as
        ' success with nothing done, so a caller goes on to its next table.
        If GetState("CoInf") = False Then
            Return True
        End If
        If mblnEnabled = False Then
            Return True
        End If

        ' Starting local_lastXmlTime at the default date marks that no time group has been entered
        ' yet; the checkpoint saves later on are skipped while it still holds this value.
        local_lastXmlTime = DefaultDate()
        local_lastDate = GetLastDate("CoInf")

        ' With no saved date, a start point must be seeded. Now is stored first, so that if the
        ' seed query fails the saved start is the current time, as the warning says, and the next
        ' run skips seeding.
        If IsDefaultDate(local_lastDate) Then
            Try
                local_lastDate = Now()
                SetLastDate("CoInf", local_lastDate)

                ' The seed query sets a buffer of 1 and a different flag value from the main
                ' query. The time of the first record it returns replaces Now as the start date.
                CoInf.Buffer = 1
                CoInf.Trtm = local_lastDate
                If PFVersion45() = True Then
                    CoInf.Trtm = CoInf.Trtm.ToUniversalTime
                End If
                CoInf.TrtmFlag = 2 + 512

                ' A False result from Find is either no matching record or a failed query.
                ' CheckConnection tells the two apart, and only a live connection lets the Now
                ' start stand.
                If (CoInf.Find(moDatabase, 0)) Then
                    CoInf.FirstRec()
                    local_lastDate = CoInf.Trtm
                    If PFVersion45() = True Then
                        ' Local time stamp.
                        local_lastDate = local_lastDate.ToLocalTime()
                    End If
                Else
                    If moDatabase.CheckConnection(False) Then
                        '' This is the only case where we sucessfully execute a query
                        '' but had no results.
                    Else
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from CoInf.  Using current time as start!", False)
                        Return False
                    End If
                End If
                ' If the found record carries the default date, the method returns True without
                ' saving it, so the Now value stored above stays as the start.
                If IsDefaultDate(local_lastDate) Then
                    Return True
                End If
                SetLastDate("CoInf", local_lastDate)
            Catch anException As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from CoInf.  Will retry."
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage & ControlChars.NewLine & anException.Message, False)
                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If
                Return False
            End Try
        End If

        Try
            Dim node As XmlNode

            ' The main query selects from the start date on (its log line calls this GE) with a
            ' larger buffer value than the seed query. When PFVersion45 is true, the local start
            ' date is turned into UTC before querying.
            CoInf.Buffer = 30000
            CoInf.Trtm = local_lastDate
            If PFVersion45() = True Then
                ' First native QSI time stamp converted to .Net utc time stamp. 
                CoInf.Trtm = CoInf.Trtm.ToUniversalTime  ' convert to a utc time stamp to be queried.
            End If
            CoInf.TrtmFlag = 2 + 256
            If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Select CoInf GE '" & CoInf.Trtm.ToString() & "'", False)
            End If

            ' An empty result counts as success only while the connection is up; otherwise it is
            ' treated as a lost connection and the checkpoint is left unchanged.
            If CoInf.Find(moDatabase, 0) = False Then
                If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Query CoInf Transaction time GE '" & local_lastDate.ToString() & "' returned no results.", False)
                End If
                If moDatabase.CheckConnection(False) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If
                Return True
            End If

            CoInf.FirstRec()
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing CoInf table...")

            ' Records are handled in the order NextRec returns them. A checkpoint is saved only
            ' when a new Trtm value begins, and it holds the local time of the last record of the
            ' previous group. Example with times T1, T1, T2: the first record enters T1 without a
            ' save because local_lastXmlTime is still default. The second stays in T1. The third
            ' enters T2 and saves T1, and after the loop T2 is saved.
            Do
                Call ResetErrors()

                local_stamp = CoInf.Trtm
                If PFVersion45() = True Then
                    ' Local time stamp.
                    local_stamp = local_stamp.ToLocalTime()
                End If

                utc_stamp = CoInf.Trtm
                ' local_lastXmlTime and utc_stamp both hold raw Trtm values, so the group test is
                ' not affected by the local conversion above.
                If local_lastXmlTime <> utc_stamp Then
                    ' Disabling the reader, or a False result from WaitForQueue, stops the loop at
                    ' a group boundary before any record of the new group is written. The code
                    ' after the loop then saves local_lastDate, which still belongs to the last
                    ' finished group.
                    If mblnEnabled = False Then
                        Exit Do
                    End If
                    If WaitForQueue("CoInf") = False Then
                        Exit Do
                    End If
                    If IsDefaultDate(local_lastXmlTime) = False Then
                        SetLastDate("CoInf", local_lastDate)
                    End If
                    local_lastXmlTime = CoInf.Trtm
                End If

                If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                    "CoInf record retrieved for processing.  " & ControlChars.NewLine & _
                    local_stamp.ToString() & ControlChars.NewLine & _
                    GetRecordDetail(CoInf), False)
                End If

                ' The first record at or after the batch cutoff ends the loop, so nothing after it
                ' is written in this batch. local_lastDate is not moved to it, so the next run
                ' queries it again.
                If local_stamp >= mdatQueryTime Then
                    If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & "CoInf.Trtm(local): " & local_stamp.ToString() & "Query Time(local): " & mdatQueryTime.ToString(), False)
                    End If
                    Exit Do
                End If

                If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Creating CoInf UDI XML document!" & ControlChars.NewLine & _
                    GetRecordDetail(CoInf), False)
                End If

                ' CreateUDIXml signals errors through the shared mblnFailure and mstrErrorMessage
                ' rather than its return value, so the flag is tested before the node.
                node = CreateUDIXml(CoInf)
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & ControlChars.NewLine & _
                    GetRecordDetail(CoInf), False)
                    Return False
                End If

                '*************************   
                'Potential Symptom of partially corrupted or still writing record. Do not Update the external Data Source, Will try to create an XML again. 
                '*************************
                If node Is Nothing Then
                    ' Returning here leaves the saved date at the last checkpoint, so the next
                    ' query from that date selects this record again.
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & ControlChars.NewLine & _
                    GetRecordDetail(CoInf), False)
                    Return False
                End If

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentRetrieved()
                End If

                ' Create IDEF document from the XmlNode
                If moFileHandler.CreateIDEFDocument(node.OuterXml, "CoInf", "UDI", 0) = False Then
                    ' A failed write stops the whole table at this record and leaves the
                    ' checkpoint where it was.
                    mblnFailure = True
                    mstrErrorMessage = "Error saving CoInf IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If moStatusEngine IsNot Nothing Then
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If
                    Return False
                End If

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentSaved()
                End If

                ' local_lastDate moves forward only after the document has been written, so the
                ' checkpoint never passes a record that was not saved.
                local_lastDate = local_stamp
            Loop While CoInf.NextRec()

            ' The loop can also end through Exit Do; if the failure flag is set at that point, the
            ' method returns False without saving the checkpoint.
            If mblnFailure Then
                Return False
            End If

            ' After a clean end, the local time of the last written record is saved. If no group
            ' was entered, for example because WaitForQueue refused the first record, nothing is
            ' saved.
            If IsDefaultDate(local_lastXmlTime) = False Then
                SetLastDate("CoInf", local_lastDate)
            End If

            Return True
        Catch anException As Exception
            ' An exception in the main query or the loop returns False without saving, so the next
            ' run resumes from the last checkpoint; unlike the seed failure, the status engine is
            ' not told.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [CoInf]"
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage & ControlChars.NewLine & anException.Message, False)
            Return False
        End Try
    End Function


    '*******************************************************************************************
    '* DivInf
    '*******************************************************************************************


    Private Function SelectNewRecords(ByVal DivInf As BelviMex.Interop.quameTo.DivInf) As Boolean

        ' Same scheme as the CoInf overload, with "DivInf" as the key for GetState, GetLastDate,
        ' SetLastDate and WaitForQueue and as the IDEF document name; a change to the checkpoint
        ' logic here must be repeated in the other overloads.
        Dim local_stamp As DateTime
        Dim local_lastXmlTime As DateTime
        Dim local_lastDate As DateTime
        Dim utc_stamp As DateTime

        mblnFailure = False
        mstrErrorMessage = ""

        If GetState("DivInf") = False Then
            Return True
        End If
        If mblnEnabled = False Then
            Return True
        End If

        local_lastXmlTime = DefaultDate()
        local_lastDate = GetLastDate("DivInf")

        If IsDefaultDate(local_lastDate) Then
            Try
                ' Now is saved before the seed query, so a dropped connection or an exception
                ' still leaves a usable start date for the next run.
                local_lastDate = Now()
                SetLastDate("DivInf", local_lastDate)

                DivInf.Buffer = 1
                DivInf.Trtm = local_lastDate
                If PFVersion45() = True Then
                    DivInf.Trtm = DivInf.Trtm.ToUniversalTime
                End If
                DivInf.TrtmFlag = 2 + 512

                ' Find is called with a single-record buffer here, so FirstRec gives the only
                ' record the seed needs.
                If (DivInf.Find(moDatabase, 0)) Then
                    DivInf.FirstRec()
                    local_lastDate = DivInf.Trtm
                    If PFVersion45() = True Then
                        ' Local time stamp.
                        local_lastDate = local_lastDate.ToLocalTime()
                    End If
                Else
                    If moDatabase.CheckConnection(False) Then
                        '' This is the only case where we sucessfully execute a query
                        '' but had no results.
                    Else
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from DivInf.  Using current time as start!", False)
                        Return False
                    End If
                End If
                If IsDefaultDate(local_lastDate) Then
                    Return True
                End If
                SetLastDate("DivInf", local_lastDate)
            Catch anException As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from DivInf.  Will retry."
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage & ControlChars.NewLine & anException.Message, False)
                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If
                Return False
            End Try
        End If

        Try
            Dim node As XmlNode

            ' The main query reuses the DivInf object from the seed step. Buffer, Trtm and
            ' TrtmFlag are all set again here, so no seed value carries over.
            DivInf.Buffer = 30000
            DivInf.Trtm = local_lastDate
            If PFVersion45() = True Then
                ' First native QSI time stamp converted to .Net utc time stamp. 
                DivInf.Trtm = DivInf.Trtm.ToUniversalTime  ' convert to a utc time stamp to be queried.
            End If
            DivInf.TrtmFlag = 2 + 256
            If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Select DivInf GE '" & DivInf.Trtm.ToString() & "'", False)
            End If

            If DivInf.Find(moDatabase, 0) = False Then
                If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Query DivInf Transaction time GE '" & local_lastDate.ToString() & "' returned no results.", False)
                End If
                ' A lost connection here returns False with the saved date unchanged, so the same
                ' range is queried again next run.
                If moDatabase.CheckConnection(False) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If
                Return True
            End If

            DivInf.FirstRec()
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing DivInf table...")

            Do
                Call ResetErrors()

                local_stamp = DivInf.Trtm
                If PFVersion45() = True Then
                    ' Local time stamp.
                    local_stamp = local_stamp.ToLocalTime()
                End If

                utc_stamp = DivInf.Trtm
                ' A new Trtm value starts a group. The previous group's last local time is saved
                ' before the first record of this group is written, and only once a group has been
                ' entered.
                If local_lastXmlTime <> utc_stamp Then
                    If mblnEnabled = False Then
                        Exit Do
                    End If
                    If WaitForQueue("DivInf") = False Then
                        Exit Do
                    End If
                    If IsDefaultDate(local_lastXmlTime) = False Then
                        SetLastDate("DivInf", local_lastDate)
                    End If
                    local_lastXmlTime = DivInf.Trtm
                End If

                If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                    "DivInf record retrieved for processing.  " & ControlChars.NewLine & _
                    local_stamp.ToString() & ControlChars.NewLine & _
                    GetRecordDetail(DivInf), False)
                End If

                ' Example: with a cutoff of 09:59:30, a record stamped 09:59:45 local ends the
                ' loop, while one at 09:59:29 is written.
                If local_stamp >= mdatQueryTime Then
                    If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & "DivInf.Trtm(local): " & local_stamp.ToString() & "Query Time(local): " & mdatQueryTime.ToString(), False)
                    End If
                    Exit Do
                End If

                If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Creating DivInf UDI XML document!" & ControlChars.NewLine & _
                    GetRecordDetail(DivInf), False)
                End If

                node = CreateUDIXml(DivInf)
                ' A failure flagged by CreateUDIXml gets a prefix added to the message it set, and
                ' the method returns before anything is written for this record.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & ControlChars.NewLine & _
                    GetRecordDetail(DivInf), False)
                    Return False
                End If

                '*************************   
                'Potential Symptom of partially corrupted or still writing record. Do not Update the external Data Source, Will try to create an XML again. 
                '*************************
                If node Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & ControlChars.NewLine & _
                    GetRecordDetail(DivInf), False)
                    Return False
                End If

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentRetrieved()
                End If

                ' Create IDEF document from the XmlNode
                If moFileHandler.CreateIDEFDocument(node.OuterXml, "DivInf", "UDI", 0) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving DivInf IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If moStatusEngine IsNot Nothing Then
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If
                    Return False
                End If

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentSaved()
                End If

                ' The checkpoint moves to this record only after its IDEF document was saved and
                ' the status engine was told.
                local_lastDate = local_stamp
            Loop While DivInf.NextRec()

            If mblnFailure Then
                Return False
            End If

            ' The final save covers the last group, which no later change of Trtm would have saved
            ' inside the loop.
            If IsDefaultDate(local_lastXmlTime) = False Then
                SetLastDate("DivInf", local_lastDate)
            End If

            Return True
        Catch anException As Exception
            ' Exceptions here leave mstrErrorMessage with a table-specific text that
            ' CreateUDIXml_ForProcessState-style callers append to their own failure log.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [DivInf]"
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage & ControlChars.NewLine & anException.Message, False)
            Return False
        End Try
    End Function


    '*******************************************************************************************
    '* SiteInf
    '*******************************************************************************************


    Private Function SelectNewRecords(ByVal SiteInf As BelviMex.Interop.quameTo.SiteInf) As Boolean

        ' Same flow as the CoInf and DivInf overloads, keyed by "SiteInf". The four dates keep the
        ' same roles: local_lastDate is the local checkpoint, and local_lastXmlTime and utc_stamp
        ' hold raw Trtm values.
        Dim local_stamp As DateTime
        Dim local_lastXmlTime As DateTime
        Dim local_lastDate As DateTime
        Dim utc_stamp As DateTime

        mblnFailure = False
        mstrErrorMessage = ""

        ' A switched-off table or a disabled reader returns True before any query, so the saved
        ' date is left untouched.
        If GetState("SiteInf") = False Then
            Return True
        End If
        If mblnEnabled = False Then
            Return True
        End If

        local_lastXmlTime = DefaultDate()
        local_lastDate = GetLastDate("SiteInf")

        If IsDefaultDate(local_lastDate) Then
            Try
                ' When PFVersion45 is true, the seed time is converted to UTC only in the Trtm
                ' field; local_lastDate stays in local time, which is the form the checkpoint is
                ' saved in.
                local_lastDate = Now()
                SetLastDate("SiteInf", local_lastDate)

                SiteInf.Buffer = 1
                SiteInf.Trtm = local_lastDate
                If PFVersion45() = True Then
                    SiteInf.Trtm = SiteInf.Trtm.ToUniversalTime
                End If
                SiteInf.TrtmFlag = 2 + 512

                If (SiteInf.Find(moDatabase, 0)) Then
                    SiteInf.FirstRec()
                    local_lastDate = SiteInf.Trtm
                    If PFVersion45() = True Then
                        ' Local time stamp.
                        local_lastDate = local_lastDate.ToLocalTime()
                    End If
                Else
                    If moDatabase.CheckConnection(False) Then
                        '' This is the only case where we sucessfully execute a query
                        '' but had no results.
                    Else
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from SiteInf.  Using current time as start!", False)
                        Return False
                    End If
                End If
                ' Returning True here ends the call without running the main query; the next run
                ' starts from the saved Now.
                If IsDefaultDate(local_lastDate) Then
                    Return True
                End If
                SetLastDate("SiteInf", local_lastDate)
            Catch anException As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from SiteInf.  Will retry."
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage & ControlChars.NewLine & anException.Message, False)
                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If
                Return False
            End Try
        End If

        Try
            Dim node As XmlNode

            ' The query starts from local_lastDate, either the seed time found above or the
            ' checkpoint saved by an earlier run.
            SiteInf.Buffer = 30000
            SiteInf.Trtm = local_lastDate
            If PFVersion45() = True Then
                ' First native QSI time stamp converted to .Net utc time stamp. 
                SiteInf.Trtm = SiteInf.Trtm.ToUniversalTime  ' convert to a utc time stamp to be queried.
            End If
            SiteInf.TrtmFlag = 2 + 256
            If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Select SiteInf GE '" & SiteInf.Trtm.ToString() & "'", False)
            End If

            If SiteInf.Find(moDatabase, 0) = False Then
                If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Query SiteInf Transaction time GE '" & local_lastDate.ToString() & "' returned no results.", False)
                End If
                If moDatabase.CheckConnection(False) = False Then
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If
                Return True
            End If

            SiteInf.FirstRec()
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing SiteInf table...")

            Do
                Call ResetErrors()

                local_stamp = SiteInf.Trtm
                If PFVersion45() = True Then
                    ' Local time stamp.
                    local_stamp = local_stamp.ToLocalTime()
                End If

                utc_stamp = SiteInf.Trtm
                ' Records that share a Trtm value skip this block, so WaitForQueue is called once
                ' per time group rather than once per record.
                If local_lastXmlTime <> utc_stamp Then
                    If mblnEnabled = False Then
                        Exit Do
                    End If
                    If WaitForQueue("SiteInf") = False Then
                        Exit Do
                    End If
                    If IsDefaultDate(local_lastXmlTime) = False Then
                        SetLastDate("SiteInf", local_lastDate)
                    End If
                    local_lastXmlTime = SiteInf.Trtm
                End If

                If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, _
                    "SiteInf record retrieved for processing.  " & ControlChars.NewLine & _
                    local_stamp.ToString() & ControlChars.NewLine & _
                    GetRecordDetail(SiteInf), False)
                End If

                ' Because both sides are local times here, the cutoff test stays correct whether
                ' or not PFVersion45 changed the record's Trtm.
                If local_stamp >= mdatQueryTime Then
                    If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                        moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & "SiteInf.Trtm(local): " & local_stamp.ToString() & "Query Time(local): " & mdatQueryTime.ToString(), False)
                    End If
                    Exit Do
                End If

                If mintLoggingLevel >= BelviMex.Diagnostics.EventLogger.EventSeverity.Information Then
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Information, "Creating SiteInf UDI XML document!" & ControlChars.NewLine & _
                    GetRecordDetail(SiteInf), False)
                End If

                node = CreateUDIXml(SiteInf)
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & ControlChars.NewLine & _
                    GetRecordDetail(SiteInf), False)
                    Return False
                End If

                '*************************   
                'Potential Symptom of partially corrupted or still writing record. Do not Update the external Data Source, Will try to create an XML again. 
                '*************************
                If node Is Nothing Then
                    ' The failure flag is set so the caller logs this table as failed, and the
                    ' unchanged checkpoint makes the next run retry the record.
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & ControlChars.NewLine & _
                    GetRecordDetail(SiteInf), False)
                    Return False
                End If

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentRetrieved()
                End If

                ' Create IDEF document from the XmlNode
                If moFileHandler.CreateIDEFDocument(node.OuterXml, "SiteInf", "UDI", 0) = False Then
                    ' The status engine receives True as the second argument for this write
                    ' failure, while the seed-step and batch-level errors pass False.
                    mblnFailure = True
                    mstrErrorMessage = "Error saving SiteInf IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If moStatusEngine IsNot Nothing Then
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If
                    Return False
                End If

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentSaved()
                End If

                ' Records in the same time group each move local_lastDate, but it is saved only at
                ' the next group change or after the loop.
                local_lastDate = local_stamp
            Loop While SiteInf.NextRec()

            If mblnFailure Then
                Return False
            End If

            ' If the loop ended at the cutoff after entering a group, this save writes the last
            ' written record's local time. If that group wrote nothing, it writes the start date
            ' back unchanged.
            If IsDefaultDate(local_lastXmlTime) = False Then
                SetLastDate("SiteInf", local_lastDate)
            End If

            Return True
        Catch anException As Exception
            ' As in the other overloads, an exception returns False without touching the saved
            ' date, so the whole range from the last checkpoint is read again next run.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [SiteInf]"
            moEventLogger.LogEvent(BelviMex.Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage & ControlChars.NewLine & anException.Message, False)
            Return False
        End Try
    End Function

#End Region

End Class
