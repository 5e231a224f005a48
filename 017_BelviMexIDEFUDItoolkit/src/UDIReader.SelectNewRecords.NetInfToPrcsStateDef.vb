Imports System
Imports BelviMex.Diagnostics
Imports BelviMex.IDEF
Imports BelviMex.Timers
Imports BelviMex.Utilities

Imports iDA60 = BelviMex.Interop.quameTo
Imports Idea60 = BelviMex.ProcessAnalyzer.Document60
Imports EventSeverity = BelviMex.Diagnostics.EventLogger.EventSeverity

Partial Public Class UDIReader

#Region " DB Data Retrieval "

#Region " Current Production Data "

#Region " SelectNewRecords "

#Region " NetInf "

    ''' <summary>
    ''' Exports NetInf records changed since the stored checkpoint as UDI documents, then
    ''' advances the checkpoint. Returns True when the table or the module is disabled or
    ''' nothing is new. Returns False on any failure, with mstrErrorMessage set.
    ''' </summary>
    Private Function SelectNewRecords(ByVal NetInf As iDA60.NetInf) As Boolean

        ' Initialize variables.
        mblnFailure = False
        mstrErrorMessage = ""

        ' Make sure we are enabled for this table.
        If Not GetState("NetInf") Then
            ' A table that is switched off is not treated as a failure.
            Return True
        End If

        Dim datBreakTime As Date

        ' Check whether the module is enabled.
        If Not mblnEnabled Then
            Return True
        End If

        ' Get the starting position.
        datBreakTime = DefaultDate()
        ' A default date here means no checkpoint is stored yet for this table.
        Dim datStartTime As Date = GetLastDate("NetInf")

        If IsDefaultDate(datStartTime) Then
            ' With no stored checkpoint this is a first run, and earlier records are never
            ' exported. The current time is saved before probing, so a failed probe still
            ' leaves a start, and the next run does not move forward to a later now.
            Try

                ' Get the current time.
                datStartTime = Now()

                ' Save the starting position so that we can run UDI once without processing anything.
                SetLastDate("NetInf", datStartTime)

                ' Find a NetInf transaction greater than "now".
                NetInf.Buffer = 1
                ' Only the first record at or after the current time is needed. Its Trtm,
                ' converted to local under PFVersion45, replaces the current time as the
                ' start.
                NetInf.Trtm = datStartTime
                If PFVersion45() Then NetInf.Trtm = NetInf.Trtm.ToUniversalTime()
                NetInf.TrtmFlag = iDA60.SQLFlagConstants.WhereEqual Or iDA60.SQLFlagConstants.WhereGreaterEqual

                ' Find a record greater than Now.
                If NetInf.Find(moDatabase, 0) Then
                    NetInf.FirstRec()
                    datStartTime = NetInf.Trtm
                    If PFVersion45() Then datStartTime = datStartTime.ToLocalTime()
                ElseIf Not moDatabase.CheckConnection(False) Then
                    ' Database is down.  We cannot get an accurate start for our next run.  Sleep until the database is back up in hopes that there are no specification changes!
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from NetInf.  Using current time as start!", False)
                    ' The checkpoint saved from the current time a moment ago stays in place.
                    Return False
                End If

                ' Using current time we found no records in the transaction database so exit reader now!
                If IsDefaultDate(datStartTime) Then
                    Return True
                End If

                ' Save the start time in the state table.
                SetLastDate("NetInf", datStartTime)
            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from NetInf.  Will retry."
                moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage + vbNewLine + ex.Message, False)
                If Not moStatusEngine Is Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If
                ' Any exception in the first-run block returns False, and the checkpoint saved
                ' from the current time may already be stored.
                Return False
            End Try
        End If

        Try

            ' Get the records newer than the last check.
            NetInf.Buffer = 30000
            ' datStartTime is the local time of the last record written on an earlier pass.
            NetInf.Trtm = datStartTime

            ' Convert back to UTC
            If PFVersion45() Then NetInf.Trtm = NetInf.Trtm.ToUniversalTime()

            ' Only times after the checkpoint, oldest first: the checkpoint is saved only when
            ' every record of its time has been written, and the loop relies on ascending times.
            NetInf.TrtmFlag = iDA60.SQLFlagConstants.WhereGreater Or iDA60.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventSeverity.Information, "Select NetInf GE '" & NetInf.Trtm.ToString() & "'", False)
            End If

            If Not NetInf.Find(moDatabase, 0) Then
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventSeverity.Information, "Query NetInf Transaction time GE '" & datStartTime.ToString() & "' returned no results.", False)
                End If
                ' An empty result can also mean a lost connection. CheckConnection tells the
                ' two apart, so only a real outage is reported as a failure.
                If Not moDatabase.CheckConnection(False) Then
                    ' Database is down.  We cannot get an accurate start for our next run.  Sleep until the database is back up in hopes that there are no specification changes!
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If
                ' Nothing new counts as success and leaves the checkpoint as it is.
                Return True
            End If

            ' Go to the first record.
            NetInf.FirstRec()

            ' Cycle through newly found records.
            If Not moStatusEngine Is Nothing Then moStatusEngine.SetStatusMessage("Processing NetInf table...")

            Dim datCheck As Date
            Dim datLock As Date
            Dim xmlUDIDocument As Xml.XmlNode


            Do
                ResetErrors()

                datCheck = NetInf.Trtm

                ' datCheck is local time; it is compared with mdatQueryTime and stored as the
                ' checkpoint. datLock keeps the raw Trtm form, so group comparisons never mix
                ' local and raw values.
                If PFVersion45() Then datCheck = datCheck.ToLocalTime()

                ' A change in the raw Trtm value starts a new timestamp group. The checkpoint
                ' moves only at these group boundaries, so every record that shares a
                ' timestamp is written before the saved time passes it. Example: checkpoint
                ' 09:59, records A and B at 10:00:00 and C at 10:00:05. A opens a group and
                ' nothing is saved. B continues that group. C saves 10:00:00 before it is
                ' processed. The save after the loop then stores 10:00:05.
                datLock = NetInf.Trtm

                ' Check the lock times and wait for a while if they are different.
                If datBreakTime <> datLock Then
                    If Not mblnEnabled Then Exit Do
                    ' Leaving here stops before any record of the new group is written, so the
                    ' save after the loop records only finished groups.
                    If Not WaitForQueue("NetInf") Then Exit Do
                    If Not IsDefaultDate(datBreakTime) Then
                        ' datBreakTime still holds the default only on the first record, so
                        ' the first boundary saves nothing. Later boundaries save the local
                        ' time of the last record written.
                        SetLastDate("NetInf", datStartTime)
                    End If
                    datBreakTime = NetInf.Trtm
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventSeverity.Information, "NetInf record retrieved for processing.  " & vbNewLine & datCheck.ToString() & vbNewLine & GetRecordDetail(NetInf), False)
                End If

                ' Skip any transactions that have occurred since we reset the start time.
                If datCheck >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventSeverity.Information, "Transacted after query already started - Skipped until next query" & "NetInf.Trtm(local): " & datCheck.ToString() & "Query Time(local): " & mdatQueryTime.ToString(), False)
                    End If
                    ' This exits the loop instead of skipping one record. datStartTime still
                    ' holds the last written time, so the save after the loop leaves this
                    ' record and every later one for the next pass.
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventSeverity.Information, "Creating NetInf UDI XML document!" & vbNewLine & GetRecordDetail(NetInf), False)
                End If

                xmlUDIDocument = CreateUDIXml(NetInf)

                ' The flag is checked first because CreateUDIXml can report failure through
                ' mblnFailure, and its message is kept behind the prefix.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(NetInf), False)
                    ' Returning here skips every checkpoint save. The next pass restarts from
                    ' the last saved boundary, and files already written since then are
                    ' written again.
                    Return False
                End If

                ' A Nothing result without the flag is treated as a bad record. Failing
                ' without moving the checkpoint makes the next pass try the same record again.
                If xmlUDIDocument Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(NetInf), False)
                    Return False
                End If

                If Not moStatusEngine Is Nothing Then
                    moStatusEngine.SetDocumentRetrieved()
                End If

                ' Save UDI Xml document to the hard disk.
                If Not moFileHandler.CreateIDEFDocument(xmlUDIDocument.OuterXml, "NetInf", "UDI", 0) Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving NetInf IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage, False)
                    If Not moStatusEngine Is Nothing Then
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If
                    Return False
                End If

                If Not moStatusEngine Is Nothing Then
                    moStatusEngine.SetDocumentSaved()
                End If

                ' Save last processing time.
                datStartTime = datCheck

            Loop While NetInf.NextRec()

            ' If we stopped because of an error then don't save any more info.
            If mblnFailure Then
                ' This is reached after an Exit Do or after the last record. The Exit Do paths
                ' do not return by themselves, so a failure flagged during the loop still
                ' keeps the checkpoint unchanged.
                Return False
            End If

            ' Save the new start position and return success.
            If Not IsDefaultDate(datBreakTime) Then
                ' datBreakTime is still the default only when the loop left on its first
                ' record, before anything was written. The stored checkpoint then stays as it
                ' was.
                SetLastDate("NetInf", datStartTime)
            End If
            Return True
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [NetInf]"
            moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage & vbNewLine & ex.Message, False)
            Return False
        End Try

    End Function

#End Region

#Region " WkstInf "

    ''' <summary>
    ''' Same steps as the NetInf overload, applied to WkstInf under its own checkpoint name.
    ''' </summary>
    Private Function SelectNewRecords(ByVal WkstInf As iDA60.WkstInf) As Boolean

        ' Initialize variables.
        mblnFailure = False
        mstrErrorMessage = ""

        ' Make sure we are enabled for this table.
        If Not GetState("WkstInf") Then
            Return True
        End If

        Dim datBreakTime As Date

        ' Check whether the module is enabled.
        If Not mblnEnabled Then
            Return True
        End If

        ' Get the starting position.
        datBreakTime = DefaultDate()
        Dim datStartTime As Date = GetLastDate("WkstInf")

        ' With no stored checkpoint this is a first run. WkstInf records older than the
        ' current time are never exported.
        If IsDefaultDate(datStartTime) Then
            Try

                ' Get the current time.
                datStartTime = Now()

                ' Save the starting position so that we can run UDI once without processing anything.
                SetLastDate("WkstInf", datStartTime)

                ' Find a WkstInf transaction greater than "now".
                WkstInf.Buffer = 1
                WkstInf.Trtm = datStartTime
                If PFVersion45() Then WkstInf.Trtm = WkstInf.Trtm.ToUniversalTime()
                WkstInf.TrtmFlag = iDA60.SQLFlagConstants.WhereEqual Or iDA60.SQLFlagConstants.WhereGreaterEqual

                ' Find a record greater than Now.
                If WkstInf.Find(moDatabase, 0) Then
                    WkstInf.FirstRec()
                    datStartTime = WkstInf.Trtm
                    If PFVersion45() Then datStartTime = datStartTime.ToLocalTime()
                ElseIf Not moDatabase.CheckConnection(False) Then
                    ' Database is down.  We cannot get an accurate start for our next run.  Sleep until the database is back up in hopes that there are no specification changes!
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from WkstInf.  Using current time as start!", False)
                    Return False
                End If

                ' Using current time we found no records in the transaction database so exit reader now!
                If IsDefaultDate(datStartTime) Then
                    Return True
                End If

                ' Save the start time in the state table.
                SetLastDate("WkstInf", datStartTime)
            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from WkstInf.  Will retry."
                moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage + vbNewLine + ex.Message, False)
                If Not moStatusEngine Is Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If
                Return False
            End Try
        End If

        Try

            ' Get the records newer than the last check.
            WkstInf.Buffer = 30000
            WkstInf.Trtm = datStartTime

            ' Convert back to UTC
            If PFVersion45() Then WkstInf.Trtm = WkstInf.Trtm.ToUniversalTime()

            ' Only times after the checkpoint, oldest first, as for NetInf.
            WkstInf.TrtmFlag = iDA60.SQLFlagConstants.WhereGreater Or iDA60.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventSeverity.Information, "Select WkstInf GE '" & WkstInf.Trtm.ToString() & "'", False)
            End If

            If Not WkstInf.Find(moDatabase, 0) Then
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventSeverity.Information, "Query WkstInf Transaction time GE '" & datStartTime.ToString() & "' returned no results.", False)
                End If
                If Not moDatabase.CheckConnection(False) Then
                    ' Database is down.  We cannot get an accurate start for our next run.  Sleep until the database is back up in hopes that there are no specification changes!
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If
                Return True
            End If

            ' Go to the first record.
            WkstInf.FirstRec()

            ' Cycle through newly found records.
            If Not moStatusEngine Is Nothing Then moStatusEngine.SetStatusMessage("Processing WkstInf table...")

            Dim datCheck As Date
            Dim datLock As Date
            Dim xmlUDIDocument As Xml.XmlNode


            Do
                ResetErrors()

                datCheck = WkstInf.Trtm

                If PFVersion45() Then datCheck = datCheck.ToLocalTime()

                ' The raw Trtm marks the group boundary, and the checkpoint advances only when
                ' the group changes.
                datLock = WkstInf.Trtm

                ' Check the lock times and wait for a while if they are different.
                If datBreakTime <> datLock Then
                    If Not mblnEnabled Then Exit Do
                    If Not WaitForQueue("WkstInf") Then Exit Do
                    If Not IsDefaultDate(datBreakTime) Then
                        SetLastDate("WkstInf", datStartTime)
                    End If
                    datBreakTime = WkstInf.Trtm
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventSeverity.Information, "WkstInf record retrieved for processing.  " & vbNewLine & datCheck.ToString() & vbNewLine & GetRecordDetail(WkstInf), False)
                End If

                ' Skip any transactions that have occurred since we reset the start time.
                If datCheck >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventSeverity.Information, "Transacted after query already started - Skipped until next query" & "WkstInf.Trtm(local): " & datCheck.ToString() & "Query Time(local): " & mdatQueryTime.ToString(), False)
                    End If
                    ' Later records stay for the next pass, because the checkpoint after the
                    ' loop still holds the last written time.
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventSeverity.Information, "Creating WkstInf UDI XML document!" & vbNewLine & GetRecordDetail(WkstInf), False)
                End If

                xmlUDIDocument = CreateUDIXml(WkstInf)

                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(WkstInf), False)
                    ' No checkpoint is saved, so the next pass starts again from the last
                    ' saved boundary.
                    Return False
                End If

                If xmlUDIDocument Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(WkstInf), False)
                    Return False
                End If

                If Not moStatusEngine Is Nothing Then
                    moStatusEngine.SetDocumentRetrieved()
                End If

                ' Save UDI Xml document to the hard disk.
                If Not moFileHandler.CreateIDEFDocument(xmlUDIDocument.OuterXml, "WkstInf", "UDI", 0) Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving WkstInf IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage, False)
                    If Not moStatusEngine Is Nothing Then
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If
                    Return False
                End If

                If Not moStatusEngine Is Nothing Then
                    moStatusEngine.SetDocumentSaved()
                End If

                ' Save last processing time.
                datStartTime = datCheck

            Loop While WkstInf.NextRec()

            ' If we stopped because of an error then don't save any more info.
            If mblnFailure Then
                Return False
            End If

            ' Save the new start position and return success.
            If Not IsDefaultDate(datBreakTime) Then
                SetLastDate("WkstInf", datStartTime)
            End If
            Return True
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [WkstInf]"
            moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage & vbNewLine & ex.Message, False)
            Return False
        End Try

    End Function

#End Region

#Region " NccLim "

    ''' <summary>
    ''' Same steps as the NetInf overload, applied to NccLim under its own checkpoint name.
    ''' </summary>
    Private Function SelectNewRecords(ByVal NccLim As iDA60.NccLim) As Boolean

        ' Initialize variables.
        mblnFailure = False
        mstrErrorMessage = ""

        ' Make sure we are enabled for this table.
        If Not GetState("NccLim") Then
            Return True
        End If

        Dim datBreakTime As Date

        ' Check whether the module is enabled.
        If Not mblnEnabled Then
            Return True
        End If

        ' Get the starting position.
        datBreakTime = DefaultDate()
        Dim datStartTime As Date = GetLastDate("NccLim")

        ' With no stored checkpoint this is a first run. NccLim records older than the current
        ' time are never exported.
        If IsDefaultDate(datStartTime) Then
            Try

                ' Get the current time.
                datStartTime = Now()

                ' Save the starting position so that we can run UDI once without processing anything.
                SetLastDate("NccLim", datStartTime)

                ' Find a NccLim transaction greater than "now".
                NccLim.Buffer = 1
                NccLim.Trtm = datStartTime
                If PFVersion45() Then NccLim.Trtm = NccLim.Trtm.ToUniversalTime()
                NccLim.TrtmFlag = iDA60.SQLFlagConstants.WhereEqual Or iDA60.SQLFlagConstants.WhereGreaterEqual

                ' Find a record greater than Now.
                If NccLim.Find(moDatabase, 0) Then
                    NccLim.FirstRec()
                    datStartTime = NccLim.Trtm
                    If PFVersion45() Then datStartTime = datStartTime.ToLocalTime()
                ElseIf Not moDatabase.CheckConnection(False) Then
                    ' Database is down.  We cannot get an accurate start for our next run.  Sleep until the database is back up in hopes that there are no specification changes!
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from NccLim.  Using current time as start!", False)
                    Return False
                End If

                ' Using current time we found no records in the transaction database so exit reader now!
                If IsDefaultDate(datStartTime) Then
                    Return True
                End If

                ' Save the start time in the state table.
                SetLastDate("NccLim", datStartTime)
            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from NccLim.  Will retry."
                moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage + vbNewLine + ex.Message, False)
                If Not moStatusEngine Is Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If
                Return False
            End Try
        End If

        Try

            ' Get the records newer than the last check.
            NccLim.Buffer = 30000
            NccLim.Trtm = datStartTime

            ' Convert back to UTC
            If PFVersion45() Then NccLim.Trtm = NccLim.Trtm.ToUniversalTime()

            ' Only times after the checkpoint, oldest first, as for NetInf.
            NccLim.TrtmFlag = iDA60.SQLFlagConstants.WhereGreater Or iDA60.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventSeverity.Information, "Select NccLim GE '" & NccLim.Trtm.ToString() & "'", False)
            End If

            If Not NccLim.Find(moDatabase, 0) Then
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventSeverity.Information, "Query NccLim Transaction time GE '" & datStartTime.ToString() & "' returned no results.", False)
                End If
                If Not moDatabase.CheckConnection(False) Then
                    ' Database is down.  We cannot get an accurate start for our next run.  Sleep until the database is back up in hopes that there are no specification changes!
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If
                Return True
            End If

            ' Go to the first record.
            NccLim.FirstRec()

            ' Cycle through newly found records.
            If Not moStatusEngine Is Nothing Then moStatusEngine.SetStatusMessage("Processing NccLim table...")

            Dim datCheck As Date
            Dim datLock As Date
            Dim xmlUDIDocument As Xml.XmlNode


            Do
                ResetErrors()

                datCheck = NccLim.Trtm

                If PFVersion45() Then datCheck = datCheck.ToLocalTime()

                ' The raw Trtm marks the group boundary, and the checkpoint advances only when
                ' the group changes.
                datLock = NccLim.Trtm

                ' Check the lock times and wait for a while if they are different.
                If datBreakTime <> datLock Then
                    If Not mblnEnabled Then Exit Do
                    If Not WaitForQueue("NccLim") Then Exit Do
                    If Not IsDefaultDate(datBreakTime) Then
                        SetLastDate("NccLim", datStartTime)
                    End If
                    datBreakTime = NccLim.Trtm
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventSeverity.Information, "NccLim record retrieved for processing.  " & vbNewLine & datCheck.ToString() & vbNewLine & GetRecordDetail(NccLim), False)
                End If

                ' Skip any transactions that have occurred since we reset the start time.
                If datCheck >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventSeverity.Information, "Transacted after query already started - Skipped until next query" & "NccLim.Trtm(local): " & datCheck.ToString() & "Query Time(local): " & mdatQueryTime.ToString(), False)
                    End If
                    ' Later records stay for the next pass, because the checkpoint after the
                    ' loop still holds the last written time.
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventSeverity.Information, "Creating NccLim UDI XML document!" & vbNewLine & GetRecordDetail(NccLim), False)
                End If

                xmlUDIDocument = CreateUDIXml(NccLim)

                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(NccLim), False)
                    ' No checkpoint is saved, so the next pass starts again from the last
                    ' saved boundary.
                    Return False
                End If

                If xmlUDIDocument Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(NccLim), False)
                    Return False
                End If

                If Not moStatusEngine Is Nothing Then
                    moStatusEngine.SetDocumentRetrieved()
                End If

                ' Save UDI Xml document to the hard disk.
                If Not moFileHandler.CreateIDEFDocument(xmlUDIDocument.OuterXml, "NccLim", "UDI", 0) Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving NccLim IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage, False)
                    If Not moStatusEngine Is Nothing Then
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If
                    Return False
                End If

                If Not moStatusEngine Is Nothing Then
                    moStatusEngine.SetDocumentSaved()
                End If

                ' Save last processing time.
                datStartTime = datCheck

            Loop While NccLim.NextRec()

            ' If we stopped because of an error then don't save any more info.
            If mblnFailure Then
                Return False
            End If

            ' Save the new start position and return success.
            If Not IsDefaultDate(datBreakTime) Then
                SetLastDate("NccLim", datStartTime)
            End If
            Return True
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [NccLim]"
            moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage & vbNewLine & ex.Message, False)
            Return False
        End Try

    End Function

#End Region

#Region " PrcsStateDef "

    ''' <summary>
    ''' Same steps as the NetInf overload, applied to PrcsStateDef under its own checkpoint
    ''' name.
    ''' </summary>
    Private Function SelectNewRecords(ByVal PrcsStateDef As iDA60.PrcsStateDef) As Boolean

        ' Initialize variables.
        mblnFailure = False
        mstrErrorMessage = ""

        ' Make sure we are enabled for this table.
        If Not GetState("PrcsStateDef") Then
            Return True
        End If

        Dim datBreakTime As Date

        ' Check whether the module is enabled.
        If Not mblnEnabled Then
            Return True
        End If

        ' Get the starting position.
        datBreakTime = DefaultDate()
        Dim datStartTime As Date = GetLastDate("PrcsStateDef")

        ' With no stored checkpoint this is a first run. PrcsStateDef records older than the
        ' current time are never exported.
        If IsDefaultDate(datStartTime) Then
            Try

                ' Get the current time.
                datStartTime = Now()

                ' Save the starting position so that we can run UDI once without processing anything.
                SetLastDate("PrcsStateDef", datStartTime)

                ' Find a PrcsStateDef transaction greater than "now".
                PrcsStateDef.Buffer = 1
                PrcsStateDef.Trtm = datStartTime
                If PFVersion45() Then PrcsStateDef.Trtm = PrcsStateDef.Trtm.ToUniversalTime()
                PrcsStateDef.TrtmFlag = iDA60.SQLFlagConstants.WhereEqual Or iDA60.SQLFlagConstants.WhereGreaterEqual

                ' Find a record greater than Now.
                If PrcsStateDef.Find(moDatabase, 0) Then
                    PrcsStateDef.FirstRec()
                    datStartTime = PrcsStateDef.Trtm
                    If PFVersion45() Then datStartTime = datStartTime.ToLocalTime()
                ElseIf Not moDatabase.CheckConnection(False) Then
                    ' Database is down.  We cannot get an accurate start for our next run.  Sleep until the database is back up in hopes that there are no specification changes!
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(EventSeverity.Warning, mstrErrorMessage & "Unable to find last transaction time from PrcsStateDef.  Using current time as start!", False)
                    Return False
                End If

                ' Using current time we found no records in the transaction database so exit reader now!
                If IsDefaultDate(datStartTime) Then
                    Return True
                End If

                ' Save the start time in the state table.
                SetLastDate("PrcsStateDef", datStartTime)
            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from PrcsStateDef.  Will retry."
                moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage + vbNewLine + ex.Message, False)
                If Not moStatusEngine Is Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If
                Return False
            End Try
        End If

        Try

            ' Get the records newer than the last check.
            PrcsStateDef.Buffer = 30000
            PrcsStateDef.Trtm = datStartTime

            ' Convert back to UTC
            If PFVersion45() Then PrcsStateDef.Trtm = PrcsStateDef.Trtm.ToUniversalTime()

            ' Only times after the checkpoint, oldest first, as for NetInf.
            PrcsStateDef.TrtmFlag = iDA60.SQLFlagConstants.WhereGreater Or iDA60.SQLFlagConstants.OrderByAscending

            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(EventSeverity.Information, "Select PrcsStateDef GE '" & PrcsStateDef.Trtm.ToString() & "'", False)
            End If

            If Not PrcsStateDef.Find(moDatabase, 0) Then
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventSeverity.Information, "Query PrcsStateDef Transaction time GE '" & datStartTime.ToString() & "' returned no results.", False)
                End If
                If Not moDatabase.CheckConnection(False) Then
                    ' Database is down.  We cannot get an accurate start for our next run.  Sleep until the database is back up in hopes that there are no specification changes!
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If
                Return True
            End If

            ' Go to the first record.
            PrcsStateDef.FirstRec()

            ' Cycle through newly found records.
            If Not moStatusEngine Is Nothing Then moStatusEngine.SetStatusMessage("Processing PrcsStateDef table...")

            Dim datCheck As Date
            Dim datLock As Date
            Dim xmlUDIDocument As Xml.XmlNode


            Do
                ResetErrors()

                datCheck = PrcsStateDef.Trtm

                If PFVersion45() Then datCheck = datCheck.ToLocalTime()

                ' The raw Trtm marks the group boundary, and the checkpoint advances only when
                ' the group changes.
                datLock = PrcsStateDef.Trtm

                ' Check the lock times and wait for a while if they are different.
                If datBreakTime <> datLock Then
                    If Not mblnEnabled Then Exit Do
                    If Not WaitForQueue("PrcsStateDef") Then Exit Do
                    If Not IsDefaultDate(datBreakTime) Then
                        SetLastDate("PrcsStateDef", datStartTime)
                    End If
                    datBreakTime = PrcsStateDef.Trtm
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventSeverity.Information, "PrcsStateDef record retrieved for processing.  " & vbNewLine & datCheck.ToString() & vbNewLine & GetRecordDetail(PrcsStateDef), False)
                End If

                ' Skip any transactions that have occurred since we reset the start time.
                If datCheck >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventSeverity.Information, "Transacted after query already started - Skipped until next query" & "PrcsStateDef.Trtm(local): " & datCheck.ToString() & "Query Time(local): " & mdatQueryTime.ToString(), False)
                    End If
                    ' Later records stay for the next pass, because the checkpoint after the
                    ' loop still holds the last written time.
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventSeverity.Information, "Creating PrcsStateDef UDI XML document!" & vbNewLine & GetRecordDetail(PrcsStateDef), False)
                End If

                xmlUDIDocument = CreateUDIXml(PrcsStateDef)

                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(PrcsStateDef), False)
                    ' No checkpoint is saved, so the next pass starts again from the last
                    ' saved boundary.
                    Return False
                End If

                If xmlUDIDocument Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventSeverity.Warning, mstrErrorMessage & vbNewLine & GetRecordDetail(PrcsStateDef), False)
                    Return False
                End If

                If Not moStatusEngine Is Nothing Then
                    moStatusEngine.SetDocumentRetrieved()
                End If

                ' Save UDI Xml document to the hard disk.
                If Not moFileHandler.CreateIDEFDocument(xmlUDIDocument.OuterXml, "PrcsStateDef", "UDI", 0) Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving PrcsStateDef IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage, False)
                    If Not moStatusEngine Is Nothing Then
                        moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    End If
                    Return False
                End If

                If Not moStatusEngine Is Nothing Then
                    moStatusEngine.SetDocumentSaved()
                End If

                ' Save last processing time.
                datStartTime = datCheck

            Loop While PrcsStateDef.NextRec()

            ' If we stopped because of an error then don't save any more info.
            If mblnFailure Then
                Return False
            End If

            ' Save the new start position and return success.
            If Not IsDefaultDate(datBreakTime) Then
                SetLastDate("PrcsStateDef", datStartTime)
            End If
            Return True
        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [PrcsStateDef]"
            moEventLogger.LogEvent(EventSeverity.Failure, mstrErrorMessage & vbNewLine & ex.Message, False)
            Return False
        End Try

    End Function

#End Region

#End Region

#End Region

#Region " Current Characteristic Data "

#End Region

#End Region

End Class
