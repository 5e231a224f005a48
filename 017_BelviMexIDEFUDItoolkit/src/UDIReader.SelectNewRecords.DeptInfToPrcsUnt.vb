' Pulls newly transacted rows from four quameTo tables (DeptInf, EmplInf, AreaInf and PrcsUnt) and
' turns each processed row into a UDI XML document, which moFileHandler writes to disk. The four
' SelectNewRecords overloads follow one pattern and share the class fields mblnFailure,
' mstrErrorMessage, mblnEnabled and mdatQueryTime. A call reads the stored last date for its table
' through GetLastDate, seeds that date from the table on the first run, and selects rows from that
' time onward. It then builds and saves a document for each row and moves the stored date forward
' with SetLastDate as each timestamp group finishes. A False result means mblnFailure and
' mstrErrorMessage describe the problem; True covers disabled, empty and completed passes.
Imports System.Xml

Imports BelviMex.Diagnostics
Imports BelviMex.Interop
Imports BelviMex.Interop.quameTo
Imports BelviMex.IDEF

Partial Public Class UDIReader

#Region " Private Members "

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Processes new DeptInf rows from the stored last date onward. It returns True when GetState
    ''' turns the table off, when the reader is disabled, when there are no new rows, or when the
    ''' pass completes. It returns False after setting mblnFailure and mstrErrorMessage on a
    ''' database, document or save failure, and leaves the stored date where the next call can
    ''' resume.
    ''' </summary>
    Private Function SelectNewRecords(ByVal DeptInf As quameTo.DeptInf) As Boolean

        Dim datCheck As DateTime

        Dim datNewRecord As DateTime
        Dim datOriginalNew As DateTime
        Dim datOriginalLast As DateTime

        Dim nodDocument As xml.XmlNode

        ' The shared failure state is cleared first so that the early True returns below do not
        ' carry an error left over from another table or an earlier call.
        mblnFailure = False
        mstrErrorMessage = ""
        If Not GetState("DeptInf") Then Return True
        If Not mblnEnabled Then Return True

        ' datOriginalNew holds the raw Trtm of the timestamp group now being processed.
        ' DefaultDate means no group has started yet, and the loop uses that to avoid storing a
        ' date before any row is done.
        datOriginalNew = DefaultDate()
        datOriginalLast = GetLastDate("DeptInf")


        'First Pass Catchup...
        If IsDefaultDate(datOriginalLast) Then

            Try
                'Do not use Default UQSI time. (prevents infinite loop)
                datOriginalLast = Now()
                ' Now is saved before the lookup. If the lookup then throws, storage already holds
                ' a non-default date, so the next call skips this catch-up instead of repeating
                ' it.
                SetLastDate("DeptInf", datOriginalLast)

                With DeptInf
                    ' The catch-up reads only the first record returned, so the buffer is one row.
                    ' It also uses flag 514, where the main select below uses 258.
                    .Buffer = 1
                    .Trtm = datOriginalLast
                    ' When PFVersion45 is true, the table's Trtm is matched in UTC while the dates
                    ' held by GetLastDate and SetLastDate stay local. The value is converted to
                    ' UTC before the query and back to local after reading.
                    If PFVersion45() Then
                        .Trtm = .Trtm.ToUniversalTime()
                    End If
                    .TrtmFlag = CType(514, SQLFlagConstants)
                    ' On a hit, the first row's Trtm replaces Now as the starting point, converted
                    ' back to local time.
                    If .Find(moDatabase, 0) Then
                        .FirstRec()
                        datOriginalLast = .Trtm
                        If PFVersion45() Then
                            datOriginalLast = datOriginalLast.ToLocalTime()
                        End If
                    Else
                        ' An empty result with a live connection keeps Now as the start. In this
                        ' branch, a dropped connection is the case treated as a failure.
                        If Not moDatabase.CheckConnection(False) = True Then

                            mblnFailure = True
                            mstrErrorMessage = "Database Connection Down"

                            moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage & "Unable to find last transaction time from DeptInf.  Using current time as start!", False)

                            Return False
                        End If
                    End If
                End With

                ' If the found row carries a default Trtm, storage keeps the Now saved above and
                ' the call ends without selecting; the next call starts from that time.
                If IsDefaultDate(datOriginalLast) Then
                    Return True
                End If

                SetLastDate("DeptInf", datOriginalLast)

            Catch objException As Exception
                ' An exception here is logged and sent to the status engine with False as the
                ' second argument, where the save failure below passes True.
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from DeptInf.  Will retry."

                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & objException.Message, False)

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If

                Return False
            End Try

        End If

        Try
            With DeptInf
                ' The main select reads in blocks of 30000, compared with the single row used by
                ' the catch-up.
                .Buffer = 30000
                ' The select starts at datOriginalLast, which is either the stored date or the one
                ' just found by the catch-up.
                .Trtm = datOriginalLast
                If PFVersion45() Then
                    .Trtm = .Trtm.ToUniversalTime()
                End If
                .TrtmFlag = CType(258, SQLFlagConstants)

                If mintLoggingLevel >= 4 Then
                    ' This log shows the value after any UTC conversion, while the no-results
                    ' message below shows the local datOriginalLast.
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select DeptInf GE '" & .Trtm.ToString() & "'", False)
                End If
                ' A False from Find has two meanings. CheckConnection tells them apart: a live
                ' connection means the result was empty and there is nothing to do, and a dead
                ' connection is a failure.
                If Not .Find(moDatabase, 0) Then
                    'No New Records
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query DeptInf Transaction time GE '" & datOriginalLast.ToString & "' returned no results.", False)
                    End If
                    If Not moDatabase.CheckConnection(False) = True Then

                        mblnFailure = True
                        mstrErrorMessage = "Database connection lost!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        Return False

                    Else
                        Return True
                    End If

                End If

                ' FirstRec positions the record on the first row before the loop reads .Trtm.
                .FirstRec()

                If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing DeptInf table...")
                ' Throughout the loop, datOriginalLast holds the local Trtm of the last row whose
                ' document was saved, and it is the value handed to SetLastDate.
                Do
                    'Reset errors from prior record
                    ResetErrors()

                    ' datNewRecord is the local time, used for the query-time check and for
                    ' storage. datCheck stays raw so it compares like with like against
                    ' datOriginalNew.
                    datNewRecord = .Trtm
                    If PFVersion45() Then
                        datNewRecord = datNewRecord.ToLocalTime()
                    End If
                    datCheck = .Trtm
                    ' Example with Trtm values A, A, B in that order. The first A differs from the
                    ' default, passes the enable and queue checks, and sets datOriginalNew to A
                    ' without storing anything. The second A skips this block. B stores A through
                    ' SetLastDate, then becomes datOriginalNew. After the loop, B is stored.
                    If datOriginalNew <> datCheck Then 'Is this a new timestamp?

                        ' Disabling and WaitForQueue are checked only when the timestamp changes,
                        ' so these exits do not split a group of rows that share a Trtm. Exiting
                        ' here leaves datOriginalLast at the last row of the previous group.
                        If Not mblnEnabled Then
                            Exit Do
                        End If

                        If Not WaitForQueue("DeptInf") Then
                            Exit Do
                        End If

                        'Store new Last Time Processed
                        If Not IsDefaultDate(datOriginalNew) Then SetLastDate("DeptInf", datOriginalLast)
                        ' The raw Trtm is kept, so the following rows of the same group match
                        ' datCheck without any conversion.
                        datOriginalNew = .Trtm
                    End If

                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "DeptInf record retrieved for processing.  " & vbNewLine & datNewRecord.ToString & vbNewLine & GetRecordDetail(DeptInf), False)
                    End If

                    'Verify that we do not process any records that were transacted after the query already started.
                    If datNewRecord >= mdatQueryTime Then
                        If mintLoggingLevel >= 4 Then
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & _
                                "DeptInf.Trtm(local): " & datNewRecord.ToString() & "Query Time(local): " & mdatQueryTime.ToString, False)
                        End If

                        ' Exit Do ends the whole pass, not just this row. datOriginalLast has not
                        ' moved to this row, so the closing SetLastDate stores the previous row's
                        ' time and this row is picked up on a later call.
                        Exit Do
                    End If

                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating DeptInf UDI XML document!" & vbNewLine & GetRecordDetail(DeptInf), False)
                    End If
                    ' CreateUDIXml can signal trouble in two ways: by setting mblnFailure, which
                    ' is checked first, or by returning Nothing.
                    nodDocument = Me.CreateUDIXml(DeptInf)

                    ' The helper's own message is kept with a prefix. Returning here skips the
                    ' closing SetLastDate, so storage keeps the date written at the last group
                    ' change and the rows after it are selected again next call.
                    If mblnFailure Then
                        mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage & vbNewLine & GetRecordDetail(DeptInf), False)
                        Return False
                    End If

                    If nodDocument Is Nothing Then
                        mblnFailure = True
                        mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage & vbNewLine & GetRecordDetail(DeptInf), False)
                        Return False
                    End If

                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentRetrieved()

                    ' The document is saved under the table name with the "UDI" tag. A save
                    ' failure is reported to the status engine with True, unlike the catch-up
                    ' error.
                    If Not moFileHandler.CreateIDEFDocument(nodDocument.OuterXml, "DeptInf", "UDI", 0) Then
                        mblnFailure = True
                        mstrErrorMessage = "Error saving DeptInf IDEF document to disk - Aborting!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        If moStatusEngine IsNot Nothing Then
                            moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                        End If
                        Return False
                    End If
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentSaved()
                    ' datOriginalLast moves forward only after the document has been saved, so an
                    ' unsaved row is never counted as done.
                    datOriginalLast = datNewRecord

                Loop While .NextRec()

                ' The Exit Do paths arrive here too. If a helper left mblnFailure set, the stored
                ' date does not move forward.
                If mblnFailure Then Return False

                'Set last processed date for table
                If Not IsDefaultDate(datOriginalNew) Then
                    ' datOriginalNew is still default only when the loop left before any row
                    ' started a group. In that case datOriginalLast is the starting date, which is
                    ' already stored.
                    SetLastDate("DeptInf", datOriginalLast)
                End If

            End With

            Return True

        Catch objException As Exception
            ' Any exception leaves storage at the last SetLastDate reached, so the next call
            ' resumes from there.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [DeptInf]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & objException.Message, False)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Does the same work as the DeptInf overload against EmplInf, with "EmplInf" as the key for
    ''' GetState, GetLastDate, SetLastDate, WaitForQueue and the file handler. The four overloads
    ''' share no common helper, so a change to the flow has to be made in each one.
    ''' </summary>
    Private Function SelectNewRecords(ByVal EmplInf As quameTo.EmplInf) As Boolean

        Dim datCheck As DateTime

        Dim datNewRecord As DateTime
        Dim datOriginalNew As DateTime
        Dim datOriginalLast As DateTime

        Dim nodDocument As xml.XmlNode

        mblnFailure = False
        mstrErrorMessage = ""
        If Not GetState("EmplInf") Then Return True
        If Not mblnEnabled Then Return True

        datOriginalNew = DefaultDate()
        ' A default value here means EmplInf has no stored position yet, which triggers the
        ' catch-up block below.
        datOriginalLast = GetLastDate("EmplInf")


        'First Pass Catchup...
        If IsDefaultDate(datOriginalLast) Then

            Try
                'Do not use Default UQSI time. (prevents infinite loop)
                datOriginalLast = Now()
                ' Storing Now first means that if Find or FirstRec throws, the next call treats
                ' the table as already started.
                SetLastDate("EmplInf", datOriginalLast)

                With EmplInf
                    .Buffer = 1
                    .Trtm = datOriginalLast
                    If PFVersion45() Then
                        .Trtm = .Trtm.ToUniversalTime()
                    End If
                    .TrtmFlag = CType(514, SQLFlagConstants)
                    ' Only the first returned row matters; its Trtm, converted back to local time
                    ' when PFVersion45 applies, becomes the start.
                    If .Find(moDatabase, 0) Then
                        .FirstRec()
                        datOriginalLast = .Trtm
                        If PFVersion45() Then
                            datOriginalLast = datOriginalLast.ToLocalTime()
                        End If
                    Else
                        If Not moDatabase.CheckConnection(False) = True Then

                            mblnFailure = True
                            mstrErrorMessage = "Database Connection Down"

                            moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage & "Unable to find last transaction time from EmplInf.  Using current time as start!", False)

                            Return False
                        End If
                    End If
                End With

                ' A default Trtm on the found row ends the call early with True, leaving the
                ' stored Now in place.
                If IsDefaultDate(datOriginalLast) Then
                    Return True
                End If

                SetLastDate("EmplInf", datOriginalLast)

            Catch objException As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from EmplInf.  Will retry."

                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & objException.Message, False)

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If

                Return False
            End Try

        End If

        Try
            With EmplInf
                .Buffer = 30000
                .Trtm = datOriginalLast
                ' The UTC conversion is applied to the query value only; datOriginalLast itself
                ' stays local for the later SetLastDate calls.
                If PFVersion45() Then
                    .Trtm = .Trtm.ToUniversalTime()
                End If
                .TrtmFlag = CType(258, SQLFlagConstants)

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select EmplInf GE '" & .Trtm.ToString() & "'", False)
                End If
                ' No rows on a working connection returns True without touching storage, so the
                ' next call repeats the same select.
                If Not .Find(moDatabase, 0) Then
                    'No New Records
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query EmplInf Transaction time GE '" & datOriginalLast.ToString & "' returned no results.", False)
                    End If
                    If Not moDatabase.CheckConnection(False) = True Then

                        mblnFailure = True
                        mstrErrorMessage = "Database connection lost!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        Return False

                    Else
                        Return True
                    End If

                End If

                .FirstRec()

                If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing EmplInf table...")
                Do
                    'Reset errors from prior record
                    ResetErrors()

                    ' The UTC-to-local conversion puts datNewRecord on the same clock as
                    ' mdatQueryTime before the two are compared.
                    datNewRecord = .Trtm
                    If PFVersion45() Then
                        datNewRecord = datNewRecord.ToLocalTime()
                    End If
                    datCheck = .Trtm
                    ' Example with a stored date of 09:00, rows at 09:00, 09:05 and 09:12 in that
                    ' order, and mdatQueryTime at 09:10. The 09:00 and 09:05 rows are saved, and
                    ' reaching 09:05 stores 09:00. The 09:12 row stores 09:05 and then hits the
                    ' query-time exit. After the loop, 09:05 is stored again.
                    If datOriginalNew <> datCheck Then 'Is this a new timestamp?

                        If Not mblnEnabled Then
                            Exit Do
                        End If

                        If Not WaitForQueue("EmplInf") Then
                            Exit Do
                        End If

                        'Store new Last Time Processed
                        If Not IsDefaultDate(datOriginalNew) Then SetLastDate("EmplInf", datOriginalLast)
                        datOriginalNew = .Trtm
                    End If

                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "EmplInf record retrieved for processing.  " & vbNewLine & datNewRecord.ToString & vbNewLine & GetRecordDetail(EmplInf), False)
                    End If

                    'Verify that we do not process any records that were transacted after the query already started.
                    If datNewRecord >= mdatQueryTime Then
                        If mintLoggingLevel >= 4 Then
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & _
                                "EmplInf.Trtm(local): " & datNewRecord.ToString() & "Query Time(local): " & mdatQueryTime.ToString, False)
                        End If

                        ' Leaving here, rather than skipping the row, keeps later rows from being
                        ' saved while this one is still pending.
                        Exit Do
                    End If

                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating EmplInf UDI XML document!" & vbNewLine & GetRecordDetail(EmplInf), False)
                    End If
                    ' The document is built from the current position of EmplInf, so it must be
                    ' created before NextRec moves the record on.
                    nodDocument = Me.CreateUDIXml(EmplInf)

                    If mblnFailure Then
                        mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage & vbNewLine & GetRecordDetail(EmplInf), False)
                        Return False
                    End If

                    If nodDocument Is Nothing Then
                        mblnFailure = True
                        mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage & vbNewLine & GetRecordDetail(EmplInf), False)
                        Return False
                    End If

                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentRetrieved()

                    ' A failed save ends the pass at once; rows already saved in the current group
                    ' are selected again next call because that group's date was never stored.
                    If Not moFileHandler.CreateIDEFDocument(nodDocument.OuterXml, "EmplInf", "UDI", 0) Then
                        mblnFailure = True
                        mstrErrorMessage = "Error saving EmplInf IDEF document to disk - Aborting!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        If moStatusEngine IsNot Nothing Then
                            moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                        End If
                        Return False
                    End If
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentSaved()
                    ' Advancing here, after the save, keeps the invariant that the stored date
                    ' never passes an unsaved row.
                    datOriginalLast = datNewRecord

                Loop While .NextRec()

                If mblnFailure Then Return False

                'Set last processed date for table
                If Not IsDefaultDate(datOriginalNew) Then
                    ' Storing datOriginalLast, not datOriginalNew, records the local time of the
                    ' last saved row rather than the raw time of the current group.
                    SetLastDate("EmplInf", datOriginalLast)
                End If

            End With

            Return True

        Catch objException As Exception
            ' The exception text goes only to the event log; mstrErrorMessage carries just the
            ' table name.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [EmplInf]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & objException.Message, False)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Does the same work as the DeptInf overload against AreaInf, keyed by the string "AreaInf"
    ''' throughout.
    ''' </summary>
    Private Function SelectNewRecords(ByVal AreaInf As quameTo.AreaInf) As Boolean

        Dim datCheck As DateTime

        Dim datNewRecord As DateTime
        Dim datOriginalNew As DateTime
        Dim datOriginalLast As DateTime

        Dim nodDocument As xml.XmlNode

        mblnFailure = False
        mstrErrorMessage = ""
        If Not GetState("AreaInf") Then Return True
        If Not mblnEnabled Then Return True

        datOriginalNew = DefaultDate()
        ' GetLastDate returns the local time of the last saved AreaInf row, or a default date
        ' before the first run.
        datOriginalLast = GetLastDate("AreaInf")


        'First Pass Catchup...
        If IsDefaultDate(datOriginalLast) Then

            Try
                'Do not use Default UQSI time. (prevents infinite loop)
                datOriginalLast = Now()
                ' The current time is stored ahead of the lookup, so the catch-up block runs at
                ' most once unless storage is reset.
                SetLastDate("AreaInf", datOriginalLast)

                With AreaInf
                    .Buffer = 1
                    .Trtm = datOriginalLast
                    If PFVersion45() Then
                        .Trtm = .Trtm.ToUniversalTime()
                    End If
                    .TrtmFlag = CType(514, SQLFlagConstants)
                    ' Find positions AreaInf on the result; FirstRec must come before .Trtm is
                    ' read.
                    If .Find(moDatabase, 0) Then
                        .FirstRec()
                        datOriginalLast = .Trtm
                        If PFVersion45() Then
                            datOriginalLast = datOriginalLast.ToLocalTime()
                        End If
                    Else
                        If Not moDatabase.CheckConnection(False) = True Then

                            mblnFailure = True
                            mstrErrorMessage = "Database Connection Down"

                            moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage & "Unable to find last transaction time from AreaInf.  Using current time as start!", False)

                            Return False
                        End If
                    End If
                End With

                ' With a default Trtm from the row, the call ends here and the main select waits
                ' for the next call.
                If IsDefaultDate(datOriginalLast) Then
                    Return True
                End If

                SetLastDate("AreaInf", datOriginalLast)

            Catch objException As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from AreaInf.  Will retry."

                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & objException.Message, False)

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If

                Return False
            End Try

        End If

        Try
            With AreaInf
                ' After the catch-up, the same AreaInf object is reused with a larger buffer and
                ' flag 258, overwriting the earlier settings.
                .Buffer = 30000
                .Trtm = datOriginalLast
                If PFVersion45() Then
                    .Trtm = .Trtm.ToUniversalTime()
                End If
                .TrtmFlag = CType(258, SQLFlagConstants)

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select AreaInf GE '" & .Trtm.ToString() & "'", False)
                End If
                ' An empty result alone is not a failure; only a failed CheckConnection turns it
                ' into one.
                If Not .Find(moDatabase, 0) Then
                    'No New Records
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query AreaInf Transaction time GE '" & datOriginalLast.ToString & "' returned no results.", False)
                    End If
                    If Not moDatabase.CheckConnection(False) = True Then

                        mblnFailure = True
                        mstrErrorMessage = "Database connection lost!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        Return False

                    Else
                        Return True
                    End If

                End If

                .FirstRec()

                If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing AreaInf table...")
                Do
                    'Reset errors from prior record
                    ResetErrors()

                    datNewRecord = .Trtm
                    If PFVersion45() Then
                        datNewRecord = datNewRecord.ToLocalTime()
                    End If
                    datCheck = .Trtm
                    ' datOriginalNew starts as DefaultDate, so the first row always enters this
                    ' block and is subject to the enable and queue checks.
                    If datOriginalNew <> datCheck Then 'Is this a new timestamp?

                        If Not mblnEnabled Then
                            Exit Do
                        End If

                        If Not WaitForQueue("AreaInf") Then
                            Exit Do
                        End If

                        'Store new Last Time Processed
                        If Not IsDefaultDate(datOriginalNew) Then SetLastDate("AreaInf", datOriginalLast)
                        ' From here on, rows with this same raw Trtm skip the enable and queue
                        ' checks until a different timestamp appears.
                        datOriginalNew = .Trtm
                    End If

                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "AreaInf record retrieved for processing.  " & vbNewLine & datNewRecord.ToString & vbNewLine & GetRecordDetail(AreaInf), False)
                    End If

                    'Verify that we do not process any records that were transacted after the query already started.
                    If datNewRecord >= mdatQueryTime Then
                        If mintLoggingLevel >= 4 Then
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & _
                                "AreaInf.Trtm(local): " & datNewRecord.ToString() & "Query Time(local): " & mdatQueryTime.ToString, False)
                        End If

                        ' Rows from this one onward wait for a later call, which selects again
                        ' from the stored date.
                        Exit Do
                    End If

                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating AreaInf UDI XML document!" & vbNewLine & GetRecordDetail(AreaInf), False)
                    End If
                    ' mblnFailure was cleared at the start of the call, so after CreateUDIXml a
                    ' set flag means this call hit a failure.
                    nodDocument = Me.CreateUDIXml(AreaInf)

                    If mblnFailure Then
                        mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage & vbNewLine & GetRecordDetail(AreaInf), False)
                        Return False
                    End If

                    If nodDocument Is Nothing Then
                        mblnFailure = True
                        mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage & vbNewLine & GetRecordDetail(AreaInf), False)
                        Return False
                    End If

                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentRetrieved()

                    ' OuterXml passes the whole document, including its root element, to the file
                    ' handler.
                    If Not moFileHandler.CreateIDEFDocument(nodDocument.OuterXml, "AreaInf", "UDI", 0) Then
                        mblnFailure = True
                        mstrErrorMessage = "Error saving AreaInf IDEF document to disk - Aborting!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        If moStatusEngine IsNot Nothing Then
                            moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                        End If
                        Return False
                    End If
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentSaved()
                    datOriginalLast = datNewRecord

                Loop While .NextRec()

                ' A failure flag still set after the loop returns False before SetLastDate,
                ' keeping the stored position.
                If mblnFailure Then Return False

                'Set last processed date for table
                If Not IsDefaultDate(datOriginalNew) Then
                    SetLastDate("AreaInf", datOriginalLast)
                End If

            End With

            Return True

        Catch objException As Exception
            ' The catch covers the whole main select and loop, so a throw from any helper here
            ' becomes a False return.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [AreaInf]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & objException.Message, False)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Does the same work as the DeptInf overload against PrcsUnt; the table name is the only thing
    ''' that differs.
    ''' </summary>
    Private Function SelectNewRecords(ByVal PrcsUnt As quameTo.PrcsUnt) As Boolean

        Dim datCheck As DateTime

        Dim datNewRecord As DateTime
        Dim datOriginalNew As DateTime
        Dim datOriginalLast As DateTime

        Dim nodDocument As xml.XmlNode

        mblnFailure = False
        mstrErrorMessage = ""
        If Not GetState("PrcsUnt") Then Return True
        If Not mblnEnabled Then Return True

        datOriginalNew = DefaultDate()
        ' The stored PrcsUnt date is the local Trtm of the last row saved in an earlier call.
        datOriginalLast = GetLastDate("PrcsUnt")


        'First Pass Catchup...
        If IsDefaultDate(datOriginalLast) Then

            Try
                'Do not use Default UQSI time. (prevents infinite loop)
                datOriginalLast = Now()
                ' Writing Now before the lookup leaves a usable start even when the catch-up fails
                ' after this line.
                SetLastDate("PrcsUnt", datOriginalLast)

                With PrcsUnt
                    .Buffer = 1
                    .Trtm = datOriginalLast
                    If PFVersion45() Then
                        .Trtm = .Trtm.ToUniversalTime()
                    End If
                    ' The catch-up query uses flag 514, a different flag from the 258 used for the
                    ' main select.
                    .TrtmFlag = CType(514, SQLFlagConstants)
                    If .Find(moDatabase, 0) Then
                        .FirstRec()
                        datOriginalLast = .Trtm
                        If PFVersion45() Then
                            datOriginalLast = datOriginalLast.ToLocalTime()
                        End If
                    Else
                        If Not moDatabase.CheckConnection(False) = True Then

                            mblnFailure = True
                            mstrErrorMessage = "Database Connection Down"

                            moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage & "Unable to find last transaction time from PrcsUnt.  Using current time as start!", False)

                            Return False
                        End If
                    End If
                End With

                ' A default Trtm would otherwise be stored and trigger this catch-up again, so the
                ' call returns with Now still in storage.
                If IsDefaultDate(datOriginalLast) Then
                    Return True
                End If

                SetLastDate("PrcsUnt", datOriginalLast)

            Catch objException As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from PrcsUnt.  Will retry."

                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & objException.Message, False)

                If moStatusEngine IsNot Nothing Then
                    moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                End If

                Return False
            End Try

        End If

        Try
            With PrcsUnt
                ' The main select reuses the same PrcsUnt instance, so Buffer, Trtm and TrtmFlag
                ' are all set again here.
                .Buffer = 30000
                .Trtm = datOriginalLast
                If PFVersion45() Then
                    .Trtm = .Trtm.ToUniversalTime()
                End If
                .TrtmFlag = CType(258, SQLFlagConstants)

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select PrcsUnt GE '" & .Trtm.ToString() & "'", False)
                End If
                ' With no rows, CheckConnection decides whether this is a quiet True or a failure.
                If Not .Find(moDatabase, 0) Then
                    'No New Records
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query PrcsUnt Transaction time GE '" & datOriginalLast.ToString & "' returned no results.", False)
                    End If
                    If Not moDatabase.CheckConnection(False) = True Then

                        mblnFailure = True
                        mstrErrorMessage = "Database connection lost!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        Return False

                    Else
                        Return True
                    End If

                End If

                .FirstRec()

                If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing PrcsUnt table...")
                Do
                    'Reset errors from prior record
                    ResetErrors()

                    datNewRecord = .Trtm
                    If PFVersion45() Then
                        datNewRecord = datNewRecord.ToLocalTime()
                    End If
                    datCheck = .Trtm
                    ' datCheck and datOriginalNew both hold raw Trtm, so the group test does not
                    ' depend on the PFVersion45 conversion.
                    If datOriginalNew <> datCheck Then 'Is this a new timestamp?

                        If Not mblnEnabled Then
                            Exit Do
                        End If

                        If Not WaitForQueue("PrcsUnt") Then
                            Exit Do
                        End If

                        'Store new Last Time Processed
                        If Not IsDefaultDate(datOriginalNew) Then SetLastDate("PrcsUnt", datOriginalLast)
                        ' Setting datOriginalNew here also makes the closing SetLastDate run, even
                        ' if this row is then skipped by the query-time check.
                        datOriginalNew = .Trtm
                    End If

                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "PrcsUnt record retrieved for processing.  " & vbNewLine & datNewRecord.ToString & vbNewLine & GetRecordDetail(PrcsUnt), False)
                    End If

                    'Verify that we do not process any records that were transacted after the query already started.
                    If datNewRecord >= mdatQueryTime Then
                        If mintLoggingLevel >= 4 Then
                            moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next query" & _
                                "PrcsUnt.Trtm(local): " & datNewRecord.ToString() & "Query Time(local): " & mdatQueryTime.ToString, False)
                        End If

                        ' The pass stops at the first row at or past mdatQueryTime, and the rows
                        ' after it in the result are not looked at.
                        Exit Do
                    End If

                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating PrcsUnt UDI XML document!" & vbNewLine & GetRecordDetail(PrcsUnt), False)
                    End If
                    ' Creating the document comes after the query-time check, so skipped rows
                    ' produce no file.
                    nodDocument = Me.CreateUDIXml(PrcsUnt)

                    If mblnFailure Then
                        mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage & vbNewLine & GetRecordDetail(PrcsUnt), False)
                        Return False
                    End If

                    If nodDocument Is Nothing Then
                        mblnFailure = True
                        mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Information, mstrErrorMessage & vbNewLine & GetRecordDetail(PrcsUnt), False)
                        Return False
                    End If

                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentRetrieved()

                    If Not moFileHandler.CreateIDEFDocument(nodDocument.OuterXml, "PrcsUnt", "UDI", 0) Then
                        mblnFailure = True
                        mstrErrorMessage = "Error saving PrcsUnt IDEF document to disk - Aborting!"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        If moStatusEngine IsNot Nothing Then
                            moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                        End If
                        Return False
                    End If
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentSaved()
                    ' datOriginalLast now holds this row's local time, which the next group change
                    ' or the end of the loop writes to storage.
                    datOriginalLast = datNewRecord

                Loop While .NextRec()

                If mblnFailure Then Return False

                'Set last processed date for table
                If Not IsDefaultDate(datOriginalNew) Then
                    ' This final write covers the last group, whose date is otherwise never stored
                    ' because no later timestamp follows it.
                    SetLastDate("PrcsUnt", datOriginalLast)
                End If

            End With

            Return True

        Catch objException As Exception
            mblnFailure = True
            ' Storage keeps whatever SetLastDate last wrote before the exception, so the next call
            ' resumes from there.
            mstrErrorMessage = "Error selecting data from table [PrcsUnt]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & objException.Message, False)
            Return False
        End Try

    End Function

#End Region

End Class
