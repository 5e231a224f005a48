' Builds and shows a modal message box whose message, caption and button captions are passed
' through a Globalization.Language object before display. The ShowMessageBox overloads each store
' one setting and call the next shorter overload, ending in the parameterless one. That one sets
' the icon, creates the buttons, sets the translated text and then sizes the form, in that order,
' before calling ShowDialog. Sizing depends on the text already being in place: the width comes
' from the measured message, the caption and the system caption font read through
' SystemParametersInfo, and the height comes from the wrapped message height.
Option Explicit On 

Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Friend Class frmLanguageAwareMessageBox


#Region " Private - Private Enums "

    ''' <summary>
    ''' Action code passed to SystemParametersInfo; 41 is the Win32 SPI_GETNONCLIENTMETRICS action,
    ''' which fills a NONCLIENTMETRICS structure.
    ''' </summary>
    Private Enum SystemParameterType As Integer
        GETNONCLIENTMETRICS = 41
    End Enum

    ''' <summary>
    ''' Length of the fixed face-name buffer in LOGFONT; the marshalled array must be exactly this
    ''' long or every later field in NONCLIENTMETRICS is read at the wrong offset.
    ''' </summary>
    Private Const LF_FACESIZE As Integer = 32
#End Region

#Region " Private - API Declarations "

    'The Windows API function used to get the System Parameters Information 
    Private Declare Function SystemParametersInfo Lib "USER32" _
    Alias "SystemParametersInfoA" (ByVal SystemParameter As SystemParameterType, _
    ByVal uParam As Integer, ByRef NCMParam As NONCLIENTMETRICS, _
    ByVal fuWinIni As Integer) As Integer

#End Region

#Region " Private - TypeDefs and Structures "

    ' These are the typedefs' used in the API call 
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
     Private Structure NONCLIENTMETRICS
        ''' <summary>
        ''' Must hold the marshalled size of the whole structure before the API call;
        ''' GetDialogCaptionFontHeight sets it from Marshal.SizeOf.
        ''' </summary>
        Public ThisStructureSize As Integer
        Public BorderWidth As Integer
        Public ScrollWidth As Integer
        Public ScrollHeight As Integer
        Public CaptionWidth As Integer
        Public CaptionHeight As Integer
        Public CaptionFont As LOGFONT
        Public SmallCaptionButtonWidth As Integer
        Public SmallCaptionButtonHeight As Integer
        Public SmallCaptionFont As LOGFONT
        Public MenuWidth As Integer
        Public MenuHeight As Integer
        Public MenuFont As LOGFONT
        Public StatusFont As LOGFONT
        Public MessageFont As LOGFONT
    End Structure

    ''' <summary>
    ''' Field order and sizes follow the ANSI Win32 LOGFONT layout (five Integers, eight Bytes, then
    ''' a 32-character name), because the structure is filled directly by native code and passed to
    ''' Font.FromLogFont.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Private Structure LOGFONT
        Public LogicalFontHeight As Integer
        Public LogicalFontWidth As Integer
        Public LogicalFontEscapement As Integer
        Public LogicalFontOrientation As Integer
        Public LogicalFontWeight As Integer
        Public LogicalFontItalic As Byte
        Public LogicalFontUnderline As Byte
        Public LogicalFontStrikeOut As Byte
        Public LogicalFontCharSet As Byte
        Public LogicalFontOutPrecision As Byte
        Public LogicalFontClipPrecision As Byte
        Public LogicalFontQuality As Byte
        Public LogicalFontPitchAndFamily As Byte
        ''' <summary>
        ''' Marshalled as an inline array of LF_FACESIZE ANSI characters; unused positions come back
        ''' as null characters, which GetDialogCaptionFontHeight strips.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=LF_FACESIZE), VBFixedString(32)> Public LogicalFontFaceName() As Char
    End Structure


#End Region


    Private mstrMessage As String = ""
    Private mstrCaption As String = ""
    ''' <summary>
    ''' Chooses which buttons SetButtonStyle creates, how Escape is answered, and the minimum width
    ''' through GetNumberOfButtons.
    ''' </summary>
    Private meButtons As Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons = Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.OKOnlyButton
    ''' <summary>
    ''' Drives which picture box is shown, where the text starts (x = 58 with an icon, 12 without)
    ''' and which margin and minimum width are used for sizing.
    ''' </summary>
    Private meIconStyle As Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle = Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.NoIcons
    ''' <summary>
    ''' Only Button1 versus anything else matters for two-button sets; three-button sets also
    ''' distinguish Button2.
    ''' </summary>
    Private meDefaultButton As System.Windows.Forms.MessageBoxDefaultButton = Windows.Forms.MessageBoxDefaultButton.Button1
    Private moOptions As System.Windows.Forms.MessageBoxOptions = Windows.Forms.MessageBoxOptions.DefaultDesktopOnly
    Private mboolDisplayHelp As Boolean = False
    ''' <summary>
    ''' Created on demand as a default Language if nothing was assigned before the box is shown.
    ''' </summary>
    Private moLanguage As Globalization.Language = Nothing
    ''' <summary>
    ''' These stay Nothing unless the chosen button set creates them, so only some are non-Nothing
    ''' at any time.
    ''' </summary>
    Private cmdOK As Button = Nothing
    Private cmdCancel As Button = Nothing
    Private cmdYes As Button = Nothing
    Private cmdNo As Button = Nothing
    Private cmdAbort As Button = Nothing
    Private cmdRetry As Button = Nothing
    Private cmdIgnore As Button = Nothing
    ''' <summary>
    ''' Updated by every click handler; the value callers receive comes from ShowDialog, which takes
    ''' it from the clicked button's DialogResult property.
    ''' </summary>
    Private meDialogResult As Windows.Forms.DialogResult = Windows.Forms.DialogResult.Cancel
    Private mboolSizable As Boolean = False
    ''' <summary>
    ''' In the shown code this only makes the form TopMost when ShowMessageBox runs.
    ''' </summary>
    Private mboolSystemModal As Boolean = False

    ''' <summary>
    ''' Re-evaluates the vertical scrollbar whenever the user or SetDialogSize changes the form
    ''' size.
    ''' </summary>
    Private Sub frmLanguageAwareMessageBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        EnableScrollbarsIfNecessary()
    End Sub

    ''' <summary>
    ''' Maps Escape to the least committal answer of the current set: OK when OK is the only choice,
    ''' No for Yes/No, Ignore for Abort/Retry/Ignore, otherwise Cancel. Setting DialogResult on a
    ''' form shown by ShowDialog closes it.
    ''' </summary>
    Private Sub frmLanguageAwareMessageBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Select Case meButtons
                Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.OKOnlyButton
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.OKCancelButtons
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.YesNoButtons
                    Me.DialogResult = Windows.Forms.DialogResult.No
                Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.RetryCancelButtons
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.YesNoCancelButtons
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.AbortRetryIgnoreButtons
                    Me.DialogResult = Windows.Forms.DialogResult.Ignore
                ' An unknown set leaves the result unchanged, so Escape does not close the form.
                Case Else
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Detaches the click handlers added in SetButtonStyle. Buttons not used by the current set are
    ''' still Nothing, and the empty Catch absorbs the exception RemoveHandler raises on them, which
    ''' ends the remaining removals at that point.
    ''' </summary>
    Private Sub frmLanguageAwareMessageBox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            RemoveHandler cmdOK.Click, AddressOf cmdOK_Click
            RemoveHandler cmdCancel.Click, AddressOf cmdCancel_Click
            RemoveHandler cmdYes.Click, AddressOf cmdYes_Click
            RemoveHandler cmdNo.Click, AddressOf cmdNo_Click
            RemoveHandler cmdAbort.Click, AddressOf cmdAbort_Click
            RemoveHandler cmdRetry.Click, AddressOf cmdRetry_Click
            RemoveHandler cmdIgnore.Click, AddressOf cmdIgnore_Click
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Read only by ShowMessageBox, so it must be set before the box is shown.
    ''' </summary>
    Public Property SystemModal() As Boolean
        Get
            Return mboolSystemModal
        End Get
        Set(ByVal value As Boolean)
            mboolSystemModal = value
        End Set
    End Property
    ''' <summary>
    ''' Applied in SetDialogSize after the size has been computed: Sizable border when True,
    ''' FixedDialog otherwise.
    ''' </summary>
    Public Property Sizable() As Boolean
        Get
            Return mboolSizable
        End Get
        Set(ByVal value As Boolean)
            mboolSizable = value
        End Set
    End Property

#Region " Public Properties "

    ''' <summary>
    ''' Supplies the translation used for the message, caption and button captions; if left Nothing
    ''' a default Language is created when needed.
    ''' </summary>
    Friend Property Language() As Globalization.Language
        Get
            Return moLanguage
        End Get
        Set(ByVal Value As Globalization.Language)
            moLanguage = Value
        End Set
    End Property

    Public Property Message() As String
        Get
            Return mstrMessage
        End Get
        Set(ByVal Value As String)
            mstrMessage = Value
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return mstrCaption
        End Get
        Set(ByVal Value As String)
            mstrCaption = Value
        End Set
    End Property

    Public Property Buttons() As Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons
        Get
            Return meButtons
        End Get
        Set(ByVal Value As Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons)
            meButtons = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as MessageBoxIcon but stored in the own icon-style enum, so values move between the
    ''' two by their numeric value.
    ''' </summary>
    Public Property IconStyle() As System.Windows.Forms.MessageBoxIcon
        Get
            Return meIconStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.MessageBoxIcon)
            meIconStyle = Value
        End Set
    End Property

    ''' <summary>
    ''' Decides which button gets focus; it is read only while buttons are being created.
    ''' </summary>
    Public Property DefaultButton() As System.Windows.Forms.MessageBoxDefaultButton
        Get
            Return meDefaultButton
        End Get
        Set(ByVal Value As System.Windows.Forms.MessageBoxDefaultButton)
            meDefaultButton = Value
        End Set
    End Property

    Public Property Options() As System.Windows.Forms.MessageBoxOptions
        Get
            Return moOptions
        End Get
        Set(ByVal Value As System.Windows.Forms.MessageBoxOptions)
            moOptions = Value
        End Set
    End Property

    Public Property DisplayHelp() As Boolean
        Get
            Return mboolDisplayHelp
        End Get
        Set(ByVal Value As Boolean)
            mboolDisplayHelp = Value
        End Set
    End Property

#End Region

#Region " Public Constructors "

    ''' <summary>
    ''' Hides the text box border so the message reads as plain dialog text rather than an edit
    ''' field.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
        'This control needs to be set / toggled depending on whether we are displaying text or a listbox
        txtMessage.BorderStyle = BorderStyle.None
    End Sub

    ''' <summary>
    ''' Converts the WinForms icon value into the own icon-style enum by numeric value; unlike the
    ''' parameterless constructor it leaves the text box border as the designer set it.
    ''' </summary>
    Public Sub New(ByVal IconStyle As Windows.Forms.MessageBoxIcon)
        MyBase.New()

        Me.InitializeComponent()
        meIconStyle = CType(IconStyle, Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle)
    End Sub

#End Region

#Region " Show MessageBox Overloads "

    ''' <summary>
    ''' Ends every overload chain. The language is created first because later steps translate text.
    ''' SetIconStyle runs before SetButtonStyle and sizing because it positions the text box.
    ''' SetDialogText must come before SetDialogSize since sizing measures the translated message
    ''' and caption.
    ''' </summary>
    Public Function ShowMessageBox() As System.Windows.Forms.DialogResult
        If moLanguage Is Nothing Then
            moLanguage = New Globalization.Language
        End If

        If mboolSystemModal Then
            Me.TopMost = True
        End If

        ' SetButtonStyle lays buttons out against the current form size; SetDialogSize then
        ' resizes the form, and each button's Bottom anchor carries it along.
        SetIconStyle()
        SetButtonStyle()
        SetDialogText()
        SetDialogSize()

        Return Me.ShowDialog()

    End Function

    ''' <summary>
    ''' Stores the message and, when no caption has been set (Nothing or empty), uses the
    ''' application title taken from assembly information.
    ''' </summary>
    Public Function ShowMessageBox(ByVal Message As String) As System.Windows.Forms.DialogResult
        mstrMessage = Message
        If String.IsNullOrEmpty(mstrCaption) = True Then
            mstrCaption = My.Application.Info.Title
        End If
        Return ShowMessageBox()
    End Function

    ''' <summary>
    ''' Sets the caption before delegating, so an empty caption argument still falls back to the
    ''' application title in the next overload.
    ''' </summary>
    Public Function ShowMessageBox(ByVal Message As String, ByVal Caption As String) As System.Windows.Forms.DialogResult
        mstrCaption = Caption
        Return ShowMessageBox(Message)
    End Function

    Public Function ShowMessageBox(ByVal Message As String, _
                                   ByVal Caption As String, _
                                   ByVal IconStyle As Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle) As System.Windows.Forms.DialogResult

        meIconStyle = IconStyle
        Return ShowMessageBox(Message, Caption)
    End Function

    Public Function ShowMessageBox(ByVal Message As String, _
                              ByVal Caption As String, _
                              ByVal IconStyle As Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle, _
                              ByVal Buttons As Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons) As System.Windows.Forms.DialogResult

        meButtons = Buttons
        Return ShowMessageBox(Message, Caption, IconStyle)
    End Function

    Public Function ShowMessageBox(ByVal Message As String, _
                                   ByVal Caption As String, _
                                   ByVal IconStyle As Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle, _
                                   ByVal Buttons As Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons, _
                                   ByVal Sizable As Boolean) As System.Windows.Forms.DialogResult

        mboolSizable = Sizable
        Return ShowMessageBox(Message, Caption, IconStyle, Buttons)

    End Function

    ''' <summary>
    ''' Each longer overload stores its extra setting and delegates to the next shorter one; for
    ''' example the six-argument form sets SystemModal, then Sizable, Buttons, IconStyle, Caption
    ''' and Message in turn before the parameterless overload shows the form.
    ''' </summary>
    Public Function ShowMessageBox(ByVal Message As String, _
                                   ByVal Caption As String, _
                                   ByVal IconStyle As Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle, _
                                   ByVal Buttons As Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons, _
                                   ByVal Sizable As Boolean, _
                                   ByVal SystemModal As Boolean) As System.Windows.Forms.DialogResult
        mboolSystemModal = SystemModal
        Return ShowMessageBox(Message, Caption, IconStyle, Buttons, Sizable)

    End Function

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Translates both strings through the language object; the form caption set here is what
    ''' GetDialogCaptionFontHeight later measures.
    ''' </summary>
    Private Sub SetDialogText()
        If moLanguage Is Nothing Then
            moLanguage = New Globalization.Language
        End If

        txtMessage.Text = moLanguage.Text(mstrMessage)
        MyBase.Text = moLanguage.Text(mstrCaption)

    End Sub

    ''' <summary>
    ''' All four icon pictures share the point (12, 12) and at most one is made visible, so they
    ''' never overlap on screen.
    ''' </summary>
    Private Sub SetIconStyle()
        txtMessage.Left = 58
        picIconCritical.Visible = False
        picIconInformation.Visible = False
        picIconExclamation.Visible = False
        picIconQuestion.Visible = False

        picIconCritical.Location = New Point(12, 12)
        picIconInformation.Location = New Point(12, 12)
        picIconExclamation.Location = New Point(12, 12)
        picIconQuestion.Location = New Point(12, 12)

        Select Case meIconStyle
            Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.Critical
                picIconCritical.Visible = True

            Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.Exclamation
                picIconExclamation.Visible = True

            Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.Information
                picIconInformation.Visible = True

            Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.Question
                picIconQuestion.Visible = True

            Case Else ' no icons
                ' With no icon the text moves to the left margin and is widened to the form width
                ' minus 32; later width changes go through Me.Width in SetDialogWidth.
                txtMessage.Left = 12

                txtMessage.Width = Me.Width - 32

        End Select
    End Sub

    ''' <summary>
    ''' Creates only the buttons of the chosen set through AddButton, giving each its position index
    ''' and the set size so they centre as a row. Each button's DialogResult lets ShowDialog close
    ''' the form with that value when clicked, and its click handler also records the choice.
    ''' </summary>
    Private Sub SetButtonStyle()
        Try
            Select Case meButtons
                Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.OKOnlyButton
                    cmdOK = AddButton(System.Windows.Forms.DialogResult.OK, "301|OK", 1, 1)
                    cmdOK.DialogResult = Windows.Forms.DialogResult.OK
                    AddHandler cmdOK.Click, AddressOf cmdOK_Click
                    cmdOK.Select()
                Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.OKCancelButtons
                    cmdOK = AddButton(System.Windows.Forms.DialogResult.OK, "301|OK", 1, 2)
                    cmdOK.DialogResult = Windows.Forms.DialogResult.OK
                    AddHandler cmdOK.Click, AddressOf cmdOK_Click

                    cmdCancel = AddButton(System.Windows.Forms.DialogResult.Cancel, "302|Cancel", 2, 2)
                    cmdCancel.DialogResult = Windows.Forms.DialogResult.Cancel
                    AddHandler cmdCancel.Click, AddressOf cmdCancel_Click

                    ' Select gives focus to the default button so Enter activates it; any default
                    ' other than Button1 focuses the second button in two-button sets.
                    If meDefaultButton = Windows.Forms.MessageBoxDefaultButton.Button1 Then
                        cmdOK.Select()
                    Else
                        cmdCancel.Select()
                    End If
                Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.RetryCancelButtons
                    cmdRetry = AddButton(System.Windows.Forms.DialogResult.Retry, "2320|Retry", 1, 2)
                    cmdRetry.DialogResult = Windows.Forms.DialogResult.Retry
                    AddHandler cmdRetry.Click, AddressOf cmdRetry_Click

                    cmdCancel = AddButton(System.Windows.Forms.DialogResult.Cancel, "302|Cancel", 2, 2)
                    cmdCancel.DialogResult = Windows.Forms.DialogResult.Cancel
                    AddHandler cmdCancel.Click, AddressOf cmdCancel_Click


                    If meDefaultButton = Windows.Forms.MessageBoxDefaultButton.Button1 Then
                        cmdRetry.Select()
                    Else
                        cmdCancel.Select()
                    End If

                Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.YesNoButtons
                    cmdYes = AddButton(System.Windows.Forms.DialogResult.Yes, "496|Yes", 1, 2)
                    cmdYes.DialogResult = Windows.Forms.DialogResult.Yes
                    AddHandler cmdYes.Click, AddressOf cmdYes_Click

                    cmdNo = AddButton(System.Windows.Forms.DialogResult.No, "497|No", 2, 2)
                    cmdNo.DialogResult = Windows.Forms.DialogResult.No
                    AddHandler cmdNo.Click, AddressOf cmdNo_Click

                    If meDefaultButton = Windows.Forms.MessageBoxDefaultButton.Button1 Then
                        cmdYes.Select()
                    Else
                        cmdNo.Select()
                    End If


                Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.AbortRetryIgnoreButtons
                    cmdAbort = AddButton(System.Windows.Forms.DialogResult.Abort, "2321|Abort", 1, 3)
                    cmdAbort.DialogResult = Windows.Forms.DialogResult.Abort
                    AddHandler cmdAbort.Click, AddressOf cmdAbort_Click

                    cmdRetry = AddButton(System.Windows.Forms.DialogResult.Retry, "2320|Retry", 2, 3)
                    cmdRetry.DialogResult = Windows.Forms.DialogResult.Retry
                    AddHandler cmdRetry.Click, AddressOf cmdRetry_Click

                    cmdIgnore = AddButton(System.Windows.Forms.DialogResult.Ignore, "2319|Ignore", 3, 3)
                    cmdIgnore.DialogResult = Windows.Forms.DialogResult.Ignore
                    AddHandler cmdIgnore.Click, AddressOf cmdIgnore_Click

                    ' Three-button sets map Button1, Button2 and anything else to the first,
                    ' second and third buttons.
                    If meDefaultButton = Windows.Forms.MessageBoxDefaultButton.Button1 Then
                        cmdAbort.Select()
                    ElseIf meDefaultButton = Windows.Forms.MessageBoxDefaultButton.Button2 Then
                        cmdRetry.Select()
                    Else
                        cmdIgnore.Select()
                    End If

                Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.YesNoCancelButtons
                    cmdYes = AddButton(System.Windows.Forms.DialogResult.Yes, "496|Yes", 1, 3)
                    cmdYes.DialogResult = Windows.Forms.DialogResult.Yes
                    AddHandler cmdYes.Click, AddressOf cmdYes_Click

                    cmdNo = AddButton(System.Windows.Forms.DialogResult.No, "497|No", 2, 3)
                    cmdNo.DialogResult = Windows.Forms.DialogResult.No
                    AddHandler cmdNo.Click, AddressOf cmdNo_Click

                    cmdCancel = AddButton(System.Windows.Forms.DialogResult.Cancel, "302|Cancel", 3, 3)
                    cmdCancel.DialogResult = Windows.Forms.DialogResult.Cancel
                    AddHandler cmdCancel.Click, AddressOf cmdCancel_Click

                    If meDefaultButton = Windows.Forms.MessageBoxDefaultButton.Button1 Then
                        cmdYes.Select()
                    ElseIf meDefaultButton = Windows.Forms.MessageBoxDefaultButton.Button2 Then
                        cmdNo.Select()
                    Else
                        cmdCancel.Select()
                    End If

                ' An unrecognised set raises ArgumentException, so no buttons are added and
                ' ShowMessageBox never reaches ShowDialog.
                Case Else
                    Throw New ArgumentException("Invalid Buttons Parameter")
            End Select
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

#Region " Buttons Click Event Handlers "

    ''' <summary>
    ''' Records the answer and closes the form; the returned result still comes from the button's
    ''' DialogResult.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        meDialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        meDialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdYes_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        meDialogResult = Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub cmdNo_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        meDialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    Private Sub cmdAbort_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        meDialogResult = Windows.Forms.DialogResult.Abort
        Me.Close()
    End Sub

    Private Sub cmdRetry_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        meDialogResult = Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub

    Private Sub cmdIgnore_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        meDialogResult = Windows.Forms.DialogResult.Ignore
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Creates one 75 x 23 button, translates its caption, places it in the row and adds it to the
    ''' form. Index is 1-based within a row of TotalButtonCount buttons.
    ''' </summary>
    Private Function AddButton(ByVal ButtonType As System.Windows.Forms.DialogResult, ByVal Caption As String, ByVal Index As Integer, ByVal TotalButtonCount As Integer) As System.Windows.Forms.Button
        Try
            Dim cmdNew As New Button

            Select Case ButtonType
                Case Windows.Forms.DialogResult.Abort
                    cmdNew.Name = "cmdAbort"
                Case Windows.Forms.DialogResult.Cancel
                    cmdNew.Name = "cmdCancel"
                Case Windows.Forms.DialogResult.Ignore
                    cmdNew.Name = "cmdIgnore"
                Case Windows.Forms.DialogResult.No
                    cmdNew.Name = "cmdNo"
                Case Windows.Forms.DialogResult.OK
                    cmdNew.Name = "cmdOK"
                Case Windows.Forms.DialogResult.Retry
                    cmdNew.Name = "cmdRetry_Click"
                Case Windows.Forms.DialogResult.Yes
                    cmdNew.Name = "cmdYes_Click"
            End Select

            ' Also set by the caller after return; assigning it here makes the button close the
            ' modal form with this result.
            cmdNew.DialogResult = ButtonType

            If moLanguage Is Nothing Then
                moLanguage = New Globalization.Language
            End If

            cmdNew.Text = moLanguage.Text(Caption)
            cmdNew.Size = New Size(75, 23)
            ' Horizontal placement is computed against the form's current client width, which
            ' SetDialogSize changes afterwards.
            cmdNew.Left = CalulateButtonLeft(75, Index, TotalButtonCount)
            ' Places the top edge 69 pixels above the bottom of the outer form height, which
            ' includes the border and title bar.
            cmdNew.Top = Me.Height - 69
            Me.Controls.Add(cmdNew)
            ' With only Bottom set, WinForms moves the button with the bottom edge and, lacking
            ' Left and Right, shifts it by half of any width change, keeping the row centred when
            ' SetDialogSize resizes the form.
            cmdNew.Anchor = AnchorStyles.Bottom
            cmdNew.Visible = True
            Return cmdNew
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Centres a row of equal buttons separated by 6 pixels and returns the left edge of the button
    ''' at Index. Example: client width 300, two 75-pixel buttons: row width 2 * 75 + 6 = 156, first
    ''' left 150 - 78 = 72, second left 72 + 81 = 153.
    ''' </summary>
    Private Function CalulateButtonLeft(ByVal ButtonWidth As Integer, ByVal Index As Integer, ByVal TotalButtonCount As Integer) As Integer
        Dim midPoint As Integer = Me.ClientSize.Width
        Dim iReturn As Integer
        Dim buttonSpacing As Integer = 6
        Dim maxGapBetweenButtons As Integer
        Dim maxWidthOfButtons As Integer
        Dim totalSpacingWidth As Integer

        maxGapBetweenButtons = TotalButtonCount - 1
        totalSpacingWidth = maxGapBetweenButtons * buttonSpacing

        maxWidthOfButtons = TotalButtonCount * ButtonWidth

        Dim totalWidthOfAllButtons As Integer = maxWidthOfButtons + totalSpacingWidth

        ' The / operator yields a Double, so assigning to the Integer rounds any half-pixel
        ' result.
        iReturn = midPoint / 2 - totalWidthOfAllButtons / 2

        Dim counter As Integer
        ' Adds one button width plus spacing for each button before Index; Index 1 skips the loop
        ' and keeps the row start.
        For counter = 2 To Index
            iReturn += ButtonWidth + buttonSpacing
        Next

        Return iReturn
    End Function

    ''' <summary>
    ''' Width is set first, then height from the measured message, then the scrollbar is decided
    ''' against the resulting text box height, and only then is the border style applied.
    ''' </summary>
    Private Sub SetDialogSize()
        SetDialogWidth()
        SetDialogHeight()
        EnableScrollbarsIfNecessary()

        If mboolSizable Then
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
        Else
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        End If

    End Sub

    ''' <summary>
    ''' Takes the wider of the message width plus margin (clamped between the button-based minimum
    ''' and 853) and the measured caption width. Example without icon: a 100-pixel message gives
    ''' 125, raised to 225 for one button; a 900-pixel message gives 925, above 853 - 25 = 828, so
    ''' the width becomes 853.
    ''' </summary>
    Private Sub SetDialogWidth()
        Dim iDialogWidth As Integer
        Dim iMinimumDialogWidth As Integer
        Dim iMarginAroundText As Integer
        Dim iMaxiumDialogWidth As Integer
        Dim iCaptionFontHeight As Integer

        iDialogWidth = GetMaximumLineWidth()
        iMinimumDialogWidth = GetMinimumDialogWidth()

        iMarginAroundText = GetMarginAroundText()
        iMaxiumDialogWidth = 853 - iMarginAroundText

        iCaptionFontHeight = GetDialogCaptionFontHeight()

        iDialogWidth += iMarginAroundText
        ' The caption comparison comes first and bypasses both limits, so a long caption can make
        ' the form wider than 853 or narrower than the minimum.
        If iCaptionFontHeight > iDialogWidth Then
            Me.Width = iCaptionFontHeight
        Else
            ' The cap is compared against 853 less the margin, but when exceeded the form is set
            ' to the full 853.
            If iDialogWidth > iMaxiumDialogWidth Then
                Me.Width = 853
            ElseIf iDialogWidth < iMinimumDialogWidth Then
                Me.Width = iMinimumDialogWidth
            Else
                Me.Width = iDialogWidth
            End If
        End If

    End Sub

    ''' <summary>
    ''' Client height is the wrapped text height plus fixed spacing 12 + 15 + 24 + 10 = 61. Example:
    ''' text 40 pixels high gives a client height of 101. The result is capped at the screen's
    ''' working-area height less 200, leaving longer text to the scrollbar.
    ''' </summary>
    Private Sub SetDialogHeight()
        Dim iTextHeight As Integer
        Dim iTopMargin As Integer = 12
        Dim iButtonsStd As Integer = 24
        Dim iBottomMargin As Integer = 15
        Dim iExtraBottom As Integer = 10
        Dim iDialogHeight As Integer = 0
        Dim iMaxDialogHeight As Integer

        iTextHeight = GetTextHeight()

        iDialogHeight = 0
        iDialogHeight += iTopMargin
        iDialogHeight += iTextHeight
        iDialogHeight += iBottomMargin
        iDialogHeight += iButtonsStd
        iDialogHeight += iExtraBottom

        ' Working-area height excludes the taskbar; the cap applies to the client area, not the
        ' outer form.
        iMaxDialogHeight = My.Computer.Screen.WorkingArea.Height - 200 'bug: System mssg windows when TopMost=True

        If iDialogHeight > iMaxDialogHeight Then
            Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, iMaxDialogHeight)
        Else
            Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, iDialogHeight)
        End If

    End Sub

    ''' <summary>
    ''' The returned height comes from the second, bounded measurement, where text wraps at the text
    ''' box width plus 8 within a 2000-pixel tall box; the Single result is rounded into an Integer.
    ''' </summary>
    Private Function GetTextHeight() As Integer
        Dim iTextHeight As Integer = 0
        Dim proposedSize As Size

        Using oTextGraphics As Graphics = txtMessage.CreateGraphics()
            iTextHeight = oTextGraphics.MeasureString(txtMessage.Text, txtMessage.Font).Height
            proposedSize = New Size(txtMessage.Size.Width + 8, 2000)

            iTextHeight = oTextGraphics.MeasureString(txtMessage.Text, txtMessage.Font, proposedSize).Height
        End Using

        Return iTextHeight
    End Function

    ''' <summary>
    ''' Counts pieces of the string after splitting; an empty string still yields one piece.
    ''' </summary>
    Private Function GetLineCount(ByVal StringToExamine As String) As Integer
        Dim vWorkStr() As String
        vWorkStr = StringToExamine.Split(ControlChars.NewLine)
        Return vWorkStr.Length
    End Function

    ''' <summary>
    ''' Shows a vertical scrollbar only when the wrapped message is taller than the text box, and
    ''' removes it otherwise, so resizing can switch it either way.
    ''' </summary>
    Private Sub EnableScrollbarsIfNecessary()
        Dim iTextHeight As Integer = 0

        iTextHeight = GetTextHeight()
        iTextHeight += 0
        If iTextHeight > txtMessage.Height Then
            txtMessage.ScrollBars = ScrollBars.Vertical
        Else
            txtMessage.ScrollBars = ScrollBars.None
        End If
    End Sub

    ''' <summary>
    ''' The wider margin with an icon leaves room for the picture at x = 12 plus the text offset of
    ''' 58.
    ''' </summary>
    Private Function GetMarginAroundText() As Integer
        Dim iReturn As Integer = 0

        If meIconStyle <> Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.NoIcons Then
            iReturn = 80
        Else
            iReturn = 25
        End If
        Return iReturn
    End Function

    ''' <summary>
    ''' Minimum width grows by 75 per button, one button width, with 25 more when an icon is shown;
    ''' an unknown button set yields 0, so no minimum applies.
    ''' </summary>
    Private Function GetMinimumDialogWidth() As Integer
        Dim iReturn As Integer = 0

        If meIconStyle = Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.NoIcons Then
            Select Case GetNumberOfButtons()
                Case 1
                    iReturn = 225
                Case 2
                    iReturn = 300
                Case 3
                    iReturn = 375
                Case Else
            End Select
        Else
            Select Case GetNumberOfButtons()
                Case 1
                    iReturn = 250
                Case 2
                    iReturn = 325
                Case 3
                    iReturn = 400
                Case Else
            End Select
        End If

        Return iReturn
    End Function

    ''' <summary>
    ''' Measures with the form's font through a Graphics taken from the form handle, which is
    ''' disposed before returning.
    ''' </summary>
    Private Function GetMaximumLineWidth() As Integer
        Dim vWorkStr() As String
        Dim graphicsDevice As Graphics = Graphics.FromHwnd(Me.Handle)
        Dim iLineCounter As Integer
        Dim iReturn As Integer
        Dim oStringSize As SizeF

        iReturn = 0

        vWorkStr = txtMessage.Text.Split(ControlChars.NewLine)
        '------------------------- 1 - loop through string to look for nexlines
        For iLineCounter = 0 To vWorkStr.Length - 1

            '-------------------- 3 - length of everything put together
            oStringSize = graphicsDevice.MeasureString(txtMessage.Text, Me.Font)

            ' Each pass measures the whole message text rather than the split piece, so the
            ' maximum found is the width of txtMessage.Text measured as one block; the Single
            ' width is rounded into the Integer.
            If oStringSize.Width > iReturn Then
                iReturn = oStringSize.Width
            End If
        Next

        graphicsDevice.Dispose()
        Return iReturn
    End Function

    ''' <summary>
    ''' Used only for minimum width; counts must match the buttons SetButtonStyle creates for each
    ''' set.
    ''' </summary>
    Private Function GetNumberOfButtons() As Integer
        Select Case Me.meButtons
            Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.OKOnlyButton
                Return 1
            Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.OKCancelButtons
                Return 2
            Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.RetryCancelButtons
                Return 2
            Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.YesNoButtons
                Return 2
            Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.AbortRetryIgnoreButtons
                Return 3
            Case Globalization.LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.YesNoCancelButtons
                Return 3
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Returns the width of the form caption measured in the system caption font plus 15 pixels of
    ''' padding, or 0 if SystemParametersInfo fails, in which case SetDialogWidth ignores the
    ''' caption.
    ''' </summary>
    Private Function GetDialogCaptionFontHeight() As Integer
        Dim iRetVal As Integer = 0
        Dim ncmMetric As New NONCLIENTMETRICS

        ' The API checks this size field, so it is filled before the call.
        ncmMetric.ThisStructureSize = Marshal.SizeOf(ncmMetric)
        'Call the API
        iRetVal = SystemParametersInfo(SystemParameterType.GETNONCLIENTMETRICS, _
                                       0, ncmMetric, 0)
        ' Any nonzero return counts as success and is later overwritten by the measured width.
        If iRetVal Then
            Dim strFaceName() As Char = ncmMetric.CaptionFont.LogicalFontFaceName
            Dim strname() As Char = Nothing

            ' Copies the face name up to its null padding so the new String does not carry
            ' trailing null characters.
            For i As Integer = 0 To strFaceName.Length - 1
                If strFaceName(i) <> ControlChars.NullChar Then
                    ReDim Preserve strname(i)
                    strname(i) = strFaceName(i)
                End If
            Next

            Dim capFontString As String = New String(strname)

            Dim oGraphics As Graphics = Me.CreateGraphics
            ' FromLogFont needs a device context; GetHdc locks the Graphics until ReleaseHdc,
            ' which must run before the Graphics is used or disposed.
            Dim capFont As Font = Font.FromLogFont(ncmMetric.CaptionFont, _
                                                       oGraphics.GetHdc)
            oGraphics.ReleaseHdc()
            Dim sysCapFont As Font = capFont

            ' Rebuilds the font from the cleaned face name with the same size, style, unit and
            ' character set, then disposes the font created from the LOGFONT.
            capFont = New Font(capFontString, _
                                          capFont.Size, _
                                          capFont.Style, _
                                          capFont.Unit, _
                                          capFont.GdiCharSet)
            sysCapFont.Dispose()

            oGraphics.Dispose()

            ' A fresh Graphics measures Me.Text, which SetDialogText has already set to the
            ' translated caption; the font and Graphics are disposed once measured.
            oGraphics = Me.CreateGraphics()

            '= Double Padding
            iRetVal = oGraphics.MeasureString(Me.Text, capFont).Width + 15
            oGraphics.Dispose()
            capFont.Dispose()

        End If
        Return iRetVal
    End Function

#End Region

End Class
