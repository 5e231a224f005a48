Imports BelviMex.Forms.Tools

''' <summary>
''' Employee security settings of a reader configuration, opened by PFReaderDialog: read all
''' employee security records again on the next pass.
''' </summary>
Public Class dlgEmplSecData

    ''' <summary>
    ''' Nothing unless SetLanguage runs before Load, which otherwise creates a default Language.
    ''' </summary>
    Private moLanguage As BelviMex.Globalization.Language

    Private Sub dlgEmplSecData_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, OK or Cancel, so the form's settings are saved either way.
        FormHandler.FormSettingsSave(Me, False)
    End Sub

    Private Sub dlgEmplSecData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Language is applied only during Load, so a later SetLanguage call has no effect on the
        ' open form.
        If moLanguage Is Nothing Then moLanguage = New BelviMex.Globalization.Language(True)
        FormHandler.SetLanguageAwareness(Me, moLanguage)
        FormHandler.FormSettingsLoad(Me, FormHandler.FormLoadSettings.All)
    End Sub

    Public Sub SetLanguage(ByVal Language As BelviMex.Globalization.Language)
        moLanguage = Language
    End Sub

    Public Property ReadEntireDatabase() As Boolean
        Get
            ' Reads the checkbox directly, so the value is valid until the form is disposed, and
            ' the caller should use it only after OK.
            Return chkReadEntireDatabase.Checked
        End Get
        Set(ByVal value As Boolean)
            chkReadEntireDatabase.Checked = value
        End Set
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
