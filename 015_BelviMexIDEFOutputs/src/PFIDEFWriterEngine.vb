' Writes routed IDEF documents into a database. A router input engine raises events when documents
' are pooled, and this engine drains the pool, dispatches each document by its IDEF type to a
' toolkit reader and a matching database writer, and then moves it forward, back to the pool for
' retry, or to errors. Each drain pass connects and authenticates on demand, builds a state
' manager that tracks owner and partner suppression and optional client signatures, and
' disconnects when it ends. Outcomes travel on a shared StateRecord, which must be stored with
' SetState before the document is moved. Retries are capped by counting repeated Error entries in
' the document's history, and the wait periods and the cap come from INI settings. Three lock
' objects serialize drain passes, per-document work and connecting, and ShutDown clears two of
' them to turn away further work.
Imports BelviMex.Diagnostics
Imports BelviMex.IDEF
Imports BelviMex.IDEF.Toolkit
Imports BelviMex.ProFicient.PF4Support
Imports BelviMex.ProFicient.PF4Dialogs
Imports BelviMex.Interop
Imports BelviMex.IDEF.Toolkit.SpecificationLimits

''' <summary>
''' Acts as the output half of a router pair: it receives an input engine through RouterInputEngine
''' and reacts to that engine's events rather than polling it.
''' </summary>
Public Class PFIDEFWriterEngine
    Implements IIDEFRouterOutput

    ''' <summary>
    ''' Declared WithEvents so the three Handles methods below are wired to whichever input engine
    ''' is assigned; setting it to Nothing in KillMemberObjects unhooks them.
    ''' </summary>
    Private WithEvents moRouterInput As IIDEFRouterInput

    ''' <summary>
    ''' Starts as a default instance so SetLanguage and RouterInputEngine have an object to work on
    ''' before the Configuration property is set; the setter replaces it.
    ''' </summary>
    Private moConfiguration As New Configuration

    Private moLanguage As BelviMex.Globalization.Language
    Private mbEnabled As Boolean = False

    Private moStatusEngine As StatusEngine

    Private moXMLValidator As XMLValidator
    Private _ValidationErrorString As String = ""
    Private moEventLogger As EventLogger
    Private moDatabase As New Interop.quameTo.Database
    Private moIDEFStateManager As IDEFStateManager

    ''' <summary>
    ''' Copied from the configuration when it is set and handed to each new state manager; when
    ''' False, the client signature checks in both document processing and state changes are
    ''' skipped.
    ''' </summary>
    Private mblnSignatureRequired As Boolean
    ''' <summary>
    ''' Used only as the owner window for MDI prompt resolution.
    ''' </summary>
    Private moParentForm As System.Windows.Forms.Form

    ''' <summary>
    ''' Checked on each loop turn in ProcessAvailableDocuments; while it is True the loop retrieves
    ''' no more documents.
    ''' </summary>
    Private mblnCancelClicked As Boolean


    ''' <summary>
    ''' Guards per-document work in the process handler. ShutDown sets it to Nothing after taking
    ''' it, and the handler reads Nothing as a disabled writer and puts the document on hold.
    ''' </summary>
    Private moSyncLock As Object = New Object
    ''' <summary>
    ''' Held for a whole drain pass by the document-available handler, so passes never overlap;
    ''' ShutDown takes and releases it once to wait for a running pass to finish before clearing it.
    ''' </summary>
    Private moSyncProcessDocs As Object = New Object
    ''' <summary>
    ''' Serializes ConnectDatabase so only one caller connects and builds a state manager at a time.
    ''' </summary>
    Private ReadOnly moConnectLock As New Object
    ''' <summary>
    ''' Failure text set by the Process methods and copied into the StateRecord by the dispatcher
    ''' whenever one of them returns False.
    ''' </summary>
    Private mstrErrorReason As String = ""

    ''' <summary>
    ''' Set first in ShutDown; the event handlers and ProcessAvailableDocuments check it to refuse
    ''' new work.
    ''' </summary>
    Private mblnShuttingDown As Boolean = False

    ''' <summary>
    ''' Length of a run of consecutive, identical history Error entries at which ValidateRetryCount
    ''' fails a document instead of retrying it.
    ''' </summary>
    Private mintMaximumRetries As Integer = 5

    ''' <summary>
    ''' Wait periods in milliseconds passed to Suspend, as ResolveTime shows by dividing them by
    ''' 1000: pause for on-hold results and unexpected errors, DB for connection loss, suppression
    ''' and declines, and fail after a document is moved to errors.
    ''' </summary>
    Private mintRetryPausePeriod As Integer = 5000
    Private mintRetryDBPeriod As Integer = 30000
    Private mintRetryFailPeriod As Integer = 100

    ''' <summary>
    ''' Set by ProcessMDIs to tell the dispatcher whether a failed MDI goes back to the pool (True)
    ''' or to errors (False).
    ''' </summary>
    Private mblnRetryMDIDoc As Boolean

    ''' <summary>
    ''' The field initializers hold the same defaults as these INI lookups, so missing keys change
    ''' nothing. Keys are read once, from the local machine hive under the logger's component name,
    ''' and are never refreshed.
    ''' </summary>
    Public Sub New()
        moEventLogger = New EventLogger("EIS\Engines\PFWriter")
        moDatabase.PostErrors(Interop.quameTo.DatabaseAccessErrorConstants.LogErrorsOnly)

        mintMaximumRetries = BelviMex.Utility.INI.IniFile.GetValue(Of Integer)(Utility.INI.HiveConstants.LocalMachine, moEventLogger.ComponentName, "MaxRetries", 5)
        mintRetryPausePeriod = BelviMex.Utility.INI.IniFile.GetValue(Of Integer)(Utility.INI.HiveConstants.LocalMachine, moEventLogger.ComponentName, "RetryInterval", 5000)
        mintRetryDBPeriod = BelviMex.Utility.INI.IniFile.GetValue(Of Integer)(Utility.INI.HiveConstants.LocalMachine, moEventLogger.ComponentName, "DatabaseInterval", 30000)
        mintRetryFailPeriod = BelviMex.Utility.INI.IniFile.GetValue(Of Integer)(Utility.INI.HiveConstants.LocalMachine, moEventLogger.ComponentName, "FailPeriod", 100)
    End Sub

    ''' <summary>
    ''' The setter casts to the concrete Configuration type, so any other IIDEFRouterConfig
    ''' implementation throws an invalid cast. It snapshots RequireSignatures, passes the
    ''' configuration details to the logger and builds a new StatusEngine, so it should be set
    ''' before enabling or attaching the input engine.
    ''' </summary>
    Public Property Configuration() As IIDEFRouterConfig Implements IIDEFRouterOutput.Configuration
        Get
            Return moConfiguration
        End Get
        Set(ByVal value As IIDEFRouterConfig)
            moConfiguration = CType(value, Configuration)
            mblnSignatureRequired = moConfiguration.RequireSignatures

            'set object logging/diagnosis properties
            If moEventLogger Is Nothing Then moEventLogger = New EventLogger("EIS\Engines\PFWriter")

            moEventLogger.ConfigurationName = moConfiguration.ConfigurationName
            moEventLogger.ConfigurationType = moConfiguration.IDEFConfigurationType
            moEventLogger.ConfigurationDescription = moConfiguration.Description

            moStatusEngine = New StatusEngine(moConfiguration, StatusEngine.RouterType.WriteRouter)
            If Not moStatusEngine Is Nothing Then
                moStatusEngine.SetStatusMessage("Waiting for Documents...")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter returns early when the value is unchanged, so the input engine and the status
    ''' engine are touched, and the force-written log entry is made, only on a real change.
    ''' </summary>
    Public Property Enable() As Boolean Implements IIDEFRouterOutput.Enable
        Get
            Return mbEnabled
        End Get
        Set(ByVal value As Boolean)

            If mbEnabled = value Then Return
            mbEnabled = value

            'set similar setting in router input engine
            If Not moRouterInput Is Nothing Then moRouterInput.Enable = mbEnabled

            If Not moStatusEngine Is Nothing Then moStatusEngine.SetEnabled(mbEnabled)

            LogEvent(EventLogger.EventSeverity.Information, "ProFicient IDEF Writer Enabled ", True)
        End Set
    End Property

    ''' <summary>
    ''' Copies this engine's handled document types into the input engine's configuration, so the
    ''' Configuration property should be set first or the types of a fresh default Configuration are
    ''' used. The input engine then takes on this engine's enable state.
    ''' </summary>
    Public Sub RouterInputEngine(ByVal InputEngine As IIDEFRouterInput) Implements IIDEFRouterOutput.RouterInputEngine
        moRouterInput = InputEngine
        moRouterInput.Configuration.HandledDocumentTypes = moConfiguration.HandledDocumentTypes
        moRouterInput.Enable = mbEnabled
    End Sub

    ''' <summary>
    ''' The language reaches only the configuration object current at this moment; a configuration
    ''' assigned later does not receive it.
    ''' </summary>
    Public Sub SetLanguage(ByVal LanguageObject As Globalization.Language) Implements IIDEFRouterOutput.SetLanguage
        moLanguage = LanguageObject
        moConfiguration.SetLanguage(moLanguage)
    End Sub

    Public Sub SetParentForm(ByRef ParentForm As System.Windows.Forms.Form) Implements IIDEFRouterOutput.SetParentForm
        moParentForm = ParentForm
    End Sub

    ''' <summary>
    ''' Availability means a successful ConnectDatabase; the connection and the state manager it
    ''' creates are left in place, so the next drain pass can skip reconnecting.
    ''' </summary>
    Public Function IsAvailable() As Boolean Implements IIDEFRouterOutput.IsAvailable
        Return ConnectDatabase()
    End Function

    ''' <summary>
    ''' The order matters: the flag turns away new events, the empty SyncLock waits for a drain pass
    ''' in progress, and only then are members disposed under moSyncLock. Any exception, including
    ''' one from disposal, is swallowed, so shutdown never throws to its caller.
    ''' </summary>
    Public Sub ShutDown() Implements IIDEFRouterOutput.ShutDown

        Try
            mblnShuttingDown = True

            'empty the SyncProcess object
            If Not moSyncProcessDocs Is Nothing Then
                'get sync lock on engine
                SyncLock moSyncProcessDocs
                End SyncLock

                moSyncProcessDocs = Nothing
            End If

            'empty the synclock object
            If moSyncLock Is Nothing Then Exit Sub
            'get sync lock on engine
            SyncLock moSyncLock

                'disable the engine
                Me.Enable = False

                'dispose of objects
                KillMemberObjects()

            End SyncLock

            'empty the synclock object
            moSyncLock = Nothing

        Catch ex As Exception
            'eat exception
        End Try

    End Sub

    ''' <summary>
    ''' The pass reads the pool size from the input engine itself instead of using Count. Holding
    ''' moSyncProcessDocs for the whole pass means a second event waits until the first pass
    ''' returns.
    ''' </summary>
    Private Sub moRouterInput_IDEFDocumentAvailable(ByVal Count As Integer) Handles moRouterInput.IDEFDocumentAvailable

        If mblnShuttingDown = True Then
            LogEvent(EventLogger.EventSeverity.Warning, "Engine is in the process of shutting down - Event ignored!")
            Return ' no more processing while shutting down
        End If

        Try

            SyncLock moSyncProcessDocs

                'process available documents
                ProcessAvailableDocuments()
                Return
            End SyncLock

        Catch ex As Exception
            'log exception
            LogEvent(EventLogger.EventSeverity.Failure, "Error processing available documents!" & vbNewLine & ex.Message)
            Return
        End Try

    End Sub

#Region " Database Connection Functions "
    ''' <summary>
    ''' Returns True at once when already connected, so the state manager is rebuilt only after a
    ''' disconnect. Otherwise it checks the DSN, authenticates as IDEF, connects and creates a fresh
    ''' IDEFStateManager carrying the configuration GUID and the signature flag. Every failure path,
    ''' exceptions included, logs and returns False, and a Return inside SyncLock still releases the
    ''' lock.
    ''' </summary>
    Private Function ConnectDatabase() As Boolean
        ' IsAvailable connects from the reader's thread while documents are processed on another,
        ' so a connection and its state manager are made by one caller at a time.
        SyncLock moConnectLock

        ' Needed because KillMemberObjects sets the database to Nothing.
        If moDatabase Is Nothing Then
            moDatabase = New Interop.quameTo.Database
        End If

        If True = moDatabase.IsConnected Then Return True

        Try
            LogEvent(EventLogger.EventSeverity.Information, "Attempting connection to DSN '" & moConfiguration.DSN & "'")

            ' A blank DSN fails without contacting the database; the log line above has already
            ' recorded it.
            If moConfiguration.DSN.Trim.Length = 0 Then
                LogEvent(EventLogger.EventSeverity.Failure, "No database specified")
                Return False
            End If

            'connect to the master database
            moDatabase.DSN = moConfiguration.DSN  'set dsn
            ' The UDI toolkit below is given the same fixed user name.
            moDatabase.UserName = "IDEF" 'set user
            ' Passes the whole minutes elapsed since 1 Jan 1980, recomputed on every connect.
            ' Exactly one day past that date would give 1440. The Integer range holds about 4,000
            ' years of minutes. A refusal of the credentials comes back as a False result.
            If Not CBool(moDatabase.Authenticate(CInt(DateDiff(DateInterval.Minute, DateSerial(1980, 1, 1), Now)))) Then
                LogEvent(EventLogger.EventSeverity.Failure, "Unable to authenticate user 'IDEF' to DSN '" & moConfiguration.DSN & "'")
                Return False
            End If
            ' Reapplies the error-posting mode the constructor set before the connection is
            ' opened.
            moDatabase.PostErrors(Interop.quameTo.DatabaseAccessErrorConstants.LogErrorsOnly)

            If Not moDatabase.Connect(4096, 0) Then
                LogEvent(EventLogger.EventSeverity.Failure, "Unable to connect to DSN '" & moConfiguration.DSN & "'")
                Return False
            End If

            LogEvent(EventLogger.EventSeverity.Information, "Database connection to DSN '" & moConfiguration.DSN & "' successful!")

            LogEvent(EventLogger.EventSeverity.Information, "Creating Suppression State Management Object")
            ' Replaces any earlier state manager, so partner state recorded before a reconnect is
            ' not carried over to the new one.
            moIDEFStateManager = New IDEFStateManager(moDatabase)
            moIDEFStateManager.GUID = moConfiguration.GUID
            moIDEFStateManager.SignaturesRequired = mblnSignatureRequired
            LogEvent(EventLogger.EventSeverity.Information, "Suppression State Management Object Created!")

            Return True
        Catch ex As Exception
            'log exception
            LogEvent(EventLogger.EventSeverity.Failure, "Error connecting to DSN '" & moConfiguration.DSN & "'" & vbNewLine & ex.Message)
            Return False
        End Try

        End SyncLock
    End Function

    ''' <summary>
    ''' Disables the input engine before dropping it so no further document events arrive, and
    ''' disconnects before releasing the database. The logger is disposed last; LogEvent recreates
    ''' one if anything logs afterwards.
    ''' </summary>
    Private Sub KillMemberObjects()

        If Not moRouterInput Is Nothing Then
            moRouterInput.Enable = False
            moRouterInput = Nothing
        End If

        If Not moIDEFStateManager Is Nothing Then

            moIDEFStateManager = Nothing
        End If

        If Not moConfiguration Is Nothing Then moConfiguration = Nothing

        If Not moStatusEngine Is Nothing Then moStatusEngine = Nothing

        If Not moDatabase Is Nothing Then

            If True = moDatabase.IsConnected Then moDatabase.Disconnect()

            moDatabase = Nothing
        End If

        If Not moEventLogger Is Nothing Then
            moEventLogger.Dispose()
            moEventLogger = Nothing
        End If

    End Sub
#End Region


    ''' <summary>
    ''' Drains the pool in one pass: connect, loop while the input engine reports documents, hand
    ''' each to the process handler and route it by the resulting state and result. Only good
    ''' documents let the loop go on; suppression, decline, error and hold each suspend the input
    ''' engine and end the pass. The database is disconnected in Finally whatever happens, so the
    ''' next pass reconnects and rebuilds the state manager.
    ''' </summary>
    Public Sub ProcessAvailableDocuments()

        Dim oInputIDEF As IDEFDocument = Nothing
        Dim blnCancelClicked As Boolean = False
        Dim lngMaxDocuments As Integer = 0

        ' One record is reused for every document in the pass; the handler assigns only some
        ' fields, so a field it leaves alone keeps the value from the previous document. ClientID
        ' is refreshed before each call.
        Dim SuppressionStateRecord As New StateRecord


        Try

            If mblnShuttingDown = True Then
                LogEvent(EventLogger.EventSeverity.Warning, "Engine is shutting down - Processing aborted without loss")
                Exit Sub ' no more processing while shutting down
            End If

            ' Without a connection the pass is held as a whole: the on-hold state is published,
            ' the input engine is suspended for the DB period (30000 ms by default, shown as '
            ' Retry in 30 seconds...') and no document is taken.
            If ConnectDatabase() = False Then
                ' unable to connect to database, do not attempt to process documents
                LogEvent(EventLogger.EventSeverity.Failure, "Unable to establish database connection to DNS '" _
                        & moDatabase.DSN & "'. Not performing Import. Retry in 30 seconds")
                SuppressionStateRecord.IDEFResult = StateRecord.IDEFResults.IDEFonHold
                SuppressionStateRecord.ErrorMessage = "Database Unavailable - " & ResolveTime(mintRetryDBPeriod)
                moRouterInput.SetState(SuppressionStateRecord)

                moRouterInput.Suspend(mintRetryDBPeriod)

                If Not moStatusEngine Is Nothing Then moStatusEngine.SetSuspend(SuppressionStateRecord.ErrorMessage)

                Exit Sub
            End If

            lngMaxDocuments = moRouterInput.Count

            blnCancelClicked = False
            Dim mblnContinue As Boolean = True

            LogEvent(EventLogger.EventSeverity.Information, "Processing all available documents [" _
            & moRouterInput.Count.ToString & "]")
            ' Count is an Integer used as the condition, so any nonzero count keeps the loop
            ' running.
            While moRouterInput.Count
                LogEvent(EventLogger.EventSeverity.Information, "Document Pool Count = " _
                & moRouterInput.Count.ToString)
                Try
                    ' Disabling mid-pass stops before the next document is taken; the remaining
                    ' documents stay in the pool.
                    If mbEnabled = False Then
                        Return
                    End If

                    If mblnCancelClicked Then Continue While 'do not process any additional records

                    oInputIDEF = moRouterInput.GetIDEFDocument()
                    ' A Nothing result is logged and the loop re-reads the count without moving
                    ' anything.
                    If IsNothing(oInputIDEF) Then
                        LogEvent(EventLogger.EventSeverity.Information, "Document retrieved as Nothing.  Continue to next document.")
                        Continue While
                    End If

                    ' Counted as retrieved before processing, whatever its outcome.
                    moStatusEngine.SetDocumentRetrieved()

                    blnCancelClicked = False
                    mblnContinue = True

                    ' The document's client ID goes on the record so the signature check in the
                    ' handler tests this document's sender.
                    SuppressionStateRecord.ClientID = oInputIDEF.ClientID

                    LogEvent(EventLogger.EventSeverity.Information, "Document Retrieved - Processing" & " - ClientID=" & oInputIDEF.ClientID & _
                        vbNewLine & "DOCUMENT:" & _
                        vbNewLine & oInputIDEF.Document)

                    ' Called directly rather than through the event, with the shared record passed
                    ' ByRef so the handler's state, result and message come back here.
                    moRouterInput_ProcessIDEFDocument(oInputIDEF, SuppressionStateRecord)

                    LogEvent(EventLogger.EventSeverity.Information, "Post-Processing Suppression: State=" & _
                             SuppressionStateRecord.State.ToString & _
                             ", Result=" & _
                             SuppressionStateRecord.IDEFResult.ToString)

                    'Set the SuppressionStateRecord BEFORE moving document (MoveIDEFRetry for example causes an event that resets document state)
                    moRouterInput.SetState(SuppressionStateRecord)

                    ' State is decided first: Suppressed or PartnerDeclined send the document back
                    ' to the pool whatever its IDEFResult, and any other state falls through to
                    ' routing by result.
                    Select Case SuppressionStateRecord.State
                        Case StateRecord.States.PartnerDeclined
                            'Do not process, declined Signature (reader had it)
                            moRouterInput.MoveIDEFRetry(oInputIDEF, "Partner Declined")
                            ' The Return ends the pass, so the remaining documents wait out the
                            ' suspension in the pool.
                            moRouterInput.Suspend(mintRetryDBPeriod)
                            'update status engine
                            moStatusEngine.SetSuspend("Partner Declined - " & ResolveTime(mintRetryDBPeriod))

                            LogEvent(EventLogger.EventSeverity.Warning, "Processing Declined! - Returned to Pool - " _
                                      & ResolveTime(mintRetryDBPeriod) & vbNewLine & "DOCUMENT: " & vbNewLine & oInputIDEF.Document)
                            Return
                        Case StateRecord.States.Suppressed
                            'Do not process, suppressed by reader
                            moRouterInput.MoveIDEFRetry(oInputIDEF, "Partner Suppressed")
                            moRouterInput.Suspend(mintRetryDBPeriod)
                            'update status engine
                            moStatusEngine.SetSuspend("Partner Suppressed - " & ResolveTime(mintRetryDBPeriod))

                            LogEvent(EventLogger.EventSeverity.Warning, "Processing Suppressed! - Returned to Pool - " _
                                     & ResolveTime(mintRetryDBPeriod) & vbNewLine & "DOCUMENT: " & vbNewLine & oInputIDEF.Document)
                            Return
                        Case Else
                            ' process iDef Document Based upon the State of the Reader/Writer(s) and Processing Resultes

                            ' Set Current Partner State to Good
                            If moIDEFStateManager Is Nothing Then moIDEFStateManager = New IDEFStateManager(moDatabase)
                            ' Reaching this branch means the document was neither suppressed nor
                            ' declined, so the partner is marked unsuppressed in the state manager
                            ' before routing by result.
                            moIDEFStateManager.PartnerState = IDEFStateManager.States.Unsuppressed

                            Select Case SuppressionStateRecord.IDEFResult
                                Case StateRecord.IDEFResults.IDEFGood
                                    LogEvent(EventLogger.EventSeverity.Information, "Document Passed Processing - Forwarded to next Route." & vbNewLine & "DOCUMENT: " & vbNewLine & oInputIDEF.Document)
                                    ' A good document is forwarded and the loop moves on to the
                                    ' next one without suspending.
                                    moRouterInput.MoveIDEFForward(oInputIDEF, True)
                                    moStatusEngine.SetDocumentSaved()

                                Case StateRecord.IDEFResults.IDEFErrors
                                    LogEvent(EventLogger.EventSeverity.Failure, "Document Failed Processing - Moved to Errors for Disposal." & vbNewLine & SuppressionStateRecord.ErrorMessage & vbNewLine & "DOCUMENT:" & vbNewLine & oInputIDEF.Document)
                                    ' TestConnection drops and re-establishes the connection: if
                                    ' that succeeds, the error is treated as the document's own
                                    ' and it goes to errors with the short fail pause; if not, the
                                    ' failure is put down to the database and the document is
                                    ' retried after the DB period.
                                    If TestConnection() = True Then
                                        moRouterInput.MoveIDEFError(oInputIDEF, SuppressionStateRecord.ErrorMessage)
                                        moStatusEngine.SetDocumentError(SuppressionStateRecord.ErrorMessage, True)
                                        moRouterInput.Suspend(mintRetryFailPeriod)
                                    Else
                                        'If there's a network problem do a retry 
                                        LogEvent(EventLogger.EventSeverity.Failure, "OVERRIDE: Database not connected - Changed from failure to retry!" & _
                                                 ResolveTime(mintRetryDBPeriod))
                                        moRouterInput.MoveIDEFRetry(oInputIDEF, SuppressionStateRecord.ErrorMessage)
                                        moRouterInput.Suspend(mintRetryDBPeriod)
                                        'update status engine
                                        moStatusEngine.SetSuspend(SuppressionStateRecord.ErrorMessage & ResolveTime(mintRetryDBPeriod))
                                    End If
                                    Return

                                Case StateRecord.IDEFResults.IDEFonHold
                                    LogEvent(EventLogger.EventSeverity.Information, "Document Failed Processing - Returned to Pool - " _
                                            & ResolveTime(mintRetryPausePeriod) & vbNewLine & SuppressionStateRecord.ErrorMessage & vbNewLine & "DOCUMENT:" _
                                            & vbNewLine & oInputIDEF.Document)
                                    ' On hold returns the document to the pool with the pause
                                    ' period (5000 ms by default, ' Retry in 5 seconds...').
                                    moRouterInput.MoveIDEFRetry(oInputIDEF, SuppressionStateRecord.ErrorMessage)
                                    moRouterInput.Suspend(mintRetryPausePeriod)
                                    'update status engine
                                    moStatusEngine.SetSuspend(SuppressionStateRecord.ErrorMessage & ResolveTime(mintRetryPausePeriod))
                                    Return

                            End Select

                    End Select

                Catch ex As Exception
                    ' Any exception while handling one document sends that document to errors and
                    ' suspends for the fail period (100 ms by default, which ResolveTime shows as
                    ' ' Retrying...').
                    LogEvent(EventLogger.EventSeverity.Failure, "Unexpected Error: (" & ResolveTime(mintRetryFailPeriod) & ")" & vbNewLine & ex.Message & "DOCUMENT: " & vbNewLine & oInputIDEF.Document)
                    moRouterInput.MoveIDEFError(oInputIDEF, "Unexpected Processing Error: [1] " & ex.Message)
                    moStatusEngine.SetDocumentError(ex.Message & ResolveTime(mintRetryFailPeriod), True)
                    moRouterInput.Suspend(mintRetryFailPeriod)
                    Return
                End Try

            End While

        Catch ex As Exception
            ' Reached for exceptions outside the per-document Try, such as a failing call on the
            ' input engine before the loop; nothing is moved, and the input engine just waits the
            ' pause period.
            LogEvent(EventLogger.EventSeverity.Failure, "Unexpected Processing Error: [2] " & ex.Message & vbNewLine & "DOCUMENT: " & vbNewLine & oInputIDEF.Document)
            moStatusEngine.SetDocumentError("Unexpected Error: " & ex.Message & ResolveTime(mintRetryPausePeriod), True)
            moRouterInput.Suspend(mintRetryPausePeriod)
            Exit Sub

        Finally

            ' Disconnecting at the end of every pass, successful or not, sends the next pass
            ' through ConnectDatabase, which then builds a new state manager.
            DisconnectDB(moDatabase)

        End Try
    End Sub

    ''' <summary>
    ''' Disconnects first so ConnectDatabase cannot take its already-connected shortcut; a True
    ''' result shows the database answers right now, and it leaves a new connection and state
    ''' manager behind.
    ''' </summary>
    Private Function TestConnection() As Boolean

        If moDatabase Is Nothing Then Return False

        Try
            ' try to disconnect
            moDatabase.Disconnect()

            ' try to reconnect
            Return ConnectDatabase()

        Catch ex As Exception
            ' eat exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fills in the StateRecord for one document. Guard checks (shutdown, cleared lock, connection)
    ''' put it on hold, the suppression and client-signature checks under moSyncLock mark it
    ''' Suppressed or PartnerDeclined, and otherwise the document is dispatched by its upper-cased
    ''' IDEF type. Callers route on e.State first and e.IDEFResult second, so each exit sets what
    ''' they need. It handles the input engine's event and is also called directly from
    ''' ProcessAvailableDocuments.
    ''' </summary>
    Private Sub moRouterInput_ProcessIDEFDocument(ByVal oIdefDocument As IDEFDocument, ByRef e As StateRecord) Handles moRouterInput.ProcessIDEFDocument
        Try
            ' During shutdown the document is reported as ready but on hold, so the caller returns
            ' it to the pool instead of failing it.
            If mblnShuttingDown = True Then
                'Suspend routers for 30 seconds
                moRouterInput.Suspend(mintRetryDBPeriod)

                'return state record not ready
                e.State = StateRecord.States.PartnerReady
                ' return acviyt to a retry status
                e.IDEFResult = StateRecord.IDEFResults.IDEFonHold
                e.ErrorMessage = "Writer is shutting down - Cannot process the document - Document returned to pool."
                moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.Ready)
                moStatusEngine.SetStatusMessage("Writer is Shutting Down")
                LogEvent(EventLogger.EventSeverity.Warning, e.ErrorMessage & vbNewLine & "DOCUMENT:" & oIdefDocument.Document)
                Exit Sub
            End If

            'empty the synclock object is done on shutdown and set by MoveToERror
            If moSyncLock Is Nothing Then

                'Suspend routers for 30 seconds
                moRouterInput.Suspend(mintRetryDBPeriod)

                'return state record not ready
                e.State = StateRecord.States.PartnerReady
                ' return acviyt to a retry status
                e.IDEFResult = StateRecord.IDEFResults.IDEFonHold
                e.ErrorMessage = "Writer is not enabled - Cannot process the document - Document returned to pool."
                moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.Ready)
                moStatusEngine.SetStatusMessage("Writer Disabled - Retry in 30 seconds.")
                LogEvent(EventLogger.EventSeverity.Warning, e.ErrorMessage & vbNewLine & "DOCUMENT:" & oIdefDocument.Document)
                Exit Sub
            End If

            'Check Database connection BEFORE prompt

            If Not ConnectDatabase() Then
                LogEvent(EventLogger.EventSeverity.Failure, "Unable to establish database connection to DNS '" _
                         & moDatabase.DSN & "'. Not performing Import. Retry in 30 seconds" & vbNewLine & "DOCUMENT:" & oIdefDocument.Document)
                ' Only the result and message are set on this path; e.State keeps whatever the
                ' caller's record already held.
                moRouterInput.Suspend(mintRetryDBPeriod)
                e.IDEFResult = StateRecord.IDEFResults.IDEFonHold
                e.ErrorMessage = "Database Unavailable - " & ResolveTime(mintRetryDBPeriod)
                moStatusEngine.SetSuspend(e.ErrorMessage)
                moStatusEngine.SetStatusMessage(e.ErrorMessage)
                Exit Sub
            End If

            'get sync lock on engine
            SyncLock moSyncLock

                ' Owner suppression comes from the state manager that ConnectDatabase built; the
                ' caller sees Suppressed and returns the document to the pool.
                If moIDEFStateManager.OwnerState = IDEFStateManager.States.Suppressed Then
                    e.State = StateRecord.States.Suppressed
                    ' return acviyt to a retry status
                    e.IDEFResult = StateRecord.IDEFResults.IDEFonHold
                    e.ErrorMessage = "Writers OwnerState is Suppressed - Abort Processing - Document returned to pool."
                    moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.Suppressed)
                    moStatusEngine.SetStatusMessage("Writer Suppressed - Retry Later")
                    LogEvent(EventLogger.EventSeverity.Warning, e.ErrorMessage & vbNewLine & "DOCUMENT:" & oIdefDocument.Document)
                    Exit Sub
                End If

                moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.Ready)
                ' With signatures required, the reader's client ID is checked through the state
                ' manager; only a Decline flag stops processing, and any other flag lets the
                ' document through.
                If mblnSignatureRequired Then

                    'Check for Signature
                    If Signature.ReceptionFlags.Decline = moIDEFStateManager.CheckClientID(e.ClientID) Then ' State = Good Check ClientID
                        e.State = StateRecord.States.PartnerDeclined
                        ' return acviyt to a retry status
                        e.IDEFResult = StateRecord.IDEFResults.IDEFonHold
                        e.ErrorMessage = "Reader Client-ID of '" & e.ClientID & "' is DENIED - Abort Processing - Document returned to pool."
                        moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.ReaderDeclined)
                        moStatusEngine.SetStatusMessage("Writer Processing Denied - Retry Later")
                        LogEvent(EventLogger.EventSeverity.Warning, e.ErrorMessage & vbNewLine & "DOCUMENT:" & oIdefDocument.Document)
                        Exit Sub

                    End If

                End If

                'Process documents according to their IDEF type
                Dim blnRetry As Boolean

                ' Matching is on the upper-cased type, so 'mdi' and 'MDI' take the same branch;
                ' unknown types go straight to errors with no retry.
                Select Case oIdefDocument.IDEFType.ToUpper

                    Case "UDI", "EDI"
                        ' UDI and EDI share the UDI toolkit, which writes through this engine's
                        ' database connection. A failed document is retried only when the toolkit
                        ' asks for it and the history has not yet reached the retry limit;
                        ' otherwise it goes to errors.
                        Dim oUDIToolKit As UDItoolkit.UDIToolkit = New UDItoolkit.UDIToolkit()

                        blnRetry = False

                        oUDIToolKit.Database = moDatabase
                        oUDIToolKit.UpdateFields = True
                        oUDIToolKit.UserName = "IDEF"

                        ' ProcessUDIs reports failure by returning False and leaves RetryDocument
                        ' and ErrorReason to explain it.
                        If Not oUDIToolKit.ProcessUDIs(oIdefDocument) Then
                            If oUDIToolKit.RetryDocument = True Then
                                'Check to see if the document has already retried 5 times - if yes then Fail
                                If ValidateRetryCount(oIdefDocument) = True Then
                                    ' True means the history has not reached the limit: with the
                                    ' default of 5, four matching Error entries still allow a
                                    ' retry and five do not.
                                    blnRetry = True
                                End If
                            End If

                            If blnRetry = True Then
                                e.IDEFResult = StateRecord.IDEFResults.IDEFonHold
                                e.ErrorMessage = oUDIToolKit.ErrorReason
                                oUDIToolKit.Dispose()
                                oUDIToolKit = Nothing
                            Else
                                e.IDEFResult = StateRecord.IDEFResults.IDEFErrors
                                e.ErrorMessage = oUDIToolKit.ErrorReason
                                ' The suffix marks failures that asked for a retry but were
                                ' refused by the history count.
                                If oUDIToolKit.RetryDocument = True Then
                                    e.ErrorMessage = e.ErrorMessage & " - Max Retries Exceeded!"
                                End If

                                oUDIToolKit.Dispose()
                                oUDIToolKit = Nothing
                            End If
                            Exit Sub
                        End If
                        ' On success the toolkit is disposed and no result is assigned here, so
                        ' e.IDEFResult keeps the value it came in with.
                        oUDIToolKit.Dispose()
                        oUDIToolKit = Nothing

                    Case "MDI"
                        ' ProcessMDIs leaves mblnRetryMDIDoc set to say whether its failure should
                        ' be retried; only this branch reads the flag.
                        Dim blnResult As Boolean = ProcessMDIs(oIdefDocument)
                        If blnResult = False Then
                            If mblnRetryMDIDoc = True Then
                                e.IDEFResult = StateRecord.IDEFResults.IDEFonHold
                                e.ErrorMessage = mstrErrorReason
                            Else
                                e.IDEFResult = StateRecord.IDEFResults.IDEFErrors
                                e.ErrorMessage = mstrErrorReason
                            End If
                            Exit Sub
                        Else
                            e.IDEFResult = StateRecord.IDEFResults.IDEFGood
                        End If

                    ' This and the remaining types share one rule: any False from their processor
                    ' becomes an error carrying the processor's reason and is never retried.
                    Case "SAMPLEREQUEST"
                        If Not ProcessSampleRequest(oIdefDocument) Then
                            e.IDEFResult = StateRecord.IDEFResults.IDEFErrors
                            e.ErrorMessage = mstrErrorReason
                            Exit Sub
                        Else
                            e.IDEFResult = StateRecord.IDEFResults.IDEFGood
                        End If

                    Case "SAMPLINGREQUIREMENT"
                        If Not ProcessSamplingRequirement(oIdefDocument) Then
                            e.IDEFResult = StateRecord.IDEFResults.IDEFErrors
                            e.ErrorMessage = mstrErrorReason
                            Exit Sub
                        Else
                            e.IDEFResult = StateRecord.IDEFResults.IDEFGood
                        End If

                    Case "PROCESSEVENT"
                        If Not ProcessProcessEvent(oIdefDocument) Then
                            e.IDEFResult = StateRecord.IDEFResults.IDEFErrors
                            e.ErrorMessage = mstrErrorReason
                            Exit Sub
                        Else
                            e.IDEFResult = StateRecord.IDEFResults.IDEFGood
                        End If


                    Case "EMPLOYEESECURITY"
                        If Not ProcessEmployeeSecurity(oIdefDocument) Then
                            e.IDEFResult = StateRecord.IDEFResults.IDEFErrors
                            e.ErrorMessage = mstrErrorReason
                            Exit Sub
                        Else
                            e.IDEFResult = StateRecord.IDEFResults.IDEFGood
                        End If

                    Case "SPECLIM"
                        If Not ProcessSpecLimit(oIdefDocument) Then
                            e.IDEFResult = StateRecord.IDEFResults.IDEFErrors
                            e.ErrorMessage = mstrErrorReason
                            Exit Sub
                        Else
                            e.IDEFResult = StateRecord.IDEFResults.IDEFGood
                        End If

                    Case Else
                        LogEvent(EventLogger.EventSeverity.Failure, "Received unsupported IDEF document type: " _
                                & oIdefDocument.IDEFType.ToString _
                                & ".Sending IDEF to Errors folder" & vbNewLine & "DOCUMENT:" & vbNewLine & oIdefDocument.Document)
                        e.IDEFResult = StateRecord.IDEFResults.IDEFErrors
                        e.ErrorMessage = "Unsupported IDEF document type: " & oIdefDocument.IDEFType
                        Exit Sub
                End Select

                ' The status line shows the current pool count, the type, an optional trimmed
                ' subtype joined with a dash, and the state and result separated by a colon.
                If Not oIdefDocument Is Nothing Then
                    If oIdefDocument.SubType.Length > 0 Then
                        moStatusEngine.SetStatusMessage("Last Processed: [" & moRouterInput.Count.ToString & "] " & _
                                                        oIdefDocument.IDEFType & "-" & _
                                                        oIdefDocument.SubType.Trim & " " & _
                                                        e.State.ToString & ":" & e.IDEFResult.ToString)
                    Else
                        moStatusEngine.SetStatusMessage("Last Processed: [" & moRouterInput.Count.ToString & "] " & _
                                                        oIdefDocument.IDEFType & " " & _
                                                        e.State.ToString & ":" & e.IDEFResult.ToString)
                    End If

                End If

            End SyncLock
        Catch ex As Exception
            ' An unexpected exception is reported as on hold, so the caller returns the document
            ' to the pool with the pause period rather than failing it.
            LogEvent(EventLogger.EventSeverity.Failure, "Unexpected Error: " & ex.Message & vbNewLine & "DOCUMENT:" & oIdefDocument.Document)
            e.IDEFResult = StateRecord.IDEFResults.IDEFonHold
            e.ErrorMessage = "Unexpected failure in Writer"
        End Try

    End Sub

    'Check to see if the document has already retried 5 times - if yes then Fail
    Private Function ValidateRetryCount(ByVal IDEFDocument As IDEFDocument) As Boolean
        'Loop through the HISTORY node of the IDEFDocument
        'identify the last ERROR tag, 
        'then get its reason and by attributes.
        'look for 4 more consecutive error tags with the same reason and by attributes

        Dim oHistoryDOM As New System.Xml.XmlDocument
        ' Returns False to fail the document and True to allow another retry. It walks the Error
        ' children of IDEFProcessHistory from last to first, counting a run of entries with
        ' identical By and Reason; a change in either restarts the count at 1, and the first run
        ' to reach mintMaximumRetries fails the document. Other child elements do not break a run.
        Dim oHistoryNode As System.Xml.XmlNode
        Dim oErrorNode As System.Xml.XmlNode
        Dim lngErrorNode As Integer
        Dim lngRetryCount As Integer
        Dim strBy As String = ""
        Dim strReason As String = ""

        ' Any exception, such as history that is not well-formed XML or an Error element lacking a
        ' By or Reason attribute, falls to the Catch, which allows the retry.
        Try
            'load the document and look for IDEFProcessHistory element
            oHistoryDOM.LoadXml(IDEFDocument.History)
            oHistoryNode = oHistoryDOM.SelectSingleNode("IDEFProcessHistory")

            ' A history without an IDEFProcessHistory root counts as having no prior errors, so
            ' the document may be retried.
            If oHistoryNode Is Nothing Then
                Return True
            End If

            'look for the Error elements backwards
            For lngErrorNode = oHistoryNode.ChildNodes.Count - 1 To 0 Step -1
                oErrorNode = oHistoryNode.ChildNodes(lngErrorNode)

                If oErrorNode.Name <> "Error" Then
                    'skip all the other elements like Inputs, outputs 
                    Continue For
                End If
                'check and see if the Error has the same By and Reason attributes
                'if yes.. then increment the retrycount by 1
                
                
                If oErrorNode.Attributes("By").Value <> strBy Then
                    ' Example with the default limit of 5: Error reasons, newest first, of A, A,
                    ' B, B, B, B, B count 1, 2, restart at 1 for the first B and reach 5 at the
                    ' fifth B, so False is returned.
                    lngRetryCount = 0
                End If

                If oErrorNode.Attributes("Reason").Value <> strReason Then
                    lngRetryCount = 0
                End If

                strBy = oErrorNode.Attributes("By").Value
                strReason = oErrorNode.Attributes("Reason").Value
                lngRetryCount = lngRetryCount + 1

                If lngRetryCount >= mintMaximumRetries Then
                    Return False 'Fail the document
                End If
            Next
            'If it comes here then retry count=5 has not been reached.
            'And since two errors should have the same By and Reason attributes for
            'the document to be errored out, a false will suffice for not maxing out the retries.
            'So in either case when the system comes here the function must return True. 
            Return True

        Catch ex As Exception
            'eat exception
            Return True
        Finally
            oHistoryDOM = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Tolerates Nothing and swallows errors from Disconnect, so it can run in a Finally even when
    ''' no connection was made.
    ''' </summary>
    Public Sub DisconnectDB(ByVal Database As Interop.quameTo.Database)
        If Database Is Nothing Then Exit Sub
        Try
            Database.Disconnect()
        Catch ex As Exception
            'eat exception
        End Try
    End Sub

    ''' <summary>
    ''' Creates the Prompter on first use, bound to the configuration name and DSN, and hands it
    ''' back through the ByRef parameter so later calls add to the same instance.
    ''' </summary>
    Public Sub PromptUser(ByRef oPrompt As ProFicient.PF4Dialogs.Prompter, ByVal Key As String, ByVal Label As String, ByVal LookupTable As Prompter.LookupTables, ByVal Item As String, ByVal Group As String)
        If IsNothing(oPrompt) Then
            oPrompt = New Prompter(moConfiguration.ConfigurationName)
            oPrompt.DSN = moConfiguration.DSN
        End If
        oPrompt.Add(Key, Label, LookupTable, Item, Group)
    End Sub

#Region " MDI Processing Functions "
    ''' <summary>
    ''' Runs three stages, loading the XML into a subgroup, resolving prompt data against the
    ''' database with the parent form, then saving through a SubgroupWriter, and stops at the first
    ''' failure with mstrErrorReason set. The retry flag depends on the stage: bad XML is never
    ''' retried, a lost connection always is, and prompt or save failures are retried until
    ''' ValidateRetryCount reports the limit.
    ''' </summary>
    Public Function ProcessMDIs(ByVal oIDefDoc As IDEFDocument) As Boolean

        Dim oMDISubGroup As IDEF.Toolkit.MDI.MDISubgroup = New Toolkit.MDI.MDISubgroup
        Dim oPromptProcessor As MDIPromptProcessor
        Dim oSubGroupWriter As SubgroupWriter

        ' Reset first so a value from an earlier document cannot carry into this one's routing.
        Me.mblnRetryMDIDoc = False
        Try
            LogEvent(EventLogger.EventSeverity.Information, "Loading XML data into Subgroup Object...")
            oMDISubGroup.LoadXMLString(oIDefDoc.Document)
        Catch ex As Exception
            mstrErrorReason = "Error loading XML data"
            LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason & vbNewLine & ex.Message)
            oMDISubGroup = Nothing
            Return False
        End Try

        Try
            LogEvent(EventLogger.EventSeverity.Information, "Processing XML for Prompting Data...")
            oPromptProcessor = New MDIPromptProcessor(moConfiguration.ConfigurationName, moParentForm)
            ' Resolve returns the subgroup to save, which replaces the one loaded above.
            oMDISubGroup = oPromptProcessor.Resolve(oMDISubGroup, moDatabase)
            oPromptProcessor = Nothing
        Catch ex As Exception
            mstrErrorReason = "Error processing Prompt Data"
            LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason & vbNewLine & ex.Message)
            oPromptProcessor = Nothing
            oMDISubGroup = Nothing
            Me.mblnRetryMDIDoc = ValidateRetryCount(oIDefDoc)
            Return False
        End Try

        Try
            ' Ensure Database Connection was not lost
            If moDatabase.IsConnected = False Then
                mstrErrorReason = "Database not connected!"
                LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason)
                oMDISubGroup = Nothing
                mblnRetryMDIDoc = True
                Return False
            End If

            LogEvent(EventLogger.EventSeverity.Information, "Preparing Subgroup Writer...")
            oSubGroupWriter = New SubgroupWriter
            oSubGroupWriter.Database = moDatabase

            LogEvent(EventLogger.EventSeverity.Information, "Saving MDI via the Subgroup Writer...")
            ' Save reports failure by returning False; its ErrorDescription becomes the document's
            ' error message.
            If oSubGroupWriter.Save(oMDISubGroup) = False Then
                mstrErrorReason = "Save Error: " & oSubGroupWriter.ErrorDescription
                LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason)
                oSubGroupWriter = Nothing
                oMDISubGroup = Nothing
                mblnRetryMDIDoc = ValidateRetryCount(oIDefDoc)
                Return False
            End If
        Catch ex As Exception
            mstrErrorReason = "Error writing subgroup!"
            LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason & vbNewLine & ex.Message)
            mblnRetryMDIDoc = ValidateRetryCount(oIDefDoc)
            Return False
        End Try

        oSubGroupWriter = Nothing
        oMDISubGroup = Nothing

        ' Cleared on success so a stale reason is not reported for a later document.
        mstrErrorReason = ""
        Return True

    End Function
#End Region

    ''' <summary>
    ''' Loads the event XML, confirms the connection is still up and saves through a ProcessEvent
    ''' writer whose Save returns 0 on failure. No retry flag is set on any path, so a failure sends
    ''' the document to errors.
    ''' </summary>
    Private Function ProcessProcessEvent(ByVal oIdefDoc As IDEFDocument) As Boolean


        Dim oProcessEventWriter As New ProFicient.PF4Support.ProcessEvent.Writer
        Dim oProcessEvent As New IDEF.Toolkit.ProcessEvent.EventInformation

        Try
            LogEvent(EventLogger.EventSeverity.Information, "Loading XML data into ProcessEvent Object...")
            oProcessEvent.LoadXMLString(oIdefDoc.Document)
        Catch ex As Exception
            mstrErrorReason = "Error loading XML data"
            LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason & vbNewLine & ex.Message)
            Return False
        End Try

        Try
            ' Ensure Database Connection was not lost
            If moDatabase.IsConnected = False Then
                mstrErrorReason = "Database not connected!"
                LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason)
                Return False
            End If

            LogEvent(EventLogger.EventSeverity.Information, "Preparing ProcessEvent Writer...")
            oProcessEventWriter = New ProFicient.PF4Support.ProcessEvent.Writer
            oProcessEventWriter.Database = moDatabase

            LogEvent(EventLogger.EventSeverity.Information, "Saving ProcessEvent via the ProcessEvent Writer...")
            ' A zero return from Save is the failure case; StatusDescription supplies the reason.
            If oProcessEventWriter.Save(oProcessEvent) = 0 Then
                mstrErrorReason = "Save Error: " & oProcessEventWriter.StatusDescription
                LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason)
                oProcessEventWriter = Nothing
                oProcessEvent = Nothing
                Return False
            End If

        Catch ex As Exception
            mstrErrorReason = "Error writing ProcessEvent!"
            LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason & vbNewLine & ex.Message)
            Return False
        End Try

        oProcessEventWriter = Nothing
        oProcessEvent = Nothing

        mstrErrorReason = ""
        Return True

    End Function

    ''' <summary>
    ''' Follows the same load, connection check and save sequence, with Save returning 0 on failure.
    ''' Only an exception during saving records a retry verdict in mblnRetryMDIDoc, and the
    ''' dispatcher reads that flag only for MDI documents.
    ''' </summary>
    Private Function ProcessSamplingRequirement(ByVal oIdefDoc As IDEFDocument) As Boolean
        Dim oSample As New IDEF.Toolkit.SamplingRequirement.Requirement
        Dim oSampleWriter As ProFicient.PF4Support.SamplingRequirement.Writer

        Try
            LogEvent(EventLogger.EventSeverity.Information, "Loading XML data into SamplingRequirement Object...")
            oSample.LoadXMLString(oIdefDoc.Document)
        Catch ex As Exception
            mstrErrorReason = "Error loading XML data"
            LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason & vbNewLine & ex.Message)
            Return False
        End Try

        Try
            ' Ensure Database Connection was not lost
            If moDatabase.IsConnected = False Then
                mstrErrorReason = "Database not connected!"
                LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason)
                Return False
            End If

            LogEvent(EventLogger.EventSeverity.Information, "Preparing Subgroup Writer...")
            oSampleWriter = New ProFicient.PF4Support.SamplingRequirement.Writer
            oSampleWriter.Database = moDatabase

            LogEvent(EventLogger.EventSeverity.Information, "Saving SamplingRequirement via the SamplingRequirement Writer...")
            If oSampleWriter.Save(oSample) = 0 Then
                mstrErrorReason = "Save Error: " & oSampleWriter.StatusDescription
                LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason)
                oSampleWriter = Nothing
                oSample = Nothing
                Return False
            End If
        Catch ex As Exception
            mstrErrorReason = "Error writing SamplingRequirement!"

            LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason & vbNewLine & ex.Message)

            'Check to see if the document had retried 5 times. If so Fail the doc
            mblnRetryMDIDoc = ValidateRetryCount(oIdefDoc)
            Return False

        End Try
        oSample = Nothing
        oSampleWriter = Nothing
        mstrErrorReason = ""

        Return True

    End Function

    ''' <summary>
    ''' Loads a specification limit, checks the connection and saves through a writer that is
    ''' disposed on both the failed-save and the success path; Save returns 0 on failure.
    ''' </summary>
    Private Function ProcessSpecLimit(ByVal oIdefDoc As IDEFDocument) As Boolean
        Dim oSpecLimitWriter As New ProFicient.PF4Support.SpecificationLimit.Writer
        Dim oSpecLimit As New IDEF.Toolkit.SpecificationLimits.Limit

        Try
            LogEvent(EventLogger.EventSeverity.Information, "Loading XML data into SpecLimit Object...")
            oSpecLimit.LoadXMLString(oIdefDoc.Document)
        Catch ex As Exception
            mstrErrorReason = "Error loading XML data"
            LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason & vbNewLine & ex.Message)
            Return False
        End Try

        Try
            ' Ensure Database Connection was not lost
            If moDatabase.IsConnected = False Then
                mstrErrorReason = "Database not connected!"
                LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason)
                Return False
            End If

            LogEvent(EventLogger.EventSeverity.Information, "Preparing ProcessEvent Writer...")
            oSpecLimitWriter = New ProFicient.PF4Support.SpecificationLimit.Writer
            oSpecLimitWriter.Database = moDatabase

            LogEvent(EventLogger.EventSeverity.Information, "Saving SpecLimit via the SpecLimit Writer...")
            If oSpecLimitWriter.Save(oSpecLimit) = 0 Then
                mstrErrorReason = "Save Error: " & oSpecLimitWriter.StatusDescription
                LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason)
                oSpecLimitWriter.Dispose()
                oSpecLimitWriter = Nothing
                Return False
            End If

        Catch ex As Exception
            mstrErrorReason = "Error writing Specification Limit!"
            LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason & vbNewLine & ex.Message)
            Return False
        End Try

        If Not oSpecLimitWriter Is Nothing Then
            oSpecLimitWriter.Dispose()
        End If
        oSpecLimitWriter = Nothing
        oSpecLimit = Nothing

        mstrErrorReason = ""
        Return True

    End Function

    ''' <summary>
    ''' Turns a wait in milliseconds into the suffix used in logs and status messages. Up to 250 ms
    ''' gives ' Retrying...'; above that it shows whole seconds through CInt, which rounds halves to
    ''' even, so 30000 gives ' Retry in 30 seconds...', while 1500 and 2500 both give 2 seconds.
    ''' </summary>
    Private Function ResolveTime(ByVal value As Integer) As String
        If value <= 250 Then
            Return " Retrying..."
        Else
            Return " Retry in " & CInt(value / 1000).ToString & " seconds..."
        End If
    End Function

    ''' <summary>
    ''' Unlike the other writers it does not check the connection first, and its Save returns a
    ''' Boolean. Exception text itself becomes the error reason, and a successful call leaves
    ''' mstrErrorReason as it was, which the dispatcher reads only on failure.
    ''' </summary>
    Public Function ProcessSampleRequest(ByVal oIdefDoc As IDEFDocument) As Boolean

        Dim oSampleRequest As New Toolkit.SampleRequest.Request
        Dim oSampleReqWriter As New ProFicient.PF4Support.SampleRequestWriter
        Dim strTemp As String
        oSampleReqWriter.Database = moDatabase

        Try
            strTemp = oIdefDoc.Document
            oSampleRequest.LoadXMLString(strTemp)
        Catch ex As Exception
            LogEvent(EventLogger.EventSeverity.Failure, "Exception in oSampleRequest.LoadXMLString: " & oIdefDoc.ToString & " Exception: " & ex.Message)
            mstrErrorReason = ex.Message
            Return False
        End Try

        Try
            If Not oSampleReqWriter.Save(oSampleRequest) Then
                LogEvent(EventLogger.EventSeverity.Failure, "Error Saving Sample Request. ErrorCode =  - " & oSampleReqWriter.ErrorDescription)
                mstrErrorReason = oSampleReqWriter.ErrorDescription
                Return False
            End If
        Catch ex As Exception
            LogEvent(EventLogger.EventSeverity.Failure, "Exception in oSampleRequestWriter.save. " & oIdefDoc.ToString & " Exception: " & ex.Message)
            mstrErrorReason = ex.Message
            Return False
        End Try

        Return True
    End Function

#Region " Employee Security "
    ''' <summary>
    ''' Load, connection check and save in the same pattern, with Save returning 0 on failure; an
    ''' exception while saving also records the retry verdict in mblnRetryMDIDoc.
    ''' </summary>
    Private Function ProcessEmployeeSecurity(ByVal oIdefDoc As IDEFDocument) As Boolean
        Dim oEmployeeSecurity As New IDEF.Toolkit.EmployeeSecurity.SecurityInformation
        Dim oEmployeeWriter As ProFicient.PF4Support.EmployeeSecurity.Writer

        Try
            LogEvent(EventLogger.EventSeverity.Information, "Loading XML data into EmployeeSecurity Object...")
            oEmployeeSecurity.LoadXMLString(oIdefDoc.Document)
        Catch ex As Exception
            mstrErrorReason = "Error loading XML data"
            LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason & vbNewLine & ex.Message)
            Return False
        End Try

        Try
            ' Ensure Database Connection was not lost
            If moDatabase.IsConnected = False Then
                mstrErrorReason = "Database not connected!"
                LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason)
                Return False
            End If

            LogEvent(EventLogger.EventSeverity.Information, "Preparing Subgroup Writer...")
            oEmployeeWriter = New ProFicient.PF4Support.EmployeeSecurity.Writer
            oEmployeeWriter.Database = moDatabase

            LogEvent(EventLogger.EventSeverity.Information, "Saving EmployeeSecurity via the SamplingRequirement Writer...")
            If oEmployeeWriter.Save(oEmployeeSecurity) = 0 Then
                mstrErrorReason = "Save Error: " & oEmployeeWriter.StatusDescription
                LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason)
                oEmployeeWriter = Nothing
                oEmployeeSecurity = Nothing
                Return False
            End If
        Catch ex As Exception
            mstrErrorReason = "Error writing EmployeeSecurity!"
            LogEvent(EventLogger.EventSeverity.Failure, mstrErrorReason & vbNewLine & ex.Message)
            mblnRetryMDIDoc = ValidateRetryCount(oIdefDoc)
            Return False
        End Try

        oEmployeeSecurity = Nothing
        oEmployeeWriter = Nothing
        mstrErrorReason = ""
        Return True

    End Function
#End Region

#Region " State Change "

    ''' <summary>
    ''' Handles a state change reported by the reader. The reported state first updates the partner
    ''' state (Suppressed or PartnerReady; other states leave it alone), then e.State is rewritten
    ''' from this writer's owner state: Suppressed stays Suppressed, and Unsuppressed becomes
    ''' PartnerReady, or PartnerDeclined when signatures are required and the client ID is declined.
    ''' </summary>
    Private Sub moRouterInput_StateChanged(ByVal e As StateRecord) Handles moRouterInput.StateChanged

        LogEvent(EventLogger.EventSeverity.Information, "WriterEngine: Reader reported a State Change to [" & e.State.ToString & "]")

        'Check for the States
        If moIDEFStateManager Is Nothing Then moIDEFStateManager = New IDEFStateManager(moDatabase)

        Select Case e.State
            Case StateRecord.States.Suppressed
                moIDEFStateManager.PartnerState = IDEFStateManager.States.Suppressed
                moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.Suppressed)
                LogEvent(EventLogger.EventSeverity.Warning, "Partner State = Suppressed")
            Case StateRecord.States.PartnerReady
                moIDEFStateManager.PartnerState = IDEFStateManager.States.Unsuppressed
                moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.Ready)
                LogEvent(EventLogger.EventSeverity.Information, "Partner state = unsuppressed")
        End Select

        Select Case moIDEFStateManager.OwnerState
            Case IDEFStateManager.States.Suppressed
                e.State = StateRecord.States.Suppressed
                moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.Suppressed)
                LogEvent(EventLogger.EventSeverity.Warning, "Owner State = Suppressed")
            Case IDEFStateManager.States.Unsuppressed
                moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.Ready)
                e.State = StateRecord.States.PartnerReady
                LogEvent(EventLogger.EventSeverity.Information, "Owner State = Unsuppressed")
                ' Without required signatures there is no client check, so the ready state stands.
                If mblnSignatureRequired = False Then Exit Sub
                If moIDEFStateManager.CheckClientID(e.ClientID) = Signature.ReceptionFlags.Decline Then
                    e.State = StateRecord.States.PartnerDeclined
                    moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.ReaderDeclined)
                    LogEvent(EventLogger.EventSeverity.Information, "Owner State = declined")
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Short form that never forces the write.
    ''' </summary>
    Private Sub LogEvent(ByVal Severity As BelviMex.Diagnostics.EventLogger.EventSeverity, _
                         ByVal Message As String)
        LogEvent(Severity, Message, False)
    End Sub

    ''' <summary>
    ''' Recreates the logger if KillMemberObjects has disposed it, so events logged after shutdown
    ''' are still written.
    ''' </summary>
    Private Sub LogEvent(ByVal Severity As BelviMex.Diagnostics.EventLogger.EventSeverity, _
                         ByVal Message As String, ByVal ForceWrite As Boolean)
        If moEventLogger Is Nothing Then moEventLogger = New EventLogger("EIS\Engines\PFWriter")
        moEventLogger.LogEvent(Severity, Message, ForceWrite)
    End Sub
#End Region

End Class
