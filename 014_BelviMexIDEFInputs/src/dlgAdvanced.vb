Imports BelviMex.Forms.Tools

''' <summary>
''' Advanced settings of a reader configuration, opened by PFReaderDialog: the document store
''' (temporary) folder and archiving of forwarded documents.
''' </summary>
Public Class dlgAdvanced

    ''' <summary>
    ''' Stays Nothing unless SetLanguage is called before the form loads; Load then makes a default
    ''' Language.
    ''' </summary>
    Private moLanguage As BelviMex.Globalization.Language

    Private Sub dlgAdvanced_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, OK or Cancel, so the form's own settings are saved even when the
        ' edits are discarded.
        FormHandler.FormSettingsSave(Me, False)
    End Sub

    Private Sub dlgAdvanced_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Language is applied only here, so SetLanguage has to be called before the dialog is
        ' shown.
        If moLanguage Is Nothing Then moLanguage = New BelviMex.Globalization.Language(True)
        FormHandler.SetLanguageAwareness(Me, moLanguage)
        FormHandler.FormSettingsLoad(Me, FormHandler.FormLoadSettings.All)
        ' CheckedChanged fires only when the value changes, so the folder box's starting state is
        ' matched to the checkbox here.
        txtArchiveFolder.Enabled = chkArchive.Checked
    End Sub

    Public Sub SetLanguage(ByVal Language As BelviMex.Globalization.Language)
        moLanguage = Language
    End Sub

    Public Property Archive() As Boolean
        Get
            Return chkArchive.Checked
        End Get
        Set(ByVal value As Boolean)
            chkArchive.Checked = value
        End Set
    End Property

    Public Property ArchiveFolder() As String
        Get
            ' Both folder getters trim the text, while the setters store it as given.
            Return txtArchiveFolder.Text.Trim
        End Get
        Set(ByVal value As String)
            txtArchiveFolder.Text = value
        End Set
    End Property

    Public Property TempFolder() As String
        Get
            Return txtTempFolder.Text.Trim
        End Get
        Set(ByVal value As String)
            txtTempFolder.Text = value
        End Set
    End Property

    Private Sub chkArchive_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkArchive.CheckedChanged
        txtArchiveFolder.Enabled = chkArchive.Checked
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The caller reads Archive, ArchiveFolder and TempFolder after the dialog closes, and
        ' should use them only when the result is OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
