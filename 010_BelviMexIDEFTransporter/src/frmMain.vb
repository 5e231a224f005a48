' Runs as a tray application that forwards documents to HTTP addresses. XML files dropped into an
' IDEF folder under the user's application data are posted to the address of the configuration
' named in the file name. Files in each text-file configuration's folder are converted to XML,
' posted and then deleted. A non-repeating Timers.Timer runs each pass on a pool thread, while
' Timer1_Tick applies the single pending request that DoAction stores in menumNextAction, so
' status and menu changes happen there. Configurations are read as sections of an INI hive and
' cached in moConfigurations by lowercased name, and every failure goes through LogError, which
' records each distinct error once until the next Start, counts it, writes it to the event log and
' shows it as a tray balloon.
Imports System.ComponentModel
Imports System.Text
Imports BelviMex.Diagnostics
Imports BelviMex.Globalization
Imports BelviMex.IDEF.Toolkit
Imports BelviMex.Utility
Imports BelviMex.Utility.About
Imports BelviMex.Utility.INI
Imports BelviMex.Forms.Dialogs
Imports System.Windows.Forms
Imports System.Xml
Imports System.Net
Imports System.IO
Imports System.Timers

''' <summary>
''' Closing the window by the user only hides it; the form, its tray icon and its timers live until
''' a confirmed shutdown.
''' </summary>
Public Class frmMain

    ''' <summary>
    ''' Passes run on pool threads. Mono leaves a WinForms context on a pool thread where a control
    ''' was made, which nothing pumps, and its HttpWebRequest, continuing there, then waits for its
    ''' timeout. So no control installs a context.
    ''' </summary>
    Shared Sub New()
        WindowsFormsSynchronizationContext.AutoInstall = False
    End Sub

    ''' <summary>
    ''' Set once by InitializeLanguage; Load also treats a non-Nothing value as proof that start-up
    ''' has already run.
    ''' </summary>
    Private moLanguage As Language
    ''' <summary>
    ''' Watched folder; empty when GetIDEFFolder failed, in which case no watcher or pass timer is
    ''' created.
    ''' </summary>
    Private mstrFolder As String
    ''' <summary>
    ''' Runs one pass per Elapsed on a pool thread; AutoReset is off and the handler restarts it at
    ''' the end, so passes never overlap.
    ''' </summary>
    Private WithEvents moSystemTimer As Timers.Timer
    ''' <summary>
    ''' Set only by the ShutDown action, so that FormClosing lets that close go through instead of
    ''' hiding the window.
    ''' </summary>
    Private mboolExit As Boolean
    Private mboolHide As Boolean
    Private mboolInTimer As Boolean
    ''' <summary>
    ''' Last state that was not minimized, used by ShowWindow to restore the window.
    ''' </summary>
    Private menumLastWindowState As FormWindowState = FormWindowState.Normal
    ''' <summary>
    ''' Raised by the watcher when a file appears, so the next tick runs a pass without waiting for
    ''' mdatNextProcessingTime.
    ''' </summary>
    Private mboolProcessNow As Boolean
    Private mintTimerInterval As Integer = 100
    Private WithEvents moFileWatcher As FileSystemWatcher
    ''' <summary>
    ''' Earliest time for the next scheduled pass; each pass sets it ten seconds past its own end.
    ''' </summary>
    Private mdatNextProcessingTime As Date
    ''' <summary>
    ''' Documents sent since the last Start across all configurations; shown in the default balloon
    ''' text.
    ''' </summary>
    Private mintTotalFilesTransfered As Integer
    ''' <summary>
    ''' True while ProcessFile runs; it makes SetTrayIcon show the working icon and makes the pass
    ''' timer skip its tick.
    ''' </summary>
    Private mboolWorking As Boolean
    Private Delegate Sub ShutdownCallback()
    ''' <summary>
    ''' Starts as Status_Running, the enum's zero value, until Timer1_Tick applies the first Start
    ''' or Stop.
    ''' </summary>
    Private menumStatus As StatusCodes
    ''' <summary>
    ''' Single slot of requested work: DoAction writes it from menu handlers and from passes,
    ''' Timer1_Tick reads and clears it, and a later request overwrites one not yet applied.
    ''' </summary>
    Private menumNextAction As ActionCodes
    ''' <summary>
    ''' Keyed by lowercased configuration name; Nothing until the first Start action builds it.
    ''' </summary>
    Private moConfigurations As Dictionary(Of String, Configuration)
    ''' <summary>
    ''' One-based VB Collection of LoggedError, replaced on each Start; any entry in it makes the
    ''' tray show the warning icon.
    ''' </summary>
    Private moErrors As Collection

    ''' <summary>
    ''' Requests handled by Timer1_Tick; Action_None means nothing is pending and is the only state
    ''' in which the pass timer does any work.
    ''' </summary>
    Private Enum ActionCodes
        Action_None
        Action_Start
        Action_UpdateIcon
        Action_Stop
        Action_StopByUser
        Action_ShutDown
    End Enum

    ''' <summary>
    ''' Numbered from 1; GetErrorTitle shows the number, so inserting or reordering members changes
    ''' the codes users see.
    ''' </summary>
    Private Enum ErrorCodes
        Error_GetAppData = 1
        Error_CreateIDEFFolder
        Error_GetDestName
        Error_GetDestAddr
        Error_GetIDEFDocument
        Error_EncodeIDEFDocument
        Error_GetConnection
        Error_SendData
        Error_WaitResponse
        Error_GetResponse
        Error_LogEvent
        Error_PurgeIDEFDocument
        Error_LoadingTextFile
        Error_DeletingTextFile
        Error_SavingIDEFTextFile
        Error_LoadingIDEFTextFile
        Error_NoConfiguration
    End Enum

    Private Enum StatusCodes
        Status_Running
        Status_Idle
    End Enum

    ''' <summary>
    ''' One entry per distinct error: the four fields compared by ErrorAlreadyExists plus the time
    ''' it was recorded, with ShowBubble cleared once ShowTooltip has displayed it.
    ''' </summary>
    Private Class LoggedError
        Private menumErrorCode As ErrorCodes
        Private mstrMessage As String
        Private mstrConfigurationName As String
        Private mstrFileName As String
        Private mdatTime As Date
        ''' <summary>
        ''' New errors start unshown, so ShowTooltip's first loop picks them up.
        ''' </summary>
        Private mboolShowBubble As Boolean = True

        Public Sub New(ByVal ErrorCode As ErrorCodes, _
            ByVal ConfigurationName As String, ByVal FileName As String, ByVal Message As String)

            menumErrorCode = ErrorCode
            mstrConfigurationName = ConfigurationName
            mstrFileName = FileName
            mstrMessage = Message
            mdatTime = Now()
        End Sub

        Public ReadOnly Property ErrorCode() As ErrorCodes
            Get
                Return menumErrorCode
            End Get
        End Property

        Public ReadOnly Property ConfigurationName() As String
            Get
                Return mstrConfigurationName
            End Get
        End Property

        Public ReadOnly Property FileName() As String
            Get
                Return mstrFileName
            End Get
        End Property

        Public ReadOnly Property Message() As String
            Get
                Return mstrMessage
            End Get
        End Property

        Public ReadOnly Property Time() As Date
            Get
                Return mdatTime
            End Get
        End Property

        Public Property ShowBubble() As Boolean
            Get
                Return mboolShowBubble
            End Get
            Set(ByVal Value As Boolean)
                mboolShowBubble = Value
            End Set
        End Property
    End Class

    Private Sub frmMain_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked

        ShowHelp()
        ' Cancelling stops the form from entering its own help mode after ShowHelp has opened the
        ' help.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Start-up runs in this order: single-instance check, translation, tray icon, then the watched
    ''' folder. If the folder exists, the watcher and pass timer are started with Start queued;
    ''' otherwise Stop is queued, so the tray shows the idle state.
    ''' </summary>
    Private Sub frmProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Current As Process = Process.GetCurrentProcess

        ' Mono raises Load again when ShowWindow sets ShowInTaskbar; start-up runs only once.
        If Not moLanguage Is Nothing Then Exit Sub
        ' Another process with this name already serves this session, so this one ends itself
        ' before building anything.
        If ThisSessionHasInstance(Current) Then Current.Kill()

        moErrors = New Collection
        InitializeLanguage()

        TrayIcon.Icon = Me.Icon
        TrayIcon.ContextMenuStrip = mnuPopup
        mboolHide = True
        mstrFolder = GetIDEFFolder()
        ' Len of an empty folder is 0 and reads as False: without a folder nothing is watched and
        ' no pass timer exists.
        If Len(mstrFolder) Then
            moFileWatcher = New FileSystemWatcher(mstrFolder, My.Resources.FileFilter)
            moFileWatcher.EnableRaisingEvents = True
            ' First Elapsed comes one second later; until Timer1_Tick applies the queued Start,
            ' Elapsed only restarts the timer.
            moSystemTimer = New Timers.Timer
            moSystemTimer.Interval = 1000
            moSystemTimer.AutoReset = False
            moSystemTimer.Start()
            ' Set directly, because DoAction would drop Start here: menumStatus still holds its
            ' zero value, Status_Running.
            menumNextAction = ActionCodes.Action_Start
        Else
            menumNextAction = ActionCodes.Action_Stop
        End If
        ' Lets the first pass run as soon as the service is running.
        mdatNextProcessingTime = Now()
        ' Mono shows the window at once, before any Open..., so the list is filled here too.
        LoadConfigurations("")
    End Sub

    ''' <summary>
    ''' Looks for another process with the transporter's process name in the caller's session;
    ''' processes in other sessions do not count. Example: this process and one other in the same
    ''' session give True, but with the other in a different session the result is False.
    ''' </summary>
    Private Function ThisSessionHasInstance(ByVal CurrentProcess As Process) As Boolean
        Dim allProcess() As Process

        allProcess = Process.GetProcessesByName("BelviMex.IDEF.Transporter")
        ' A single match can only be the current process.
        If allProcess.Length > 1 Then
            Dim proc As Process
            For Each proc In allProcess
                If Not proc.Id = CurrentProcess.Id And proc.SessionId = CurrentProcess.SessionId Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Imports the catalogue for the system language before any text is requested; each key passed
    ''' to Text has the form number, '|', text.
    ''' </summary>
    Private Sub InitializeLanguage()
        Dim oControl As Control

        moLanguage = New Language
        Me.Text = "BelviMex IDEF Transporter"
        moLanguage.Import(moLanguage.GetSystemLanguagePath)

        'Translate menus
        mnuExit.Text = moLanguage.Text("159|Exit")
        mnuShow.Text = moLanguage.Text("403|Open...")
        mnuPopup.Text = moLanguage.Text("3786|Start")
        mnuFile.Text = moLanguage.Text("46|File")

        mnuServiceStart.Text = moLanguage.Text("3786|Start")
        mnuServiceStop.Text = moLanguage.Text("929|Stop")
        mnuFileExit.Text = moLanguage.Text("159|Exit")

        mnuConfiguration.Text = moLanguage.Text("1072|Configuration")
        mnuConfigurationAdd.Text = moLanguage.Text("391|Add")
        mnuAddIDEFRouter.Text = moLanguage.Text("0000|IDEF File...")
        mnuAddTextFileRouter.Text = moLanguage.Text("5779|Text File...")
        mnuConfigurationEdit.Text = moLanguage.Text("339|Edit...")
        mnuConfigurationDelete.Text = moLanguage.Text("409|Delete...")

        mnuHelp.Text = moLanguage.Text("303|Help")
        mnuEventViewer.Text = moLanguage.Text("6531|Event Viewer...")
        mnuHelpContents.Text = moLanguage.Text("432|Contents...")
        mnuHelpAbout.Text = moLanguage.Text("279|About...")
        'Translate controls
        For Each oControl In Me.Controls
            Try
                oControl.Text = moLanguage.Text(oControl.Text)
            Catch ex As System.Exception
            End Try
        Next

    End Sub

    ''' <summary>
    ''' Refreshes the list and counts before showing. It then shows a hidden window, restores a
    ''' minimized one to its last state, or just brings a visible one to the front.
    ''' </summary>
    Private Sub ShowWindow()

        ShowInTaskbar = True
        LoadConfigurations("")
        UpdateStatus()
        If Not Me.Visible Then
            Me.Show()
        ElseIf WindowState = FormWindowState.Minimized Then
            WindowState = menumLastWindowState
        Else
            Activate()
        End If
    End Sub

    ''' <summary>
    ''' Runs a pass only when no request is pending, the service is running and no file is
    ''' mid-process, and either the ten-second delay has passed or the watcher flagged a new file.
    ''' Example: a pass ending at time t sets the next due time to t+10 s, but a file created at t+3
    ''' s makes the next tick, about a second later, run at once.
    ''' </summary>
    Private Sub moSystemTimer_Elapsed(ByVal sender As Object, _
        ByVal e As System.Timers.ElapsedEventArgs) Handles moSystemTimer.Elapsed

        Try
            If menumNextAction = ActionCodes.Action_None Then
                If menumStatus <> StatusCodes.Status_Running Then Exit Try
                If mboolWorking Then Exit Try
                If (Now() >= mdatNextProcessingTime Or mboolProcessNow) And _
                    menumStatus = StatusCodes.Status_Running Then
                    ' Cleared before the pass, so a file created during it triggers another pass
                    ' right after.
                    mboolProcessNow = False
                    ProcessIDEFFiles()
                    ProcessTextFiles()
                    mdatNextProcessingTime = DateAdd(DateInterval.Second, 10, Now())
                End If
            End If
        Catch
        Finally
            ' Restarted even after an exception, since AutoReset is off and nothing else would
            ' start the timer again.
            moSystemTimer.Start()
        End Try
    End Sub

    ''' <summary>
    ''' Walks the watched folder with VB's Dir, whose calls without arguments continue the same
    ''' listing, and sends each file through ProcessFile. A False result queues Stop and ends the
    ''' walk. The count covers every file for which ProcessFile returned True, including ones it
    ''' skipped without sending, and both balloons appear only if the folder had at least one match.
    ''' </summary>
    Private Sub ProcessIDEFFiles()
        Dim strFile As String

        strFile = Dir(mstrFolder & "\" & My.Resources.FileFilter)
        If Len(strFile) Then
            ShowBalloonTip(1000, Me.Text, moLanguage.Text("249|Processing..."), ToolTipIcon.Info)
            Dim intCount As Integer = 0

            Do
                If Not ProcessFile(strFile) Then
                    DoAction(ActionCodes.Action_Stop)
                    Exit Do
                End If

                strFile = Dir()

                intCount += 1
            Loop Until Len(strFile) = 0

            Dim strMsg As String = moLanguage.Text("6844|Processed: ") & intCount & " " & moLanguage.Text("5896|Documents")
            ShowBalloonTip(1000, Me.Text, strMsg, ToolTipIcon.Info)
        End If
    End Sub

    ''' <summary>
    ''' Handles each stored configuration of text-file type. It first resends XML copies
    ''' (*.IDEF.TextFile) left from earlier passes, then converts each file that ValidateTextFile
    ''' accepts into such a copy, sends it and deletes it. The count is of conversions, including
    ''' ones whose send then failed, and any exception ends the pass without a message.
    ''' </summary>
    Private Sub ProcessTextFiles()
        Dim oConfiguration As Configuration
        Dim oFile As String
        Dim strMsg As String
        Dim intCount As Integer

        Try
            intCount = 0
            For Each oSection As BelviMex.Utility.INI.Section In IniFile.GetSections( _
                INI.HiveConstants.HKEY_LOCAL_MACHINE, My.Resources.ConfigurationPath)

                ' Section names are paths; the last segment is the configuration name, so
                ' 'X\Y\Orders' gives 'Orders'.
                Dim strName() As String = Split(oSection.SectionName, "\")
                ' GetConfiguration adds a cache entry for a section it has not seen before.
                oConfiguration = GetConfiguration(strName(strName.GetUpperBound(0)))
                If oConfiguration.Type <> ConfigurationType.TextFile Then Continue For

                ' Both checks log the same code and message; LogError's duplicate check keeps a
                ' bad configuration from being logged again on every pass until the next Start.
                If Not oConfiguration.ValidateAddress Then
                    LogError(ErrorCodes.Error_GetDestAddr, _
                        oConfiguration.Name, "", New Exception(moLanguage.Text("6956|Invalid Address!")))
                    DoAction(ActionCodes.Action_UpdateIcon)
                    Continue For
                ElseIf Not oConfiguration.ValidateFolder Then
                    LogError(ErrorCodes.Error_GetDestAddr, _
                        oConfiguration.Name, "", New Exception(moLanguage.Text("6956|Invalid Address!")))
                    DoAction(ActionCodes.Action_UpdateIcon)
                    Continue For
                Else
                    ' Pending copies go first. Any failure leaves the file in place and skips the
                    ' rest of this configuration, so it is retried on the next pass.
                    oFile = Dir(oConfiguration.Folder & "\*.IDEF.TextFile", FileAttribute.Normal)
                    Do While Len(oFile)
                        Dim TextFile As TextFile.TextFile

                        TextFile = GetIDEFTextFile(oConfiguration, oFile)
                        If TextFile Is Nothing Then GoTo NextSection
                        If Not SendIDEFTextFile(oConfiguration, TextFile) Then GoTo NextSection
                        If Not RemoveFile(oConfiguration.Folder, oFile, oConfiguration.Name) Then GoTo NextSection
                        oFile = Dir()
                    Loop

                    ' Listed again from the start; Dir keeps only one listing, and the first loop
                    ' has finished or abandoned its own by now.
                    oFile = Dir(oConfiguration.Folder & "\*.*", FileAttribute.Normal)
                    Do While Len(oFile)
                        If oConfiguration.ValidateTextFile(oFile) Then
                            Dim TextFile As BelviMex.IDEF.Toolkit.TextFile.TextFile
                            Dim strIDEFFile As String = ""

                            TextFile = CreateIDEFTextFile(oConfiguration, oFile, strIDEFFile)
                            ' A failed conversion or send ends this configuration's loop. A copy
                            ' that was saved but not sent stays as *.IDEF.TextFile for the first
                            ' loop of a later pass.
                            If TextFile Is Nothing Then Exit Do

                            intCount += 1
                            If Not SendIDEFTextFile(oConfiguration, TextFile) Then Exit Do
                            ' Folder is empty because strIDEFFile already holds the full path.
                            If Not RemoveFile("", strIDEFFile, oConfiguration.Name) Then Exit Do

                        End If
                        oFile = Dir()
                    Loop
                End If
NextSection:
            Next

            If intCount > 0 Then
                strMsg = moLanguage.Text("6844|Processed: ") & intCount & " " & moLanguage.Text("1260|Text Files")
                ShowBalloonTip(1000, Me.Text, strMsg, ToolTipIcon.Info)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads a saved XML copy from the configuration's folder, or returns Nothing after logging.
    ''' The address fills the error's file field, so repeated failures with the same message are
    ''' logged once per configuration.
    ''' </summary>
    Private Function GetIDEFTextFile(ByVal [Configuration] As Configuration, ByVal File As String) As TextFile.TextFile
        Dim obj As New TextFile.TextFile

        Try
            obj.LoadXMLFile([Configuration].Folder & "\" & File)
            Return obj
        Catch ex As System.Exception
            LogError(ErrorCodes.Error_LoadingIDEFTextFile, [Configuration].Name, [Configuration].Address, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Posts the copy's XML and, on success, adds one to the configuration's count and to the
    ''' overall sent count. SendHTTPData has already logged any failure, and the icon update is
    ''' queued whatever the outcome.
    ''' </summary>
    Private Function SendIDEFTextFile(ByVal [Configuration] As Configuration, ByVal TextFile As TextFile.TextFile) As Boolean

        Try
            Try
                If SendHTTPData([Configuration], TextFile.GetXMLString) Then
                    [Configuration].DocumentsProcessed += 1
                    mintTotalFilesTransfered += 1
                Else
                    Return False
                End If
                Return True
            Catch ex As Exception
                Return False
            End Try
        Finally
            DoAction(ActionCodes.Action_UpdateIcon)
        End Try
    End Function

    ''' <summary>
    ''' Converts a source file into an XML copy beside it and deletes the source. It returns the
    ''' loaded object and, through IDEFFile, the copy's full path; each step logs its own code and
    ''' returns Nothing on failure. The source is deleted only after the copy is saved, so a failed
    ''' load or save leaves the source for the next pass.
    ''' </summary>
    Private Function CreateIDEFTextFile(ByVal [Configuration] As Configuration, ByVal File As String, ByRef IDEFFile As String) As TextFile.TextFile
        Dim obj As New TextFile.TextFile

        Try
            obj.LoadTextFile([Configuration].Folder, File)
        Catch ex As Exception
            LogError(ErrorCodes.Error_LoadingTextFile, [Configuration].Name, [Configuration].Address, ex)
            Return Nothing
        End Try

        Try
            ' The name is a 14-digit timestamp, three-digit milliseconds, '_', the source name and
            ' the suffix the resend loop lists: 'orders.csv' becomes
            ' '<yyyyMMddHHmmss><mmm>_orders.csv.IDEF.TextFile'. Copies of a same-named file stay
            ' distinct unless made in the same millisecond.
            IDEFFile = [Configuration].Folder & "\" & _
                Format(Now(), "yyyyMMddHHmmss") & Format(Now.Millisecond, "000") & "_" & File & ".IDEF.TextFile"
            obj.SaveXMLFile(IDEFFile)
        Catch ex As Exception
            LogError(ErrorCodes.Error_SavingIDEFTextFile, [Configuration].Name, [Configuration].Address, ex)
            Return Nothing
        End Try

        Try
            Kill([Configuration].Folder & "\" & File)
        Catch ex As Exception
            LogError(ErrorCodes.Error_DeletingTextFile, [Configuration].Name, [Configuration].Address, ex)
            Return Nothing
        End Try

        Return obj
    End Function

    ''' <summary>
    ''' Applies the request that DoAction left in menumNextAction, clears it, and updates status,
    ''' menus, tray icon, tooltip and counts together. Status is changed only here.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Try
            Select Case menumNextAction
                Case ActionCodes.Action_ShutDown
                    mboolExit = True
                    ' mboolExit is set first so that FormClosing lets this close go through.
                    Me.Close()

                Case ActionCodes.Action_Start
                    ' Start clears the error list, so errors that were suppressed as duplicates
                    ' can be logged and counted again.
                    moErrors = New Collection
                    moConfigurations = New Dictionary(Of String, Configuration)
                    ' The cache is rebuilt from the stored configurations, so that the first
                    ' pass finds them.
                    For Each oSection As BelviMex.Utility.INI.Section In IniFile.GetSections( _
                        INI.HiveConstants.HKEY_LOCAL_MACHINE, My.Resources.ConfigurationPath)
                        Dim strName() As String = Split(oSection.SectionName, "\")
                        GetConfiguration(strName(strName.GetUpperBound(0)))
                    Next
                    ' The sent total restarts at zero with each Start.
                    mintTotalFilesTransfered = 0
                    mnuStartStop.Text = moLanguage.Text("929|Stop")
                    menumStatus = StatusCodes.Status_Running
                    menumNextAction = ActionCodes.Action_None
                    SetTrayIcon()
                    mnuServiceStart.Checked = True
                    mnuServiceStop.Checked = False
                    SetTrayText()
                    UpdateStatus()

                ' Refreshes the icon and counts without changing the status.
                Case ActionCodes.Action_UpdateIcon
                    menumNextAction = ActionCodes.Action_None
                    SetTrayIcon()
                    UpdateStatus()

                ' A Stop queued after a failed pass and a Stop chosen from the menu are applied
                ' the same way.
                Case ActionCodes.Action_Stop, ActionCodes.Action_StopByUser
                    menumNextAction = ActionCodes.Action_None
                    menumStatus = StatusCodes.Status_Idle
                    SetTrayIcon()
                    mnuStartStop.Text = moLanguage.Text("3786|Start")
                    mnuServiceStart.Checked = False
                    mnuServiceStop.Checked = True
                    SetTrayText()
                    UpdateStatus()
            End Select
        Catch ex As System.Exception
            Debugger.Break()
        End Try
    End Sub

    ''' <summary>
    ''' Stores a request for Timer1_Tick instead of acting on it. Start is ignored while running and
    ''' Stop while idle, UpdateIcon is always stored, and ShutDown is stored only after the user
    ''' confirms, with No as the default button. A single field holds the request, so the last one
    ''' stored before the next tick is the one applied.
    ''' </summary>
    Private Sub DoAction(ByVal Action As ActionCodes)

        Select Case Action
            Case ActionCodes.Action_Start
                If menumStatus <> StatusCodes.Status_Running Then
                    menumNextAction = Action
                End If

            Case ActionCodes.Action_Stop, ActionCodes.Action_StopByUser
                If menumStatus = StatusCodes.Status_Running Then
                    menumNextAction = Action
                End If

            Case ActionCodes.Action_UpdateIcon
                menumNextAction = Action

            Case ActionCodes.Action_ShutDown
                If MsgBox(moLanguage.Text("5346|Shutting Down") & vbNewLine & vbNewLine & _
                    moLanguage.Text("440|Are you SURE you want to continue?"), _
                    vbExclamation Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                    menumNextAction = ActionCodes.Action_ShutDown
                End If
        End Select
    End Sub

    ''' <summary>
    ''' A user close merely hides the window, leaving the tray icon and timers running. After
    ''' ShutDown sets mboolExit, or for any other close reason, the form really closes.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Select Case e.CloseReason
            Case CloseReason.UserClosing
                If Not mboolExit Then
                    Me.Hide()
                    e.Cancel = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Records every size change that isn't a minimize, so ShowWindow can restore the window to
    ''' normal or maximized.
    ''' </summary>
    Private Sub frmMain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If WindowState <> FormWindowState.Minimized Then
            menumLastWindowState = WindowState
        End If
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        DoAction(ActionCodes.Action_ShutDown)
    End Sub


    Private Sub mnuShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShow.Click
        ShowWindow()
    End Sub


    ''' <summary>
    ''' Only flags the next tick; the pass itself rereads the folder with Dir, and the watcher's
    ''' event can arrive on another thread.
    ''' </summary>
    Private Sub moFileWatcher_Created(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs) Handles moFileWatcher.Created
        mboolProcessNow = True
    End Sub

    ''' <summary>
    ''' Returns the application-data path plus '\BelviMex\IDEF', creating the folder if needed. It
    ''' returns an empty string after logging when the base path is empty or either step throws.
    ''' </summary>
    Private Function GetIDEFFolder() As String
        Dim strFolder As String = ""

        Try
            strFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            If strFolder = "" Then
                LogError(ErrorCodes.Error_GetAppData, "", "", _
                    New System.Exception("Environment.SpecialFolder.ApplicationData is not available!"))
                Return ""
            End If
        Catch ex As System.Exception
            LogError(ErrorCodes.Error_GetAppData, "", "", ex)
            Return ""
        End Try

        strFolder &= "\BelviMex\IDEF"
        Try
            FileUtilities.EnsureFolderExists(strFolder)
            Return strFolder
        Catch ex As System.Exception
            LogError(ErrorCodes.Error_CreateIDEFFolder, "", "", ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sends one file from the watched folder. True means the caller can move on, whether the file
    ''' was sent and deleted or left in place after a logged problem: no configuration name, unknown
    ''' or address-less configuration, unreadable XML, or failed send. A file left in place is tried
    ''' again on each pass. False stops the service and comes only when a sent file can't be deleted
    ''' or something unexpected throws.
    ''' </summary>
    Private Function ProcessFile(ByVal File As String) As Boolean
        Dim oConfiguration As Configuration
        Dim oDocument As XmlDocument
        Dim strConfiguration As String

        Try
            ' Set for the whole call, so the tray shows the working icon and the pass timer won't
            ' begin another pass.
            mboolWorking = True
            DoAction(ActionCodes.Action_UpdateIcon)
            strConfiguration = GetConfigurationName(File)
            ' GetConfigurationName has already logged the bad name.
            If strConfiguration = "" Then Return True
            ' Only cached configurations count; the cache is filled from the stored sections at
            ' Start and by later GetConfiguration calls.
            If Not ConfigurationExists(strConfiguration) Then
                LogError(ErrorCodes.Error_NoConfiguration, moLanguage.Text("1072|Configuration") & ": " & strConfiguration, _
                    "", New System.Exception(moLanguage.Text("3829|Invalid Configuration Name!") & " - " & strConfiguration))
                DoAction(ActionCodes.Action_UpdateIcon)
                Return True
            End If
            oConfiguration = GetConfiguration(strConfiguration)
            If oConfiguration.Address = "" Then
                LogError(ErrorCodes.Error_GetDestAddr, oConfiguration.Name, _
                    "", New System.Exception(moLanguage.Text("6956|Invalid Address!")))
                DoAction(ActionCodes.Action_UpdateIcon)
                Return True
            End If

            oDocument = GetIDEFDocument(File, strConfiguration)
            If oDocument Is Nothing Then
                DoAction(ActionCodes.Action_UpdateIcon)
                Return True
            End If
            ' Deleting only after a successful send keeps unsent files for the next pass.
            If SendHTTPData(oConfiguration, oDocument.InnerXml) Then
                ' A sent file that stays in the folder would be sent again on the next pass, so
                ' this failure ends the pass and stops the service.
                If Not RemoveFile(mstrFolder, File, strConfiguration) Then Return False
                oConfiguration.DocumentsProcessed += 1
                mintTotalFilesTransfered += 1
            End If
            DoAction(ActionCodes.Action_UpdateIcon)
            Return True
        Catch
            Return False
        Finally
            mboolWorking = False
            Application.DoEvents()
        End Try
    End Function

    ''' <summary>
    ''' Looking up a missing key in a Dictionary throws, and that is caught and treated as absent;
    ''' unlike GetConfiguration, this never adds an entry.
    ''' </summary>
    Private Function ConfigurationExists(ByVal ConfigurationName As String) As Boolean
        Dim oConfiguration As Configuration

        Try
            oConfiguration = moConfigurations(ConfigurationName.ToLower)
        Catch ex As Exception
            oConfiguration = Nothing
        End Try
        Return (Not oConfiguration Is Nothing)
    End Function

    ''' <summary>
    ''' Returns the cached configuration for a name, matched without case by lowering it, or builds
    ''' one with the IDEFFile type and caches it. Because it adds entries, any caller, including
    ''' LogError and UpdateStatus, can put names into the cache.
    ''' </summary>
    Private Function GetConfiguration(ByVal ConfigurationName As String) As Configuration
        Dim oConfiguration As Configuration

        Try
            oConfiguration = moConfigurations(ConfigurationName.ToLower)
        Catch ex As Exception
            oConfiguration = Nothing
        End Try
        If oConfiguration Is Nothing Then
            oConfiguration = New Configuration(ConfigurationName, ConfigurationType.IDEFFile)
            moConfigurations.Add(ConfigurationName.ToLower, oConfiguration)
        End If
        Return oConfiguration
    End Function

    ''' <summary>
    ''' Takes the dot-separated segment just before the last segment equal to 'IDEF', compared
    ''' without case. Example: 'A1.Orders.IDEF.xml' splits into A1, Orders, IDEF, xml and yields
    ''' 'Orders', and 'x.Orders.idef' also yields 'Orders'. A name with no such segment logs an
    ''' invalid-name error, and a leading 'IDEF' makes index -1 throw, which is logged too; both
    ''' cases return an empty string.
    ''' </summary>
    Private Function GetConfigurationName(ByVal FileName As String) As String
        Dim strDetail() As String
        Dim strFind As String

        Try
            If Len(FileName) Then
                strDetail = Split(FileName, ".")
                For intIndex As Integer = strDetail.Count - 1 To 0 Step -1
                    strFind = strDetail(intIndex)
                    If StrComp(strFind, "IDEF", CompareMethod.Text) = 0 Then
                        Return strDetail(intIndex - 1)
                    End If
                Next
            End If
            LogError(ErrorCodes.Error_GetDestName, "", FileName, _
                New Exception(moLanguage.Text("6955|Invalid File Name: ") & FileName))
        Catch ex As Exception
            LogError(ErrorCodes.Error_GetDestName, "", FileName, ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Parses a file from the watched folder, returning Nothing after logging when it can't be read
    ''' or isn't well-formed XML.
    ''' </summary>
    Private Function GetIDEFDocument(ByVal FileName As String, ByVal Configuration As String) As XmlDocument
        Dim oDoc As New XmlDocument

        Try
            ' With no resolver, external DTDs and entities that the document references are not
            ' fetched during loading.
            oDoc.XmlResolver = Nothing
            oDoc.Load(mstrFolder & "\" & FileName)
            Return oDoc
        Catch ex As System.Exception
            LogError(ErrorCodes.Error_GetIDEFDocument, Configuration, FileName, ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Deletes Folder\FileName, or FileName itself when Folder is empty; failures are logged
    ''' against the configuration and reported as False.
    ''' </summary>
    Private Function RemoveFile(ByVal Folder As String, _
        ByVal FileName As String, ByVal Configuration As String) As Boolean

        Try
            If Len(Folder) > 0 Then
                Kill(Folder & "\" & FileName)
            Else
                Kill(FileName)
            End If
            Return True
        Catch ex As Exception
            LogError(ErrorCodes.Error_PurgeIDEFDocument, Configuration, FileName, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' POSTs the text as UTF-8 to the configuration's address and returns True once a response has
    ''' been received and read. Each stage logs its own code (encode, build request, write body,
    ''' wait, read), so the balloon and event log name the failing step. HttpWebRequest throws from
    ''' GetResponse on error status codes, so those end up under Error_WaitResponse.
    ''' </summary>
    Private Function SendHTTPData(ByVal Configuration As Configuration, _
        ByVal Data As String) As Boolean
        Dim bytes() As Byte
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse
        Dim encoding As System.Text.Encoding
        Dim postStream As Stream

        Try
            encoding = System.Text.Encoding.UTF8
            bytes = encoding.GetBytes(Data)
        Catch ex As Exception
            LogError(ErrorCodes.Error_EncodeIDEFDocument, Configuration.Name, Configuration.Address, ex)
            Return False
        End Try

        Try

            request = WebRequest.Create(Configuration.Address)
            request.Method = "POST"
            request.ContentType = "text/http"
            ' The length is the encoded byte count, not the character count: a string of one 'é'
            ' is one character but two UTF-8 bytes.
            request.ContentLength = bytes.Length
        Catch ex As Exception
            LogError(ErrorCodes.Error_GetConnection, Configuration.Name, Configuration.Address, ex)
            Return False
        End Try

        Try
            postStream = request.GetRequestStream
            postStream.Write(bytes, 0, bytes.Length)
            postStream.Close()
        Catch ex As Exception
            LogError(ErrorCodes.Error_SendData, Configuration.Name, Configuration.Address, ex)
            Return False
        End Try

        Try
            response = request.GetResponse()
        Catch ex As Exception
            LogError(ErrorCodes.Error_WaitResponse, Configuration.Name, Configuration.Address, ex)
            Return False
        End Try

        Try
            Dim responseStream As Stream = response.GetResponseStream()
            Dim responseReader As New StreamReader(responseStream)
            ' The body is read to the end but its content is never checked; any successful status
            ' counts as delivered.
            Dim responseData As String = responseReader.ReadToEnd
            ' Closing frees the connection; unclosed responses use up the address's connections
            ' and later sends wait until they time out.
            response.Close()

            Return True
        Catch ex As Exception
            LogError(ErrorCodes.Error_GetResponse, Configuration.Name, Configuration.Address, ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Records an error unless the same code, configuration, file and message are already in
    ''' moErrors; in that case it returns False and does nothing else. A new error adds one to the
    ''' named configuration's TotalErrors, shows a balloon through ShowTooltip, and writes a failure
    ''' event with the code's name. If the event log can't be written, a balloon reports that
    ''' instead.
    ''' </summary>
    Private Function LogError(ByVal ErrorCode As ErrorCodes, _
        ByVal ConfigurationName As String, ByVal FileName As String, _
        ByVal Exception As Exception) As Boolean
        Dim strError As String
        Dim oLogger As EventLogger = Nothing
        Dim oConfig As Configuration
        Dim oExc As System.Exception

        If ErrorAlreadyExists(ErrorCode, ConfigurationName, FileName, Exception.Message) Then Return False
        moErrors.Add(New LoggedError(ErrorCode, ConfigurationName, FileName, Exception.Message))
        If Len(ConfigurationName) Then
            oConfig = GetConfiguration(ConfigurationName)
            oConfig.TotalErrors += 1
        End If
        ' An empty name makes ShowTooltip show the oldest error not yet shown, which is the new
        ' one only if every earlier error has already been shown.
        ShowTooltip("")

        Try
            oLogger = New EventLogger()
            oLogger.ComponentName = "EIS\XPORT"
            strError = Exception.Message & vbNewLine & "(" & GetErrorCode(ErrorCode) & ")"
            oLogger.LogEvent(EventLogger.EventSeverity.Failure, strError, False)
            oLogger.Dispose()
            ' Cleared after a normal Dispose, so Finally disposes only when logging threw.
            oLogger = Nothing
        Catch ex As System.Exception
            oExc = ex
            ShowBalloonTip(1000, Me.Text, moLanguage.Text("22|Error: ") & _
                GetErrorTitle(ErrorCodes.Error_LogEvent) & vbNewLine & _
                moLanguage.Text("3837|Details: ") & oExc.Message, ToolTipIcon.Error)
        Finally
            If oLogger IsNot Nothing Then oLogger.Dispose()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Exact, case-sensitive match on all four fields; a different message for the same step counts
    ''' as a new error.
    ''' </summary>
    Private Function ErrorAlreadyExists(ByVal ErrorCode As ErrorCodes, _
        ByVal ConfigurationName As String, ByVal FileName As String, ByVal Message As String) As Boolean
        Dim oError As LoggedError

        For Each oError In moErrors
            If oError.ConfigurationName = ConfigurationName And _
                oError.ErrorCode = ErrorCode And _
                oError.FileName = FileName And _
                oError.Message = Message Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Shows one balloon. The first loop picks the oldest error not yet shown that belongs to
    ''' ConfigurationName, or to any configuration when the name is empty, and marks it shown. If
    ''' none remains, the fallback shows the newest matching error again, or the sent total with a
    ''' no-errors line when the list is empty. When errors exist but none match, the sent total
    ''' appears with the Info icon and without that line.
    ''' </summary>
    Private Sub ShowTooltip(ByVal ConfigurationName As String)
        Dim oError As LoggedError
        Dim icoIcon As Windows.Forms.ToolTipIcon
        Dim strBubble As String
        Dim intIndex As Integer

        For Each oError In moErrors
            If Not oError.ShowBubble Then
                Continue For
            End If
            ' Names compare without case here, unlike the exact match in ErrorAlreadyExists.
            If ConfigurationName = "" OrElse String.Compare(oError.ConfigurationName, ConfigurationName, True) = 0 Then
                strBubble = moLanguage.Text("22|Error: ") & _
                    GetErrorTitle(oError.ErrorCode) & vbNewLine
                If Len(oError.ConfigurationName) Then
                    strBubble &= moLanguage.Text("5782|Configuration: ") & oError.ConfigurationName & vbNewLine
                End If
                strBubble &= moLanguage.Text("3837|Details: ") & oError.Message
                ShowBalloonTip(1000, Me.Text, strBubble, GetErrorSeverity(oError.ErrorCode))
                oError.ShowBubble = False
                Exit Sub
            End If
        Next

        icoIcon = ToolTipIcon.Info
        strBubble = moLanguage.Text("6844|Processed: ") & mintTotalFilesTransfered & " " & _
            moLanguage.Text("5896|Documents")
        If moErrors.Count Then
            ' Counts down through the one-based Collection so the most recent match wins.
            For intIndex = moErrors.Count To 1 Step -1
                oError = moErrors(intIndex)
                If ConfigurationName = "" OrElse String.Compare(oError.ConfigurationName, ConfigurationName, True) = 0 Then
                    strBubble = moLanguage.Text("22|Error: ") & _
                    GetErrorTitle(oError.ErrorCode) & vbNewLine
                    If Len(oError.ConfigurationName) Then
                        strBubble &= moLanguage.Text("5782|Configuration: ") & oError.ConfigurationName & vbNewLine
                    End If
                    strBubble &= moLanguage.Text("3837|Details: ") & oError.Message
                    icoIcon = GetErrorSeverity(oError.ErrorCode)
                    oError.ShowBubble = False
                    Exit For
                End If
            Next
        Else
            strBubble &= vbNewLine & _
                moLanguage.Text("3836|Last Error Time: ") & _
                moLanguage.Text("4808|No Errors") & vbNewLine
        End If

        ShowBalloonTip(1000, Me.Text, strBubble, icoIcon)
    End Sub

    ''' <summary>
    ''' Passes run on pool threads, and on Mono a balloon shown there never closes, so the balloon is
    ''' handed to the window's thread.
    ''' </summary>
    Private Sub ShowBalloonTip(ByVal Timeout As Integer, ByVal TipTitle As String, ByVal TipText As String, ByVal TipIcon As ToolTipIcon)
        If InvokeRequired Then
            ' BeginInvoke queues this same method on the window's thread and returns without
            ' waiting, so a pass is not held up by the balloon.
            BeginInvoke(New Action(Of Integer, String, String, ToolTipIcon)(AddressOf ShowBalloonTip), Timeout, TipTitle, TipText, TipIcon)
        Else
            TrayIcon.ShowBalloonTip(Timeout, TipTitle, TipText, TipIcon)
        End If
    End Sub

    ''' <summary>
    ''' Names written to the event log. SendData and GetResponse appear as 'SendIDEF' and
    ''' 'ReadResponse', so searches of the log must use these strings.
    ''' </summary>
    Private Function GetErrorCode(ByVal ErrorCode As ErrorCodes) As String

        Select Case ErrorCode
            Case ErrorCodes.Error_GetAppData : Return "GetAppData"
            Case ErrorCodes.Error_CreateIDEFFolder : Return "CreateIDEFFolder"
            Case ErrorCodes.Error_GetDestName : Return "GetDestName"
            Case ErrorCodes.Error_GetDestAddr : Return "GetDestAddr"
            Case ErrorCodes.Error_GetIDEFDocument : Return "GetIDEFDocument"
            Case ErrorCodes.Error_EncodeIDEFDocument : Return "EncodeIDEFDocument"
            Case ErrorCodes.Error_GetConnection : Return "GetConnection"
            Case ErrorCodes.Error_SendData : Return "SendIDEF"
            Case ErrorCodes.Error_WaitResponse : Return "WaitResponse"
            Case ErrorCodes.Error_GetResponse : Return "ReadResponse"
            Case ErrorCodes.Error_LogEvent : Return "LogEvent"
            Case ErrorCodes.Error_PurgeIDEFDocument : Return "PurgeIDEFDocument"
            Case ErrorCodes.Error_LoadingTextFile : Return "LoadingTextFile"
            Case ErrorCodes.Error_DeletingTextFile : Return "DeletingTextFile"
            Case ErrorCodes.Error_SavingIDEFTextFile : Return "SavingIDEFTextFile"
            Case ErrorCodes.Error_LoadingIDEFTextFile : Return "LoadingIDEFTextFile"
            Case ErrorCodes.Error_NoConfiguration : Return "NoConfiguration"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' Builds 'number - title', where CStr of the enum gives its number: Error_GetIDEFDocument
    ''' gives '5 - ' plus its translated title. WaitResponse and GetResponse share a title and
    ''' differ only by 9 and 10.
    ''' </summary>
    Private Function GetErrorTitle(ByVal ErrorCode As ErrorCodes) As String
        Dim strTitle As String = ""

        Select Case ErrorCode
            Case ErrorCodes.Error_GetAppData : strTitle = moLanguage.Text("6947|Getting Folder")
            Case ErrorCodes.Error_CreateIDEFFolder : strTitle = moLanguage.Text("6949|Creating Folder")
            Case ErrorCodes.Error_GetDestName : strTitle = moLanguage.Text("6948|Getting Configuration")
            Case ErrorCodes.Error_GetDestAddr : strTitle = moLanguage.Text("6954|Getting Address")
            Case ErrorCodes.Error_GetIDEFDocument : strTitle = moLanguage.Text("6950|Getting Document")
            Case ErrorCodes.Error_EncodeIDEFDocument : strTitle = moLanguage.Text("6951|Encoding")
            Case ErrorCodes.Error_GetConnection : strTitle = moLanguage.Text("6051|Connecting")
            Case ErrorCodes.Error_SendData : strTitle = moLanguage.Text("6952|Sending")
            Case ErrorCodes.Error_WaitResponse : strTitle = moLanguage.Text("6953|Waiting")
            Case ErrorCodes.Error_GetResponse : strTitle = moLanguage.Text("6953|Waiting")
            Case ErrorCodes.Error_LogEvent : strTitle = moLanguage.Text("6530|Event Log")
            Case ErrorCodes.Error_PurgeIDEFDocument : strTitle = moLanguage.Text("6959|Deleting Document")
            Case ErrorCodes.Error_LoadingTextFile : strTitle = moLanguage.Text("6411|Loading") & ":" & moLanguage.Text("5779|Text File")
            Case ErrorCodes.Error_DeletingTextFile : strTitle = moLanguage.Text("6415|Deleting") & ":" & moLanguage.Text("5779|Text File")
            Case ErrorCodes.Error_SavingIDEFTextFile : strTitle = moLanguage.Text("6412|Saving") & ":" & moLanguage.Text("5779|Text File")
            Case ErrorCodes.Error_LoadingIDEFTextFile : strTitle = moLanguage.Text("6411|Loading") & ": IDEF"
            Case ErrorCodes.Error_NoConfiguration : strTitle = moLanguage.Text("3829|Invalid Configuration Name!")
        End Select
        Return CStr(ErrorCode) & " - " & strTitle
    End Function

    ''' <summary>
    ''' Folder, address, deletion, text-file and configuration errors use the Error icon, while
    ''' name, document, encoding and transport errors use Warning. Error_LogEvent is not listed and
    ''' falls to Info.
    ''' </summary>
    Private Function GetErrorSeverity(ByVal ErrorCode As ErrorCodes) As Windows.Forms.ToolTipIcon

        Select Case ErrorCode
            Case ErrorCodes.Error_GetAppData : Return ToolTipIcon.Error
            Case ErrorCodes.Error_CreateIDEFFolder : Return ToolTipIcon.Error
            Case ErrorCodes.Error_GetDestAddr : Return ToolTipIcon.Error
            Case ErrorCodes.Error_PurgeIDEFDocument : Return ToolTipIcon.Error
            Case ErrorCodes.Error_GetDestName : Return ToolTipIcon.Warning
            Case ErrorCodes.Error_GetIDEFDocument : Return ToolTipIcon.Warning
            Case ErrorCodes.Error_EncodeIDEFDocument : Return ToolTipIcon.Warning
            Case ErrorCodes.Error_GetConnection : Return ToolTipIcon.Warning
            Case ErrorCodes.Error_SendData : Return ToolTipIcon.Warning
            Case ErrorCodes.Error_WaitResponse : Return ToolTipIcon.Warning
            Case ErrorCodes.Error_GetResponse : Return ToolTipIcon.Warning
            Case ErrorCodes.Error_LoadingTextFile : Return ToolTipIcon.Error
            Case ErrorCodes.Error_DeletingTextFile : Return ToolTipIcon.Error
            Case ErrorCodes.Error_SavingIDEFTextFile : Return ToolTipIcon.Error
            Case ErrorCodes.Error_LoadingIDEFTextFile : Return ToolTipIcon.Error
            Case ErrorCodes.Error_NoConfiguration : Return ToolTipIcon.Error
            Case Else : Return ToolTipIcon.Info
        End Select

    End Function

    ''' <summary>
    ''' The tray tooltip reads the window title followed by the translated running or stopped word.
    ''' </summary>
    Private Sub SetTrayText()
        TrayIcon.Text = (Me.Text & " (" & GetStatusText(menumStatus) & ")")
    End Sub

    Private Function GetStatusText(ByVal Status As StatusCodes) As String
        Select Case Status
            Case StatusCodes.Status_Running
                Return moLanguage.Text("3801|Running")
            Case Else
                Return moLanguage.Text("3803|Stopped")
        End Select
    End Function

    Private Sub mnuServiceStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuServiceStart.Click
        DoAction(ActionCodes.Action_Start)
    End Sub

    Private Sub mnuServiceStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuServiceStop.Click
        DoAction(ActionCodes.Action_StopByUser)
    End Sub

    Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        DoAction(ActionCodes.Action_ShutDown)
    End Sub

    ''' <summary>
    ''' Uses the same component name that LogError writes with.
    ''' </summary>
    Private Sub mnuEventViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEventViewer.Click
        Dim objDialog As New EventLogDialog

        objDialog.ComponentName = "EIS\XPORT"
        objDialog.ShowDialog(Me, moLanguage)
    End Sub

    Private Sub mnuHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpContents.Click
        ShowHelp()
    End Sub

    Private Sub ShowHelp()
        BelviMex.Forms.Dialogs.Help.ShowHelp(BelviMex.Forms.Dialogs.Help.Product.DMS, "XPORT")
    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click
        Dim objDlg As New dlgHelpAbout
        objDlg.ShowDialog(Me, moLanguage, "DMS", "2.0")
        objDlg = Nothing
    End Sub

    ''' <summary>
    ''' Toggles on the current status; Stop and StopByUser are applied the same way by Timer1_Tick.
    ''' </summary>
    Private Sub mnuStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStartStop.Click
        If menumStatus = StatusCodes.Status_Running Then
            DoAction(ActionCodes.Action_Stop)
        Else
            DoAction(ActionCodes.Action_Start)
        End If
    End Sub

    ''' <summary>
    ''' Picks one icon by priority: idle beats working, and working beats warnings. Any error logged
    ''' since the last Start gives the warning icon.
    ''' </summary>
    Private Sub SetTrayIcon()
        If menumStatus = StatusCodes.Status_Idle Then
            TrayIcon.Icon = My.Resources.IDEF_Disabled
        ElseIf mboolWorking Then
            TrayIcon.Icon = My.Resources.IDEF_Working
        ElseIf moErrors.Count Then
            TrayIcon.Icon = My.Resources.IDEF_Warning
        Else
            TrayIcon.Icon = My.Resources.IDEF
        End If
    End Sub

    ''' <summary>
    ''' Refills the combo from the stored section names, keeping whatever was added if reading the
    ''' sections throws. It then selects SelectedItem when present, otherwise the first item.
    ''' Setting the index raises SelectedIndexChanged, so UpdateStatus runs for the chosen item.
    ''' </summary>
    Private Function LoadConfigurations(ByVal SelectedItem As String) As Boolean

        Me.cboConfigurations.Items.Clear()
        Try
            For Each oSection As BelviMex.Utility.INI.Section In IniFile.GetSections( _
                INI.HiveConstants.HKEY_LOCAL_MACHINE, My.Resources.ConfigurationPath)
                Dim strName() As String = Split(oSection.SectionName, "\")
                Me.cboConfigurations.Items.Add(strName(strName.GetUpperBound(0)))
            Next
        Catch ex As System.Exception
        End Try
        If Len(SelectedItem) Then
            For intIndex As Integer = 0 To Me.cboConfigurations.Items.Count - 1
                If Me.cboConfigurations.Items(intIndex) = SelectedItem Then
                    Me.cboConfigurations.SelectedIndex = intIndex
                    Exit For
                End If
            Next
        End If

        If Me.cboConfigurations.Items.Count > 0 AndAlso Me.cboConfigurations.SelectedIndex < 0 Then
            Me.cboConfigurations.SelectedIndex = 0
        End If
    End Function


    Private Sub TrayIcon_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrayIcon.MouseDoubleClick
        ShowWindow()
    End Sub

    ''' <summary>
    ''' Shows the selected configuration's sent and error counts; GetConfiguration builds a cache
    ''' entry for it if one is missing.
    ''' </summary>
    Private Sub UpdateStatus()
        Dim oConfiguration As Configuration

        Try
            If Len(cboConfigurations.SelectedItem.ToString()) Then
                oConfiguration = GetConfiguration(cboConfigurations.SelectedItem.ToString)
                txtDocumentsProcessed.Text = oConfiguration.DocumentsProcessed.ToString
                txtTotalErrors.Text = oConfiguration.TotalErrors.ToString
            End If
        Catch ex As System.Exception
            'no config was selected; keep going
        End Try
    End Sub

    ''' <summary>
    ''' After a Yes, removes the stored properties, drops the cache entry under its lowercased key
    ''' and rebuilds the list. With nothing selected, the exception from the missing item ends in a
    ''' beep.
    ''' </summary>
    Private Sub mnuConfigurationDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfigurationDelete.Click
        Dim strKey As String
        Dim oConfiguration As Configuration

        Try
            strKey = cboConfigurations.SelectedItem.ToString
            If Len(strKey) Then
                oConfiguration = GetConfiguration(strKey)
                If MsgBox(moLanguage.Text("4041|Delete Item?") + vbNewLine & vbNewLine & _
                    moLanguage.Text("Configuration: ") & oConfiguration.Name, MsgBoxStyle.Question Or _
                    MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                    Try
                        oConfiguration.DeleteProperties()
                        moConfigurations.Remove(strKey.ToLower)
                        LoadConfigurations("")
                    Catch ex As Exception

                    End Try
                End If
            Else
                Beep()
            End If
        Catch ex As Exception
            Beep()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the dialog that matches the configuration's type. After OK, the old cache entry is
    ''' dropped so the next GetConfiguration rebuilds it from scratch, and the list is reloaded with
    ''' the name the dialog returns selected.
    ''' </summary>
    Private Sub mnuConfigurationEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfigurationEdit.Click
        Dim strKey As String
        Dim oConfiguration As Configuration

        Try
            strKey = cboConfigurations.SelectedItem.ToString
            If Len(strKey) Then
                oConfiguration = GetConfiguration(strKey)
                Dim result As DialogResult = System.Windows.Forms.DialogResult.Cancel
                If oConfiguration.Type = ConfigurationType.IDEFFile Then
                    Dim dlg As New dlgIDEFFileProperties(moLanguage, oConfiguration)

                    dlg.ShowDialog()
                    If dlg.DialogResult <> System.Windows.Forms.DialogResult.OK Then Exit Try
                    oConfiguration = dlg.Configuration
                ElseIf oConfiguration.Type = ConfigurationType.TextFile Then
                    Dim dlg As New dlgTextFileProperties(moLanguage, oConfiguration)

                    dlg.ShowDialog()
                    If dlg.DialogResult <> System.Windows.Forms.DialogResult.OK Then Exit Try
                    oConfiguration = dlg.Configuration
                Else
                    Exit Try
                End If
                Try
                    moConfigurations.Remove(strKey.ToLower)
                    LoadConfigurations(oConfiguration.Name)
                Catch ex As Exception

                End Try
            Else
                Beep()
            End If
        Catch ex As Exception
            Beep()
        End Try
    End Sub


    ''' <summary>
    ''' Shows a balloon for the selected configuration's errors; with nothing selected the call
    ''' throws and is ignored.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Try
            ShowTooltip(cboConfigurations.SelectedItem.ToString)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cboConfigurations_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboConfigurations.SelectedIndexChanged
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' Any cached entry with the new name is dropped so the next lookup builds it afresh, and the
    ''' reloaded list selects it.
    ''' </summary>
    Private Sub mnuAddIDEFRouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddIDEFRouter.Click
        Dim dlg As New dlgIDEFFileProperties(moLanguage, Nothing)

        dlg.ShowDialog()
        If dlg.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Try
                moConfigurations.Remove(dlg.Configuration.Name.ToLower)
                LoadConfigurations(dlg.Configuration.Name)
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same steps as the IDEF add, using the text-file dialog.
    ''' </summary>
    Private Sub mnuAddTextFileRouter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddTextFileRouter.Click
        Dim dlg As New dlgTextFileProperties(moLanguage, Nothing)

        dlg.ShowDialog()
        If dlg.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Try
                moConfigurations.Remove(dlg.Configuration.Name.ToLower)
                LoadConfigurations(dlg.Configuration.Name)
            Catch ex As Exception

            End Try
        End If
    End Sub

End Class
