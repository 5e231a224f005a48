Option Explicit On
Imports System.IO
Imports System.Data.Odbc
Imports System.Xml
Imports BelviMex.Diagnostics

Partial Public Class UDIReader

    '----------------------------------------------------------------------------------------------------
    '   Declarations
    '----------------------------------------------------------------------------------------------------

    '----------------------------------------------------------------------------------------------------

#Region "SelectNewRecords"
    '----------------------------------------------------------------------------------------------------
    '   SelectNewRecords, one per table to retrieve that translate to an IDEF file
    '----------------------------------------------------------------------------------------------------
    Private Function SelectNewRecords(moTable As BelviMex.Interop.quameTo.JobSum) As Boolean

        'Table Records
        Dim datTRTM As DateTime, datTRTMLast As DateTime
        'Settings
        Dim datSTART As DateTime
        'XmlDoc to be created to represent the IDEF Document
        Dim XMLDoc As XmlNode

        ' Exports JobSum records from the stored start time up to the query time, one IDEF
        ' file per record, and moves the stored start forward as records are saved. Returns
        ' True when disabled, when there is nothing to do, or when finished. Returns False
        ' with mblnFailure and mstrErrorMessage set on any failure. Both are cleared here
        ' because CreateUDIXml reports its own failure through them.
        mblnFailure = False
        mstrErrorMessage = ""

        'Return true if the process is disabled in settings.
        If Not GetState("JobSum") Then Return True

        'If process is disabled in user settings then return
        ' immediately.
        If Not mblnEnabled Then Return True

        'Initialize the last Trtm based on history located in the state table.
        datTRTMLast = DefaultDate()

        'Initialize the start time based on history located in the setting files
        datSTART = GetLastDate("JobSum")

        'Return true if start date doesn't exist in settings.
        If IsDefaultDate(datSTART) Then
            Try
                'Retrieve last recorded transaction time from the database.
                datSTART = Now
                ' Stored before the lookup so a start time is already recorded if the lookup
                ' below fails or throws.
                SetLastDate("JobSum", datSTART)
                ' A one-record backward search for the latest Trtm at or before now. The first
                ' pass then begins after the most recent existing record.
                moTable.Buffer = 1
                moTable.Trtm = datSTART
                If PFVersion45() Then moTable.Trtm = moTable.Trtm.ToUniversalTime()
                moTable.TrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereLessEqual Or _
                                   BelviMex.Interop.quameTo.SQLFlagConstants.OrderByDescending Or _
                                   BelviMex.Interop.quameTo.SQLFlagConstants.OrderByAscending
                If CType(moTable, BelviMex.Interop.quameTo._JobSum).Find(moDatabase, 0) Then
                    moTable.FirstRec()
                    datSTART = moTable.Trtm
                    ' With PFVersion45 the table Trtm is converted to local time on every read
                    ' and back to universal time before querying. datSTART, the stored start
                    ' and mdatQueryTime are all kept in local time.
                    If PFVersion45() Then datSTART = datSTART.ToLocalTime()
                Else
                    ' Find returns False both when no record matches and when the connection
                    ' is lost; only the second is a failure. With a live connection and no
                    ' record, now stays the start and is stored below.
                    If Not moDatabase.CheckConnection(False) Then  'Time can jump with failover
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage + "Unable to find last transaction time from JobSum.  Using current time as start!", False)
                        Return False
                    End If
                End If

                ' Only still default here if the record found carries a default Trtm.
                If IsDefaultDate(datSTART) Then
                    'Return successfully now to avoid getting out of sync in cases 
                    ' where date did not exist in settings from the beginning.
                    Return True
                Else
                    SetLastDate("JobSum", datSTART)
                End If

            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from JobSum.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        Try
            'Retrieve all data from the last oTableName.Trtm to now
            moTable.Buffer = 30000
            moTable.Trtm = datSTART
            If PFVersion45() Then moTable.Trtm = moTable.Trtm.ToUniversalTime()
            moTable.TrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereGreater Or _
                               BelviMex.Interop.quameTo.SQLFlagConstants.OrderByAscending
            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select JobSum GE '" & CType(moTable.Trtm, Object).ToString() & "'", False)
            If Not CType(moTable, BelviMex.Interop.quameTo._JobSum).Find(moDatabase, 0) Then

                'Exit if there is no data.
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query JobSum Transaction time GE '" & datSTART.ToString & "' returned no results.", False)
                ' Same distinction as the lookup above. An empty result with a live connection
                ' is success and leaves the stored start unchanged.
                If Not moDatabase.CheckConnection(False) Then
                    'Database connection down - more than likely fail-over.  Return false. 
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                Else 'nothing to process
                    Return True
                End If

            End If
            moTable.FirstRec()
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing JobSum table...")
            Do
                'Reset errors on moDatabase
                ResetErrors()

                'Store current moTable.Trtm
                datTRTM = moTable.Trtm
                If PFVersion45() Then datTRTM = datTRTM.ToLocalTime()

                'Write last transaction time before
                If datTRTMLast <> moTable.Trtm Then
                    ' Checked only when Trtm changes, so disabling never splits a group of
                    ' records that share one time.
                    If Not mblnEnabled Then Exit Do
                    If Not WaitForQueue("JobSum") Then
                        'occurs when a change to the settings doesn't match with what's in the state table.  This
                        'situation would occur after removing an ID while leaving the associated trtm in the
                        'state table.
                        Exit Do
                    End If
                    ' Checkpoint at a Trtm boundary. datSTART still holds the time of the last
                    ' saved record, so every record sharing that time is done before it is
                    ' stored. The first group is never stored here because datTRTMLast is
                    ' still the default. Example: records at 10:00, 10:00 and 10:05 store
                    ' 10:00 when the 10:05 record arrives, and 10:05 after the loop. The query
                    ' takes only later times, so the records at the stored time, all written,
                    ' are not read again.
                    If Not IsDefaultDate(datTRTMLast) Then SetLastDate("JobSum", datSTART)
                    datTRTMLast = moTable.Trtm
                End If

                'Log record after setting the most recent datTRTMLast date.
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "JobSum record retrieved for processing.  " & ControlChars.NewLine & _
                                                                                           datTRTM.ToString & ControlChars.NewLine & _
                                                                                           GetRecordDetail(moTable), False)

                'Skip transacted events that occur after query was started.
                If datTRTM >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next queryJobSum.Trtm(local): " & CType(datTRTM, Object).ToString() & "Query Time(local): " & CType(mdatQueryTime, Object).ToString(), False)
                    ' The loop relies on ascending Trtm order from the sort flag, so every
                    ' later record is also past the query time. Leaving here, or at the two
                    ' exits above, still reaches the checkpoint after the loop. That
                    ' checkpoint stores the time of the last saved record, so the skipped
                    ' records stay ahead of the stored start for the next pass.
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating JobSum UDI XML document!" & ControlChars.NewLine & _
                                                                                                   GetRecordDetail(moTable), False)
                XMLDoc = CreateUDIXml(moTable)
                ' Returning here skips the final checkpoint. The next pass starts again from
                ' the last stored time and retries this record.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & ControlChars.NewLine & _
                                                                            GetRecordDetail(moTable), False)
                    Return False
                End If

                ' A Nothing document without a failure flag is still treated as a failure, so
                ' the record is retried rather than passed over.
                If XMLDoc Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & ControlChars.NewLine & _
                                                                             GetRecordDetail(moTable), False)
                    Return False
                End If


                'Indicate that the UDI was created.
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentRetrieved()

                'Create an IDEF Document
                If Not moFileHandler.CreateIDEFDocument(XMLDoc.OuterXml, "JobSum", "UDI", 0) Then
                    ' Failing here stops the pass before datSTART advances, so this record is
                    ' exported again on the next pass.
                    mblnFailure = True
                    mstrErrorMessage = "Error saving JobSum IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                Else
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentSaved()
                End If

                ' Advanced only after the file is saved, so the stored start never moves past
                ' a record that has no document.
                datSTART = datTRTM

            Loop While moTable.NextRec()

            ' Only a pass without a failure flag moves the stored start to the last saved
            ' record.
            If mblnFailure Then
                Return False
            Else
                ' If no record got past the group check, datTRTMLast is still default and the
                ' stored start is left as it was.
                If Not IsDefaultDate(datTRTMLast) Then SetLastDate("JobSum", datSTART)
            End If

            Return True

        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [JobSum]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & ControlChars.NewLine & _
                                  ex.Message, False)
            Return False
        End Try

    End Function
    '----------------------------------------------------------------------------------------------------
    Private Function SelectNewRecords(moTable As BelviMex.Interop.quameTo.DefOpp) As Boolean

        'Table Records
        Dim datTRTM As DateTime, datTRTMLast As DateTime
        'Settings
        Dim datSTART As DateTime
        'XmlDoc to be created to represent the IDEF Document
        Dim XMLDoc As XmlNode

        ' Same flow as the JobSum overload, for DefOpp. It reads the stored start from
        ' settings and seeds it once from the latest record. It then exports up to the query
        ' time, storing a checkpoint each time Trtm changes. Returns False with mblnFailure
        ' and mstrErrorMessage set on failure.
        mblnFailure = False
        mstrErrorMessage = ""

        'Return true if the process is disabled in settings.
        If Not GetState("DefOpp") Then Return True

        'If process is disabled in user settings then return
        ' immediately.
        If Not mblnEnabled Then Return True

        'Initialize the last Trtm based on history located in the state table.
        datTRTMLast = DefaultDate()

        'Initialize the start time based on history located in the setting files
        datSTART = GetLastDate("DefOpp")

        'Return true if start date doesn't exist in settings.
        If IsDefaultDate(datSTART) Then
            Try
                'Retrieve last recorded transaction time from the database.
                datSTART = Now
                ' Stored before the lookup so a start time is already recorded if the lookup
                ' fails or throws.
                SetLastDate("DefOpp", datSTART)
                moTable.Buffer = 1
                moTable.Trtm = datSTART
                If PFVersion45() Then moTable.Trtm = moTable.Trtm.ToUniversalTime()
                moTable.TrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereLessEqual Or _
                                   BelviMex.Interop.quameTo.SQLFlagConstants.OrderByDescending Or _
                                   BelviMex.Interop.quameTo.SQLFlagConstants.OrderByAscending
                If CType(moTable, BelviMex.Interop.quameTo._DefOpp).Find(moDatabase, 0) Then
                    moTable.FirstRec()
                    datSTART = moTable.Trtm
                    If PFVersion45() Then datSTART = datSTART.ToLocalTime()
                Else
                    ' An empty result with a live connection keeps now as the start; only a
                    ' lost connection fails the pass.
                    If Not moDatabase.CheckConnection(False) Then  'Time can jump with failover
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage + "Unable to find last transaction time from DefOpp.  Using current time as start!", False)
                        Return False
                    End If
                End If

                If IsDefaultDate(datSTART) Then
                    'Return successfully now to avoid getting out of sync in cases 
                    ' where date did not exist in settings from the beginning.
                    Return True
                Else
                    SetLastDate("DefOpp", datSTART)
                End If

            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from DefOpp.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        Try
            'Retrieve all data from the last oTableName.Trtm to now
            moTable.Buffer = 30000
            moTable.Trtm = datSTART
            If PFVersion45() Then moTable.Trtm = moTable.Trtm.ToUniversalTime()
            moTable.TrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereGreater Or _
                               BelviMex.Interop.quameTo.SQLFlagConstants.OrderByAscending
            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select DefOpp GE '" & CType(moTable.Trtm, Object).ToString() & "'", False)
            If Not CType(moTable, BelviMex.Interop.quameTo._DefOpp).Find(moDatabase, 0) Then

                'Exit if there is no data.
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query DefOpp Transaction time GE '" & datSTART.ToString & "' returned no results.", False)
                If Not moDatabase.CheckConnection(False) Then
                    'Database connection down - more than likely fail-over.  Return false. 
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                Else 'nothing to process
                    Return True
                End If

            End If
            moTable.FirstRec()
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing DefOpp table...")
            Do
                'Reset errors on moDatabase
                ResetErrors()

                'Store current moTable.Trtm
                datTRTM = moTable.Trtm
                If PFVersion45() Then datTRTM = datTRTM.ToLocalTime()

                'Write last transaction time before
                If datTRTMLast <> moTable.Trtm Then
                    If Not mblnEnabled Then Exit Do
                    If Not WaitForQueue("DefOpp") Then
                        'occurs when a change to the settings doesn't match with what's in the state table.  This
                        'situation would occur after removing an ID while leaving the associated trtm in the
                        'state table.
                        Exit Do
                    End If
                    ' Stores the time of the last fully saved group. The query takes only
                    ' later times, so its records are not read again.
                    If Not IsDefaultDate(datTRTMLast) Then SetLastDate("DefOpp", datSTART)
                    datTRTMLast = moTable.Trtm
                End If

                'Log record after setting the most recent datTRTMLast date.
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "DefOpp record retrieved for processing.  " & ControlChars.NewLine & _
                                                                                           datTRTM.ToString & ControlChars.NewLine & _
                                                                                           GetRecordDetail(moTable), False)

                'Skip transacted events that occur after query was started.
                If datTRTM >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next queryDefOpp.Trtm(local): " & CType(datTRTM, Object).ToString() & "Query Time(local): " & CType(mdatQueryTime, Object).ToString(), False)
                    ' Ascending Trtm order means every later record is also past the cutoff.
                    ' The checkpoint after the loop still runs.
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating DefOpp UDI XML document!" & ControlChars.NewLine & _
                                                                                                   GetRecordDetail(moTable), False)
                XMLDoc = CreateUDIXml(moTable)
                ' Returning skips the final checkpoint, so the record is retried from the last
                ' stored time.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & ControlChars.NewLine & _
                                                                            GetRecordDetail(moTable), False)
                    Return False
                End If

                If XMLDoc Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & ControlChars.NewLine & _
                                                                             GetRecordDetail(moTable), False)
                    Return False
                End If


                'Indicate that the UDI was created.
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentRetrieved()

                'Create an IDEF Document
                If Not moFileHandler.CreateIDEFDocument(XMLDoc.OuterXml, "DefOpp", "UDI", 0) Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving DefOpp IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                Else
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentSaved()
                End If

                ' Advanced only after the file is saved.
                datSTART = datTRTM

            Loop While moTable.NextRec()

            If mblnFailure Then
                Return False
            Else
                If Not IsDefaultDate(datTRTMLast) Then SetLastDate("DefOpp", datSTART)
            End If

            Return True

        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [DefOpp]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & ControlChars.NewLine & _
                                  ex.Message, False)
            Return False
        End Try

    End Function
    '----------------------------------------------------------------------------------------------------
    Private Function SelectNewRecords(moTable As BelviMex.Interop.quameTo.PartSn) As Boolean

        'Table Records
        Dim datTRTM As DateTime, datTRTMLast As DateTime
        'Settings
        Dim datSTART As DateTime
        'XmlDoc to be created to represent the IDEF Document
        Dim XMLDoc As XmlNode

        ' Same flow as the JobSum overload, for PartSn. It reads the stored start from
        ' settings and seeds it once from the latest record. It then exports up to the query
        ' time, storing a checkpoint each time Trtm changes. Returns False with mblnFailure
        ' and mstrErrorMessage set on failure.
        mblnFailure = False
        mstrErrorMessage = ""

        'Return true if the process is disabled in settings.
        If Not GetState("PartSn") Then Return True

        'If process is disabled in user settings then return
        ' immediately.
        If Not mblnEnabled Then Return True

        'Initialize the last Trtm based on history located in the state table.
        datTRTMLast = DefaultDate()

        'Initialize the start time based on history located in the setting files
        datSTART = GetLastDate("PartSn")

        'Return true if start date doesn't exist in settings.
        If IsDefaultDate(datSTART) Then
            Try
                'Retrieve last recorded transaction time from the database.
                datSTART = Now
                ' Stored before the lookup so a start time is already recorded if the lookup
                ' fails or throws.
                SetLastDate("PartSn", datSTART)
                moTable.Buffer = 1
                moTable.Trtm = datSTART
                If PFVersion45() Then moTable.Trtm = moTable.Trtm.ToUniversalTime()
                moTable.TrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereLessEqual Or _
                                   BelviMex.Interop.quameTo.SQLFlagConstants.OrderByDescending Or _
                                   BelviMex.Interop.quameTo.SQLFlagConstants.OrderByAscending
                If CType(moTable, BelviMex.Interop.quameTo._PartSn).Find(moDatabase, 0) Then
                    moTable.FirstRec()
                    datSTART = moTable.Trtm
                    If PFVersion45() Then datSTART = datSTART.ToLocalTime()
                Else
                    ' An empty result with a live connection keeps now as the start; only a
                    ' lost connection fails the pass.
                    If Not moDatabase.CheckConnection(False) Then  'Time can jump with failover
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage + "Unable to find last transaction time from PartSn.  Using current time as start!", False)
                        Return False
                    End If
                End If

                If IsDefaultDate(datSTART) Then
                    'Return successfully now to avoid getting out of sync in cases 
                    ' where date did not exist in settings from the beginning.
                    Return True
                Else
                    SetLastDate("PartSn", datSTART)
                End If

            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from PartSn.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        Try
            'Retrieve all data from the last oTableName.Trtm to now
            moTable.Buffer = 30000
            moTable.Trtm = datSTART
            If PFVersion45() Then moTable.Trtm = moTable.Trtm.ToUniversalTime()
            moTable.TrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereGreater Or _
                               BelviMex.Interop.quameTo.SQLFlagConstants.OrderByAscending
            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select PartSn GE '" & CType(moTable.Trtm, Object).ToString() & "'", False)
            If Not CType(moTable, BelviMex.Interop.quameTo._PartSn).Find(moDatabase, 0) Then

                'Exit if there is no data.
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query PartSn Transaction time GE '" & datSTART.ToString & "' returned no results.", False)
                If Not moDatabase.CheckConnection(False) Then
                    'Database connection down - more than likely fail-over.  Return false. 
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                Else 'nothing to process
                    Return True
                End If

            End If
            moTable.FirstRec()
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing PartSn table...")
            Do
                'Reset errors on moDatabase
                ResetErrors()

                'Store current moTable.Trtm
                datTRTM = moTable.Trtm
                If PFVersion45() Then datTRTM = datTRTM.ToLocalTime()

                'Write last transaction time before
                If datTRTMLast <> moTable.Trtm Then
                    If Not mblnEnabled Then Exit Do
                    If Not WaitForQueue("PartSn") Then
                        'occurs when a change to the settings doesn't match with what's in the state table.  This
                        'situation would occur after removing an ID while leaving the associated trtm in the
                        'state table.
                        Exit Do
                    End If
                    ' Stores the time of the last fully saved group. The query takes only
                    ' later times, so its records are not read again.
                    If Not IsDefaultDate(datTRTMLast) Then SetLastDate("PartSn", datSTART)
                    datTRTMLast = moTable.Trtm
                End If

                'Log record after setting the most recent datTRTMLast date.
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "PartSn record retrieved for processing.  " & ControlChars.NewLine & _
                                                                                           datTRTM.ToString & ControlChars.NewLine & _
                                                                                           GetRecordDetail(moTable), False)

                'Skip transacted events that occur after query was started.
                If datTRTM >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next queryPartSn.Trtm(local): " & CType(datTRTM, Object).ToString() & "Query Time(local): " & CType(mdatQueryTime, Object).ToString(), False)
                    ' Ascending Trtm order means every later record is also past the cutoff.
                    ' The checkpoint after the loop still runs.
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating PartSn UDI XML document!" & ControlChars.NewLine & _
                                                                                                   GetRecordDetail(moTable), False)
                XMLDoc = CreateUDIXml(moTable)
                ' Returning skips the final checkpoint, so the record is retried from the last
                ' stored time.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & ControlChars.NewLine & _
                                                                            GetRecordDetail(moTable), False)
                    Return False
                End If

                If XMLDoc Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & ControlChars.NewLine & _
                                                                             GetRecordDetail(moTable), False)
                    Return False
                End If


                'Indicate that the UDI was created.
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentRetrieved()

                'Create an IDEF Document
                If Not moFileHandler.CreateIDEFDocument(XMLDoc.OuterXml, "PartSn", "UDI", 0) Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving PartSn IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                Else
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentSaved()
                End If

                ' Advanced only after the file is saved.
                datSTART = datTRTM

            Loop While moTable.NextRec()

            If mblnFailure Then
                Return False
            Else
                If Not IsDefaultDate(datTRTMLast) Then SetLastDate("PartSn", datSTART)
            End If

            Return True

        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [PartSn]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & ControlChars.NewLine & _
                                  ex.Message, False)
            Return False
        End Try

    End Function
    '----------------------------------------------------------------------------------------------------
    Private Function SelectNewRecords(moTable As BelviMex.Interop.quameTo.CacGrp) As Boolean

        'Table Records
        Dim datTRTM As DateTime, datTRTMLast As DateTime
        'Settings
        Dim datSTART As DateTime
        'XmlDoc to be created to represent the IDEF Document
        Dim XMLDoc As XmlNode

        ' Same flow as the JobSum overload, for CacGrp. It reads the stored start from
        ' settings and seeds it once from the latest record. It then exports up to the query
        ' time, storing a checkpoint each time Trtm changes. Returns False with mblnFailure
        ' and mstrErrorMessage set on failure.
        mblnFailure = False
        mstrErrorMessage = ""

        'Return true if the process is disabled in settings.
        If Not GetState("CacGrp") Then Return True

        'If process is disabled in user settings then return
        ' immediately.
        If Not mblnEnabled Then Return True

        'Initialize the last Trtm based on history located in the state table.
        datTRTMLast = DefaultDate()

        'Initialize the start time based on history located in the setting files
        datSTART = GetLastDate("CacGrp")

        'Return true if start date doesn't exist in settings.
        If IsDefaultDate(datSTART) Then
            Try
                'Retrieve last recorded transaction time from the database.
                datSTART = Now
                ' Stored before the lookup so a start time is already recorded if the lookup
                ' fails or throws.
                SetLastDate("CacGrp", datSTART)
                moTable.Buffer = 1
                moTable.Trtm = datSTART
                If PFVersion45() Then moTable.Trtm = moTable.Trtm.ToUniversalTime()
                moTable.TrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereLessEqual Or _
                                   BelviMex.Interop.quameTo.SQLFlagConstants.OrderByDescending Or _
                                   BelviMex.Interop.quameTo.SQLFlagConstants.OrderByAscending
                If CType(moTable, BelviMex.Interop.quameTo._CacGrp).Find(moDatabase, 0) Then
                    moTable.FirstRec()
                    datSTART = moTable.Trtm
                    If PFVersion45() Then datSTART = datSTART.ToLocalTime()
                Else
                    ' An empty result with a live connection keeps now as the start; only a
                    ' lost connection fails the pass.
                    If Not moDatabase.CheckConnection(False) Then  'Time can jump with failover
                        mblnFailure = True
                        mstrErrorMessage = "Database Connection Down"
                        moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage + "Unable to find last transaction time from CacGrp.  Using current time as start!", False)
                        Return False
                    End If
                End If

                If IsDefaultDate(datSTART) Then
                    'Return successfully now to avoid getting out of sync in cases 
                    ' where date did not exist in settings from the beginning.
                    Return True
                Else
                    SetLastDate("CacGrp", datSTART)
                End If

            Catch ex As Exception
                mblnFailure = True
                mstrErrorMessage = "Error retrieving starting date from CacGrp.  Will retry."
                moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage + ControlChars.NewLine + ex.Message, False)
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, False)
                Return False
            End Try
        End If

        Try
            'Retrieve all data from the last oTableName.Trtm to now
            moTable.Buffer = 30000
            moTable.Trtm = datSTART
            If PFVersion45() Then moTable.Trtm = moTable.Trtm.ToUniversalTime()
            moTable.TrtmFlag = BelviMex.Interop.quameTo.SQLFlagConstants.WhereGreater Or _
                               BelviMex.Interop.quameTo.SQLFlagConstants.OrderByAscending
            If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Select CacGrp GE '" & CType(moTable.Trtm, Object).ToString() & "'", False)
            If Not CType(moTable, BelviMex.Interop.quameTo._CacGrp).Find(moDatabase, 0) Then

                'Exit if there is no data.
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Query CacGrp Transaction time GE '" & datSTART.ToString & "' returned no results.", False)
                If Not moDatabase.CheckConnection(False) Then
                    'Database connection down - more than likely fail-over.  Return false. 
                    mblnFailure = True
                    mstrErrorMessage = "Database connection lost!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    Return False
                Else 'nothing to process
                    Return True
                End If

            End If
            moTable.FirstRec()
            If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Processing CacGrp table...")
            Do
                'Reset errors on moDatabase
                ResetErrors()

                'Store current moTable.Trtm
                datTRTM = moTable.Trtm
                If PFVersion45() Then datTRTM = datTRTM.ToLocalTime()

                'Write last transaction time before
                If datTRTMLast <> moTable.Trtm Then
                    If Not mblnEnabled Then Exit Do
                    If Not WaitForQueue("CacGrp") Then
                        'occurs when a change to the settings doesn't match with what's in the state table.  This
                        'situation would occur after removing an ID while leaving the associated trtm in the
                        'state table.
                        Exit Do
                    End If
                    ' Stores the time of the last fully saved group. The query takes only
                    ' later times, so its records are not read again.
                    If Not IsDefaultDate(datTRTMLast) Then SetLastDate("CacGrp", datSTART)
                    datTRTMLast = moTable.Trtm
                End If

                'Log record after setting the most recent datTRTMLast date.
                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "CacGrp record retrieved for processing.  " & ControlChars.NewLine & _
                                                                                           datTRTM.ToString & ControlChars.NewLine & _
                                                                                           GetRecordDetail(moTable), False)

                'Skip transacted events that occur after query was started.
                If datTRTM >= mdatQueryTime Then
                    If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Transacted after query already started - Skipped until next queryCacGrp.Trtm(local): " & CType(datTRTM, Object).ToString() & "Query Time(local): " & CType(mdatQueryTime, Object).ToString(), False)
                    ' Ascending Trtm order means every later record is also past the cutoff.
                    ' The checkpoint after the loop still runs.
                    Exit Do
                End If

                If mintLoggingLevel >= 4 Then moEventLogger.LogEvent(EventLogger.EventSeverity.Information, "Creating CacGrp UDI XML document!" & ControlChars.NewLine & _
                                                                                                   GetRecordDetail(moTable), False)
                XMLDoc = CreateUDIXml(moTable)
                ' Returning skips the final checkpoint, so the record is retried from the last
                ' stored time.
                If mblnFailure Then
                    mstrErrorMessage = "Cannot create UDI Document. " & mstrErrorMessage
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & ControlChars.NewLine & _
                                                                            GetRecordDetail(moTable), False)
                    Return False
                End If

                If XMLDoc Is Nothing Then
                    mblnFailure = True
                    mstrErrorMessage = "Potentially Corrputed Record.  Will Retry!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Warning, mstrErrorMessage & ControlChars.NewLine & _
                                                                             GetRecordDetail(moTable), False)
                    Return False
                End If


                'Indicate that the UDI was created.
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentRetrieved()

                'Create an IDEF Document
                If Not moFileHandler.CreateIDEFDocument(XMLDoc.OuterXml, "CacGrp", "UDI", 0) Then
                    mblnFailure = True
                    mstrErrorMessage = "Error saving CacGrp IDEF document to disk - Aborting!"
                    moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage, False)
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentError(mstrErrorMessage, True)
                    Return False
                Else
                    If moStatusEngine IsNot Nothing Then moStatusEngine.SetDocumentSaved()
                End If

                ' Advanced only after the file is saved.
                datSTART = datTRTM

            Loop While moTable.NextRec()

            If mblnFailure Then
                Return False
            Else
                If Not IsDefaultDate(datTRTMLast) Then SetLastDate("CacGrp", datSTART)
            End If

            Return True

        Catch ex As Exception
            mblnFailure = True
            mstrErrorMessage = "Error selecting data from table [CacGrp]"
            moEventLogger.LogEvent(EventLogger.EventSeverity.Failure, mstrErrorMessage & ControlChars.NewLine & _
                                  ex.Message, False)
            Return False
        End Try

    End Function
#End Region

End Class
