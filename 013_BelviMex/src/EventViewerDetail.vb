Imports BelviMex.Forms
Imports BelviMex.Globalization
Imports System.Drawing
Imports BelviMex.Diagnostics

''' <summary>
''' Detail view of one event item; it reads its neighbours from the parent set by SetParentForm and
''' is hidden rather than closed between uses.
''' </summary>
Friend Class EventViewerDetail

    'Variable specific to the class
    Private moEventItem As Diagnostics.Dialogs.EventItem
    ''' <summary>
    ''' Taken from BackColor in Load, so the lower severities blend into the form background.
    ''' </summary>
    Private mDefaultColor As Color
    Private moParent As Diagnostics.Dialogs.EventViewer
    Private moLanguage As Language
    Private mboolParentClosing As Boolean

    Private Sub frmEventDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' save the form's "normal" color..used as the type label's background when severity is not warning/failure
        mDefaultColor = Me.BackColor

        ' handle new screen and language settings.
        Forms.Tools.FormHandler.SetLanguageAwareness(Me, moLanguage)
    End Sub

    Private Sub dlgEventDetail_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Unless the parent has set ParentClosing, a close is cancelled so the same instance, with
        ' its current item, can be shown again.
        If Not mboolParentClosing Then
            'Does not let the window die, just hides the thing instead
            e.Cancel = True
            Me.Visible = False
            Me.Hide()
        Else
            'Upon the parent's death, this dialog is killed
            Me.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so the form sees these keys before the focused control does.
    ''' </summary>
    Private Sub dlgEventDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' pressing escape closes the dialog
        If e.KeyCode = Keys.Escape Then
            Me.Hide()
        End If

        'Make sure the Description box does not have focus
        If Not Me.txtEventMessage.Focused Then

            'If the user presses the need next key, show the next message
            If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Right Then
                ' Arrow keys are skipped while the description box has focus, so they still move
                ' the caret there.
                EntrySelectNext()
            End If

            'If the user presses the need previous key, show the previous message
            If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Left Then
                EntrySelectPrevious()
            End If
        End If
    End Sub

    Private Sub cmdPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdPrevious.Click
        EntrySelectPrevious()
    End Sub

    Private Sub cmdNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        EntrySelectNext()
    End Sub

    Private Sub EntrySelectNext()
        ' moParent must already be set; RefreshScreen reads the fields of whatever item comes
        ' back.
        moEventItem = moParent.FindEntryNext
        RefreshScreen()
    End Sub

    Private Sub EntrySelectPrevious()
        moEventItem = moParent.FindEntryPrevious
        RefreshScreen()
    End Sub

    ''' <summary>
    ''' set or get the current event item.
    ''' </summary>
    Public Property EventItem() As Diagnostics.Dialogs.EventItem
        Get
            Return moEventItem
        End Get
        Set(ByVal Value As Diagnostics.Dialogs.EventItem)
            moEventItem = Value
            ' Refresh the screen to represent the new item
            RefreshScreen()
        End Set
    End Property

    ''' <summary>
    ''' The parent must set this to True before it closes, or FormClosing will keep cancelling and
    ''' the dialog will only hide.
    ''' </summary>
    Public Property ParentClosing() As Boolean
        Get
            Return mboolParentClosing
        End Get
        Set(ByVal Value As Boolean)
            mboolParentClosing = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets the parent dialog and its language object.
    ''' </summary>
    ''' <param name="ParentForm"></param>
    ''' <param name="LanguageObject"></param>
    ''' <remarks></remarks>
    Public Sub SetParentForm(ByVal ParentForm As Diagnostics.Dialogs.EventViewer, ByVal LanguageObject As Language)
        ' Must be called before the form loads, because Load passes moLanguage to
        ' SetLanguageAwareness.
        moParent = ParentForm
        moLanguage = LanguageObject
    End Sub

    ''' <summary>
    ''' Updates the screen with a new selected item.
    ''' </summary>
    ''' <remarks>
    ''' Updates the fields with the current items values.
    ''' </remarks>
    Private Sub RefreshScreen()

        'Stores which label to capture
        Select Case moEventItem.Type
            Case Diagnostics.EventLogger.EventSeverity.Information
                'Sets displayed text, the background color, foreground color and the picture
                lblType.Text = "Information"
                lblType.ForeColor = Color.Blue
                lblType.BackColor = mDefaultColor
                ' Image indexes follow the key names set in the designer: 0 Info, 1 Warning, 2
                ' Error, 3 Question. Reordering the image list changes every icon.
                picSeverity.Image = imlImageList.Images(0)
            Case Diagnostics.EventLogger.EventSeverity.Caution
                'Sets displayed text, the background color, foreground color and the picture
                lblType.Text = "Caution"
                lblType.ForeColor = Color.DarkBlue
                lblType.BackColor = mDefaultColor
                ' Caution and Warning share icon 1 and differ only in label colours.
                picSeverity.Image = imlImageList.Images(1)
            Case Diagnostics.EventLogger.EventSeverity.Warning
                'Sets displayed text, the background color, foreground color and the picture
                lblType.Text = "Warning"
                lblType.ForeColor = Color.White
                lblType.BackColor = Color.Blue
                picSeverity.Image = imlImageList.Images(1)
            Case Diagnostics.EventLogger.EventSeverity.Failure
                'Sets displayed text, the background color, foreground color and the picture
                lblType.Text = "Failure"
                lblType.ForeColor = Color.White
                lblType.BackColor = Color.Red
                picSeverity.Image = imlImageList.Images(2)
            Case Else
                'Sets displayed text, the background color, foreground color and the picture
                lblType.Text = "Unknown"
                lblType.ForeColor = Color.Black
                lblType.BackColor = mDefaultColor
                ' Any severity not listed above falls here and gets the Question icon.
                picSeverity.Image = imlImageList.Images(3)
        End Select

        ' show date & time of event
        lblDateTime.Text = moEventItem.TimeStamp.ToString

        ' show source & category of event
        If Not String.IsNullOrEmpty(moEventItem.Source) Then
            lblSource.Text = moEventItem.Source
        Else
            lblSource.Text = ""
        End If
        If Not String.IsNullOrEmpty(moEventItem.Category) Then
            lblCategory.Text = moEventItem.Category
        Else
            lblCategory.Text = ""
        End If

        ' show the description portion of the event
        Dim sDescription As String = ""
        If Not String.IsNullOrEmpty(moEventItem.Description) Then
            sDescription = moEventItem.Description
        End If
        ' Each "~" becomes a line break, so "a~b" shows on two lines and a literal tilde cannot be
        ' shown.
        sDescription = sDescription.Replace("~", ChrW(13) & ChrW(10))

        ' show the data portion of the event
        Dim sData As String = ""
        If Not String.IsNullOrEmpty(moEventItem.EventData) Then
            sData = moEventItem.EventData
        End If
        ' A blank line separates description and data; when both are empty the box holds only two
        ' line breaks.
        sData = sData.Replace("~", ChrW(13) & ChrW(10))

        'Sets event message text
        txtEventMessage.Text = sDescription & ChrW(13) & ChrW(10) & ChrW(13) & ChrW(10) & sData

    End Sub

End Class
