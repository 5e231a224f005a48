' Holds four overloads of SelectNewRecords, one each for the CacDat, PrcsDat, CtrlLim and SpcMail
' record objects, and all four follow the same steps. Each one reads a per-table checkpoint date
' through GetLastDate. On the first run, when there is no checkpoint, it seeds one. It then
' queries rows from that date onward and walks them with FirstRec and NextRec. For each row it
' builds XML with CreateUDIXml and saves it through moFileHandler, then advances the checkpoint
' through SetLastDate. All four share the class fields mblnFailure, mstrErrorMessage, mblnEnabled,
' mdatQueryTime and the logger, status and database objects.
Imports IDB6 = BelviMex.Interop.quameTo

Partial Public Class UDIReader

#Region " SelectNewRecords Functions "

    ''' <summary>
    ''' Selects all new CacDat records and saves a UDI document for every row encountered.
    ''' </summary>
    Private Function SelectNewRecords(ByVal CacDat As IDB6.CacDat) As Boolean

        ' dtRecord holds the current row's Trtm in local form. dtPrevious holds the raw Trtm of
        ' the group of rows being processed; it starts at DefaultDate so that the first row always
        ' counts as a new group. dtLatestKnown is the checkpoint candidate that SetLastDate
        ' stores.
        Dim dtRecord As DateTime
        Dim dtPrevious As DateTime
        Dim dtLatestKnown As DateTime
        Dim xCreation As Xml.XmlNode

        ' The shared failure state is cleared first so that the caller sees only this call's
        ' outcome. Every False return below leaves mblnFailure set, and every True return leaves
        ' it False.
        mblnFailure = False
        mstrErrorMessage = ""

        'make sure we're active
        If Me.GetState("CacDat") = False Then Return True
        ' Both inactive cases return True, so a disabled table or reader is not reported as an
        ' error.
        If Not mblnEnabled Then Return True

        dtPrevious = Me.DefaultDate
        ' The checkpoint is keyed by the table name "CacDat". The main query below starts from
        ' this date.
        dtLatestKnown = Me.GetLastDate("CacDat")

        '3.1 beta 2
        If Me.IsDefaultDate(dtLatestKnown) Then
            Try
                dtLatestKnown = Now()
                Me.SetLastDate("CacDat", dtLatestKnown)

                ' A Buffer of 1 with flag 514 asks the database for a single row relative to the
                ' current time. If a row is found, its Trtm replaces Now() as the starting point.
                CacDat.Buffer = 1
                CacDat.Trtm = dtLatestKnown
                ' When PFVersion45 is true, Trtm is converted to UTC before a query and back to
                ' local time after it is read. Stored checkpoints and the comparison with
                ' mdatQueryTime therefore stay in local time.
                If Me.PFVersion45 Then
                    CacDat.Trtm = CacDat.Trtm.ToUniversalTime
                End If
                CacDat.TrtmFlag = CType(514, IDB6.SQLFlagConstants)
                ' A False from Find is followed by CheckConnection. Only a dead connection is
                ' treated as an error. With a live connection, dtLatestKnown stays at Now() and
                ' that time is kept as the start.
                If CacDat.Find(moDatabase, 0) Then
                    CacDat.FirstRec()

                    dtLatestKnown = CacDat.Trtm
                    If Me.PFVersion45 Then
                        dtLatestKnown = dtLatestKnown.ToLocalTime()
                    End If

                ElseIf moDatabase.CheckConnection(False) = False Then

                    'Connection problem
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, _
                                            mstrErrorMessage & "Unable to find last transaction time from CacDat.  Using current time as start!", _
                                            False)
                    Return False
                End If

                'If it fails, loop until we finally find one.
                If Me.IsDefaultDate(dtLatestKnown) Then Return True
                ' This overwrites the Now() stored above with the time of the row that was found,
                ' or stores Now() again when no row matched.
                Me.SetLastDate("CacDat", dtLatestKnown)
            Catch ex As Exception
                ' Any exception during seeding returns False. The checkpoint may already hold the
                ' Now() value stored at the start of the block.
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from CacDat.  Will retry."
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                                        mstrErrorMessage & vbNewLine & ex.Message, _
                                        False)
                If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        Try

            ' This is the main query. It starts at the checkpoint, which is converted to UTC under
            ' PFVersion45 just as in the seeding lookup.
            CacDat.Buffer = 30000 ' Check 30000 records for a match.
            CacDat.Trtm = dtLatestKnown
            If PFVersion45() Then
                CacDat.Trtm = CacDat.Trtm.ToUniversalTime
            End If
            ' Flag 258 selects the comparison that the log line below describes as GE, meaning
            ' transaction time at or after the checkpoint.
            CacDat.TrtmFlag = CType(258, IDB6.SQLFlagConstants)
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Select CacDat GE '" & CacDat.Trtm.ToString() & "'", False)
            End If

            ' If there are no rows and the connection is live, the call returns True with the
            ' checkpoint unchanged, so the same start date is queried again on the next call.
            If Not CacDat.Find(moDatabase, 0) Then
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Query CacDat Transaction time GE '" & dtLatestKnown.ToString() & "' returned no results.", False)
                End If
                If moDatabase.CheckConnection(False) = False Then

                    'Connection problem
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If
                Return True
            End If

            ' FirstRec positions on the first matching row. Because Find succeeded, the loop body
            ' runs at least once, and NextRec returning False ends the loop.
            CacDat.FirstRec()

            If Not moStatusEngine Is Nothing Then moStatusEngine.SetStatusMessage("Processing CacDat table...")
            Do
                Call ResetErrors()

                dtRecord = CacDat.Trtm
                If PFVersion45() Then
                    dtRecord = dtRecord.ToLocalTime()
                End If

                ' The checkpoint advances only when a new Trtm group starts. For rows at t1, t1,
                ' t2: on the first t1, dtPrevious is still default, so nothing is stored. The
                ' second t1 skips this block. At t2, SetLastDate stores t1, which is the time of
                ' the group just completed.
                If dtPrevious <> CacDat.Trtm Then
                    '3.1 beta 2
                    'new time
                    If mblnEnabled = False Then Exit Do

                    ' If WaitForQueue returns False, the loop ends before this row is processed.
                    ' After the loop, the checkpoint is set to the last row that was actually
                    ' saved.
                    If Me.WaitForQueue("CacDat") = False Then Exit Do
                    If Me.IsDefaultDate(dtPrevious) = False Then
                        Me.SetLastDate("CacDat", dtLatestKnown)
                    End If
                    dtPrevious = CacDat.Trtm
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "CacDat record retrieved for processing.  " & vbNewLine & dtRecord.ToString() & vbNewLine & Me.GetRecordDetail(CacDat), False)
                End If
                ' Rows stamped at or after mdatQueryTime end the whole loop rather than just being
                ' skipped. For example, with mdatQueryTime at 10:00 and rows at 09:58, 09:59 and
                ' 10:01, two documents are saved and the checkpoint becomes 09:59.
                If dtRecord >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next queryCacDat.Trtm(local): " & dtRecord.ToString() & "Query Time(local): " & mdatQueryTime.ToString(), False)
                    End If
                    Exit Do
                End If
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Creating CacDat UDI XML document!" & vbNewLine & Me.GetRecordDetail(CacDat), False)
                End If
                ' mblnFailure is read right after this call, so a failure flagged while the
                ' document is built ends the run. The existing message is kept and gets a prefix.
                xCreation = CreateUDIXml(CacDat)

                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & Me.GetRecordDetail(CacDat), False)
                    Return False
                ElseIf xCreation Is Nothing Then
                    mblnFailure = True
                    '3.1 beta 2
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    Call moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & Me.GetRecordDetail(CacDat), False)
                    Return False
                Else
                    If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentRetrieved()

                    ' ===== CREATE XML FILE FROM XML STRING ================================================
                    '   Store to Disk!! - if error then log, alert and shutdown
                    If moFileHandler.CreateIDEFDocument(xCreation.OuterXml, "CacDat", "UDI", 0) = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Error saving CacDat IDEF document to disk - Aborting!"
                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                        Return False
                    Else
                        If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentSaved()
                    End If

                End If

                ' dtLatestKnown moves only after the document is saved, because every failure path
                ' returns before this line. The stored checkpoint therefore never passes a row
                ' whose document was not written.
                dtLatestKnown = dtRecord

            Loop While CacDat.NextRec

            ' This is reached after an Exit Do or when NextRec returns False. If a failure is
            ' still flagged at that point, False is returned and no checkpoint is stored.
            If mblnFailure = True Then Return False

            '3.1 beta 2
            If Me.IsDefaultDate(dtPrevious) = False Then
                Me.SetLastDate("CacDat", dtLatestKnown)
            End If
            Return True

        Catch ex As Exception
            ' An exception anywhere in the query or loop returns False. The checkpoint keeps the
            ' last value stored at a group boundary, so the rows after it are selected again on
            ' the next call.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [CacDat]"
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & ex.Message, False)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Selects all new PrcsDat records and saves a UDI document for every row encountered.
    ''' </summary>
    Private Function SelectNewRecords(ByVal PrcsDat As IDB6.PrcsDat) As Boolean

        ' The PrcsDat overload repeats the CacDat steps. Each date local plays the same role: row
        ' time, current group time and checkpoint candidate.
        Dim dtRecord As DateTime
        Dim dtPrevious As DateTime
        Dim dtLatestKnown As DateTime
        Dim xCreation As Xml.XmlNode

        ' The shared failure flag and message are cleared. Early returns for an inactive table or
        ' a disabled reader count as success.
        mblnFailure = False
        mstrErrorMessage = ""

        'make sure we're active
        If Me.GetState("PrcsDat") = False Then Return True
        If Not mblnEnabled Then Return True

        dtPrevious = Me.DefaultDate
        ' The checkpoint key "PrcsDat" keeps this table's progress separate from the other three
        ' tables.
        dtLatestKnown = Me.GetLastDate("PrcsDat")

        '3.1 beta 2
        If Me.IsDefaultDate(dtLatestKnown) Then
            Try
                dtLatestKnown = Now()
                Me.SetLastDate("PrcsDat", dtLatestKnown)

                PrcsDat.Buffer = 1
                PrcsDat.Trtm = dtLatestKnown
                If Me.PFVersion45 Then
                    PrcsDat.Trtm = PrcsDat.Trtm.ToUniversalTime
                End If
                PrcsDat.TrtmFlag = CType(514, IDB6.SQLFlagConstants)
                If PrcsDat.Find(moDatabase, 0) Then
                    PrcsDat.FirstRec()

                    dtLatestKnown = PrcsDat.Trtm
                    If Me.PFVersion45 Then
                        dtLatestKnown = dtLatestKnown.ToLocalTime()
                    End If

                ElseIf moDatabase.CheckConnection(False) = False Then

                    'Connection problem
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, _
                                            mstrErrorMessage & "Unable to find last transaction time from PrcsDat.  Using current time as start!", _
                                            False)
                    Return False
                End If

                'If it fails, loop until we finally find one.
                If Me.IsDefaultDate(dtLatestKnown) Then Return True
                Me.SetLastDate("PrcsDat", dtLatestKnown)
            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from PrcsDat.  Will retry."
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                                        mstrErrorMessage & vbNewLine & ex.Message, _
                                        False)
                If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        Try

            ' The main PrcsDat query runs from the checkpoint using flag 258, which the log text
            ' calls GE.
            PrcsDat.Buffer = 30000 ' Check 30000 records for a match.
            PrcsDat.Trtm = dtLatestKnown
            If PFVersion45() Then
                PrcsDat.Trtm = PrcsDat.Trtm.ToUniversalTime
            End If
            PrcsDat.TrtmFlag = CType(258, IDB6.SQLFlagConstants)
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Select PrcsDat GE '" & PrcsDat.Trtm.ToString() & "'", False)
            End If

            ' No rows with a live connection is a normal True result, and the checkpoint is left
            ' as it was.
            If Not PrcsDat.Find(moDatabase, 0) Then
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Query PrcsDat Transaction time GE '" & dtLatestKnown.ToString() & "' returned no results.", False)
                End If
                If moDatabase.CheckConnection(False) = False Then

                    'Connection problem
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If
                Return True
            End If

            PrcsDat.FirstRec()

            If Not moStatusEngine Is Nothing Then moStatusEngine.SetStatusMessage("Processing PrcsDat table...")
            Do
                Call ResetErrors()

                dtRecord = PrcsDat.Trtm
                If PFVersion45() Then
                    dtRecord = dtRecord.ToLocalTime()
                End If

                ' A change in the raw Trtm marks a new group. The previous group's time is stored
                ' only once dtPrevious has left its default value.
                If dtPrevious <> PrcsDat.Trtm Then
                    '3.1 beta 2
                    'new time
                    If mblnEnabled = False Then Exit Do

                    If Me.WaitForQueue("PrcsDat") = False Then Exit Do
                    If Me.IsDefaultDate(dtPrevious) = False Then
                        Me.SetLastDate("PrcsDat", dtLatestKnown)
                    End If
                    dtPrevious = PrcsDat.Trtm
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "PrcsDat record retrieved for processing.  " & vbNewLine & dtRecord.ToString() & vbNewLine & Me.GetRecordDetail(PrcsDat), False)
                End If
                ' Reaching mdatQueryTime stops the loop. Later rows are left for a subsequent call
                ' because the checkpoint stays at the last saved row.
                If dtRecord >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next queryPrcsDat.Trtm(local): " & dtRecord.ToString() & "Query Time(local): " & mdatQueryTime.ToString(), False)
                    End If
                    Exit Do
                End If
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Creating PrcsDat UDI XML document!" & vbNewLine & Me.GetRecordDetail(PrcsDat), False)
                End If
                xCreation = CreateUDIXml(PrcsDat)

                ' Both a flagged failure and a Nothing document return False before dtLatestKnown
                ' moves, so the row is selected again on the next call.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & Me.GetRecordDetail(PrcsDat), False)
                    Return False
                ElseIf xCreation Is Nothing Then
                    mblnFailure = True
                    '3.1 beta 2
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    Call moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & Me.GetRecordDetail(PrcsDat), False)
                    Return False
                Else
                    If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentRetrieved()

                    ' ===== CREATE XML FILE FROM XML STRING ================================================
                    '   Store to Disk!! - if error then log, alert and shutdown
                    If moFileHandler.CreateIDEFDocument(xCreation.OuterXml, "PrcsDat", "UDI", 0) = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Error saving PrcsDat IDEF document to disk - Aborting!"
                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                        Return False
                    Else
                        If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentSaved()
                    End If

                End If

                ' Only a saved row updates dtLatestKnown, which the next group change or the end
                ' of the loop then stores.
                dtLatestKnown = dtRecord

            Loop While PrcsDat.NextRec

            If mblnFailure = True Then Return False

            '3.1 beta 2
            If Me.IsDefaultDate(dtPrevious) = False Then
                Me.SetLastDate("PrcsDat", dtLatestKnown)
            End If
            Return True

        Catch ex As Exception
            ' Any exception in the query or loop is logged and returns False. Progress stored at
            ' earlier group boundaries is kept.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [PrcsDat]"
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & ex.Message, False)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Selects all new CtrlLim records and saves a UDI document for every row encountered.
    ''' </summary>
    Private Function SelectNewRecords(ByVal CtrlLim As IDB6.CtrlLim) As Boolean

        ' The CtrlLim overload follows the same sequence, with "CtrlLim" as both the checkpoint
        ' key and the file's table name.
        Dim dtRecord As DateTime
        Dim dtPrevious As DateTime
        Dim dtLatestKnown As DateTime
        Dim xCreation As Xml.XmlNode

        ' The outcome flag and message are reset here, and inactive cases return True.
        mblnFailure = False
        mstrErrorMessage = ""

        'make sure we're active
        If Me.GetState("CtrlLim") = False Then Return True
        If Not mblnEnabled Then Return True

        dtPrevious = Me.DefaultDate
        dtLatestKnown = Me.GetLastDate("CtrlLim")

        '3.1 beta 2
        If Me.IsDefaultDate(dtLatestKnown) Then
            Try
                dtLatestKnown = Now()
                Me.SetLastDate("CtrlLim", dtLatestKnown)

                CtrlLim.Buffer = 1
                CtrlLim.Trtm = dtLatestKnown
                If Me.PFVersion45 Then
                    CtrlLim.Trtm = CtrlLim.Trtm.ToUniversalTime
                End If
                CtrlLim.TrtmFlag = CType(514, IDB6.SQLFlagConstants)
                If CtrlLim.Find(moDatabase, 0) Then
                    CtrlLim.FirstRec()

                    dtLatestKnown = CtrlLim.Trtm
                    If Me.PFVersion45 Then
                        dtLatestKnown = dtLatestKnown.ToLocalTime()
                    End If

                ElseIf moDatabase.CheckConnection(False) = False Then

                    'Connection problem
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, _
                                            mstrErrorMessage & "Unable to find last transaction time from CtrlLim.  Using current time as start!", _
                                            False)
                    Return False
                End If

                'If it fails, loop until we finally find one.
                If Me.IsDefaultDate(dtLatestKnown) Then Return True
                Me.SetLastDate("CtrlLim", dtLatestKnown)
            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from CtrlLim.  Will retry."
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                                        mstrErrorMessage & vbNewLine & ex.Message, _
                                        False)
                If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        Try

            ' The main query starts from the local checkpoint, which is converted to UTC first
            ' when PFVersion45 is true.
            CtrlLim.Buffer = 30000 ' Check 30000 records for a match.
            CtrlLim.Trtm = dtLatestKnown
            If PFVersion45() Then
                CtrlLim.Trtm = CtrlLim.Trtm.ToUniversalTime
            End If
            CtrlLim.TrtmFlag = CType(258, IDB6.SQLFlagConstants)
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Select CtrlLim GE '" & CtrlLim.Trtm.ToString() & "'", False)
            End If

            ' An empty result with a live connection returns True without touching the checkpoint.
            If Not CtrlLim.Find(moDatabase, 0) Then
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Query CtrlLim Transaction time GE '" & dtLatestKnown.ToString() & "' returned no results.", False)
                End If
                If moDatabase.CheckConnection(False) = False Then

                    'Connection problem
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If
                Return True
            End If

            CtrlLim.FirstRec()

            If Not moStatusEngine Is Nothing Then moStatusEngine.SetStatusMessage("Processing CtrlLim table...")
            Do
                Call ResetErrors()

                dtRecord = CtrlLim.Trtm
                If PFVersion45() Then
                    dtRecord = dtRecord.ToLocalTime()
                End If

                ' The group boundary check compares raw Trtm values. dtLatestKnown holds local
                ' times, but each is compared only with its own kind.
                If dtPrevious <> CtrlLim.Trtm Then
                    '3.1 beta 2
                    'new time
                    If mblnEnabled = False Then Exit Do

                    If Me.WaitForQueue("CtrlLim") = False Then Exit Do
                    If Me.IsDefaultDate(dtPrevious) = False Then
                        Me.SetLastDate("CtrlLim", dtLatestKnown)
                    End If
                    dtPrevious = CtrlLim.Trtm
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "CtrlLim record retrieved for processing.  " & vbNewLine & dtRecord.ToString() & vbNewLine & Me.GetRecordDetail(CtrlLim), False)
                End If
                ' The cutoff compares local row time with mdatQueryTime. The first row at or past
                ' it ends the loop.
                If dtRecord >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next queryCtrlLim.Trtm(local): " & dtRecord.ToString() & "Query Time(local): " & mdatQueryTime.ToString(), False)
                    End If
                    Exit Do
                End If
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Creating CtrlLim UDI XML document!" & vbNewLine & Me.GetRecordDetail(CtrlLim), False)
                End If
                xCreation = CreateUDIXml(CtrlLim)

                ' Document creation failures return False before the checkpoint advances past this
                ' row.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & Me.GetRecordDetail(CtrlLim), False)
                    Return False
                ElseIf xCreation Is Nothing Then
                    mblnFailure = True
                    '3.1 beta 2
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    Call moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & Me.GetRecordDetail(CtrlLim), False)
                    Return False
                Else
                    If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentRetrieved()

                    ' ===== CREATE XML FILE FROM XML STRING ================================================
                    '   Store to Disk!! - if error then log, alert and shutdown
                    If moFileHandler.CreateIDEFDocument(xCreation.OuterXml, "CtrlLim", "UDI", 0) = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Error saving CtrlLim IDEF document to disk - Aborting!"
                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                        Return False
                    Else
                        If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentSaved()
                    End If

                End If

                ' The checkpoint candidate advances to this saved row's local time.
                dtLatestKnown = dtRecord

            Loop While CtrlLim.NextRec

            If mblnFailure = True Then Return False

            '3.1 beta 2
            If Me.IsDefaultDate(dtPrevious) = False Then
                Me.SetLastDate("CtrlLim", dtLatestKnown)
            End If
            Return True

        Catch ex As Exception
            ' Exceptions during selection or processing are turned into a False result with a
            ' table-specific message.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [CtrlLim]"
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & ex.Message, False)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Selects all new SpcMail records and saves a UDI document for every row encountered.
    ''' </summary>
    Private Function SelectNewRecords(ByVal SpcMail As IDB6.SpcMail) As Boolean

        ' The SpcMail overload is the last of the four and has the same structure, keyed on
        ' "SpcMail".
        Dim dtRecord As DateTime
        Dim dtPrevious As DateTime
        Dim dtLatestKnown As DateTime
        Dim xCreation As Xml.XmlNode

        ' The shared error state is cleared, and a disabled table or reader returns True.
        mblnFailure = False
        mstrErrorMessage = ""

        'make sure we're active
        If Me.GetState("SpcMail") = False Then Return True
        If Not mblnEnabled Then Return True

        dtPrevious = Me.DefaultDate
        dtLatestKnown = Me.GetLastDate("SpcMail")

        '3.1 beta 2
        If Me.IsDefaultDate(dtLatestKnown) Then
            Try
                dtLatestKnown = Now()
                Me.SetLastDate("SpcMail", dtLatestKnown)

                SpcMail.Buffer = 1
                SpcMail.Trtm = dtLatestKnown
                If Me.PFVersion45 Then
                    SpcMail.Trtm = SpcMail.Trtm.ToUniversalTime
                End If
                SpcMail.TrtmFlag = CType(514, IDB6.SQLFlagConstants)
                If SpcMail.Find(moDatabase, 0) Then
                    SpcMail.FirstRec()

                    dtLatestKnown = SpcMail.Trtm
                    If Me.PFVersion45 Then
                        dtLatestKnown = dtLatestKnown.ToLocalTime()
                    End If

                ElseIf moDatabase.CheckConnection(False) = False Then

                    'Connection problem
                    mblnFailure = True
                    mstrErrorMessage = "Database Connection Down"
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, _
                                            mstrErrorMessage & "Unable to find last transaction time from SpcMail.  Using current time as start!", _
                                            False)
                    Return False
                End If

                'If it fails, loop until we finally find one.
                If Me.IsDefaultDate(dtLatestKnown) Then Return True
                Me.SetLastDate("SpcMail", dtLatestKnown)
            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from SpcMail.  Will retry."
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                                        mstrErrorMessage & vbNewLine & ex.Message, _
                                        False)
                If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        Try

            ' Rows from the checkpoint onward are requested with flag 258, and Trtm is shifted to
            ' UTC under PFVersion45.
            SpcMail.Buffer = 30000 ' Check 30000 records for a match.
            SpcMail.Trtm = dtLatestKnown
            If PFVersion45() Then
                SpcMail.Trtm = SpcMail.Trtm.ToUniversalTime
            End If
            SpcMail.TrtmFlag = CType(258, IDB6.SQLFlagConstants)
            If mintLoggingLevel >= 4 Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Select SpcMail GE '" & SpcMail.Trtm.ToString() & "'", False)
            End If

            ' If nothing matches and the connection is live, the call returns True and the next
            ' call retries from the same date.
            If Not SpcMail.Find(moDatabase, 0) Then
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Query SpcMail Transaction time GE '" & dtLatestKnown.ToString() & "' returned no results.", False)
                End If
                If moDatabase.CheckConnection(False) = False Then

                    'Connection problem
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                End If
                Return True
            End If

            SpcMail.FirstRec()

            If Not moStatusEngine Is Nothing Then moStatusEngine.SetStatusMessage("Processing SpcMail table...")
            Do
                Call ResetErrors()

                dtRecord = SpcMail.Trtm
                If PFVersion45() Then
                    dtRecord = dtRecord.ToLocalTime()
                End If

                ' Each new Trtm group waits on WaitForQueue and stores the previous group's time
                ' before processing begins.
                If dtPrevious <> SpcMail.Trtm Then
                    '3.1 beta 2
                    'new time
                    If mblnEnabled = False Then Exit Do

                    If Me.WaitForQueue("SpcMail") = False Then Exit Do
                    If Me.IsDefaultDate(dtPrevious) = False Then
                        Me.SetLastDate("SpcMail", dtLatestKnown)
                    End If
                    dtPrevious = SpcMail.Trtm
                End If

                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "SpcMail record retrieved for processing.  " & vbNewLine & dtRecord.ToString() & vbNewLine & Me.GetRecordDetail(SpcMail), False)
                End If
                ' Rows at or after mdatQueryTime stop the loop and are left for a later call.
                If dtRecord >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then
                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next querySpcMail.Trtm(local): " & dtRecord.ToString() & "Query Time(local): " & mdatQueryTime.ToString(), False)
                    End If
                    Exit Do
                End If
                If mintLoggingLevel >= 4 Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Creating SpcMail UDI XML document!" & vbNewLine & Me.GetRecordDetail(SpcMail), False)
                End If
                xCreation = CreateUDIXml(SpcMail)

                ' A failure flag or a Nothing document returns False, so the row is retried
                ' because the checkpoint has not passed it.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & Me.GetRecordDetail(SpcMail), False)
                    Return False
                ElseIf xCreation Is Nothing Then
                    mblnFailure = True
                    '3.1 beta 2
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    Call moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, mstrErrorMessage & vbNewLine & Me.GetRecordDetail(SpcMail), False)
                    Return False
                Else
                    If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentRetrieved()

                    ' ===== CREATE XML FILE FROM XML STRING ================================================
                    '   Store to Disk!! - if error then log, alert and shutdown
                    If moFileHandler.CreateIDEFDocument(xCreation.OuterXml, "SpcMail", "UDI", 0) = False Then
                        mblnFailure = True
                        mstrErrorMessage = "Error saving SpcMail IDEF document to disk - Aborting!"
                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                        If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                        Return False
                    Else
                        If Not moStatusEngine Is Nothing Then moStatusEngine.SetDocumentSaved()
                    End If

                End If

                ' dtLatestKnown is updated only after a successful save.
                dtLatestKnown = dtRecord

            Loop While SpcMail.NextRec

            If mblnFailure = True Then Return False

            '3.1 beta 2
            If Me.IsDefaultDate(dtPrevious) = False Then
                Me.SetLastDate("SpcMail", dtLatestKnown)
            End If
            Return True

        Catch ex As Exception
            ' Any exception is logged with the table name and returns False. Checkpoints already
            ' stored stay in place.
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [SpcMail]"
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, mstrErrorMessage & vbNewLine & ex.Message, False)

            Return False
        End Try

    End Function

#End Region ' SelectNewRecords Functions

End Class
