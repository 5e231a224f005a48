' Polls a database on a schedule and turns new UDI, process state, sampling requirement, subgroup
' (MDI), process event and employee security records into IDEF documents in a local file store. A
' writer engine then pulls, forwards, retries or errors those documents through the
' IIDEFRouterInput members. A one-shot process timer drives each pass: it waits for the scheduled
' time, for room in the writer queue and for enough battery, connects to the database, checks the
' suppression state, and then runs the table steps in a fixed order, stopping at the first that
' fails. Each table step selects rows newer than a watermark kept in the UDI reader's settings.
' That watermark moves forward only after every row of a timestamp has been stored. Configuration
' must be assigned before Enable is changed, because its setter creates the status engine, file
' store and UDI reader that the rest of the code relies on.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Xml
Imports System.Xml.XPath
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.FileIO
Imports BelviMex
Imports BelviMex.IDEF
Imports BelviMex.IDEF.UDItoolkit
Imports BelviMex.Interop
Imports BelviMex.IDEF.Inputs.PFReader
Imports System.Diagnostics
Imports BelviMex.Utility.INI
Imports BelviMex.ProFicient.PF4Support

''' <summary>
''' Members run on three kinds of thread: the writer's calling thread, thread-pool threads for both
''' System.Timers timers, and the parent form's UI thread for availability events. The two lock
''' objects and the two in-progress flags below coordinate them.
''' </summary>
Public Class PF4MDIReaderEngine
    Implements IIDEFRouterInput

#Region "Module wide variables"

    Private moLanguage As Globalization.Language
    Private moEventLogger As Diagnostics.EventLogger
    Private moParentForm As System.Windows.Forms.Form
    Private moConfiguration As Configuration
    Private moStatusEngine As StatusEngine
    Private moDatabase As quameTo.Database
    Private moParentWriter As IIDEFRouterOutput
    ''' <summary>
    ''' Assigned lazily, under moStateLock, by UpdatePartnerState or by the process timer, whichever
    ''' runs first. Because the field is WithEvents, the assignment hooks OwnerStateChanged on the
    ''' new instance.
    ''' </summary>
    Private WithEvents moIDEFStateManager As IDEFStateManager
    ''' <summary>
    ''' Replaced each time Configuration is set. Being WithEvents, the IDEFDocumentAvailable handler
    ''' moves to the new store with the assignment.
    ''' </summary>
    Private WithEvents moFileHandler As FileHandler
    ''' <summary>
    ''' One-shot timer (AutoReset False). StartProcessTimer re-arms it explicitly after each tick,
    ''' so the timer itself never starts a second pass while one is running.
    ''' </summary>
    Private WithEvents mtmrProcessTimer As System.Timers.Timer
    Private WithEvents moUDIReader As UDIReader
    Private mblnEnabled As Boolean
    ''' <summary>
    ''' Current activity shown in the tray. It starts at Idle, the enum's first value.
    ''' </summary>
    Private meEngineState As EngineStates
    ''' <summary>
    ''' Earliest time a pass may start. CalculateNextUpdateTime sets it, and every tick of the
    ''' process timer compares it with now.
    ''' </summary>
    Private mdatNextImportTime As DateTime
    ''' <summary>
    ''' Cut-off for the current pass. Rows stamped at or after it are left for the next pass.
    ''' </summary>
    Private mdatBatchTime As DateTime
    ''' <summary>
    ''' Created on the first tick and kept for the engine's life. It serialises whole processing
    ''' passes.
    ''' </summary>
    Private moThreadLock As Object
    ''' <summary>
    ''' Guards lazy creation of the state manager, which both the writer's SetState path and the
    ''' process timer may attempt at the same time.
    ''' </summary>
    Private ReadOnly moStateLock As New Object
    ''' <summary>
    ''' Re-entrancy flag for the document-available handler, so a nested notice on the same thread
    ''' is not raised again.
    ''' </summary>
    Private mblnInIDEFDocumentAvailable As Boolean
    ''' <summary>
    ''' True while a pass runs. StartProcessTimer refuses to arm the timer while it is set, so every
    ''' exit path must clear it before re-arming.
    ''' </summary>
    Private mblnInProcessTimer As Boolean
    Private WithEvents mtmrStatusRefresh As System.Timers.Timer
    ''' <summary>
    ''' When True, a low battery does not pause work as long as the charger reports Charging.
    ''' </summary>
    Private mblnBatterySuspendChargeOverride As Boolean
    ''' <summary>
    ''' Battery percentage (0 to 100) at or below which WaitForWriter pauses work.
    ''' </summary>
    Private msngBatterySuspendLevel As Single

#End Region

#Region "Enumerations"

    ''' <summary>
    ''' GetStatusNote turns each value into tray text. UpdateStatus schedules a refresh only when
    ''' the value actually changes.
    ''' </summary>
    Private Enum EngineStates As Integer
        Idle
        MDI
        UDI
        ProcessEvent
        SamplingRequirement
        ProcessState
        StatePartnerSuppressed
        StatePartnerDeclined
        StateReaderSuppressed
        WaitingForWriter
        Suspended
        EmployeeSecurity
    End Enum

#End Region

#Region "Events"

    ''' <summary>
    ''' Raised when the state manager reports a change in this reader's own suppression state. The
    ''' record carries this configuration's ClientID.
    ''' </summary>
    Event StateChanged(ByVal e As StateRecord) Implements IIDEFRouterInput.StateChanged
    ''' <summary>
    ''' Raised from the file store's own availability event, on the parent form's UI thread when one
    ''' has been set.
    ''' </summary>
    Event IDEFDocumentAvailable(ByVal Count As Integer) Implements IIDEFRouterInput.IDEFDocumentAvailable
    Event ProcessIDEFDocument(ByVal IDEFDocument As IDEFDocument, ByRef e As StateRecord) Implements IIDEFRouterInput.ProcessIDEFDocument

#End Region

    ''' <summary>
    ''' Builds the engine with a default configuration and a store opened with an empty client ID;
    ''' both are replaced when Configuration is assigned. Both timers are left stopped. The process
    ''' timer starts only through Enable, and the status timer only through UpdateStatus.
    ''' </summary>
    Public Sub New()

        'Create the configuration object
        moConfiguration = New Configuration

        'Create the instance of the event logger
        moEventLogger = New Diagnostics.EventLogger("EIS\Engines\PFReader")
        moEventLogger.ConfigurationType = moConfiguration.IDEFConfigurationType
        moEventLogger.ConfigurationDescription = moConfiguration.Description
        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Instantiating ProFicient Reader Engine", False)

        'Create FileHandler so the ParentEngine can set it's parent writer
        moFileHandler = New FileHandler("")

        'Create the database object
        moDatabase = New quameTo.Database
        moDatabase.PostErrors(quameTo.DatabaseAccessErrorConstants.LogErrorsOnly)

        'Data processing timer
        mtmrProcessTimer = New Timers.Timer
        ' Ticks 500 ms apart. A tick that finds the next import time not yet reached just re-arms
        ' the timer, so the schedule is checked about twice a second.
        mtmrProcessTimer.Interval = 500
        mtmrProcessTimer.AutoReset = False
        mtmrProcessTimer.Stop()

        'Status refresh timer
        mtmrStatusRefresh = New Timers.Timer
        ' Default delay before a state change reaches the tray. UpdateStatus overrides it per
        ' call, for example 100 ms for suspension and 1000 ms for UDI.
        mtmrStatusRefresh.Interval = 500
        mtmrStatusRefresh.AutoReset = False
        mtmrStatusRefresh.Stop()

        'Set the initial status in the tray
        UpdateStatus(EngineStates.Idle)

        ' Read from the INI as an Integer and widened to Single. With the default of 10, work
        ' pauses at 10% battery or below.
        msngBatterySuspendLevel = IniFile.GetValue(Of Integer)(HiveConstants.Local, "EIS\UDIToolkit", _
                                                               "BatterySuspendLevel", 10)

        ' The override is read as text, with a default of "1", and converted to a Boolean by the
        ' globalization helper.
        mblnBatterySuspendChargeOverride = Globalization.Conversion.Booleans.Bool(IniFile.GetValue(Of String _
                                                                                                    )(HiveConstants.Local, _
                                                                                                      "EIS\UDIToolkit", _
                                                                                                      "BatterySuspendChargeOverride", _
                                                                                                      "1"))

        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "ProFicient Reader Engine Instantiated", False)

    End Sub


#Region "Public Methods"

    ''' <summary>
    ''' The form is used only to marshal the document-available event onto its UI thread.
    ''' </summary>
    Public Sub SetParentForm(ByRef ParentForm As System.Windows.Forms.Form)
        moParentForm = ParentForm
    End Sub

    ''' <summary>
    ''' Can be called before or after Configuration. The Configuration setter also hands
    ''' moParentWriter to the UDI reader it creates, so either order leaves the reader with the
    ''' current writer.
    ''' </summary>
    Public Sub SetParent(ByRef IDEFWriter As IIDEFRouterOutput)
        moParentWriter = IDEFWriter
        If moUDIReader IsNot Nothing Then
            moUDIReader.SetParentWriter(moParentWriter)
        End If
    End Sub

    'Determines if the writer is available to accept an IDEF Document, and if not waits
    'until the writer is available. Also - Once the writer is available locks the process
    'so that others cannot go until this one has bullz-eyed the writer.
    'True - Successful/Available
    'False - Not available/Problem
    Private Function WaitForWriterAvailability() As Boolean

        'Wait for the writer to be available
        If moFileHandler Is Nothing Then Return False
        ' Returns True when the store already holds its limit of documents; the process timer
        ' reads True as "postpone this pass". With no status engine yet it still returns True,
        ' only without setting the tray message.
        If moFileHandler.FullCount() >= moFileHandler.DefaultTempCountLimit Then
            If moStatusEngine Is Nothing Then Return True
            moStatusEngine.SetStatusMessage("Waiting for queue...")
            Return True
        End If

        'Don't wait if the parent writer has not loaded...
        If moParentWriter Is Nothing Then Return False
        ' An unavailable writer also returns True. A missing file handler or parent writer returns
        ' False, so in those cases the pass goes ahead. False is also the result when both the
        ' store and the writer have room.
        If moParentWriter.IsAvailable() = False Then
            If moStatusEngine Is Nothing Then Return True
            moStatusEngine.SetStatusMessage("Waiting for writer...")
            Return True
        End If

        'It's available!
        Return False

    End Function

    Public Sub SetLanguage(ByVal LanguageObject As Globalization.Language)
        moLanguage = LanguageObject
    End Sub

    ''' <summary>
    ''' The getter exposes the concrete Configuration through the interface. The setter expects that
    ''' same concrete type, because CType throws InvalidCastException for any other implementation.
    ''' </summary>
    Public Property Configuration() As IIDEFRouterConfig Implements IIDEFRouterInput.Configuration
        Get
            Return moConfiguration
        End Get
        Set(ByVal value As IIDEFRouterConfig)

            moConfiguration = CType(value, Configuration)

            UpdateStatus(EngineStates.Idle)
            ' The status engine is rebuilt for each configuration. Most members below dereference
            ' it without a null check, so they depend on this setter having run first.
            moStatusEngine = New StatusEngine(CType(moConfiguration, IIDEFRouterConfig), StatusEngine.RouterType.Reader)

            If moEventLogger Is Nothing Then
                moEventLogger = New Diagnostics.EventLogger("EIS\Engines\PFReader")
            End If

            moEventLogger.ConfigurationName = moConfiguration.ConfigurationName
            moEventLogger.ConfigurationType = moConfiguration.IDEFConfigurationType
            moEventLogger.ConfigurationDescription = moConfiguration.Description

            ' The store is reopened under the configured ClientID, which its documents carry to the
            ' writer's signature check.
            moFileHandler.Enable = False
            ' The old store is switched off before it is replaced. The new store takes the
            ' engine's current enabled flag, and reassigning the WithEvents field moves the
            ' availability handler to it.
            moFileHandler = New FileHandler(moConfiguration.ClientID)
            moFileHandler.Enable = mblnEnabled
            Dim loFileConfig As FileConfiguration = CType(moFileHandler.Configuration, FileConfiguration)

            With loFileConfig
                .StorePath = moConfiguration.StorePath
                ' Failed documents go to an Error folder under the store path; for example, a
                ' StorePath of D:\Q gives D:\Q\Error.
                .ErrorPath = moConfiguration.StorePath & "\" & "Error"
                .ArchivePath = moConfiguration.ArchivePath
                .AllowArchive = moConfiguration.ArchiveEnabled
                .HandledDocumentTypes = moConfiguration.HandledDocumentTypes
            End With

            ' A fresh UDI reader is built for each configuration with the same store path and
            ' client ID as the file store. Its Settings also hold the per-table watermarks that
            ' every table step reads and writes.
            moUDIReader = New UDIReader(moConfiguration, moConfiguration.StorePath, moConfiguration.ClientID)
            moUDIReader.TableSuppressions = moConfiguration.TableSuppressions
            moUDIReader.RouteByID = moConfiguration.RouteByID
            moUDIReader.EventLogger = moEventLogger
            moUDIReader.StatusEngine = moStatusEngine
            moUDIReader.SetParentWriter(moParentWriter)
        End Set
    End Property

    ''' <summary>
    ''' Precondition: Configuration has been set. CalculateNextUpdateTime and the status calls below
    ''' dereference moStatusEngine.
    ''' </summary>
    Public Property Enable() As Boolean Implements IIDEFRouterInput.Enable
        Get
            Return mblnEnabled
        End Get
        Set(ByVal Value As Boolean)

            ' The writer sets the handled types after Configuration (RouterInputEngine), so they
            ' are passed on to the store here.
            If moFileHandler IsNot Nothing Then moFileHandler.Configuration.HandledDocumentTypes = moConfiguration.HandledDocumentTypes

            ' Writing the same value again stops here. This happens after the handled types are
            ' refreshed but before the schedule is recalculated.
            If Value = mblnEnabled Then Return

            'Calculate the next update time
            CalculateNextUpdateTime()

            ' The next import time is computed before the flag flips. Enabling therefore places
            ' the first pass one interval ahead, or at the next sync point, rather than running it
            ' at once.
            mblnEnabled = Value

            If moIDEFStateManager IsNot Nothing Then moIDEFStateManager.EnableEvents = mblnEnabled

            If moFileHandler IsNot Nothing Then moFileHandler.Enable = mblnEnabled

            If moStatusEngine IsNot Nothing Then moStatusEngine.SetEnabled(mblnEnabled)

            If moUDIReader IsNot Nothing Then
                If mblnEnabled = True Then
                    ' Only enabling reloads the UDI reader's settings, which include the
                    ' watermarks the table steps start from.
                    moUDIReader.Settings.Reload()
                End If
                moUDIReader.Enabled = mblnEnabled
            End If

            ' When disabling, StartProcessTimer does nothing, so the one-shot timer stays unarmed.
            ' A pass already running checks mblnEnabled between steps and rows, and stops there.
            StartProcessTimer()

            'Update the tray status
            UpdateStatus(EngineStates.Idle)

        End Set
    End Property

    Public Sub SetState(ByVal e As StateRecord) Implements IIDEFRouterInput.SetState
        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Writer is setting its state to '" & e.State.ToString() _
                               & vbNewLine & "ClientID: '" & e.ClientID & "'" & vbNewLine & "ErrorMessage: '" _
                               & e.ErrorMessage & "'" & vbNewLine & "IDEFResult: '" & e.IDEFResult.ToString() & "'", False)
        ' The writer's state becomes the partner state of the state manager.
        UpdatePartnerState(e)
    End Sub

    Public ReadOnly Property Count() As Integer Implements IIDEFRouterInput.Count
        Get
            ' Count and IsSleeping pass straight to the store created by the latest Configuration
            ' assignment.
            Return moFileHandler.Count
        End Get
    End Property

    Public ReadOnly Property IsSleeping() As Boolean Implements IIDEFRouterInput.IsSleeping
        Get
            Return moFileHandler.IsSleeping
        End Get
    End Property

    Public Function CreateIDEFDocument(ByVal IDEFDocument As String, Optional ByVal PrefixName As String = "", _
                                       Optional ByVal IDEFType As String = "", Optional ByVal ExpireHours As _
                                                                                 Integer = 0) As Boolean _
        Implements IIDEFRouterInput.CreateIDEFDocument
        ' Lets outside code queue a document in this reader's store. The status engine sees
        ' Retrieved first and then either Saved or an error. Failures, including exceptions,
        ' return False rather than throw.
        Try
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Document is being created and written to file store" & vbNewLine & "PrefixName: '" & _
                                   PrefixName & _
                                   "'" & vbNewLine & "IDEFType: '" & IDEFType & "'" & vbNewLine & "ExpireHours: '" & _
                                   ExpireHours.ToString() & "'" & vbNewLine & IDEFDocument, False)


            'signals a pending save of a document.
            moStatusEngine.SetDocumentRetrieved()

            If moFileHandler.CreateIDEFDocument(IDEFDocument, PrefixName, IDEFType, ExpireHours) = False Then
                moStatusEngine.SetDocumentError("Unable to create document to file system", False)
                Return False
            End If

            'Signals the save of the document was successful.
            moStatusEngine.SetDocumentSaved()
            Return True

        Catch ex As Exception
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, "Failure saving IDEF document to file store" & vbNewLine & "PrefixName: '" & _
                                   PrefixName & _
                                   "'" & vbNewLine & "IDEFType: '" & IDEFType & "'" & vbNewLine & "ExpireHours: '" + _
                                   ExpireHours.ToString() & "'" & vbNewLine & IDEFDocument + vbNewLine + ex.Message, False)

            moStatusEngine.SetDocumentError("Unable to create document to file system", False)
            Return False
        End Try
    End Function


    Public Function GetIDEFDocument() As IDEFDocument Implements IIDEFRouterInput.GetIDEFDocument
        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Writer is retrieving the next document from the PFReader Queue", False)
        ' Hands the writer the next stored document. The store decides the order and what an empty
        ' store returns.
        Return moFileHandler.GetIDEFDocument()
    End Function

    Public Function MoveIDEFError(ByVal IDEFDoc As IDEFDocument, Optional ByVal Description As String = "") As Boolean _
        Implements IIDEFRouterInput.MoveIDEFError
        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Writer is moving document to Errors folder!" & vbNewLine & "Description: " & _
                               Description & vbNewLine & IDEFDoc.Document, False)
        ' The tray error is set before the move, so it shows even if the move itself fails. The
        ' store's result is returned unchanged.
        moStatusEngine.SetDocumentError(Description, True)
        Return moFileHandler.MoveIDEFError(IDEFDoc, Description)
    End Function

    Public Function MoveIDEFForward(ByVal IDEFDoc As IDEFDocument, Optional ByVal Processed As Boolean = True) As _
        Boolean Implements IIDEFRouterInput.MoveIDEFForward
        ' Processed only changes the log entry: for an unprocessed document the full text is
        ' logged as well.
        If Processed = True Then
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Writer is moving document forward" & vbNewLine & "Processed: " & _
                                   Processed.ToString(), False)
        Else
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Writer is moving document forward" & vbNewLine & "Processed: " & _
                                   Processed.ToString() & vbNewLine & IDEFDoc.Document(), False)
        End If

        Return moFileHandler.MoveIDEFForward(IDEFDoc, True)
    End Function

    Public Function MoveIDEFRetry(ByVal IDEFDoc As IDEFDocument, Optional ByVal Description As String = "") As Boolean _
        Implements IIDEFRouterInput.MoveIDEFRetry
        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Writer is sending this document back for retry!" & vbNewLine & "Description: " & _
                               Description & vbNewLine & IDEFDoc.Document(), False)
        ' Logs the document and returns it to the store for another attempt, passing back the
        ' store's result.
        Return moFileHandler.MoveIDEFRetry(IDEFDoc, Description)
    End Function

    Public Sub Suspend(Optional ByVal Interval As Integer = 5000) Implements IIDEFRouterInput.Suspend

        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Writer is suspending the reader for at least '" & Interval.ToString() & "' milliseconds.", False)
        moFileHandler.Suspend(Interval)

        ' Interval is in milliseconds. The tray text converts it to seconds with CInt, which
        ' rounds halves to even: 5000 shows 5 seconds and 2500 shows 2.
        moStatusEngine.SetSuspend("Suspended by writer for " & CInt(Interval / 1000).ToString() & " seconds...")

        'Update the tray status
        UpdateStatus(EngineStates.Suspended, 100)

    End Sub

#End Region

#Region "Private Methods"


    ''' <summary>
    ''' Mirrors this reader's own state in the status engine and re-raises it to the writer as
    ''' StateChanged. The ID argument is not used; the state is read back from OwnerState. For an
    ''' owner state not listed, the record keeps StateRecord's default state and is still raised.
    ''' Exceptions are logged and not rethrown, because this runs inside the state manager's event.
    ''' </summary>
    Private Sub moIDEFStateManager_OwnerStateChanged(ByVal ID As String) Handles moIDEFStateManager.OwnerStateChanged

        Try

            Dim loState As New StateRecord
            loState.ClientID = moConfiguration.ClientID

            Select Case moIDEFStateManager.OwnerState
                Case IDEFStateManager.States.Declined

                    moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.Declined)

                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, "Suppressed State = Declined", False)
                    loState.State = StateRecord.States.Declined

                Case IDEFStateManager.States.Suppressed

                    moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.Suppressed)

                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, "Suppressed State = Suppressed", False)
                    loState.State = StateRecord.States.Suppressed

                Case IDEFStateManager.States.Unsuppressed

                    moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.Enabled)

                    loState.State = StateRecord.States.Enabled
                    loState.State = StateRecord.States.Enabled

            End Select

            ' Raised synchronously on whatever thread the state manager used to raise
            ' OwnerStateChanged.
            RaiseEvent StateChanged(loState)

        Catch ex As Exception
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, String.Concat("Exception in " & _
                        " moIDEFStateManager_OwnerStateChanged: ", ex.Message), False)
        End Try
    End Sub


    Private Sub UpdatePartnerState(ByVal e As StateRecord)
        ' A failed connection is logged and shown but does not stop the method. The state manager
        ' is still created with this database object, and the partner state is still set.
        If Not Utilities.ConnectToDSN(moEventLogger, moDatabase, moConfiguration.DSN) Then
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                                    String.Concat("Connection to database FAILED: ", moConfiguration.DSN), False)
            moStatusEngine.SetDocumentError("Cannot connect to database", False)
        End If

        ' Created lazily here or in the process timer, whichever runs first. Assigning the
        ' WithEvents field hooks OwnerStateChanged.
        ' The process timer may be making the state manager at the same time.
        SyncLock moStateLock
        ' The null check runs inside the lock, so only one caller builds the manager and the other
        ' finds it already assigned.
        If moIDEFStateManager Is Nothing Then
            moIDEFStateManager = New IDEFStateManager(moDatabase)

            moIDEFStateManager.GUID = moConfiguration.GUID
            ' Events follow the engine's enabled flag, and Enable keeps them in step afterwards.
            moIDEFStateManager.EnableEvents = mblnEnabled
        End If
        End SyncLock

        Try
            Select Case e.State
                Case StateRecord.States.Declined
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, _
                                           "Partner Suppressed State = Declined", False)
                    ' Declined and Suppressed change the tray note within 100 ms. The Enabled case
                    ' makes no UpdateStatus call, so the partner note stays until some other state
                    ' change replaces it.
                    UpdateStatus(EngineStates.StatePartnerDeclined, 100)
                    moIDEFStateManager.PartnerState = IDEFStateManager.States.Declined

                Case StateRecord.States.Suppressed
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, _
                                           "Partner Suppressed State = Suppressed", False)
                    UpdateStatus(EngineStates.StatePartnerSuppressed, 100)
                    moIDEFStateManager.PartnerState = IDEFStateManager.States.Suppressed

                Case StateRecord.States.Enabled
                    moIDEFStateManager.PartnerState = IDEFStateManager.States.Unsuppressed
            End Select
        Catch ex As Exception
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                                    String.Concat("Exception in " & _
                                        " UpdatePartnerState: ", ex.Message), False)
        End Try

    End Sub

#End Region

#Region "Private Methods - Timers and Process Handlers"

    ''' <summary>
    ''' Invoke is synchronous and calls this same method on the UI thread, where InvokeRequired is
    ''' False and the event is raised. Without a form, or before its handle exists, the event is
    ''' raised on the store's own thread.
    ''' </summary>
    Private Sub moFileHandler_IDEFDocumentAvailable(ByVal Count As Integer) Handles moFileHandler.IDEFDocumentAvailable
        ' Raised on the parent form's thread when there is one, so that the writer can prompt.
        If moParentForm IsNot Nothing AndAlso moParentForm.IsHandleCreated AndAlso moParentForm.InvokeRequired Then
            moParentForm.Invoke(New Action(Of Integer)(AddressOf moFileHandler_IDEFDocumentAvailable), Count)
            Exit Sub
        End If
        ' Drops a notice that arrives while the writer is still handling an earlier one on the
        ' same thread. The Finally clears the flag even if a handler throws.
        If mblnInIDEFDocumentAvailable Then Exit Sub
        Try
            mblnInIDEFDocumentAvailable = True
            RaiseEvent IDEFDocumentAvailable(Count)
        Catch ex As Exception
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                                       "Error processing available IDEF documents" & vbNewLine & ex.Message, False)
        Finally
            mblnInIDEFDocumentAvailable = False
        End Try
    End Sub
    ''' <summary>
    ''' Runs one scheduled pass. Once the in-progress flag is set, every exit must clear it before
    ''' calling StartProcessTimer. Early exits do this by hand, and exits inside the Try rely on the
    ''' Finally.
    ''' </summary>
    Private Sub mtmrProcessTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) _
        Handles mtmrProcessTimer.Elapsed

        ' A disabled engine leaves the timer unarmed; Enable re-arms it.
        If mblnEnabled = False Then Exit Sub

        ' Skips a tick that arrives while a pass is still running, for example when
        ' StartProcessTimer is called from elsewhere during the pass.
        If mblnInProcessTimer Then Exit Sub

        mblnInProcessTimer = True

        'Create the thread lock
        If moThreadLock Is Nothing Then moThreadLock = New Object

        'Initialize working variables
        Dim lngTimeOffset As Integer = 0

        ' Serialises whole passes. The in-progress flag is read and set outside the lock, so the
        ' lock covers two ticks that pass that check together.
        SyncLock moThreadLock

            'See if the next processing time has arrived
            If mdatNextImportTime > Now Then
                ' Not due yet. The flag is cleared before StartProcessTimer, so the timer re-arms
                ' and checks again in 500 ms.
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Not time to process yet", False)
                mblnInProcessTimer = False
                StartProcessTimer()
                Exit Sub
            End If

            ' True means the store is full or the writer is unavailable. The pass is skipped
            ' without recalculating the next import time, so it is tried again on the next tick.
            If WaitForWriterAvailability() Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Writer queue is full - Batch processing postponed", False)
                mblnInProcessTimer = False
                StartProcessTimer()
                If moStatusEngine IsNot Nothing Then moStatusEngine.SetStatusMessage("Queue full - Batch postponed...")
                Exit Sub
            End If

            Try
                'Check to see if the writer is full (full bucket).  Sleep a reasonable time
                'until the remaining queue is less than the write threshold.
                If WaitForWriter() Then Exit Sub

                ' WaitForWriter can block for a long time (low battery or a full queue), so the
                ' enabled flag is checked again afterwards.
                If mblnEnabled = False Then Exit Sub

                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Time to check for new data", False)

                ' A connection failure ends the pass; the Finally still schedules the next one.
                If Not Utilities.ConnectToDSN(moEventLogger, moDatabase, moConfiguration.DSN) Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                                           String.Concat("Connection to database FAILED: ", moConfiguration.DSN), False)
                    moStatusEngine.SetSuspend("Cannot connect to database")
                    Exit Sub
                End If

                ' Same lazy creation as UpdatePartnerState under the same lock, so whichever runs
                ' first builds the single manager.
                SyncLock moStateLock
                If moIDEFStateManager Is Nothing Then
                    moIDEFStateManager = New IDEFStateManager(moDatabase)
                    moIDEFStateManager.GUID = moConfiguration.GUID
                    moIDEFStateManager.EnableEvents = mblnEnabled
                End If
                End SyncLock

                ' Only Suppressed stops the pass. Declined and other states fall into Case Else,
                ' and processing continues.
                Select Case moIDEFStateManager.OwnerState
                    Case IDEFStateManager.States.Suppressed
                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Reader is suppressed. Ignored", False)
                        UpdateStatus(EngineStates.StateReaderSuppressed, 100)
                        moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.Suppressed)

                        Exit Sub
                    Case IDEFStateManager.States.Unsuppressed
                        moStatusEngine.SetSuppressionState(StatusEngine.SuppressionStates.Enabled)
                    Case Else
                        'do nothing...
                End Select

                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Checking for Updates at: " + Now.ToString(), False)

                'Save this date
                mdatBatchTime = Now

                ' SelectTimeOffset (default 2) moves the cut-off back by that many seconds. At
                ' 10:00:00 with 2, the cut-off is 09:59:58, and rows stamped 09:59:58 or later
                ' wait for the next pass. Zero or a negative value keeps the cut-off at now.
                lngTimeOffset = IniFile.GetValue(Of Integer)(HiveConstants.Local, "EIS\UDIToolkit", "SelectTimeOffset", 2)
                If lngTimeOffset > 0 Then
                    mdatBatchTime = DateAdd(DateInterval.Second, -lngTimeOffset, Now)
                End If

                ' Steps run in this order: UDI with process state, then sampling requirements,
                ' MDI, process events and employee security. The first step that returns False
                ' ends the pass, and the remaining steps wait for the next scheduled pass.
                If ProcessUDIData() = False Then

                    Exit Sub

                End If


                If ProcessSmplReqData() = False Then Exit Sub

                If ProcessMDIData() = False Then Exit Sub

                If ProcessProcessEventData() = False Then Exit Sub

                If ProcessEmployeeSecurityData() = False Then Exit Sub

                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "Processing Completed", False)

            Catch ex As Exception
                ' An unexpected exception ends the pass; the Finally below still schedules the
                ' next one.
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                                       "Failure Processing Data" + vbNewLine + ex.Message, False)
                moStatusEngine.SetDocumentError("Failure Processing New Data...", False)
            Finally
                'Calculate the next update time
                CalculateNextUpdateTime()

                ' Order matters here: the next time is set, then the flag is cleared, and only
                ' then can StartProcessTimer arm the timer.
                mblnInProcessTimer = False

                StartProcessTimer()

                ' This WaitForWriter call runs inside the lock and can block. The tray returns to
                ' Idle only when it reports no wait.
                If WaitForWriter() = False Then UpdateStatus(EngineStates.Idle)
            End Try

        End SyncLock

    End Sub

    ''' <summary>
    ''' Arms the one-shot timer for one more tick unless the engine is disabled or a pass is in
    ''' progress. Errors from Start are swallowed.
    ''' </summary>
    Private Sub StartProcessTimer()

        If mtmrProcessTimer Is Nothing Then Exit Sub

        Try
            'See if this Reader Engine has been disabled
            If mblnEnabled = False Then Exit Sub

            'Make sure we aren't already in the timer loop
            If mblnInProcessTimer Then Exit Sub

            mtmrProcessTimer.Start()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Blocks the calling thread while the battery is low or the store is full. Returns True when
    ''' the caller should stop: low battery for 30 seconds, or the engine disabled while waiting.
    ''' Returns False when work can continue. An exception falls through to the end, which returns
    ''' the Boolean default, False.
    ''' </summary>
    Private Function WaitForWriter() As Boolean

        Try

            'Check to see if the writer is full (full bucket).  Sleep a reasonable time
            'until the remaining queue is less than the write threshold.
            Dim snglLevel As Single = System.Windows.Forms.SystemInformation.PowerStatus.BatteryLifePercent * 100

            'update statustray

            If (snglLevel <= msngBatterySuspendLevel) AndAlso (mblnBatterySuspendChargeOverride = False Or _
                    (System.Windows.Forms.SystemInformation.PowerStatus.BatteryChargeStatus _
                     And System.Windows.Forms.BatteryChargeStatus.Charging) <> System.Windows.Forms.BatteryChargeStatus.Charging) Then
                ' Waiting starts only when the level is at or below the threshold and either the
                ' override is off or the charger is not reporting Charging. With a threshold of 10
                ' and the override on, 8% while charging carries on, but 8% unplugged waits.
                moStatusEngine.SetStatusMessage("Waiting for battery...")

                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, _
                    "Battery at " & snglLevel.ToString("0.00") & "% - Activity suspended until battery improves", False)

                Dim swt As New Stopwatch
                swt.Start()
                ' Re-reads the level once a second, and only the level ends the loop; plugging in
                ' a charger mid-wait does not. After 30 seconds it returns True, which ends the
                ' current pass until the next scheduled one.
                Do Until snglLevel > msngBatterySuspendLevel
                    Threading.Thread.Sleep(1000)

                    If mblnEnabled = False Then
                        Return True
                    End If

                    If swt.ElapsedMilliseconds >= 30000 Then
                        moStatusEngine.SetStatusMessage("Suspended until Battery Improves")

                        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                               "Battery level below " & msngBatterySuspendLevel.ToString("0.00") & _
                               "% for more than 30 seconds..." & vbNewLine & _
                               "UDI Processing suspended until battery life improves." & _
                               vbNewLine & "Battery is at " & snglLevel.ToString("0.00") & _
                               "% and must be above " & msngBatterySuspendLevel.ToString("0.00") & "% to continue.", False)
                        Return True
                    End If

                    snglLevel = System.Windows.Forms.SystemInformation.PowerStatus.BatteryLifePercent * 100
                Loop

                swt.Stop()
                swt = Nothing
            End If


            If moFileHandler Is Nothing Then Return False
            ' A full store makes this sleep in 500 ms steps until FullCount drops below
            ' DefaultTempCountLimit. There is no time limit; only disabling the engine ends the
            ' wait early, returning True.
            If moFileHandler.FullCount() >= moFileHandler.DefaultTempCountLimit Then
                ' The tray shows the writer-queue note while blocked, and the process timer resets
                ' it to Idle afterwards.
                UpdateStatus(EngineStates.WaitingForWriter)
                Do While moFileHandler.FullCount() >= moFileHandler.DefaultTempCountLimit
                    System.Threading.Thread.Sleep(500)

                    If mblnEnabled = False Then Return True

                Loop
            End If

            Return False


        Catch ex As Exception
            'Unable to determine state...
        End Try

    End Function

    ''' <summary>
    ''' Consumes one-shot reset requests from the configuration. The flag is cleared in memory and
    ''' in the INI before the reset runs, so it is not repeated on later passes even if the reset
    ''' fails. Only the UDI and EMPLOYEESECURITY names are handled; the MDI, ProcessEvent and
    ''' SamplingRequirement names passed by other steps match neither branch.
    ''' </summary>
    Private Sub ResetDates(ByVal Section As String)

        'Used to reset the Last Edit Times for UDI Data
        If Section.ToUpper = "UDI" Then

            If moConfiguration.ResetUDIDates = True Then
                moConfiguration.ResetUDIDates = False

                IniFile.SetValue(Of String)(HiveConstants.Local, _
                             "EIS\PFReader\" & moConfiguration.ConfigurationName, _
                             "ResetUDIDates", "0")

                ' The UDI reset is delegated to ResetUDIDates, and the reader's settings are
                ' reloaded after the commit.
                Dim UDIReset As New ResetUDIDates(moConfiguration.ConfigurationName)
                UDIReset.Commit(ResetUDIDates.ResetTypes.ReadEntireDatabase, True, False)
                UDIReset = Nothing

                moUDIReader.Settings.Reload()
            End If


        ElseIf Section.ToUpper = "EMPLOYEESECURITY" Then

            If moConfiguration.ResetEmplSecDates = True Then
                moConfiguration.ResetEmplSecDates = False

                IniFile.SetValue(Of String)(HiveConstants.Local, _
                             "EIS\PFReader\" & moConfiguration.ConfigurationName, _
                             "ResetEmplSecDates", "0")

                ' Employee security restarts from a fixed early watermark, so the next query
                ' selects every row newer than it. The value is saved and reloaded before
                ' ProcessEmployeeSecurityData reads it in the same pass.
                moUDIReader.Settings.SetValue("LastEditTime_EmplSec", New Date(1960, 12, 31, 23, 59, 59))
                moUDIReader.Settings.Save()
                moUDIReader.Settings.Reload()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Stop, Interval and Start make the one-shot timer fire once, the given number of milliseconds
    ''' after the latest state change. A change that arrives sooner replaces the pending refresh.
    ''' </summary>
    Private Sub ResetStatusUpdateTimer(Optional ByVal milliseconds As Integer = 500)

        If mtmrStatusRefresh Is Nothing Then Exit Sub

        Try
            mtmrStatusRefresh.Stop()
            mtmrStatusRefresh.Interval = milliseconds
            mtmrStatusRefresh.Start()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' EmployeeSecurity has no case of its own and falls to Case Else, so the tray shows its enum
    ''' name between asterisks.
    ''' </summary>
    Private Function GetStatusNote() As String

        'Retrieves the last known state of the engine
        Select Case meEngineState
            Case EngineStates.StateReaderSuppressed
                Return "Reader Suppressed - Waiting"
            Case EngineStates.StatePartnerDeclined
                Return "Partner Declined - Waiting"
            Case EngineStates.StatePartnerSuppressed
                Return "Partner Suppressed - Waiting"
            Case EngineStates.Idle
                Return "Waiting for new data"
            Case EngineStates.ProcessEvent
                Return "Processing Process Event Data"
            Case EngineStates.MDI
                Return "Processing Measurement Data (MDI)"
            Case EngineStates.UDI
                Return "Processing Universal Data (UDI)"
            Case EngineStates.ProcessState
                Return "Processing Process State Data (UDI)"
            Case EngineStates.WaitingForWriter
                Return "Waiting for Writer Queue..."
            Case EngineStates.Suspended
                Return "Temporarily Suspended..."
            Case EngineStates.SamplingRequirement
                Return "Processing Sampling Requirements"
            Case Else
                Return "**" & meEngineState.ToString() & "**"
        End Select

    End Function

    Private Sub mtmrStatusRefresh_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) _
        Handles mtmrStatusRefresh.Elapsed

        ' Runs on a timer thread and relies on moStatusEngine having been created by the
        ' Configuration setter.
        moStatusEngine.SetStatusMessage(GetStatusNote())

    End Sub

#End Region

#Region "Private Methods - Calculations"

    ''' <summary>
    ''' Without sync, the next import time is simply now plus one interval. With sync, it is the
    ''' first point on the grid SyncDate + k × interval that lies after now. Weeks are handled as
    ''' 7-day steps. A unit not listed in the Select leaves idtUnit at its default,
    ''' DateInterval.Year.
    ''' </summary>
    Private Sub CalculateNextUpdateTime()

        Dim idtUnit As Microsoft.VisualBasic.DateInterval
        Dim idtImportTime As DateTime
        Dim idblTimeUnits As Double
        Dim ilngAdjustment As Integer
        Dim ilngDayMultiplier As Integer = 1

        'Based on the passed frequency, set the base date
        Select Case moConfiguration.FrequencyUnit
            Case PFReader.Configuration.TimeUnits.Seconds
                idtUnit = DateInterval.Second
            Case PFReader.Configuration.TimeUnits.Minutes
                idtUnit = DateInterval.Minute
            Case PFReader.Configuration.TimeUnits.Hours
                idtUnit = DateInterval.Hour
            Case PFReader.Configuration.TimeUnits.Days
                idtUnit = DateInterval.Day
            Case PFReader.Configuration.TimeUnits.Weeks
                idtUnit = DateInterval.Day
                ilngDayMultiplier = 7
            Case PFReader.Configuration.TimeUnits.Months
                idtUnit = DateInterval.Month
            Case PFReader.Configuration.TimeUnits.Quarter
                idtUnit = DateInterval.Quarter
            Case PFReader.Configuration.TimeUnits.Years
                idtUnit = DateInterval.Year
        End Select

        If moConfiguration.SyncDateEnabled = False Then
            ' Example: Minutes with an interval of 15 and sync off gives now plus 15 minutes.
            mdatNextImportTime = DateAdd(idtUnit, moConfiguration.FrequencyInterval * ilngDayMultiplier, Now)
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Time synchronization - Not Enabled. Next date set at '" & _
                                   mdatNextImportTime.ToString() & "'", False)

            moStatusEngine.SetNextProcessTime(mdatNextImportTime)
            Exit Sub
        End If


        ' For Weeks, DateDiff counts days and the division by ilngDayMultiplier turns them into
        ' weeks, while each step below adds 7 × interval days.
        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Performing CalculateNextTime. Reference date = " & _
                               moConfiguration.SyncDate.ToString(), False)

        'Get the number of units between the sync date and now
        idblTimeUnits = DateDiff(idtUnit, moConfiguration.SyncDate, Now) / ilngDayMultiplier

        'Strip off the whole times of the difference.
        ilngAdjustment = CInt((idblTimeUnits / moConfiguration.FrequencyInterval) - _
                              (moConfiguration.FrequencyInterval * ilngDayMultiplier))

        'Start with the sync date and add however many frequency 
        'intervals necessary to put it close to now
        idtImportTime = DateAdd(idtUnit, (ilngAdjustment * _
            (moConfiguration.FrequencyInterval * ilngDayMultiplier)) + _
            (moConfiguration.FrequencyInterval * ilngDayMultiplier), moConfiguration.SyncDate)

        'Toe-in to make sure that we have actual import times
        'that are greater than now.
        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Performing fine-adjustment", False)

        ' The coarse estimate can land well before now, so this loop steps forward one interval at
        ' a time until the time is strictly after now. Example: Minutes, interval 15, SyncDate 100
        ' minutes ago. Units are 100, the adjustment is CInt(100/15 − 15) = −8, and the estimate
        ' is SyncDate − 105 min. Fourteen steps later it is SyncDate + 105 min, five minutes from
        ' now. A zero interval makes the division infinite, and CInt throws OverflowException.
        Do While idtImportTime <= Now
            idtImportTime = DateAdd(idtUnit, moConfiguration.FrequencyInterval * ilngDayMultiplier, idtImportTime)
        Loop

        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                               "Time calculation completed! Next Import Time: " & idtImportTime, False)

        'Save the next import time and move on
        mdatNextImportTime = idtImportTime

        ' Both branches publish the computed time to the tray.
        moStatusEngine.SetNextProcessTime(mdatNextImportTime)

    End Sub

#End Region

#Region "Private Methods - Data Processing"

    ''' <summary>
    ''' Runs two UDI reader exports against the pass cut-off: the database export, then the process
    ''' state export, with writer and enabled checks before each. False from either export, or an
    ''' exception, stops the pass. The reader's Failure flag only decides whether the log entry is a
    ''' failure or a warning.
    ''' </summary>
    Private Function ProcessUDIData() As Boolean

        'If we aren't doing UDI processing, exit...
        If moConfiguration.UDIEnabled = False Then Return True

        'Make a pause for the dn window.
        If WaitForWriter() = True Then Return False

        'See if this Reader Engine has been disabled
        If mblnEnabled = False Then Return False

        ' Applies any pending UDI reset before the exports read the reader's settings.
        ResetDates("UDI")

        'Update the tray status
        UpdateStatus(EngineStates.UDI, 1000)

        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "UDI data processing started", False)

        'Process the UDI Data
        Try

            ' The export receives the same cut-off that the table steps use.
            If moUDIReader.CreateUDIXml_ForDatabase(mdatBatchTime) = False Then

                If moUDIReader.Failure Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                                       "Failure while processing UDI data..." + vbNewLine + moUDIReader.ErrorMessage, False)
                Else
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, _
                                       "Error while processing UDI data..." + vbNewLine + moUDIReader.ErrorMessage, False)
                End If

                moStatusEngine.SetDocumentError(moUDIReader.ErrorMessage, False)

                Return False
            End If
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "UDI data processing completed", False)

            'Make sure we're cool before getting in pf3's face.  
            If WaitForWriter() = True Then Return False

            'See if this Reader Engine has been disabled
            If mblnEnabled = False Then Return False

            'Update the tray status
            UpdateStatus(EngineStates.ProcessState)

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "Process State data processing started", False)

            If moUDIReader.CreateUDIXml_ForProcessState(mdatBatchTime) = False Then

                If moUDIReader.Failure Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                                       "Failure while processing PrcsState data..." + vbNewLine + moUDIReader.ErrorMessage, False)
                Else
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, _
                                       "Error while processing PrcsState data..." + vbNewLine + moUDIReader.ErrorMessage, False)
                End If

                moStatusEngine.SetDocumentError(moUDIReader.ErrorMessage, False)
                Return False
            End If
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "Process State data processing completed", False)

            Return True

        Catch ex As Exception
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                                       "Unexpected Error while processing UDI and Process State data..." + vbNewLine + ex.Message, False)
            moStatusEngine.SetDocumentError("Unexpected error processing UDI data", True)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Turns new subgroup rows into MDI documents. Rows come in ascending time order after the
    ''' LastEditTime_SgrpInf watermark, and each is loaded by a SubgroupReader and written to the
    ''' store. The watermark moves only at timestamp changes and at the end, so rows sharing the
    ''' timestamp where a pass stopped are selected again next time.
    ''' </summary>
    Private Function ProcessMDIData() As Boolean

        Dim idatSourceTime As DateTime
        Dim blnRecordsProcessed As Boolean

        'If we aren't doing UCL processing, exit...
        If moConfiguration.MDIEnabled = False Then Return True

        'Make a pause for the dn window.
        If WaitForWriter() = True Then Return False

        'See if this Reader Engine has been disabled
        If mblnEnabled = False Then Return False

        ResetDates("MDI")

        'Update the tray status
        UpdateStatus(EngineStates.MDI)

        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "MDI data processing started", False)

        'Process the MDI Data
        Dim SgrpInf_ As quameTo.SgrpInf = Nothing
        Dim loSubgroupReader As SubgroupReader = Nothing
        Try
            Dim loClass As New Guid("6EB2EA09-DC1A-4FEE-ACD2-19EAEB98E2AF")
            ' The record object is created through COM from its class ID.
            SgrpInf_ = CType(Activator.CreateInstance(Type.GetTypeFromCLSID(loClass)), quameTo.SgrpInf)

            SgrpInf_.Buffer = 30000

            idatSourceTime = moUDIReader.Settings.GetValue(Of DateTime)("LastEditTime_SgrpInf")

            ' First run for this table: the watermark is set to now and nothing is sent, so rows
            ' already in the table are not exported, only later ones.
            If moUDIReader.Settings.NewValue Then

                'For an initial load of data, there is most likely about 500,000 subgroups to be loaded up
                'so to avoid this alert - we will turn this event off from writing to idef.
                idatSourceTime = Now
                moUDIReader.Settings.SetValue("LastEditTime_SgrpInf", idatSourceTime)
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "First time for SgrpInf processing - Setting the date to be newer than Now", False)
                Return True
            End If

            ' With PFVersion45 set, times are compared in UTC. The local watermark is converted
            ' here, and each row's time is converted back to local below, so saved watermarks stay
            ' local.
            If moUDIReader.PFVersion45 = True Then
                idatSourceTime = idatSourceTime.ToUniversalTime
            End If

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                   "Selecting SgrpInf records with time GT '" & idatSourceTime.ToString() & "'", False)

            SgrpInf_.Trtm = idatSourceTime
            ' Only records written after the watermark, the time of the last record sent, are
            ' selected, so a pass sends only what changed since the previous one.
            SgrpInf_.TrtmFlag = CType(quameTo.SQLFlagConstants.WhereGreater + _
                                   quameTo.SQLFlagConstants.OrderByAscending, quameTo.SQLFlagConstants)
            SgrpInf_.SgrpFlag = quameTo.SQLFlagConstants.ReturnField

            ' No rows newer than the watermark ends the step successfully and leaves the watermark
            ' unchanged.
            If SgrpInf_.Find(moDatabase, 0) = False Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                   "No records selected for the specified time period", False)
                Return True
            End If

            Dim lastTime As Date

            Do

                ' Rows arrive ordered by time. When the time changes, every row of the previous
                ' time has been handled, so idatSourceTime, still holding that previous local
                ' time, is saved. The first row skips the save because lastTime is still the Date
                ' default. Example: with times 10:00, 10:00, 10:05, reaching 10:05 saves 10:00,
                ' and stopping there reselects from after 10:00.
                If lastTime <> SgrpInf_.Trtm Then

                    'See if this Reader Engine has been disabled
                    If mblnEnabled = False Then Exit Do

                    'Save the last date that was processed
                    If IsDefaultDate(lastTime) = False Then moUDIReader.Settings.SetValue("LastEditTime_SgrpInf", idatSourceTime)

                    lastTime = SgrpInf_.Trtm
                    ' If WaitForWriter says stop, the method returns without saving this row's
                    ' time, so the row is selected again next pass.
                    If WaitForWriter() = True Then Return False

                End If

                idatSourceTime = SgrpInf_.Trtm
                If moUDIReader.PFVersion45 = True Then
                    idatSourceTime = idatSourceTime.ToLocalTime
                End If

                blnRecordsProcessed = True

                '7/17/2003
                'Prevent records that were created during the query execution stage from being spun twice
                '8/15/2003 - Removed FOR UDI - Does not appear to be an issue
                If idatSourceTime >= mdatBatchTime Then

                    ' A row at or after the pass cut-off ends the step. blnRecordsProcessed is
                    ' cleared so this row's time is not saved, and the row is picked up next pass.
                    ' Ascending order means every later row is past the cut-off too.
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Record added after query already started - Skipped until next query" & "SgrpInf.Trtm(local): " _
                                               & idatSourceTime.ToString() & "Query Time(local): " & mdatBatchTime.ToString(), False)

                    blnRecordsProcessed = False

                    Exit Do

                End If

                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "SgrpInf record retrieved for processing [F_SGRP=" & SgrpInf_.Sgrp().ToString() & "]", False)

                'Create the XML Document
                loSubgroupReader = New SubgroupReader

                loSubgroupReader.Database = moDatabase

                If loSubgroupReader.Read(SgrpInf_.Sgrp) = False Then

                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, "Error retrieving SgrpInf record from database.  Will retry..." & vbNewLine & _
                                           "F_SGRP=" & SgrpInf_.Sgrp().ToString() & vbNewLine & _
                                           loSubgroupReader.StatusDescription, False)

                    moStatusEngine.SetDocumentError(loSubgroupReader.StatusDescription, True)

                    ' Continue Do in a Do...Loop While jumps to the NextRec test. With the writer
                    ' available the step moves on to the next row; otherwise it returns False and
                    ' the watermark stays at the last finished timestamp.
                    If moParentWriter.IsAvailable() = True Then
                        Continue Do
                    Else
                        Return False
                    End If
                End If

                moStatusEngine.SetDocumentRetrieved()

                'Store the idef document using the file handler
                If moFileHandler.CreateIDEFDocument(loSubgroupReader.MDISubgroup.GetXMLString(), "SgrpInf", "MDI", 0) = False Then

                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, "Unable to process MDI data at this time - Will Retry..." & vbNewLine & _
                                           "Could not create IDEF document.", False)

                    moStatusEngine.SetDocumentError("Error writing MDI Document - aborted.", True)

                    ' Same handling as a failed read: go on to the next row while the writer is
                    ' available, otherwise end the step with False.
                    If moParentWriter.IsAvailable() = True Then
                        Continue Do
                    Else
                        Return False
                    End If

                End If

                moStatusEngine.SetDocumentSaved()

                loSubgroupReader = Nothing

            Loop While SgrpInf_.NextRec()

            'Save the last date that was processed from SgrpInf
            If blnRecordsProcessed = True Then moUDIReader.Settings.SetValue("LastEditTime_SgrpInf", idatSourceTime)

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                           "MDI data processing complete", False)


        Catch ex As Exception

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                           "Unexpected error while processing MDI data..." & vbNewLine & ex.Message, False)

            moStatusEngine.SetDocumentError("Unexpected error processing MDI data", True)

            Return False

        Finally

            If SgrpInf_ IsNot Nothing Then
                SgrpInf_ = Nothing
            End If

            If loSubgroupReader IsNot Nothing Then
                loSubgroupReader = Nothing
            End If

        End Try

        ' Also reached after Exit Do for disable or the cut-off, so those count as success. The
        ' next step then makes its own enabled check.
        Return True

    End Function

    ''' <summary>
    ''' Same watermark pattern as ProcessMDIData, applied to EvntInf rows with LastEditTime_EvntInf.
    ''' Each row is loaded by a ProcessEvent.Reader and stored as a ProcessEvent document.
    ''' </summary>
    Private Function ProcessProcessEventData() As Boolean

        Dim idatSourceTime As DateTime
        Dim blnRecordsProcessed As Boolean

        'If we aren't doing UCL processing, exit...
        If moConfiguration.ProcessEventEnabled = False Then Return True

        'Make a pause for the dn window.
        If WaitForWriter() = True Then Return False

        'See if this Reader Engine has been disabled
        If mblnEnabled = False Then Return False

        ' ResetDates has no ProcessEvent branch, so this call changes nothing.
        ResetDates("ProcessEvent")

        'Update the tray status
        UpdateStatus(EngineStates.ProcessEvent)

        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "ProcessEvent data processing started", False)

        'Moved up here 8/15/2003 - UDI Processing alters these and would cause events to be grabbed twice
        'Process the ProcessEvent Data
        Dim EvntInf_ As quameTo.EvntInf = Nothing
        Dim EvntInfReader As ProcessEvent.Reader = Nothing
        Try
            Dim loClass As New Guid("0C5657F7-0578-446B-8A49-2375CFB77429")
            EvntInf_ = CType(Activator.CreateInstance(Type.GetTypeFromCLSID(loClass)), quameTo.EvntInf)

            EvntInf_.Buffer = 10000

            idatSourceTime = moUDIReader.Settings.GetValue(Of DateTime)("LastEditTime_EvntInf")

            ' First run sets the watermark to now and returns without sending, so only events
            ' after this point are exported.
            If moUDIReader.Settings.NewValue Then

                'By default - On an initial load of this data, there is probably
                'a bunch of process event data - 1 million records should do the trick. If not, there
                'is a good possibility that we are mapping to the wrong table set.
                idatSourceTime = Now
                moUDIReader.Settings.SetValue("LastEditTime_EvntInf", idatSourceTime)

                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "First time for EvntInf processing - Setting the date to be newer than Now", False)
                Return True
            End If

            ' Same UTC handling for PFVersion45 as in ProcessMDIData: UTC for the query, local for
            ' the saved watermark and the cut-off test.
            If moUDIReader.PFVersion45 = True Then
                idatSourceTime = idatSourceTime.ToUniversalTime
            End If

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                   "Selecting EvntInf records with time GT '" & idatSourceTime.ToString() & "'", False)

            EvntInf_.Trtm = idatSourceTime
            EvntInf_.TrtmFlag = CType(quameTo.SQLFlagConstants.WhereGreater + _
                                   quameTo.SQLFlagConstants.OrderByAscending, quameTo.SQLFlagConstants)
            EvntInf_.EvntFlag = quameTo.SQLFlagConstants.ReturnField

            If EvntInf_.Find(moDatabase, 0) = False Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                   "No records selected for the specified time period", False)
                Return True
            End If

            Dim lastTime As Date

            Do

                ' Saves the watermark at each timestamp change. The saved value is the previous
                ' row's local time, and the first row skips the save.
                If lastTime <> EvntInf_.Trtm Then

                    'See if this Reader Engine has been disabled
                    If mblnEnabled = False Then Exit Do

                    'Save the last date that was processed
                    If IsDefaultDate(lastTime) = False Then moUDIReader.Settings.SetValue("LastEditTime_EvntInf", idatSourceTime)

                    lastTime = EvntInf_.Trtm
                    If WaitForWriter() = True Then Return False

                End If

                idatSourceTime = EvntInf_.Trtm
                If moUDIReader.PFVersion45 = True Then
                    idatSourceTime = idatSourceTime.ToLocalTime
                End If

                blnRecordsProcessed = True

                '7/17/2003
                'Prevent records that were created during the query execution stage from being spun twice
                '8/15/2003 - Removed FOR UDI - Does not appear to be an issue
                If idatSourceTime >= mdatBatchTime Then

                    ' Rows at or after the cut-off stop the step without saving their time,
                    ' leaving them for the next pass.
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Record added after query already started - Skipped until next query" & "EvntInf.Trtm(local): " _
                                               & idatSourceTime.ToString() & "Query Time(local): " & mdatBatchTime.ToString(), False)

                    blnRecordsProcessed = False

                    Exit Do

                End If

                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "EvntInf record retrieved for processing [F_EVNT=" & EvntInf_.Evnt().ToString() & "]", False)

                'Create the XML Document
                EvntInfReader = New ProcessEvent.Reader
                EvntInfReader.Database = moDatabase
                If EvntInfReader.Read(EvntInf_.Evnt) = False Then

                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, "Error retrieving EvntInf record from database.  Will retry..." & vbNewLine & _
                                           "F_EVNT=" & EvntInf_.Evnt().ToString() & vbNewLine & _
                                           EvntInfReader.StatusDescription, False)

                    moStatusEngine.SetDocumentError(EvntInfReader.StatusDescription, True)

                    ' On a read failure, or a store failure below, the loop goes on to the next
                    ' row while the writer is available, and otherwise returns False.
                    If moParentWriter.IsAvailable() = True Then
                        Continue Do
                    Else
                        Return False
                    End If
                End If

                moStatusEngine.SetDocumentRetrieved()

                'Store the idef document using the file handler
                If moFileHandler.CreateIDEFDocument(EvntInfReader.EventInformation.GetXMLString(), "EvntInf", "ProcessEvent", 0) = False Then

                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, "Unable to process ProcessEvent data at this time - Will Retry..." & vbNewLine & _
                                           "Could not create IDEF document.", False)

                    moStatusEngine.SetDocumentError("Error writing ProcessEvent Document - aborted.", True)

                    If moParentWriter.IsAvailable() = True Then
                        Continue Do
                    Else
                        Return False
                    End If
                End If

                moStatusEngine.SetDocumentSaved()

                EvntInfReader = Nothing

            Loop While EvntInf_.NextRec()

            'Save the last date that was processed from EvntInf
            If blnRecordsProcessed = True Then moUDIReader.Settings.SetValue("LastEditTime_EvntInf", idatSourceTime)

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                           "ProcessEvent data processing complete", False)

        Catch ex As Exception
            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                           "Unexpected error while processing ProcessEvent data..." & vbNewLine & ex.Message, False)

            moStatusEngine.SetDocumentError("Unexpected error processing ProcessEvent data", True)

            Return False
        Finally
            If EvntInf_ IsNot Nothing Then
                EvntInf_ = Nothing
            End If

            If EvntInfReader IsNot Nothing Then
                EvntInfReader = Nothing
            End If

        End Try

        ' Exit Do paths, including disable and the cut-off, end here as success.
        Return True

    End Function

    ''' <summary>
    ''' Same watermark pattern for sampling requirement rows (SmplReq, watermark
    ''' LastEditTime_SmplReq). Each row is loaded by a SamplingRequirement.Reader and stored as a
    ''' SamplingRequirement document.
    ''' </summary>
    Private Function ProcessSmplReqData() As Boolean

        Dim idatSourceTime As DateTime

        Dim blnRecordsProcessed As Boolean

        'If we aren't doing UCL processing, exit...
        If moConfiguration.SamplingRequirementEnabled = False Then Return True

        'Make a pause for the dn window.
        If WaitForWriter() = True Then Return False

        'See if this Reader Engine has been disabled
        If mblnEnabled = False Then Return False

        ' ResetDates has no SamplingRequirement branch, so no reset is applied here.
        ResetDates("SamplingRequirement")

        'Update the tray status
        UpdateStatus(EngineStates.SamplingRequirement)

        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "SmplReq data processing started", False)

        'Process the SmplReq Data
        Dim SmplReq_ As quameTo.SmplReq = Nothing
        Dim loSmplReqReader As SamplingRequirement.Reader = Nothing
        Try
            Dim loClass As New Guid("23213B63-2B75-4A6B-BA8D-DE81A2E9B643")

            SmplReq_ = CType(Activator.CreateInstance(Type.GetTypeFromCLSID(loClass)), quameTo.SmplReq)

            SmplReq_.Buffer = 10000

            idatSourceTime = moUDIReader.Settings.GetValue(Of DateTime)("LastEditTime_SmplReq")

            ' First run sets the watermark to now and returns, so existing requirements are not
            ' exported.
            If moUDIReader.Settings.NewValue Then
                'By default - On an initial load of this data, there is probably
                'a bunch of sampling requirements - 1 million records should do the trick. If not, there
                'is a good possibility that we are mapping to the wrong table set.
                idatSourceTime = Now
                moUDIReader.Settings.SetValue("LastEditTime_SmplReq", idatSourceTime)
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "First time for SmplReq processing - Setting the date to be newer than Now", False)
                Return True
            End If

            If moUDIReader.PFVersion45 = True Then
                idatSourceTime = idatSourceTime.ToUniversalTime
            End If

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                   "Selecting SmplReq records with time GT '" & idatSourceTime.ToString() & "'", False)

            SmplReq_.Trtm = idatSourceTime
            SmplReq_.TrtmFlag = CType(quameTo.SQLFlagConstants.WhereGreater + _
                                   quameTo.SQLFlagConstants.OrderByAscending, quameTo.SQLFlagConstants)
            SmplReq_.SreqFlag = quameTo.SQLFlagConstants.ReturnField

            If SmplReq_.Find(moDatabase, 0) = False Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                   "No records selected for the specified time period", False)
                Return True
            End If

            Dim lastTime As Date

            Do

                ' Timestamp change: save the previous row's time as the watermark, then wait for
                ' the writer before continuing.
                If lastTime <> SmplReq_.Trtm Then

                    'See if this Reader Engine has been disabled
                    If mblnEnabled = False Then Exit Do

                    'Save the last date that was processed
                    If IsDefaultDate(lastTime) = False Then moUDIReader.Settings.SetValue("LastEditTime_SmplReq", idatSourceTime)

                    lastTime = SmplReq_.Trtm
                    If WaitForWriter() = True Then Return False

                End If

                idatSourceTime = SmplReq_.Trtm
                If moUDIReader.PFVersion45 = True Then
                    idatSourceTime = idatSourceTime.ToLocalTime
                End If

                blnRecordsProcessed = True

                '7/17/2003
                'Prevent records that were created during the query execution stage from being spun twice
                '8/15/2003 - Removed FOR UDI - Does not appear to be an issue
                If idatSourceTime >= mdatBatchTime Then

                    ' Rows at or after the cut-off end the step without saving their time.
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Record added after query already started - Skipped until next query" & "SmplReq.Trtm(local): " _
                                               & idatSourceTime.ToString() & "Query Time(local): " & mdatBatchTime.ToString(), False)

                    blnRecordsProcessed = False

                    Exit Do

                End If

                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "SmplReq record retrieved for processing [F_SREQ=" & SmplReq_.Sreq().ToString() & "]", False)

                'Create the XML Document
                loSmplReqReader = New SamplingRequirement.Reader

                loSmplReqReader.Database = moDatabase

                If loSmplReqReader.Read(SmplReq_.Sreq) = False Then

                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, "Error retrieving SmplReq record from database.  Will retry..." & vbNewLine & _
                                           "F_SREQ=" & SmplReq_.Sreq().ToString() & vbNewLine & _
                                           loSmplReqReader.StatusDescription, False)

                    moStatusEngine.SetDocumentError(loSmplReqReader.StatusDescription, True)

                    ' Continue Do moves to the NextRec test, so with the writer available this row
                    ' is passed over in this pass.
                    If moParentWriter.IsAvailable() = True Then
                        Continue Do
                    Else
                        Return False
                    End If

                End If

                moStatusEngine.SetDocumentRetrieved()

                'Store the idef document using the file handler
                If moFileHandler.CreateIDEFDocument(loSmplReqReader.Requirement.GetXMLString(), "SmplReq", "SamplingRequirement", 0) = False Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, "Unable to process SmplReq data at this time - Will Retry..." & vbNewLine & _
                                           "Could not create IDEF document.", False)

                    moStatusEngine.SetDocumentError("Error writing SmplReq Document - aborted.", True)

                    If moParentWriter.IsAvailable() = True Then
                        Continue Do
                    Else
                        Return False
                    End If
                End If

                moStatusEngine.SetDocumentSaved()

                loSmplReqReader = Nothing

            Loop While SmplReq_.NextRec()

            'Save the last date that was processed from SmplReq
            If blnRecordsProcessed = True Then moUDIReader.Settings.SetValue("LastEditTime_SmplReq", idatSourceTime)

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                           "SmplReq data processing complete", False)

        Catch ex As Exception

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                           "Unexpected error while processing SmplReq data..." & vbNewLine & ex.Message, False)

            moStatusEngine.SetDocumentError("Unexpected error processing SmplReq data", True)

            Return False

        Finally

            If SmplReq_ IsNot Nothing Then
                SmplReq_ = Nothing
            End If

            If loSmplReqReader IsNot Nothing Then
                loSmplReqReader = Nothing
            End If

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Same watermark pattern for EmplSec rows with watermark LastEditTime_EmplSec. Each row is
    ''' loaded by an EmployeeSecurity.Reader and stored as an EmployeeSecurity document. ResetDates
    ''' is the only shown code that moves this watermark back.
    ''' </summary>
    Private Function ProcessEmployeeSecurityData() As Boolean

        Dim idatSourceTime As DateTime

        Dim blnRecordsProcessed As Boolean

        'If we aren't doing UCL processing, exit...
        If moConfiguration.EmployeeSecurityEnabled = False Then Return True

        'Make a pause for the dn window.
        If WaitForWriter() = True Then Return False

        'See if this Reader Engine has been disabled
        If mblnEnabled = False Then Return False

        ' Applies a pending employee security reset before the watermark is read, so the reset
        ' takes effect in this same pass.
        ResetDates("EmployeeSecurity")

        'Update the tray status
        UpdateStatus(EngineStates.EmployeeSecurity)

        moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "EmplSec data processing started", False)

        'Process the EmplSec Data
        Dim EmplSec_ As quameTo.EmplSec = Nothing
        Dim loEmplSecReader As EmployeeSecurity.Reader = Nothing
        Try
            Dim loClass As New Guid("FB797DD8-CC15-4E31-A6DA-75CD7CE62566")

            EmplSec_ = CType(Activator.CreateInstance(Type.GetTypeFromCLSID(loClass)), quameTo.EmplSec)

            EmplSec_.Buffer = 10000

            idatSourceTime = moUDIReader.Settings.GetValue(Of DateTime)("LastEditTime_EmplSec")

            ' First run sets the watermark to now and returns without sending.
            If moUDIReader.Settings.NewValue Then
                idatSourceTime = Now
                moUDIReader.Settings.SetValue("LastEditTime_EmplSec", idatSourceTime)
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "First time for EmplSec processing - Setting the date to be newer than Now", False)
                Return True
            End If

            If moUDIReader.PFVersion45 = True Then
                idatSourceTime = idatSourceTime.ToUniversalTime
            End If

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                   "Selecting EmplSec records with time GT '" & idatSourceTime.ToString() & "'", False)

            EmplSec_.Trtm = idatSourceTime
            EmplSec_.TrtmFlag = CType(quameTo.SQLFlagConstants.WhereGreater + _
                                   quameTo.SQLFlagConstants.OrderByAscending, quameTo.SQLFlagConstants)

            EmplSec_.Empl = 16 ' Limiting to just administrators. 16

            If EmplSec_.Find(moDatabase, 0) = False Then
                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                   "No records selected for the specified time period", False)
                Return True
            End If

            Dim lastTime As Date

            Do

                ' Timestamp change: the previous row's local time becomes the watermark, except on
                ' the first row.
                If lastTime <> EmplSec_.Trtm Then

                    'See if this Reader Engine has been disabled
                    If mblnEnabled = False Then Exit Do

                    'Save the last date that was processed
                    If IsDefaultDate(lastTime) = False Then moUDIReader.Settings.SetValue("LastEditTime_EmplSec", idatSourceTime)

                    lastTime = EmplSec_.Trtm
                    If WaitForWriter() = True Then Return False

                End If

                idatSourceTime = EmplSec_.Trtm
                If moUDIReader.PFVersion45 = True Then
                    idatSourceTime = idatSourceTime.ToLocalTime
                End If

                blnRecordsProcessed = True

                '7/17/2003
                'Prevent records that were created during the query execution stage from being spun twice
                '8/15/2003 - Removed FOR UDI - Does not appear to be an issue
                If idatSourceTime >= mdatBatchTime Then

                    ' Rows at or after the cut-off end the step without saving their time.
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Record added after query already started - Skipped until next query" & "EmplSec.Trtm(local): " _
                                               & idatSourceTime.ToString() & "Query Time(local): " & mdatBatchTime.ToString(), False)

                    blnRecordsProcessed = False

                    Exit Do

                End If

                moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                                       "EmplSec record retrieved for processing [F_EMPL=" & EmplSec_.Empl().ToString() & "]", False)

                'Create the XML Document
                loEmplSecReader = New EmployeeSecurity.Reader

                loEmplSecReader.Database = moDatabase

                If loEmplSecReader.Read(EmplSec_.Empl) = False Then

                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, "Error retrieving EmplSec record from database.  Will retry..." & vbNewLine & _
                                           "F_EMPL=" & EmplSec_.Empl().ToString() & vbNewLine & _
                                           loEmplSecReader.StatusDescription, False)

                    moStatusEngine.SetDocumentError(loEmplSecReader.StatusDescription, True)

                    ' A failed read goes on to the next row while the writer is available, and
                    ' otherwise ends the step with False.
                    If moParentWriter.IsAvailable() = True Then
                        Continue Do
                    Else
                        Return False
                    End If

                End If

                moStatusEngine.SetDocumentRetrieved()

                'Store the idef document using the file handler
                If moFileHandler.CreateIDEFDocument(loEmplSecReader.SecurityInformation.GetXMLString(), "EmplSec", "EmployeeSecurity", 0) = False Then
                    moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, "Unable to process EmplSec data at this time - Will Retry..." & vbNewLine & _
                                           "Could not create IDEF document.", False)

                    moStatusEngine.SetDocumentError("Error writing EmplSec Document - aborted.", True)

                    If moParentWriter.IsAvailable() = True Then
                        Continue Do
                    Else
                        Return False
                    End If

                End If

                moStatusEngine.SetDocumentSaved()

                loEmplSecReader = Nothing

            Loop While EmplSec_.NextRec()

            'Save the last date that was processed from EmplSec
            If blnRecordsProcessed = True Then moUDIReader.Settings.SetValue("LastEditTime_EmplSec", idatSourceTime)

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, _
                           "EmplSec data processing complete", False)

        Catch ex As Exception

            moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, _
                           "Unexpected error while processing EmplSec data..." & vbNewLine & ex.Message, False)

            moStatusEngine.SetDocumentError("Unexpected error processing EmplSec data", True)

            Return False

        Finally

            If EmplSec_ IsNot Nothing Then
                EmplSec_ = Nothing
            End If

            If loEmplSecReader IsNot Nothing Then
                loEmplSecReader = Nothing
            End If

        End Try

        Return True

    End Function
#End Region

    ''' <summary>
    ''' Only a change of state arms the status refresh; repeating the current state does nothing.
    ''' That is why the constructor's Idle call has no effect, since the field already starts at
    ''' Idle.
    ''' </summary>
    Private Sub UpdateStatus(ByVal NewEngineState As EngineStates, Optional ByVal milliseconds As Integer = 500)
        'Determine if a new state exist
        If NewEngineState = meEngineState Then Exit Sub

        'Apply the new state
        meEngineState = NewEngineState

        ResetStatusUpdateTimer(milliseconds)

    End Sub

    ''' <summary>
    ''' True for 1 January 1970, at any time of day, and for DateTime's own default, 1 January
    ''' 0001.
    ''' </summary>
    Private Function IsDefaultDate(ByVal DateToTest As Date) As Boolean

        ' Date.MinValue is the value lastTime holds before the first row, so the watermark loops
        ' skip saving on their first row.
        If DateToTest = Date.MinValue Then Return True
        ' Only year, month and day are compared, so any time of day on the sentinel date in the
        ' summary counts as default.
        If DateToTest.Year <> 1970 Or DateToTest.Month <> 1 Or DateToTest.Day <> 1 Then Return False
        Return True

    End Function



End Class
