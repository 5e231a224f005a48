Imports System.ComponentModel
Imports System.Xml
Imports BelviMex.Globalization
Imports BelviMex.Forms.Tools
Imports BelviMex.IDEF.Toolkit
Imports BelviMex.Interop.quameTo

Partial Public Class Prompter

#Region "PromptValue"
    ''' <summary>
    ''' Item is the entered value and is what completeness checks look at; Group is optional. Both
    ''' start as empty strings.
    ''' </summary>
    Public Class Values
        Public Item As String = ""
        Public Group As String = ""
    End Class
#End Region

#Region "Enumerations"
    ''' <summary>
    ''' Selects the database list a prompt looks up; None means no lookup.
    ''' </summary>
    Public Enum LookupTables
        None = 0
        PartDatList = 1
        PrcsDatList = 2
        DescDatList = 3
        JobDatList = 4
        ShftDatList = 5
        LotDatList = 6
    End Enum
    ''' <summary>
    ''' Bit flags meant to be combined: Left Or Top is 5, and Right Or Bottom Or KeepOnPrimary is
    ''' 42.
    ''' </summary>
    Public Enum Alignments
        None = 0
        Left = 2 ^ 0
        Right = 2 ^ 1
        Top = 2 ^ 2
        Bottom = 2 ^ 3
        Center = 2 ^ 4
        KeepOnPrimary = 2 ^ 5
    End Enum
#End Region

#Region "IDEF Properties"
    ''' <summary>
    ''' Setting the id replaces the configuration object. Set ApplicationId before any property that
    ''' writes to the configuration.
    ''' </summary>
    Public Property ApplicationId() As String
        Get
            Return mstrApplicationId
        End Get
        Set(ByVal value As String)
            mstrApplicationId = value
            moPrompterConfiguration = New PrompterConfiguration(mstrApplicationId, mstrConfigurationName)

        End Set
    End Property


    ''' <summary>
    ''' Kept when the executable name matches none of the names GetAppId checks.
    ''' </summary>
    Private mstrApplicationId As String = "DCS"

#End Region

#Region "Shared Variables"
    ''' <summary>
    ''' With bInvert 1 the caption highlight flips once. Called when a close is refused.
    ''' </summary>
    <Runtime.InteropServices.DllImport("user32.dll")> _
    Public Shared Function FlashWindow(ByVal hwnd As IntPtr, ByVal bInvert As Int32) As Int32
    End Function
    <Runtime.InteropServices.DllImport("user32.dll")> _
    Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function
#End Region

#Region "Private Objects"
    Private moParentDialog As Form
    Private moLanguage As Language
    Private mstrDSN As String = ""
    Private moDatabase As Database
    Private mstrEmployeeName As String = ""
    Private mstrWorkstationName As String = ""
    Private mstrAssignedNetwork As String = ""
    ' audit info and flags.
    Private mblnAudit As Boolean = False
    Private mblnRFC As Boolean = False
    ''' <summary>
    ''' True only for a database this form connected itself. It decides whether FormClosing
    ''' disconnects.
    ''' </summary>
    Private mblnCloseAfterUse As Boolean
    Private moPrompts As Prompts
    Private mstrConfigurationName As String = "Default"
    Private mintMaxLabelWidth As Integer
    Private mcolPromptControls As Collection
    Private mblnInitialized As Boolean
    Private moStartingBounds As Rectangle
    Private mstrInformationalData As String = ""
    ''' <summary>
    ''' Set by the buttons just before Close. FormClosing uses it to tell button closes apart from
    ''' the X.
    ''' </summary>
    Private mblnOkOrCancelClicked As Boolean
    Public mblnOKClicked As Boolean = False
    Public mblnCancelClicked As Boolean = False
    Private mblnInfoList As Boolean = True

    Private mstrHeader As String = "default header"
    Private moPrompterConfiguration As PrompterConfiguration
    ''' <summary>
    ''' mblnDone ends both wait loops. mblnReady is set by the queue and read by the launcher timer.
    ''' </summary>
    Private mblnDone As Boolean
    Private mblnReady As Boolean

    Private mstrOwnerLockID As String = ""

    Private WithEvents moNotifyIcon As NotifyIcon = Nothing
#End Region

#Region "Code Generation (New Constructors)"

    ''' <summary>
    ''' Builds an empty prompter for the named configuration; prompts are added afterwards with Add.
    ''' GetAppId runs the ApplicationId setter, which builds a configuration with the name current
    ''' at that moment. The configuration is therefore built once more after the name is stored.
    ''' Controls are created last, so properties that touch them (RequireEntry, InformationalData)
    ''' can only be set after construction.
    ''' </summary>
    Public Sub New(ByVal ConfigurationName As String)

        ' 1 initalize the moPrompts object
        moPrompts = New Prompts

        ' add these species once we know the process of locating the IDEF application path is working
        ' train ourselves to set PC4's Application ID prior to calling us
        Call GetAppId()

        ' 2 instantiate the configuration (hangs on to ApplicationId)
        mstrConfigurationName = ConfigurationName
        moPrompterConfiguration = New PrompterConfiguration(mstrApplicationId, mstrConfigurationName)

        ' 3 initialize form.designer.vb
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Single-prompt constructor. ConfigurationName below is this form's own property, so the name
    ''' stays at the field's initial "Default", the same name the prompt was created with.
    ''' </summary>
    Public Sub New(ByVal Key As String, ByVal Label As String)

        ' 1 initalize the moPrompts object
        moPrompts = New Prompts

        ' 2 now add the single guy prompt. force into the default configuration
        moPrompts.Add(New Prompt(mstrConfigurationName, Key, Label))

        ' add these species once we know the process of locating the IDEF application path is working
        ' train ourselves to set PC4's Application ID prior to calling us
        Call GetAppId()

        ' the configurationname will be set to default by default yikes, that can be a problem with unamed callers
        ' better to point to the mpc-appid-[name].xml

        'but first store this guy into the default configuration name (only if new calling signature not used)
        mstrConfigurationName = ConfigurationName
        moPrompterConfiguration = New PrompterConfiguration(mstrApplicationId, mstrConfigurationName)

        ' 4 initialize form.designer.vb
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Like the two-argument form, plus the lookup table the prompt uses. The configuration name
    ''' likewise stays "Default".
    ''' </summary>
    Public Sub New(ByVal Key As String, ByVal Label As String, ByVal LookupTable As LookupTables)

        ' 1 initalize the moPrompts object
        moPrompts = New Prompts

        ' 2 now add the single guy prompt, but force him into the default configuration (call does not allow specification of configuration name
        moPrompts.Add(New Prompt(mstrConfigurationName, Key, Label, LookupTable))

        ' add these species once we know the process of locating the IDEF application path is working
        ' train ourselves to set PC4's Application ID prior to calling us
        Call GetAppId()

        'but first store this guy into the default configuration name (only if new calling signature not used)
        mstrConfigurationName = ConfigurationName
        moPrompterConfiguration = New PrompterConfiguration(mstrApplicationId, mstrConfigurationName)

        ' 4 initialize form.designer.vb
        InitializeComponent()

    End Sub
    Public Sub New(ByVal Key As String, ByVal Label As String, ByVal LookupTable As LookupTables, ByVal DefaultResponse As Values)

        ' 1 initalize the moPrompts object
        moPrompts = New Prompts

        ' 2 now add the single guy prompt, but force him into the default configuration (call does not allow specification of configuration name
        moPrompts.Add(New Prompt(mstrConfigurationName, Key, Label, LookupTable, DefaultResponse))

        ' add these species once we know the process of locating the IDEF application path is working
        ' train ourselves to set PC4's Application ID prior to calling us
        Call GetAppId()

        'but first store this guy into the default configuration name (only if new calling signature not used)
        mstrConfigurationName = ConfigurationName
        moPrompterConfiguration = New PrompterConfiguration(mstrApplicationId, mstrConfigurationName)

        ' 4 initialize form.designer.vb
        InitializeComponent()

    End Sub

    Public Sub New(ByVal Key As String, ByVal Label As String, ByVal Lookuptable As Prompter.LookupTables, ByVal DefaultItem As String)

        ' 1 initalize the moPrompts object
        moPrompts = New Prompts

        ' 2 add the single guy prompt into the default configuration
        moPrompts.Add(New Prompt(mstrConfigurationName, Key, Label, Lookuptable, DefaultItem))

        ' add these species once we know the process of locating the IDEF application path is working
        ' train ourselves to set PC4's Application ID prior to calling us
        Call GetAppId()

        'but first store this guy into the default configuration name (only if new calling signature not used)
        mstrConfigurationName = ConfigurationName
        moPrompterConfiguration = New PrompterConfiguration(mstrApplicationId, mstrConfigurationName)

        ' 3 initialize form.designer.vb
        InitializeComponent()


    End Sub

    Public Sub New(ByVal Key As String, ByVal Label As String, ByVal LookupTable As Prompter.LookupTables, ByVal DefaultItem As String, ByVal DefaultGroup As String)

        ' 1 initalize the moPrompts object
        moPrompts = New Prompts

        ' 2 now add the single guy prompt, but force him into the default configuration (call does not allow specification of configuration name
        moPrompts.Add(New Prompt(mstrConfigurationName, Key, Label, LookupTable, DefaultItem, DefaultGroup))

        ' add these species once we know the process of locating the IDEF application path is working
        ' train ourselves to set PC4's Application ID prior to calling us
        Call GetAppId()

        'but first store this guy into the default configuration name (only if new calling signature not used)
        mstrConfigurationName = ConfigurationName
        moPrompterConfiguration = New PrompterConfiguration(mstrApplicationId, mstrConfigurationName)

        ' 4 initialize form.designer.vb
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Here the prompt and the configuration both take the passed name, so history and settings are
    ''' kept under that name.
    ''' </summary>
    Public Sub New(ByVal ConfigurationName As String, ByVal Key As String, ByVal Label As String, ByVal DefaultResponse As Values)

        ' 1 initalize the moPrompts object
        moPrompts = New Prompts

        ' 2 now add the single guy prompt, but force him into the default configuration (call does not allow specification of configuration name
        moPrompts.Add(New Prompt(ConfigurationName, Key, Label, LookupTables.None, DefaultResponse))

        ' add these species once we know the process of locating the IDEF application path is working
        ' train ourselves to set PC4's Application ID prior to calling us
        Call GetAppId()

        'but first store this guy into the default configuration name (only if new calling signature not used)
        mstrConfigurationName = ConfigurationName
        moPrompterConfiguration = New PrompterConfiguration(mstrApplicationId, mstrConfigurationName)

        ' 4 initialize form.designer.vb
        InitializeComponent()

    End Sub
    Public Sub New(ByVal ConfigurationName As String, ByVal Key As String, ByVal Label As String, ByVal DefaultItem As String)

        ' 1 initalize the moPrompts object
        moPrompts = New Prompts

        ' 2 now add the single guy prompt, but force him into the default configuration (call does not allow specification of configuration name
        moPrompts.Add(New Prompt(ConfigurationName, Key, Label, LookupTables.None, DefaultItem))

        ' add these species once we know the process of locating the IDEF application path is working
        ' train ourselves to set PC4's Application ID prior to calling us
        Call GetAppId()

        'but first store this guy into the default configuration name (only if new calling signature not used)
        mstrConfigurationName = ConfigurationName
        moPrompterConfiguration = New PrompterConfiguration(mstrApplicationId, mstrConfigurationName)

        ' 4 initialize form.designer.vb
        InitializeComponent()

    End Sub
    Public Sub New(ByVal ConfigurationName As String, ByVal Key As String, ByVal Label As String, ByVal DefaultItem As String, ByVal DefaultGroup As String)

        ' 1 initalize the moPrompts object
        moPrompts = New Prompts

        ' 2 now add the single guy prompt, but force him into the default configuration (call does not allow specification of configuration name
        moPrompts.Add(New Prompt(ConfigurationName, Key, Label, LookupTables.None, DefaultItem, DefaultGroup))

        ' add these species once we know the process of locating the IDEF application path is working
        ' train ourselves to set PC4's Application ID prior to calling us
        Call GetAppId()

        'but first store this guy into the default configuration name (only if new calling signature not used)
        mstrConfigurationName = ConfigurationName
        moPrompterConfiguration = New PrompterConfiguration(mstrApplicationId, mstrConfigurationName)

        ' 4 initialize form.designer.vb
        InitializeComponent()

    End Sub

    Public Sub New(ByVal ConfigurationName As String, ByVal Key As String, ByVal Label As String, ByVal DefaultItem As String, ByVal DefaultGroup As String, ByVal Header As String, ByVal Subheader As String)

        ' 1 initalize the moPrompts object
        moPrompts = New Prompts

        ' 2 now add the single guy prompt, but force him into the default configuration (call does not allow specification of configuration name
        moPrompts.Add(New Prompt(ConfigurationName, Key, Label, LookupTables.None, DefaultItem, DefaultGroup))

        ' The header text is run through the language lookup on load and used as the caption.
        mstrHeader = Header

        ' add these species once we know the process of locating the IDEF application path is working
        ' train ourselves to set PC4's Application ID prior to calling us
        Call GetAppId()

        'but first store this guy into the default configuration name (only if new calling signature not used)
        mstrConfigurationName = ConfigurationName
        moPrompterConfiguration = New PrompterConfiguration(mstrApplicationId, mstrConfigurationName)

        ' 4 initialize form.designer.vb
        InitializeComponent()

    End Sub


    Private Sub GetAppId()

        Dim strAppPath As String
        Dim strSplitAppPath() As String
        Dim strAppName As String

        strAppPath = System.Windows.Forms.Application.ExecutablePath

        strSplitAppPath = Split(strAppPath, "\")

        ' The last path segment is the executable's file name. The checks run in order and a later
        ' hit overrides an earlier one, so "IDEF_DCS.exe" ends as DCS. A name matching none leaves
        ' the id unchanged. Each hit goes through the ApplicationId setter and so rebuilds the
        ' configuration.
        strAppName = strSplitAppPath(UBound(strSplitAppPath))

        If strAppName.ToUpper.Contains("EIS") Then
            ApplicationId = "EIS"
        End If
        If strAppName.ToUpper.Contains("IDEF") Then
            ApplicationId = "EIS"
        End If
        If strAppName.ToUpper.Contains("DCS") Then
            ApplicationId = "DCS"
        End If


    End Sub


#End Region

    Public Property Header() As String
        Get
            Return mstrHeader
        End Get
        Set(ByVal value As String)
            mstrHeader = value
        End Set
    End Property

    ''' <summary>
    ''' Queues this dialog and blocks the caller until it closes. A Nothing owner returns at once
    ''' without showing anything. The owner must be a Form, or the cast throws. No result is
    ''' returned; read mblnOKClicked, mblnCancelClicked or DialogResult afterwards.
    ''' </summary>
    Public Sub ShowDialog(ByVal sender As IWin32Window)
        If sender Is Nothing Then
            Return
        Else
            moParentDialog = DirectCast(sender, Form)
        End If
        ' If no OwnerLockID was set, the queue assigns the configuration name, which Load
        ' requires. The queue also decides whether this dialog may show now or must wait for an
        ' earlier one to close.
        Call Synchronization.WaitForDialog(Me, mstrConfigurationName, Me.moPrompterConfiguration.Singleton)

        ' The launcher timer polls every 500 ms and shows the form once the queue marks it ready.
        Me.tmrLauncher.Start()

        ' DoEvents keeps messages flowing so the launcher timer and the form's own events fire
        ' while the caller waits. The sleep keeps the loop from spinning.
        While mblnDone = False
            Application.DoEvents()
            Threading.Thread.Sleep(100)
            ' mblnDone gets set in the onResponse routines below.
        End While

    End Sub
#Region "Form Level Events"
    Private Sub Prompter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' OwnerLockID is only filled by the queue in ShowDialog, so a form shown any other way is
        ' aborted here.
        If mstrOwnerLockID = "" Then
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()
            Throw New Exception("Use overloaded method instead: ShowDialog(owner, singleton, asynchronous).")
        End If

        ' instantiate/reinitialize the collection of controls dynamically created on the panel
        mcolPromptControls = New Collection

        'set up the language
        If moLanguage Is Nothing Then
            moLanguage = New Globalization.Language
            Call moLanguage.Import(moLanguage.GetSystemLanguagePath)
        End If
        Call FormHandler.SetLanguageAwareness(DirectCast(Me, Form), moLanguage)


        lblHeader.Text = moLanguage.Text(Me.mstrHeader)

        Me.Text = moLanguage.Text(Me.mstrHeader)

        ' before drawing on the panel, make sure we've connected to the database, because if data is present it will need to be parsed; if not done now, will be done during the draw, and take twice as long
        ' this is a two-step process.  first, database must be created and set to the outside database pointer
        If moDatabase Is Nothing Then
            ' calling program did not send in the database pointer.  we have to existing database has been specified at the moment, so that first needs to be worked out
            If mstrDSN = "" Then
                ' no database was created before, and none was passed in.  in this situation, ignore database needs
            Else
                ' no database was created before, but one is cached in the property.  make ourselves a database
                Call ConnectDatabase()
            End If
        Else
            ' calling program did send in database pointer, but one may or may not be connected at the moment
            If moDatabase.IsConnected = False Then
                ' A database handed in but not connected is replaced by a new connection that this
                ' form owns. With no DSN nothing changes, and the prompts get the unconnected
                ' database.
                Call ConnectDatabase()
            End If
        End If

        ' Controls must exist before history and defaults are applied, because both walk the
        ' panel's controls. The database must be settled before this, because each control
        ' receives it.
        Call CreatePromptControls()  ' database must be set for certain database-dependent prompts
        ' History is read before defaults are pushed into the controls, so a caller's default can
        ' still win over the last entry.
        Call Me.RetrieveDefaultValuesFromHistory()
        Call Me.ShowButtons()

        Call Me.FocusMissingItem()
        ' Layout is left to Shown. The form is still fully transparent here (Opacity 0 by design).
        Call Me.PrepareDialogForScreen()
        ' From here on, OK follows completeness every 500 ms.
        Me.tmrCheckDataEntry.Start()

    End Sub

    Private Sub Prompter_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' note: the only way this function will be called is if the Cancel property has been set.
        '       if this form is unloading, then ok/cancel has been clicked, because the x button has been overridden.

        ' if entry is required and he hasn't hit OK/Cancel, then regardless of whether or not he hit the x or enter, prevent close
        ' if entry is required and he's hit OK, but all values are not entered, then prevent close
        If Me.moPrompterConfiguration.EntryRequired = True AndAlso (mblnOkOrCancelClicked = False Or Me.AllItemsEntered = False) Then
            ' do not allow x or enter escape when entry is required
            Call Me.FocusMissingItem()
            ' When entry is required, closing is refused until OK was clicked with every item
            ' filled. The window flashes, beeps, and focus jumps to the first empty item. This
            ' also blocks the caption X and Alt+F4.
            ' Without user32 (not Windows) the caption does not flash; the close is refused all the same.
            Try
                FlashWindow(Me.Handle, 1)
            Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            End Try
            e.Cancel = True
            Beep()
            Return
        End If

        Dim prompter_control_instance As PrompterControl
        For Each oItem As Object In Me.PromptPanel.Controls
            prompter_control_instance = DirectCast(oItem, PrompterControl)
            RemoveHandler prompter_control_instance.AltKeyPressed, AddressOf Me.AltKeyPressed
        Next

        ' if caller has not explicitly signaled that cancel was pressed, assume the x was pressed
        If mblnOkOrCancelClicked = False Then
            ' Any close that did not come from the buttons counts as Cancel.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        If Not moNotifyIcon Is Nothing Then
            moNotifyIcon.Dispose()
            moNotifyIcon = Nothing
        End If

        Call FormHandler.FormSettingsSave(DirectCast(Me, Form), False)

        ' disconnect database if connected
        If mblnCloseAfterUse = True And Not moDatabase Is Nothing Then
            ' Only a database this form connected itself is disconnected. One that was already
            ' connected when handed in stays open.
            If moDatabase.IsConnected = True Then
                moDatabase.Disconnect()
            End If
        End If

        ' Releasing the queue entry lets the next queued dialog become ready. Setting mblnDone
        ' must stay the final step, because it ends the caller's wait loop.
        Call Synchronization.ReleaseDialog(Me)

        ' this tells the callers wait while loop to exit 
        mblnDone = True

    End Sub
    ''' <summary>
    ''' In tray mode the dialog does not take focus. It shows a balloon and comes forward when the
    ''' icon or balloon is clicked.
    ''' </summary>
    Private Sub PrepareDialogForScreen()


        Me.ShowInTaskbar = True
        Me.KeepOnTop = Me.moPrompterConfiguration.KeepOnTop
        Me.TopMost = Me.moPrompterConfiguration.KeepOnTop
        If moPrompterConfiguration.PromptInTray = False Then
            Me.BringToFront()
            Me.Activate()
        Else
            Call InformBubble()
        End If
    End Sub

    Private Sub Prompter_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' this is the only place to size the form correctly in primary.  doing so in load caused the form to freeze in the upper-left most corner while messing with window size
        ' put layedout here so, if they're supposed to be on secondary it resits on secondary

        ' this routine when run will size both the dialog, and the child panel controls.  the panel always sizes to device, so there will be blank space below the last control until the dialog parent is resized
        ' resizing the dialog however, causes timing-based problems.  for example, screen resolution limits its max size, which may shrink the child controls
        ' *** also, this is the only place to trust  the height value of the dialog
        ' the main problem, when lost, is that child label vertical positions are not being updated on screen resize, meaning extra space is left in them as well, because the controls are sized exactly to their own text
        ' on form load this is set OK.  on form load, scaling (dependent on screen resolution) has not yet kicked in
        Call Me.ResizeChildControls()
        ' The layout runs twice. The first pass sizes the form, the form is then anchored, and the
        ' second pass lays out the children again for the final size without resizing the form.
        Call Me.AnchorDialog()
        Call Me.ResizeChildControls(SizeFormAsWell:=False)


        ' The form stays transparent until layout is finished, so intermediate sizes are never
        ' seen. mblnInitialized is set last so the Resize, Move and panel Resize handlers ignore
        ' the layout above.
        Me.Opacity = 1
        mblnInitialized = True

    End Sub
    Private Sub Prompter_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Ignored until Shown has finished the first layout.
        If Me.mblnInitialized Then

            ' internal sizing and anchor setting is done for everyone
            If Me.moPrompterConfiguration.LockDialogSize Then
                ' With LockDialogSize on, any user resize is undone by restoring the starting
                ' size.
                Me.Size = moStartingBounds.Size
            End If

            If Me.moPrompterConfiguration.LockDialogAnchors Then
                Me.AnchorDialog()
            End If
            Me.ResizeChildControls(SizeFormAsWell:=False)
        End If
    End Sub
    Private Sub Prompter_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move

        ' on move this size is lost, so reset it
        If Me.mblnInitialized = False Then
            Return
        End If


        If Me.moPrompterConfiguration.LockDialogSize Then
            Me.Width = moStartingBounds.Width
            Me.Height = moStartingBounds.Height
        End If
        If Me.moPrompterConfiguration.LockDialogAnchors Then
            Call Me.AnchorDialog()
        End If

    End Sub
    Private Sub PromptPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PromptPanel.Resize
        ' this routine sets what will happen the next time they invoke the resize routine - make sure self was at design time, not run time

        ' if regular prompt information, set equal to panel width
        ' if controls were resized manually, preserve relationship between width and all other controls (check design)
        If mblnInitialized = False Then
            Return
        End If

        Me.lblInformationalData.Width = Me.DisplayRectangle.Width

    End Sub
#End Region


    ''' <summary>
    ''' OK is toggled only when entry is required; otherwise it stays enabled.
    ''' </summary>
    Private Sub tmrCheckDataEntry_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrCheckDataEntry.Tick

        ' if entry is required, see if the
        If Me.moPrompterConfiguration.EntryRequired = True Then
            If Me.AllItemsEntered() = True Then
                Me.btnOK.Enabled = True
            Else
                Me.btnOK.Enabled = False
            End If
        End If

    End Sub
#Region "Form Buttons"
    ''' <summary>
    ''' Cancel still copies the current control values into the prompts and stamps each prompt's
    ''' DialogResult as Cancel. History and position are not saved.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' update everyone to reflect the new response value
        Call Me.UpdatePromptValues(Windows.Forms.DialogResult.Cancel)
        mblnOkOrCancelClicked = True

        mblnDone = True

        ' The tray icon is disposed so it does not stay in the notification area after the dialog.
        If Not moNotifyIcon Is Nothing Then
            moNotifyIcon.Dispose()
            moNotifyIcon = Nothing
        End If

        ' used by return in modal, ignored in modeless
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        ' Public flags for the caller. After a button click exactly one of them is True.
        mblnCancelClicked = True
        mblnOKClicked = False
        Me.Close()
    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' These flags are set before the completeness check, so a refused OK still leaves
        ' mblnOKClicked True.
        mblnOKClicked = True
        mblnCancelClicked = False

        ' And, not AndAlso, so AllItemsEntered always runs. Its result only matters when entry is
        ' required.
        If Me.moPrompterConfiguration.EntryRequired = True And Me.AllItemsEntered = False Then
            Beep()
            Call Me.FocusMissingItem()
            Exit Sub
        End If

        ' update everyone to reflect the new response value
        Call Me.UpdatePromptValues(Windows.Forms.DialogResult.OK)

        ' save the position/dimension/autoscale of the form
        Call Me.SavePromptSessionData()

        ' History is written after the prompts' Values have been updated from the controls,
        ' because it reads the prompts, not the controls.
        If Me.moPrompterConfiguration.UseLastEntryAsDefault Then
            Call Me.SaveHistoryValues()
        End If

        ' mblnOkOrCancelClicked must be True before Close, so FormClosing neither cancels the
        ' close nor turns the result into Cancel.
        mblnOkOrCancelClicked = True
        mblnDone = True
        If Not moNotifyIcon Is Nothing Then
            moNotifyIcon.Dispose()
            moNotifyIcon = Nothing
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK '** this returns back to the calling code
        Me.Close()

    End Sub

    Private Sub ShowButtons()
        ' calling routine to tell us he requires entry.  if RequireEntry is false, entry is voluntary, by definition.
        If Me.moPrompterConfiguration.EntryRequired = True Then
            ' When entry is required, Cancel is hidden and OK alone sits at the right edge.
            Me.btnCancel.Visible = False
            ' manual entry is not required, even though it's in form data entry mode
        End If

        ' new code, as of v 1.36 to 2.01, applied also to language
        If Me.moPrompterConfiguration.UseCustomFont = True Then
            ' Both buttons take OK's font family at the custom size. The Cancel line reads OK's
            ' font after it has already been replaced.
            Me.btnOK.Font = New Font(Me.btnOK.Font.FontFamily.Name, CSng(Me.moPrompterConfiguration.CustomFontSize))
            Me.btnCancel.Font = New Font(Me.btnOK.Font.FontFamily.Name, CSng(Me.moPrompterConfiguration.CustomFontSize))
        End If

        If Me.btnCancel.Visible = True Then
            ' The buttons are right-aligned to the panel's right edge with 6 pixels between them.
            ' With the design sizes the panel ends at 3+309 = 312, so Cancel (80 wide) sits at 232
            ' and OK (72 wide) at 232-6-72 = 154.
            Me.btnCancel.Left = Me.PromptPanel.Left + Me.PromptPanel.Width - Me.btnCancel.Width
            Me.btnOK.Left = Me.btnCancel.Left - 6 - Me.btnOK.Width
        Else
            Me.btnOK.Left = Me.PromptPanel.Left + Me.PromptPanel.Width - Me.btnOK.Width
            Me.btnCancel.Visible = False

        End If
        If Me.moPrompterConfiguration.EntryRequired Then
            ' Sets OK's state before the timer's first tick, which comes 500 ms later.
            Me.btnOK.Enabled = Me.AllItemsEntered
        End If

    End Sub
#End Region

#Region "Historical Information"
    ''' <summary>
    ''' Pushes the new name into the configuration and into every prompt, then reloads history for
    ''' it. History is read per panel control, so before Load creates the controls this fills
    ''' nothing; Load reads history again.
    ''' </summary>
    Private Sub ResetConfigurationName()

        If Me.moPrompterConfiguration Is Nothing Then
            Me.moPrompterConfiguration = New PrompterConfiguration(Me.mstrApplicationId, Me.mstrConfigurationName)
        Else
            Me.moPrompterConfiguration.ConfigurationName = Me.mstrConfigurationName
        End If

        For Each oPrompt As Prompt In Me.moPrompts
            oPrompt.ConfigurationName = Me.mstrConfigurationName
        Next

        ' now that we have a new current configuration name, suck the darn guy up for the first time
        Call Me.RestoreHistoryValues()

    End Sub

    Private Sub RetrieveDefaultValuesFromHistory()
        ' now that we have a new current configuration name, suck the darn guy up for the first time
        ' We'll do this just before the dialog is shown, BEFORE overriding the default values with an event.
        Call Me.RestoreHistoryValues()

        ' now transfer all default attributes from the Prompts to the local controls when the user wants to
        Dim oPrompt As Prompt
        For Each prompter_control In Me.PromptPanel.Controls
            Dim control_instance As PrompterControl = prompter_control
            oPrompt = Me.moPrompts.Values(control_instance.Key)

            ' A default from the caller always wins. The last entry fills only an empty Item or an
            ' empty Group, each independently, and only when RememberLast is on.
            ' RestoreHistoryValues, just above, sets LastEntry for the panel controls it reaches; any left unset start empty.
            If oPrompt.LastEntry Is Nothing Then oPrompt.LastEntry = New Values
            If oPrompt.DefaultValues.Item.Length = 0 AndAlso Me.moPrompterConfiguration.UseLastEntryAsDefault Then
                oPrompt.DefaultValues.Item = oPrompt.LastEntry.Item
            End If
            If oPrompt.DefaultValues.Group.Length = 0 AndAlso Me.moPrompterConfiguration.UseLastEntryAsDefault Then
                oPrompt.DefaultValues.Group = oPrompt.LastEntry.Group
            End If

            ' The control receives the prompt's DefaultValues object itself.
            control_instance.ResponseValues = oPrompt.DefaultValues
        Next

    End Sub
    Private Sub SaveHistoryValues()
        ' save to disk the last values used from this prompt session
        ' I believe there is a race condition in this function. Call synchronized access to this function


        Dim oHistDoc As New Xml.XmlDocument
        Dim oHistNode As Xml.XmlNode = Nothing
        Dim oConfigurations As Xml.XmlNode
        Dim oThisConfiguration As Xml.XmlNode
        Dim lngIndex As Integer
        Dim oMutex As Threading.Mutex = Nothing
        Dim oPromptValue As Prompter.Prompt
        Dim oControl As PrompterControl

        ' With no resolver, DTDs and external references in the history file are not fetched while
        ' loading.
        oHistDoc.XmlResolver = Nothing

        Try
            ' The named mutex is shared by every process in the session. Prompters in different
            ' programs therefore take turns on the history file's read-modify-write.
            oMutex = New Threading.Mutex(False, "PromptHistory")
            oMutex.WaitOne()

            ' note: this will only save values that apply to the current configuration name.  other saved information
            '       will be preserved.

            ' 1) suck in the existing file, if there is one.
            If System.IO.File.Exists(Me.SettingsFile) Then
                oHistDoc.Load(Me.SettingsFile)
                ' A file without a Configurations root yields Nothing here. The next loop then
                ' throws into the empty Catch, and nothing is saved.
                oConfigurations = oHistDoc.SelectSingleNode("Configurations")
            Else
                oConfigurations = oHistDoc.CreateElement("Configurations")
            End If

            ' 2) remove any info that matches the active configuration name
            For Each reference_configuration_node As XmlNode In oConfigurations.ChildNodes
                ' Names are compared ignoring case. Only the first match is removed. Exit For is
                ' also needed because the loop must not continue over a collection it has just
                ' changed.
                If StrComp(reference_configuration_node.Attributes("Name").Value, Me.mstrConfigurationName, CompareMethod.Text) = 0 Then
                    oConfigurations.RemoveChild(reference_configuration_node)
                    Exit For
                End If
            Next

            ' 3) create the new node for the current information
            ' 3a) create the top level node that represents the active configuration name
            oThisConfiguration = oHistDoc.CreateElement("Configuration")
            ' add the name attribute
            oThisConfiguration.Attributes.Append(oHistDoc.CreateAttribute("Name"))
            oThisConfiguration.Attributes("Name").Value = Me.mstrConfigurationName
            oConfigurations.AppendChild(oThisConfiguration)

            ' 3b) start adding the entries that apply to this configuration
            For lngIndex = 0 To PromptPanel.Controls.Count - 1
                oControl = PromptPanel.Controls.Item(lngIndex)
                oPromptValue = Me.moPrompts.Values(oControl.Key)
                oHistNode = oHistDoc.CreateElement("Entry")
                ' note the SELECTION is keyed based on the unique IDEF value
                oHistNode.Attributes.Append(oHistDoc.CreateAttribute("Name"))
                ' Entries are keyed by prompt Key and matched ignoring case on restore.
                oHistNode.Attributes("Name").Value = oPromptValue.Key
                oThisConfiguration.AppendChild(oHistNode)
                ' Empty Group or Item values are not written. On restore, a missing attribute
                ' reads back as empty.
                If oPromptValue.Values.Group.Length > 0 Then
                    oHistNode.Attributes.Append(oHistDoc.CreateAttribute("Group"))
                    oHistNode.Attributes("Group").Value = oPromptValue.Values.Group
                End If
                If oPromptValue.Values.Item.Length > 0 Then
                    oHistNode.Attributes.Append(oHistDoc.CreateAttribute("Item"))
                    oHistNode.Attributes("Item").Value = oPromptValue.Values.Item
                End If
            Next

            ' Reloading from OuterXml makes Configurations the document element, even when it was
            ' created detached because no file existed.
            oHistDoc.LoadXml(oConfigurations.OuterXml)
            ' now put in a new iteration of this node
            If oHistDoc.FirstChild.NodeType <> XmlNodeType.XmlDeclaration Then
                ' only add a declaration if it does not exist.  this prevents an exception on the append
                ' try/catch is intended to prevent an exception being written when attempting to save~ it appears this is occurring sometimes in workcel on disabled workstations
                Dim Dec As XmlDeclaration
                Dim Root As XmlElement
                Dec = oHistDoc.CreateXmlDeclaration("1.0", "UTF-8", "yes")
                Root = oHistDoc.DocumentElement
                Try
                    oHistDoc.InsertBefore(Dec, Root)
                Catch ex As Exception
                    ' ignore replacement of existing node
                End Try

            End If

            ' Any failure is swallowed, including a missing Settings folder, so a history write
            ' never stops the dialog from closing.
            oHistDoc.Save(Me.SettingsFile)
        Catch ex As Exception
        Finally
            If Not oMutex Is Nothing Then
                Try
                    ' ReleaseMutex throws when this thread does not own the mutex, as when WaitOne
                    ' was never reached. That exception is ignored.
                    oMutex.ReleaseMutex()
                Catch ex As Exception
                End Try
                oMutex.Close()
                oMutex = Nothing
            End If

            oHistDoc = Nothing
        End Try
    End Sub
    Private Sub RestoreHistoryValues()
        ' restore the values only found in the history file
        ' I believe there is a race condition in this function.  Call synchronized access to this function

        Dim oHistDoc As New Xml.XmlDocument
        Dim oHistNode As Xml.XmlNode = Nothing
        Dim oConfigurations As Xml.XmlNode
        Dim oThisConfiguration As Xml.XmlNode = Nothing
        Dim lngControlIndex As Integer
        Dim lngHistoryIndex As Integer
        Dim oMutex As Threading.Mutex = Nothing
        Dim oPromptValue As Prompter.Prompt
        Dim oControl As PrompterControl

        oHistDoc.XmlResolver = Nothing

        Try
            oMutex = New Threading.Mutex(False, "PromptHistory")
            oMutex.WaitOne()

            ' note: this will only recover values that apply to the current configuration name.

            ' 1) suck in the existing file, if there is one.
            If System.IO.File.Exists(Me.SettingsFile) Then
                oHistDoc.Load(Me.SettingsFile)
                oConfigurations = oHistDoc.SelectSingleNode("Configurations")
            Else
                oConfigurations = oHistDoc.CreateElement("Configurations")
            End If

            ' 2) find the info that matches the active configuration name
            For Each reference_configuration_node As XmlNode In oConfigurations.ChildNodes
                If StrComp(reference_configuration_node.Attributes("Name").Value, Me.mstrConfigurationName, CompareMethod.Text) = 0 Then
                    oThisConfiguration = reference_configuration_node
                    Exit For
                Else
                    oThisConfiguration = Nothing
                End If
            Next

            ' 3a) create the top level node that represents the active configuration name if it does not exist
            If oThisConfiguration Is Nothing Then
                ' With no stored configuration an empty node stands in, so every prompt ends with
                ' an empty last entry. Nothing here is written back to the file.
                oThisConfiguration = oHistDoc.CreateElement("Configuration")
            End If

            oThisConfiguration.Attributes.Append(oHistDoc.CreateAttribute("Name"))
            oThisConfiguration.Attributes("Name").Value = Me.mstrConfigurationName

            For lngControlIndex = 0 To Me.PromptPanel.Controls.Count - 1
                oControl = Me.PromptPanel.Controls.Item(lngControlIndex)
                oPromptValue = Me.moPrompts.Values(oControl.Key)
                ' Every prompt on the panel starts from an empty last entry, so values missing
                ' from the file never carry over from an earlier read.
                oPromptValue.LastEntry = New Values
                oPromptValue.LastEntry.Group = ""
                oPromptValue.LastEntry.Item = ""
                oPromptValue.LastEntry = New Values


                ' After this loop oHistNode is either the matching entry or Nothing, because each
                ' non-matching pass clears it.
                For lngHistoryIndex = 0 To oThisConfiguration.ChildNodes.Count - 1
                    oHistNode = oThisConfiguration.ChildNodes.Item(lngHistoryIndex)  ' by definition, only 1 node exists
                    If StrComp(oHistNode.Attributes("Name").Value, oPromptValue.Key, CompareMethod.Text) = 0 Then
                        Exit For
                    End If
                    oHistNode = Nothing
                Next

                If Not oHistNode Is Nothing Then
                    If Not oHistNode.Attributes("Group") Is Nothing Then
                        oPromptValue.LastEntry.Group = oHistNode.Attributes("Group").Value
                    End If
                    If Not oHistNode.Attributes("Item") Is Nothing Then
                        oPromptValue.LastEntry.Item = oHistNode.Attributes("Item").Value
                    End If
                End If


            Next

        Catch ex As Exception
        Finally
            If Not oMutex Is Nothing Then
                Try
                    oMutex.ReleaseMutex()
                Catch ex As Exception
                End Try
                oMutex.Close()
                oMutex = Nothing
            End If

            oHistDoc = Nothing
        End Try


    End Sub
    ''' <summary>
    ''' There is one history file per application id under the user's local application data. For id
    ''' DCS the name is DORVERIO_DCS_PromptHistory.xml in the Settings folder. The folder is not
    ''' created here.
    ''' </summary>
    Private Function SettingsFile() As String

        Return Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\BelviMex International\Settings\" & "DORVERIO_" & mstrApplicationId & "_PromptHistory.xml"

    End Function

    ''' <summary>
    ''' Places the form on its screen's working area (the primary screen's with KeepOnPrimary).
    ''' On the first layout the last position is restored when RestoreLastPosition is set and the
    ''' anchors are not locked; otherwise Center, or the Left/Right/Top/Bottom edges, place it.
    ''' With locked anchors and no alignment the form returns to where it was first laid out.
    ''' </summary>
    Private Sub AnchorDialog()
        Dim oArea As Rectangle
        Dim eAlignment As Alignments = Me.moPrompterConfiguration.Alignment
        Dim oLocation As Point = Me.Location

        If (eAlignment And Alignments.KeepOnPrimary) = Alignments.KeepOnPrimary Then
            oArea = Screen.PrimaryScreen.WorkingArea
        Else
            oArea = Screen.GetWorkingArea(Me)
        End If

        If Me.mblnInitialized = False And Me.moPrompterConfiguration.RestoreLastPosition And Not Me.moPrompterConfiguration.LockDialogAnchors Then
            oLocation = New Point(Me.moPrompterConfiguration.LastUsedLeft, Me.moPrompterConfiguration.LastUsedTop)
        ElseIf (eAlignment And Alignments.Center) = Alignments.Center Then
            oLocation = New Point(oArea.Left + (oArea.Width - Me.Width) \ 2, oArea.Top + (oArea.Height - Me.Height) \ 2)
        ElseIf (eAlignment And (Alignments.Left Or Alignments.Right Or Alignments.Top Or Alignments.Bottom)) <> Alignments.None Then
            If (eAlignment And Alignments.Left) = Alignments.Left Then oLocation.X = oArea.Left
            If (eAlignment And Alignments.Right) = Alignments.Right Then oLocation.X = oArea.Right - Me.Width
            If (eAlignment And Alignments.Top) = Alignments.Top Then oLocation.Y = oArea.Top
            If (eAlignment And Alignments.Bottom) = Alignments.Bottom Then oLocation.Y = oArea.Bottom - Me.Height
        ElseIf Me.mblnInitialized And Me.moPrompterConfiguration.LockDialogAnchors Then
            oLocation = moStartingBounds.Location
        End If

        If (eAlignment And Alignments.KeepOnPrimary) = Alignments.KeepOnPrimary Then
            oLocation.X = Math.Max(oArea.Left, Math.Min(oLocation.X, oArea.Right - Me.Width))
            oLocation.Y = Math.Max(oArea.Top, Math.Min(oLocation.Y, oArea.Bottom - Me.Height))
        End If
        If Me.Location <> oLocation Then Me.Location = oLocation

        ' The bounds of the first layout are what LockDialogSize and LockDialogAnchors hold to.
        If Me.mblnInitialized = False Then moStartingBounds = Me.Bounds
    End Sub

    ''' <summary>
    ''' Saved only on OK.
    ''' </summary>
    Private Sub SavePromptSessionData()
        Me.moPrompterConfiguration.LastUsedTop = CInt(Me.Top)
        Me.moPrompterConfiguration.LastUsedLeft = CInt(Me.Left)
        Me.moPrompterConfiguration.LastUsedWidth = CInt(Me.Width)
        Me.moPrompterConfiguration.LastUsedHeight = CInt(Me.Height)
        Call Me.moPrompterConfiguration.SavePositions()
    End Sub

#End Region


    ''' <summary>
    ''' Only Item counts; Group may stay empty. With no prompts this returns True.
    ''' </summary>
    Private Function AllItemsEntered() As Boolean

        For Each prompter_control In Me.PromptPanel.Controls
            Dim control_instance As PrompterControl = prompter_control
            If control_instance.ResponseValues.Item.Length = 0 Then
                Return False
            End If
        Next

        ' here, all negatives were skipped
        Return True
    End Function

    ''' <summary>
    ''' Focuses the first prompt whose Item is empty and scrolls it into view. When all are filled,
    ''' focus goes to the first prompt and the panel scrolls back to the top. The control, then its
    ''' text box, then Select are called, so the caret ends in the response box.
    ''' </summary>
    Private Sub FocusMissingItem()
        ' lets determine the first missing field (that does not yet have a response key in the prompt)

        Dim oControl As PrompterControl = Nothing
        Dim blnFirst As Boolean

        blnFirst = True
        For Each oItem In Me.PromptPanel.Controls
            oControl = DirectCast(oItem, PrompterControl)
            ' if control is in list and has a valid response, skip this loop
            If oControl.ResponseValues.Item.Length = 0 Then
                ' keep displaying this message until the following rule is satisified:
                Call oControl.Focus()
                Call oControl.txtResponse.Focus()
                Call oControl.Select()
                Call Me.PromptPanel.ScrollControlIntoView(oControl)
                Return
            Else
                If blnFirst Then
                    Call oControl.Focus()
                    Call oControl.txtResponse.Focus()
                    Call oControl.Select()
                    blnFirst = False
                End If
            End If
        Next
        Me.PromptPanel.VerticalScroll.Value = 0


    End Sub
    ''' <summary>
    ''' Copies each control's values into its prompt and stamps the prompt's DialogResult. The
    ''' Values setter turns a Nothing Item or Group into an empty string in that object.
    ''' </summary>
    Private Sub UpdatePromptValues(ByVal DialogResultPosted As DialogResult)
        Dim oPrompt As Prompter.Prompt
        For Each o As PrompterControl In Me.PromptPanel.Controls
            oPrompt = Me.moPrompts.Values(o.Key)
            oPrompt.DialogResult = DialogResultPosted
            oPrompt.Values = o.ResponseValues
        Next
    End Sub

    Private Sub CreatePromptControls()
        ' adds new control created based on a prompt value
        Dim lngCounter As Integer
        Dim oControl As PrompterControl
        Dim intMaxTxtLeft As Integer
        Dim oPrompt As Prompter.Prompt


        For Each oPrompt In moPrompts
            lngCounter = lngCounter + 1
            oControl = New PrompterControl()
            oControl.Database = Me.moDatabase
            ' Each label gets an accelerator from its position: the first prompt becomes "&A. "
            ' and the second "&B. ". Past 26 prompts the characters after Z are used, and these
            ' are not letters.
            oControl.Prompt = "&" & Chr(lngCounter + 64) & ". " & oPrompt.Label
            oControl.ResponseValues = oPrompt.Values
            oControl.Database = Me.moDatabase
            oControl.SetLanguage(Me.moLanguage)
            oControl.LookupTable = oPrompt.LookupTable
            oControl.Key = oPrompt.Key
            oControl.LockTextBoxOnDBLookups = Me.moPrompterConfiguration.LockTextOnDbLookup
            oControl.OversizedText = Me.moPrompterConfiguration.UseCustomFont
            oControl.OversizedFontSize = Me.moPrompterConfiguration.CustomFontSize


            oControl.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top
            Me.PromptPanel.Controls.Add(oControl)

            ' The widest label is kept for the layout pass, which sizes every prompt's label
            ' column to it.
            If oControl.lblPrompt.Width > Me.mintMaxLabelWidth Then
                Me.mintMaxLabelWidth = oControl.lblPrompt.Width
            End If
            If oControl.txtResponse.Left > intMaxTxtLeft Then
                intMaxTxtLeft = oControl.txtResponse.Left
            End If
            AddHandler oControl.AltKeyPressed, AddressOf AltKeyPressed

        Next


    End Sub

    ''' <summary>
    ''' Index is a zero-based position among the panel's prompt controls, in creation order.
    ''' </summary>
    Private Sub AltKeyPressed(ByVal Index As Integer)
        If Index > Me.PromptPanel.Controls.Count - 1 Then
            Exit Sub
        End If
        Dim oControl As PrompterControl = Me.PromptPanel.Controls.Item(Index)
        Call oControl.Focus()
        Call oControl.txtResponse.Focus()

    End Sub

    ''' <summary>
    ''' Lays out the header, informational label, panel and prompt controls from top to bottom. With
    ''' SizeFormAsWell it also sizes the form from the content, or restores the last size.
    ''' </summary>
    Private Sub ResizeChildControls(Optional ByVal SizeFormAsWell As Boolean = True)

        ' this is the first place where, as part of the resize, we can build in the autosize.  this does not need to happen before.  if the dialog inside the resize
        ' ( the next step which is to draw the prompt information on the panels surface) has access to the final dialog size. and, this routine has access to prompt panel info
        '** done asap to allow delayed group access

        '1) compute the height of each control.  the height is set larger than the text when more than one line of prompt text exists (to enable wrapping).  in whole-pixel incriments for now
        '2) starting on the left, of family width, place each control in sequence.  as you do, capture the max width of the text window.  at the end, make the text windows that width
        '
        ' 3) next, this form will be able to access the outer-most edges, control-wide, per family.  children controls will need to be resized that are smaller.  this invalidates working with their
        '    prompt labels - their height specifically.  this must be done in a second step here because it only makes sense to do once we've resolved what ALL the prompt widths will be and also the
        '    total number of controls, their heights, and the main dialog size have already been resolved ahead of time
        ' 3) from there, we need to go look at the family of child controls on the sizing form - these are the children, after they've either been directly resized by the prompt control being resized,
        '    or indirectly
        ' 4) next, we find the maximum descendant bottom "y" location (for this one level of depth only, we assume just children), which is their bottom + ( 6 for children that don't have children; 8 for those with children.
        ' 5) now, changed the height of the panel.  change it to the largest descendent bottom computed above + the panel's autoScrollMargin.Height + 12 for the space below the bottom control. this size MUST happen on the panel because even if we have a menu for the sizing form and a status bar, the autoscrolling can only be considered for the panel controls


        ' pre-step, resize the label pairs, if applicable
        ' these are installed, on creation, withwindow visibility set to off by default

        ' on resize is the one event in which individual control resize events are disabled for resizing

        ' 6 now, empty form clears the areas where the controls are showing through the form
        ' so start with form.update()
        ' 7 this will expose having to size child panels, now, before the form itself
        ' 8 then, from where the resizing event is coming from, start with that panel, and size children from top down
        ' 9 then, the main form AND child panels will be ready to show the control and labels; they won't be visible at this time
        Dim PromptControlIndex As Integer
        ' MaxY holds the narrowest response box width from the first pass, not a vertical
        ' position. The second pass gives every response box that width so their right edges line
        ' up. -1 means nothing has been measured yet.
        Dim MaxY As Integer = -1
        Dim GrabPaneleLeftX As Integer
        Dim oChildControl As PrompterControl
        Dim intMinImageWidth As Integer
        Dim intMaxTxtWidth As Integer
        Dim intHeaderHeight As Integer
        Dim intPicHeight As Integer

        intMaxTxtWidth = 0 'default, when no dataentry required.

        ' these must be computed before the panel can be sized, because the panel size depends on this information
        Me.lblInformationalData.Visible = Me.mstrInformationalData.Length > 0 And Me.moPrompterConfiguration.ShowInformational

        Dim oRect As Rectangle
        Dim sngFontSize As Single

        If Me.moPrompterConfiguration.UseCustomFont = True Then
            ' With a custom font, the informational text uses three quarters of the size and the
            ' header one and a quarter, with the header never below 12 points. A size of 8 gives 6
            ' and 12 (10 raised to 12). A size of 16 gives 12 and 20.
            Me.lblInformationalData.Font = New Font(Me.lblInformationalData.Font.FontFamily.Name, CSng(Me.moPrompterConfiguration.CustomFontSize * 0.75), FontStyle.Regular)
            sngFontSize = CSng(Me.moPrompterConfiguration.CustomFontSize * 1.25)
            If sngFontSize < 12 Then
                sngFontSize = 12
            End If
            Me.lblHeader.Font = New Font(Me.lblHeader.Font.FontFamily.Name, sngFontSize, FontStyle.Bold)
        End If
        ' Pinning the minimum and maximum width while leaving the height at 0 lets AutoSize grow
        ' the label only downward. intHeaderHeight is therefore the wrapped text height at the
        ' form's width. AutoSize is then switched off and that height is fixed.
        Me.lblHeader.MinimumSize = New Size(Me.DisplayRectangle.Width, 0)
        Me.lblHeader.MaximumSize = New Size(Me.DisplayRectangle.Width, 0)
        Me.lblHeader.AutoSize = True
        ' The header label is measured with the translated header text set on load.
        Me.lblHeader.Text = moLanguage.Text(Me.mstrHeader)
        intHeaderHeight = Me.lblHeader.Height
        Me.lblHeader.AutoSize = False
        Me.lblHeader.MinimumSize = New Size(Me.DisplayRectangle.Width, intHeaderHeight)
        Me.lblHeader.MaximumSize = New Size(Me.DisplayRectangle.Width, intHeaderHeight)

        Me.lblHeader.Location = New Point(0, 0)

        If Me.lblInformationalData.Visible Then
            Me.lblInformationalData.MinimumSize = New Size(Me.DisplayRectangle.Width, 0)
            Me.lblInformationalData.MaximumSize = New Size(Me.DisplayRectangle.Width, 0)
            Me.lblInformationalData.AutoSize = True

            ' Reassigning the text while AutoSize is on makes the label remeasure before its
            ' height is read.
            Me.lblInformationalData.Text = Me.lblInformationalData.Text
            intPicHeight = Me.lblInformationalData.Height

            Me.lblInformationalData.AutoSize = False

            Me.lblInformationalData.Top = Me.lblHeader.Top + Me.lblHeader.Height + 2

            Me.lblInformationalData.Height = intPicHeight

            Me.lblInformationalData.MinimumSize = New Size(Me.DisplayRectangle.Width, intPicHeight)
            Me.lblInformationalData.MaximumSize = New Size(Me.DisplayRectangle.Width, intPicHeight)

            ' The panel starts 6 pixels under the lowest label and always ends 8 pixels above the
            ' OK button. Its height therefore shrinks as the header or informational text grows.
            Me.PromptPanel.Top = Me.lblInformationalData.Top + Me.lblInformationalData.Height + 6
            Me.PromptPanel.Height = btnOK.Top - 8 - Me.PromptPanel.Top
        Else
            Me.PromptPanel.Top = Me.lblHeader.Top + Me.lblHeader.Height + 6
            Me.lblInformationalData.Width = Me.PromptPanel.Width
            Me.PromptPanel.Height = btnOK.Top - 8 - Me.PromptPanel.Top

        End If
        Me.PromptPanel.VerticalScroll.Value = 0

        ' GrabPaneleLeftX is the running top of the next control. Controls stack from y=8 with 6
        ' pixels between them. Two controls 25 pixels tall land at tops 8 and 39, and the running
        ' value ends at 70.
        GrabPaneleLeftX = 8

        ' the targeted sizing is donw
        For Each oItem In Me.PromptPanel.Controls
            oChildControl = DirectCast(oItem, PrompterControl)
            oChildControl.Left = 0
            oChildControl.Top = GrabPaneleLeftX
            ' The panel's outer width differs from its display width only while a vertical scroll
            ' bar is showing. In that case each control is narrowed by the auto-scroll margin (20
            ' pixels by design) so it does not sit under the bar.
            If Me.PromptPanel.Width <> Me.PromptPanel.DisplayRectangle.Width Then
                'do this line only when the scroll bar is connected, some silly win writing logic where if its missing, say width + 20, 
                oChildControl.Width = Me.PromptPanel.Width - Me.PromptPanel.AutoScrollMargin.Width
            Else
                oChildControl.Width = Me.PromptPanel.Width  'extend right smaller to give the prompt labels space to grow. shift back down
            End If
            GrabPaneleLeftX = GrabPaneleLeftX + oChildControl.Height + 6
            ' PromptControlIndex keeps the running stack height after the last control. The
            ' auto-size step below adds it to the panel top to get the form height.
            PromptControlIndex = GrabPaneleLeftX

            '3) set the prompt label minimize to the largest text width here
            oChildControl.ResizeControls(mintMaxLabelWidth)
            If MaxY = -1 Or oChildControl.txtResponse.Width < MaxY Then
                'include the last controls missing border in the total size, MaxY
                MaxY = oChildControl.txtResponse.Width

            End If

        Next
        ' The border is kept only while a scroll bar is showing. A FixedSingle border alone makes
        ' the display width 2 pixels narrower, which is why this test subtracts 2.
        If Me.PromptPanel.BorderStyle = BorderStyle.FixedSingle Then

            If Me.PromptPanel.Width - 2 <> Me.PromptPanel.DisplayRectangle.Width Then
                Me.PromptPanel.BorderStyle = BorderStyle.FixedSingle
            Else
                Me.PromptPanel.BorderStyle = BorderStyle.None
                ' When the border is dropped, the shared response width grows by the auto-scroll
                ' margin width.
                MaxY = MaxY + Me.PromptPanel.AutoScrollMargin.Width
                'include the last controls missing border in the total size, MaxY
            End If

        Else

            If Me.PromptPanel.Width <> Me.PromptPanel.DisplayRectangle.Width Then
                Me.PromptPanel.BorderStyle = BorderStyle.FixedSingle
                MaxY = MaxY 'include the last controls missing border int he total size, MaxY

            Else
                Me.PromptPanel.BorderStyle = BorderStyle.None

            End If


        End If

        For Each oItem In Me.PromptPanel.Controls
            oChildControl = DirectCast(oItem, PrompterControl)

            'if there is a scroll bar
            If Me.PromptPanel.Width <> Me.PromptPanel.DisplayRectangle.Width Then
                'do this line only when the scroll bar is connected, some silly win writing logic where if its missing, say width + 20, 
                oChildControl.Width = Me.PromptPanel.Width - Me.PromptPanel.AutoScrollMargin.Width
            Else
                oChildControl.Width = Me.PromptPanel.Width
            End If


            '3) set the prompt label minimize to the largest text width here
            oChildControl.ResizeControls(mintMaxLabelWidth)
            'include the last controls missing border in the total size, MaxY
            oChildControl.txtResponse.Width = MaxY


        Next

        '5) now, changed the height of the panel.  change it to the largest descendent bottom computed above + the panel's autoScrollMargin.Height + 12 for the space below the bottom control. this size MUST happen on the panel because even if we have a menu for the sizing form and a status bar, the autoscrolling can only be considered for the panel controls
        If SizeFormAsWell = True Then
            Dim intFormHeightMargin As Integer
            If Me.moPrompterConfiguration.AutoSizeDialog = True Then
                oRect = Screen.GetWorkingArea(Me)
                ' First measure what the form keeps below the panel (buttons and frame), so the
                ' new height preserves it.
                intFormHeightMargin = Me.Height - (Me.PromptPanel.Top + Me.PromptPanel.Height)
                ' now, total up the amount of information under the panel control and add it.  this includes the tops of controls (PromptControlIndex), any bool offset (intoffsets) and
                intFormHeightMargin = Me.PromptPanel.Top + PromptControlIndex + intFormHeightMargin + 16
                If Me.lblInformationalData.Visible Then
                    ' One extra pixel per prompt is added while the informational label is
                    ' showing.
                    intFormHeightMargin = intFormHeightMargin + Me.PromptPanel.Controls.Count
                End If
                If intFormHeightMargin < Me.MinimumSize.Height Then intFormHeightMargin = Me.MinimumSize.Height
                If intFormHeightMargin > oRect.Height Then intFormHeightMargin = oRect.Height

                '2) starting on the left, of family width, place each control in sequence.  as you do, capture the max width of the text window.  at the end, make the text windows that width
                intMinImageWidth = 0

                For Each oItem In Me.PromptPanel.Controls
                    oChildControl = DirectCast(oItem, PrompterControl)
                    If oChildControl.LabelWidthWithoutWrapping > intMinImageWidth Then
                        'locate the largetst width label
                        Me.mintMaxLabelWidth = oChildControl.LabelWidthWithoutWrapping
                        intMinImageWidth = oChildControl.LabelWidthWithoutWrapping
                    End If
                    'recalcute pertinent control and gather information for total form calculation
                    If oChildControl.btnSelectFromDatabase.Visible Then
                        ' intMaxTxtWidth ends up holding the button width of the last control that
                        ' shows its database button. It is 0 when no control does.
                        intMaxTxtWidth = oChildControl.btnSelectFromDatabase.Width
                    End If
                Next

                'save design width
                Dim intWidthWithBtnGap As Integer = Me.moPrompterConfiguration.LastUsedWidth + intMaxTxtWidth + 16

                If intWidthWithBtnGap < Me.mintMaxLabelWidth Then intWidthWithBtnGap = Me.mintMaxLabelWidth
                ' limit the maximum used width for autosize to 1/3 the total screen width
                If intWidthWithBtnGap > oRect.Width * 0.33 Then
                    intWidthWithBtnGap = CInt(oRect.Width * 0.33)
                End If

                Me.Width = intWidthWithBtnGap + 62

                ' If the computed height would reach past the working area height, the form is
                ' moved up before the height is applied.
                If Me.Top + intFormHeightMargin > oRect.Height Then
                    Me.Top = oRect.Height - intFormHeightMargin
                    Me.Height = intFormHeightMargin
                Else
                    Me.Height = intFormHeightMargin
                End If
                ' The minimum height follows the computed height only while the dialog is under a
                ' third of the working area height. Taller dialogs fall back to a 330 by 330
                ' minimum.
                If Me.Anchor = AnchorStyles.None Then
                    'not for docking
                    If Me.Height < CInt(oRect.Height * 0.33) Then
                        'too small pixel balance check
                        Me.MinimumSize = New Size(330, intFormHeightMargin)
                    Else
                        Me.MinimumSize = New Size(330, 330)
                    End If
                End If
            End If
            ' A restored last size replaces whatever the auto-size step just computed.
            If Me.moPrompterConfiguration.RestoreLastSize Then
                ' up above the control was checked.  for the moment let's make it the default
                Me.Height = Me.moPrompterConfiguration.LastUsedHeight
                Me.Width = Me.moPrompterConfiguration.LastUsedWidth
                If Me.Anchor = AnchorStyles.None Then
                    'not for docking
                    If Me.Height < CInt(oRect.Height * 0.33) Then
                        'too small pixel balance check
                        Me.MinimumSize = New Size(330, Me.moPrompterConfiguration.LastUsedHeight)
                    Else
                        Me.MinimumSize = New Size(330, 330)
                    End If
                End If
            End If
        End If    'if sizeformaswell is true

    End Sub


    ''' <summary>
    ''' Set by the queue to the configuration name when empty. The queue treats dialogs sharing a
    ''' lock ID as one entry.
    ''' </summary>
    Friend Property OwnerLockID() As String
        Get
            Return mstrOwnerLockID

        End Get
        Set(ByVal Value As String)
            mstrOwnerLockID = Value
        End Set
    End Property

    ''' <summary>
    ''' Adds a prompt under the current configuration name. A key that matches an existing one,
    ''' ignoring case, throws. Controls are built once, in Load, so prompts must be added before the
    ''' form loads.
    ''' </summary>
    Public Function Add(ByVal Key As String, ByVal Label As String, ByVal LookupTable As LookupTables, ByVal DefaultValues As Values) As Boolean
        ' note: this error condition (duplicate key) is handled in the later classes
        Return moPrompts.Add(New Prompt(mstrConfigurationName, Key, Label, LookupTable, DefaultValues))
    End Function
    Public Function Add(ByVal Key As String, ByVal Label As String, ByVal LookupTable As LookupTables, ByVal DefaultItem As String) As Boolean
        Return moPrompts.Add(New Prompt(mstrConfigurationName, Key, Label, LookupTable, DefaultItem))
    End Function
    Public Function Add(ByVal Key As String, ByVal Label As String, ByVal LookupTable As LookupTables, ByVal DefaultItem As String, ByVal DefaultGroup As String) As Boolean
        Return moPrompts.Add(New Prompt(mstrConfigurationName, Key, Label, LookupTable, DefaultItem, DefaultGroup))
    End Function
    Public Function Add(ByVal Key As String, ByVal Label As String, ByVal LookupTable As LookupTables) As Boolean
        Return moPrompts.Add(New Prompt(mstrConfigurationName, Key, Label, LookupTable))
    End Function
    Public Function Add(ByVal Key As String, ByVal Label As String) As Boolean
        Return moPrompts.Add(New Prompt(mstrConfigurationName, Key, Label))
    End Function

    Public Property ConfigurationName() As String
        Get
            Return mstrConfigurationName
        End Get
        Set(ByVal Value As String)
            ' only create infrastrucutre if new name is diff from current name
            If StrComp(Value, mstrConfigurationName, CompareMethod.Text) = 0 Then Return
            ' The comparison above ignores case, so a change in case only keeps the old name and
            ' skips the reload.
            mstrConfigurationName = Value
            Call ResetConfigurationName()
        End Set
    End Property
    Public Property Database() As Database
        Get
            Return moDatabase
        End Get
        Set(ByVal Value As Database)
            ' A database handed in and already connected is used as is and left open on close.
            moDatabase = Value
        End Set
    End Property

    ''' <summary>
    ''' References the DSN connection string where the IDEF database is running.
    ''' </summary>
    Public Property DSN() As String
        Get
            Return mstrDSN
        End Get
        Set(ByVal Value As String)
            mstrDSN = Value
        End Set
    End Property

    Public Property RequireEntry() As Boolean
        Get
            Return Me.moPrompterConfiguration.EntryRequired
        End Get
        Set(ByVal Value As Boolean)
            ' note, the configuration selection affects this modal setting.  since configuration selection can change after the fact, this value can change after the fact.
            moPrompterConfiguration.EntryRequired = Value
            ' Hiding Cancel is one-way: setting this back to False does not show the button again.
            If Me.moPrompterConfiguration.EntryRequired Then
                Me.btnCancel.Visible = False
                ' manual entry is not required, even though it's in form data entry mode
            End If
        End Set
    End Property

    Default Public ReadOnly Property Result(ByVal Key As String) As Values
        Get
            ' Key lookup ignores case. An unknown key gives Nothing, so check for it before
            ' reading Item.
            Dim oPrompt As Prompt = moPrompts.Values(Key)
            If oPrompt Is Nothing Then
                Return Nothing
            End If
            Return oPrompt.Values
        End Get
    End Property

    Public Property KeepOnTop() As Boolean
        Get
            Return Me.moPrompterConfiguration.KeepOnTop
        End Get
        Set(ByVal Value As Boolean)
            Me.moPrompterConfiguration.KeepOnTop = Value
        End Set
    End Property

    Public Property InformationalData() As String
        Get
            Return mstrInformationalData
        End Get
        Set(ByVal Value As String)
            mstrInformationalData = Value
            Me.lblInformationalData.Text = mstrInformationalData
            ' Visibility also requires ShowInformational in the configuration.
            Me.lblInformationalData.Visible = mstrInformationalData.Trim.Length > 0 And Me.moPrompterConfiguration.ShowInformational
        End Set
    End Property

    Public Property AutoSizeDialog() As Boolean
        Get
            Return Me.moPrompterConfiguration.AutoSizeDialog
        End Get
        Set(ByVal Value As Boolean)
            Me.moPrompterConfiguration.AutoSizeDialog = Value
        End Set
    End Property

    Public Property RememberLast() As Boolean
        Get
            Return Me.moPrompterConfiguration.UseLastEntryAsDefault
        End Get
        Set(ByVal Value As Boolean)
            Me.moPrompterConfiguration.UseLastEntryAsDefault = Value
        End Set
    End Property

    Public Property Alignment() As Alignments
        Get
            Return Me.moPrompterConfiguration.Alignment
        End Get
        Set(ByVal Value As Alignments)
            Me.moPrompterConfiguration.Alignment = Value
        End Set
    End Property

#Region "Result Call"
    ''' <summary>
    ''' One prompt: its key, label, lookup table, the default offered, the values returned, and the
    ''' last entry read from history.
    ''' </summary>
    Friend Class Prompt

#Region "PromptValue"

        Private mstrLabel As String
        Private meDatabaseLookupTable As LookupTables
        Private moDefaultValues As Values
        Private moValues As Values
        Private moLastValues As Values
        Private mstrKey As String
        ''' <summary>
        ''' A prompt the dialog never stamps reads as Cancel.
        ''' </summary>
        Private meDialogResult As DialogResult = Windows.Forms.DialogResult.Cancel
        Private mstrConfigurationName As String
        Private moLastEntry As Values

#End Region

#Region "Instantiationg Code"


        Friend Sub New(ByVal ConfigurationName As String, ByVal Key As String, ByVal Label As String, ByVal LookupTable As LookupTables, ByVal DefaultValues As Values)

            mstrConfigurationName = ConfigurationName
            mstrLabel = Label
            meDatabaseLookupTable = LookupTable
            ' The caller's Values object is kept as given. Unlike the DefaultValues setter, a
            ' Nothing Item or Group is not replaced here.
            moDefaultValues = DefaultValues
            moValues = New Values
            mstrKey = Key


        End Sub
        Friend Sub New(ByVal ConfigurationName As String, ByVal Key As String, ByVal Label As String, ByVal LookupTable As LookupTables, ByVal DefaultItem As String)

            mstrConfigurationName = ConfigurationName
            mstrLabel = Label
            meDatabaseLookupTable = LookupTable
            moDefaultValues = New Values
            moDefaultValues.Item = DefaultItem
            moValues = New Values
            mstrKey = Key

        End Sub
        Friend Sub New(ByVal ConfigurationName As String, ByVal Key As String, ByVal Label As String, ByVal LookupTable As LookupTables, ByVal DefaultItem As String, ByVal DefaultGroup As String)
            mstrConfigurationName = ConfigurationName
            mstrLabel = Label
            meDatabaseLookupTable = LookupTable
            moDefaultValues = New Values
            moDefaultValues.Item = DefaultItem
            moDefaultValues.Group = DefaultGroup
            moValues = New Values
            mstrKey = Key
        End Sub
        Friend Sub New(ByVal ConfigurationName As String, ByVal Key As String, ByVal Label As String, ByVal LookupTable As LookupTables)
            mstrConfigurationName = ConfigurationName
            mstrLabel = Label
            meDatabaseLookupTable = LookupTable
            moDefaultValues = New Values
            moValues = New Values
            mstrKey = Key
        End Sub

        Friend Sub New(ByVal ConfigurationName As String, ByVal Key As String, ByVal Label As String)
            mstrConfigurationName = ConfigurationName
            mstrLabel = Label
            meDatabaseLookupTable = LookupTables.None
            moDefaultValues = New Values
            moValues = New Values
            mstrKey = Key
        End Sub

        Friend Property ConfigurationName() As String
            Get
                Return mstrConfigurationName
            End Get
            Set(ByVal Value As String)
                mstrConfigurationName = Value
            End Set
        End Property

#End Region

#Region "Public Functions"
        Friend Property LastEntry() As Values
            Get
                ' Nothing until RestoreHistoryValues has run for this prompt.
                Return moLastValues
            End Get
            Set(ByVal Value As Values)
                moLastValues = Value
            End Set
        End Property
        Friend Property Label() As String
            Get
                Return mstrLabel
            End Get
            Set(ByVal Value As String)
                mstrLabel = Value
            End Set
        End Property
        Friend Property LookupTable() As LookupTables
            Get
                Return meDatabaseLookupTable
            End Get
            Set(ByVal Value As LookupTables)
                meDatabaseLookupTable = Value
            End Set
        End Property
        Friend Property DefaultValues() As Values
            Get
                Return moDefaultValues

            End Get
            Set(ByVal Value As Values)
                moDefaultValues = Value
                ' A Nothing value throws here, because its fields are read right away.
                If moDefaultValues.Item Is Nothing Then
                    moDefaultValues.Item = ""
                End If

                If moDefaultValues.Group Is Nothing Then
                    moDefaultValues.Group = ""
                End If
            End Set
        End Property
        Friend Property Values() As Values
            Get
                Return moValues
            End Get

            Set(ByVal Value As Values)
                moValues = Value
                If moValues.Item Is Nothing Then
                    moValues.Item = ""
                End If
                If moValues.Group Is Nothing Then
                    moValues.Group = ""
                End If

            End Set
        End Property

        Friend Property DialogResult() As System.Windows.Forms.DialogResult
            Get
                Return meDialogResult
            End Get
            Set(ByVal Value As System.Windows.Forms.DialogResult)
                meDialogResult = Value
            End Set
        End Property

        Friend Property Key() As String
            Get
                Return mstrKey
            End Get
            Set(ByVal Value As String)
                mstrKey = Value
            End Set
        End Property
#End Region
    End Class

    Friend Class Prompts
        Implements System.Collections.IEnumerable

#Region "Instantiation and Private Class Variables"
        Private mcolPrompts As New Collection
        Private mePromptStyle As PromptStyles = PromptStyles.Individual
#End Region


#Region "Package Properties"
        Friend Property PromptStyle() As PromptStyles
            Get
                Return mePromptStyle
            End Get
            Set(ByVal Value As PromptStyles)
                ' for some reason make it private to prevent change.  new member decides what configuration you want.
                mePromptStyle = Value
            End Set
        End Property

        Friend ReadOnly Property Count() As Integer
            Get
                Return mcolPrompts.Count()
            End Get
        End Property

        Friend Function Add(ByVal Item As Prompt) As Boolean
            ' Nothing is refused with False. A duplicate key, compared ignoring case, throws
            ' instead of returning False.
            If Item Is Nothing Then Return False
            For Each oPrompt As Prompt In Me.mcolPrompts
                If StrComp(oPrompt.Key, Item.Key, CompareMethod.Text) = 0 Then
                    Throw New Exception("Duplicate Key - Not Allowed")
                End If
            Next
            Me.mcolPrompts.Add((Item))
            Return True
        End Function

        Friend Function Add(ByVal ConfigurationName As String, ByVal Key As String, ByVal Label As String) As Boolean
            Return Me.Add(New Prompter.Prompt(ConfigurationName, Key, Label))
        End Function
        Friend Function Add(ByVal ConfigurationName As String, ByVal Key As String, ByVal Label As String, ByVal LookupTable As LookupTables) As Boolean
            Return Me.Add(New Prompter.Prompt(ConfigurationName, Key, Label, LookupTable))
        End Function
        Friend Function Add(ByVal ConfigurationName As String, ByVal Key As String, ByVal Label As String, ByVal LookupTable As LookupTables, ByVal DefaultResponse As Values) As Boolean
            Return Me.Add(New Prompter.Prompt(ConfigurationName, Key, Label, LookupTable, DefaultResponse))
        End Function

        Friend Function Remove(ByVal Key As String) As Boolean
            Dim oPrompt As Prompt
            ' Collection indexes start at 1. Only the first match is removed, and the loop exits
            ' before the changed count matters.
            For n As Integer = 1 To mcolPrompts.Count
                oPrompt = DirectCast(mcolPrompts.Item(n), Prompt)
                If StrComp(oPrompt.Key, Key, CompareMethod.Text) = 0 Then
                    mcolPrompts.Remove(n)
                    Return True
                End If
            Next
            Return False
        End Function

        Friend Function Remove(ByVal Item As Prompt) As Boolean
            Return Me.Remove(Item.Key)
        End Function

        ''' <summary>
        ''' Linear search ignoring case; returns Nothing when the key is missing.
        ''' </summary>
        Friend Function Values(ByVal Key As String) As Prompt
            Dim oPrompt As Prompt
            For Each oPrompt In mcolPrompts
                If StrComp(oPrompt.Key, Key, CompareMethod.Text) = 0 Then
                    Return oPrompt
                End If
            Next
            Return Nothing
        End Function


#End Region

#Region "Enumertor Interface"

        Friend Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return mcolPrompts.GetEnumerator
        End Function
#End Region

#Region "Long Term Settings"
        ''' <summary>
        ''' Provides an XMLDOC-compliant string recommended for the saving
        ''' of user settings for the most recently entered prompt values. The Prompter class
        ''' will preside over saving the values to disk. This function is called from the calling
        ''' applications own persistence routine, and passed as part of the long-term
        ''' settings routine
        ''' </summary>
        Public Function GetRemembered() As String
            ' Entries are keyed by Label, not Key, so on restore two prompts with the same label
            ' both resolve to the first one. Returns Nothing when there are no prompts.
            Dim lngResponseIndex As Integer
            Dim oPromptValue As Prompt
            Dim oRememberedDoc As New Xml.XmlDocument
            Dim oRememberedRoot As Xml.XmlNode
            Dim oRememberedLeaf As Xml.XmlNode

            oRememberedRoot = oRememberedDoc.CreateElement("RememberedEntries")

            ' first, locate the index of this property value in the setting itself
            For lngResponseIndex = 1 To Me.mcolPrompts.Count
                ' each sub prompt is remembered as user preference, for ALL configurations.  as always, where more than one prompt is used, the calling application
                ' is responsible for isolating more than one prompt intended to be rmemorized together
                oPromptValue = DirectCast(Me.mcolPrompts.Item(lngResponseIndex), Prompt)
                oRememberedLeaf = oRememberedDoc.CreateElement("Value")
                oRememberedRoot.AppendChild(oRememberedLeaf)
                oRememberedLeaf.Attributes.Append(oRememberedDoc.CreateAttribute("Name"))
                oRememberedLeaf.Attributes("Name").Value = oPromptValue.Label
                oRememberedLeaf.Attributes.Append(oRememberedDoc.CreateAttribute("Group"))
                oRememberedLeaf.Attributes("Group").Value = oPromptValue.Values.Group
                oRememberedLeaf.Attributes.Append(oRememberedDoc.CreateAttribute("Item"))
                oRememberedLeaf.Attributes("Item").Value = oPromptValue.Values.Item
            Next
            oRememberedDoc = Nothing
            If oRememberedRoot.ChildNodes.Count = 0 Then
                Return Nothing
            Else
                Return oRememberedRoot.OuterXml
            End If

        End Function


        ''' <summary>
        ''' Returns False on malformed XML, a missing root, or a leaf without a Name, Group or Item
        ''' attribute. Leaves applied before the failure stay applied. Leaves whose label matches no
        ''' prompt are skipped.
        ''' </summary>
        Public Function SetRemembered(ByVal value As String) As Boolean
            Dim oRememberedDoc As New Xml.XmlDocument
            Dim oRememberedRoot As Xml.XmlNode
            Dim oRememberedLeaf As Xml.XmlNode

            Dim oPromptValue As Prompt

            oRememberedDoc.XmlResolver = Nothing

            Try
                oRememberedDoc.LoadXml(value)

                oRememberedRoot = oRememberedDoc.SelectSingleNode("RememberedEntries")
                For Each oRememberedLeaf In oRememberedRoot.ChildNodes
                    ' otherwise, find the "lookup" key property value in the original colleciton of prompt values
                    For Each oPromptValue In Me.mcolPrompts
                        If StrComp(oPromptValue.Label, oRememberedLeaf.Attributes("Name").Value, CompareMethod.Text) = 0 Then
                            ' see if there is a match between lookup key values. if so, get the result values for the incoming merge array value (if any)
                            oPromptValue.Values.Group = oRememberedLeaf.Attributes("Group").Value
                            oPromptValue.Values.Item = oRememberedLeaf.Attributes("Item").Value
                            Exit For ' found the original entry based on the unique property key value, exit the for loop
                        End If
                    Next
                Next
                ' assign the result value to the value being used by teh control.
                Return True
            Catch ex As Exception
                Return False
            Finally
                oRememberedDoc = Nothing
            End Try
        End Function
#End Region

        Public Enum PromptStyles
            Individual = 0
            Group = 1
        End Enum

    End Class
#End Region

#Region "Synchronization"
    ''' <summary>
    ''' Every prompter shown through ShowDialog in this process passes through one shared queue.
    ''' Entries are matched by OwnerLockID, ignoring case.
    ''' </summary>
    Friend Class Synchronization
        ' purpose of this class is to stack up dialogs to launch so they are not launched over the top of each other

        Private Shared malPromptQueue As ArrayList
        Private Sub New()
        End Sub

        Private Shared moSyncLockObject As Object
        Friend Shared Sub WaitForDialog(ByRef PrompterDialog As Prompter, ByVal ConfigurationName As String, ByVal Singleton As Boolean)
            ' pass back one of two conditions to Caller:  If the object running now is not the current object, wait

            If moSyncLockObject Is Nothing Then
                moSyncLockObject = New Object
                malPromptQueue = New ArrayList
            End If
            SyncLock malPromptQueue
                If PrompterDialog.OwnerLockID = "" Then
                    PrompterDialog.OwnerLockID = ConfigurationName
                End If


                ' now, detect if this form as a owner (note: if so, the next form must clear IT before it gets into the queue
                For Each x As Prompter In malPromptQueue
                    ' If this lock ID is already queued, the dialog is added behind it, not ready,
                    ' and waits until ReleaseDialog promotes it.
                    If StrComp(x.OwnerLockID, PrompterDialog.OwnerLockID, CompareMethod.Text) = 0 Then
                        PrompterDialog.mblnDone = False
                        PrompterDialog.mblnReady = False
                        malPromptQueue.Add(PrompterDialog)
                        Return
                    End If
                Next
                PrompterDialog.mblnDone = False
                PrompterDialog.mblnReady = False
                If Singleton Then
                    ' A singleton dialog is ready only if the queue was empty; otherwise it waits
                    ' until ReleaseDialog promotes it. A non-singleton dialog is ready at once but
                    ' still joins the queue, so it can hold up a later singleton.
                    PrompterDialog.mblnReady = malPromptQueue.Count = 0
                Else
                    PrompterDialog.mblnReady = True
                End If
                ' if singleton == true, and the queue is empty, we can allow this form to call show now - this add will not show the form now, in that case.  return false
                malPromptQueue.Add(PrompterDialog)
                ' if we added an item to the end of the list and ready value was set true (singleton and previously empty) we can show this sucker now.  otherwise, return false and avoid it
            End SyncLock
        End Sub
        Friend Shared Sub ReleaseDialog(ByRef PrompterDialog As Prompter)

            SyncLock malPromptQueue
                For n As Integer = 0 To malPromptQueue.Count - 1
                    Dim x As Prompter = malPromptQueue.Item(n)
                    ' Only the first entry with this lock ID is removed.
                    If StrComp(x.OwnerLockID, PrompterDialog.OwnerLockID, CompareMethod.Text) = 0 Then
                        malPromptQueue.RemoveAt(n)
                        Exit For
                    End If
                Next
                If malPromptQueue.Count = 0 Then
                    Return

                End If


                ' if singleton == true, and the queue is empty, we can allow this form to call show now - this add will not show the form now, in that case.  return false
                Dim x1 As Prompter = malPromptQueue.Item(0)
                ' The head of the queue becomes ready, and its launcher timer shows it on the next
                ' tick. A head that was already ready is simply set again.
                x1.mblnReady = True


                ' if we added an item to the end of the list and ready value was set true (singleton and previously empty) we can show this sucker now.  otherwise, return false and avoid it
            End SyncLock
        End Sub

    End Class
#End Region


    Private Function ConnectDatabase() As Boolean
        ' do not even call thsi unless the database name has been cached from the package
        If mstrDSN Is Nothing Then Return False
        If mstrDSN.Length = 0 Then Return False

        Try
            ' A connected database is borrowed and stays open on close.
            If Not moDatabase Is Nothing Then
                If moDatabase.IsConnected = True Then
                    ' we didn't create it, so we're going to leave it active for you when we're done
                    mblnCloseAfterUse = False
                    Return True
                End If
            End If

            ' it's possible a database was created, but not connected.  in this context we consider it bogus
            ' either a database doesn't exist - create and connect it to the passed-in DSN (mandatory for calling applications that create this form)
            ' or a database was made but not connected - create a new one to get it connected

            ' in both cases, create the new database here, connect it, then norm set property, which sets mfsnDB and mfHopeDB
            mblnCloseAfterUse = True
            ' From here on the form owns the connection and disconnects it on close.
            moDatabase = New Database
            moDatabase.DSN = mstrDSN
            moDatabase.UserName = "IDEF"

            ' The value passed is the number of whole minutes from a fixed base date to now, so it
            ' changes every minute. A refusal of the credentials comes back as False.
            Dim blnAuthenticated As Boolean = CBool(moDatabase.Authenticate((CInt(DateDiff(DateInterval.Minute, DateSerial(1980, 1, 1), Now())))))

            moDatabase.PostErrors(BelviMex.Interop.quameTo.DatabaseAccessErrorConstants.LogErrorsOnly)
            ' On a refusal or a failed connect the object is dropped and the session details and
            ' audit flags are cleared, so nothing from a previous connection survives.
            If Not blnAuthenticated OrElse moDatabase.Connect(4096, 0) = False Then
                moDatabase.Disconnect()
                moDatabase = Nothing
                mstrEmployeeName = ""
                mstrWorkstationName = ""
                mstrAssignedNetwork = ""
                mblnAudit = False
                mblnRFC = False
                Return False
            End If

            ' this is an exhautive search that ensures the IDEF employer with EPID == IDEF exists
            ' otherwise, database inserts will fail
            If ResolveEmplInfName(moDatabase, "IDEF").Empl = 0 Then
                Dim oEmpl As New EmplInf
                oEmpl.Epid = "IDEF"
                oEmpl.Name = "IDEF"
                oEmpl.Add(moDatabase, 0)
            End If

            Dim oMyEmpl As EmplInf = DirectCast(moDatabase.MyEmplInf(), EmplInf)
            If Not oMyEmpl Is Nothing Then
                mstrEmployeeName = oMyEmpl.Name
            End If

            Dim oMyWkst As WkstInf = DirectCast(moDatabase.MyWkstInf, WkstInf)
            If Not oMyWkst Is Nothing Then
                mstrWorkstationName = oMyWkst.Name
            End If
            Dim oMyNet As NetInf = DirectCast(moDatabase.MyNetInf, NetInf)
            If Not oMyNet Is Nothing Then
                mstrAssignedNetwork = oMyNet.Name
            End If


            Dim dbinf As New DbInf
            dbinf.Typ = 10006
            dbinf.TypFlag = SQLFlagConstants.WhereEqual

            ' RFC is only ever True together with Audit. When no record is found, both keep their
            ' previous values.
            If dbinf.Find(moDatabase, 0) Then
                ' both exist in the variable collection, so read them both out
                If dbinf.Var1 = 1 Then
                    mblnAudit = True
                Else
                    mblnAudit = False
                End If
                If dbinf.Var2 = 1 Then
                    mblnRFC = True
                Else
                    mblnRFC = False
                End If
                If mblnAudit = False Then
                    mblnRFC = False
                End If
            End If


            ' marks database as not needing to be disconnected on unload.  all new databases must be disconnected, while all preexisting ones should remain active
            Return True

        Catch ex As Exception
            ' if database isn't running, this is the event that will kick in.  we could show an error, but in reality,
            ' the host application should be checking for this database.  in most cases, it will have done so itself.

            If Not moDatabase Is Nothing Then moDatabase.Disconnect()
            ' After an exception the form has no database, and the prompts then get Nothing.
            moDatabase = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the search object whether or not a row was found. The caller tests Empl = 0 to mean
    ''' not found.
    ''' </summary>
    Private Function ResolveEmplInfName(ByVal Database As Database, ByVal Name As String) As EmplInf
        Dim oEmplInf As New EmplInf
        oEmplInf.Epid = Name
        oEmplInf.EpidFlag = SQLFlagConstants.WhereEqual
        oEmplInf.Find(Database, 0)
        Return oEmplInf
    End Function

    ''' <summary>
    ''' Stopping the timer and clearing mblnReady first makes the form show only once. The handler
    ''' then stays in the loop below until the dialog is done, so this tick does not return while
    ''' the form is open.
    ''' </summary>
    Private Sub tmrLauncher_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrLauncher.Tick
        If Not mblnReady Then Return
        Me.tmrLauncher.Stop()
        mblnReady = False
        ' this is enough to trigger the ready event on the global collection, which will show this call if its waiting its turn
        Me.Show()

        ' this gets cleared in the form closing event
        While mblnDone = False
            Application.DoEvents()
            Threading.Thread.Sleep(250)
            ' mblnDone gets set in the onResponse routines below.
        End While

    End Sub

    Private Sub InformBubble()
        moNotifyIcon = New NotifyIcon() ' this will inform the user we have a message waiting
        Dim hIcon As IntPtr = My.Resources.ProFicient_DMS.GetHicon
        moNotifyIcon.Icon = DirectCast(System.Drawing.Icon.FromHandle(hIcon).Clone(), System.Drawing.Icon)
        ' Without user32 (not Windows) the handle is left to the run time.
        Try
            DestroyIcon(hIcon)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
        End Try
        ' NotifyIcon.Text rejects text longer than 63 characters, so the text is cut to that
        ' length.
        Dim strTip As String = moLanguage.Text("1071|Data Entry") & ": " & Me.mstrConfigurationName
        If strTip.Length > 63 Then strTip = strTip.Substring(0, 63)
        moNotifyIcon.Text = strTip ' will get overwritten if multiple balloons pop up on the same screen without being removed
        ' this is problematic if the notification goes over the top and is never cleared (eg RTM CO screen tries to add second prompter by handing it the lot prompt before the screen as cleared

        moNotifyIcon.Visible = True
        ' The timeout is in milliseconds; Windows may apply its own display time instead.
        moNotifyIcon.ShowBalloonTip(5000, "ProFicient Data Collection Service", moLanguage.Text("3169|Manual Data Entry") & vbCrLf & Me.mstrConfigurationName, ToolTipIcon.Info)   ' adjust this later so it shows the option we need

    End Sub


    Private Sub moNotifyIcon_BalloonTipClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles moNotifyIcon.BalloonTipClicked

        ' Any click on the balloon or the icon brings the waiting dialog forward.
        Me.BringToFront()
        Me.Activate()

    End Sub

    Private Sub moNotifyIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles moNotifyIcon.Click

        Me.BringToFront()
        Me.Activate()

    End Sub

    Private Sub moNotifyIcon_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles moNotifyIcon.MouseClick

        Me.BringToFront()
        Me.Activate()

    End Sub

End Class
