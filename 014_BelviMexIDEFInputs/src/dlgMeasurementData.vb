Public Class dlgMeasurementData

    Private moLanguage As BelviMex.Globalization.Language
    ''' <summary>
    ''' Used to access the current value of the chkFilter control
    ''' </summary>
    ''' <remarks></remarks>
    Private mblnFiltering As Boolean = False   'defaults to no filtering 
    ''' <summary>
    ''' Used to access the current value of the nudIndex control
    ''' </summary>
    ''' <remarks></remarks>
    Private mintIndex As Integer
    ''' <summary>
    ''' Set to true once the form load initialization has been completed.
    ''' </summary>
    ''' <remarks></remarks>
    Private mblnInitialized As Boolean 'defaults to false

    Private Sub MeasurementAdvanced_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Window settings are saved on every close, whether by OK, Cancel or the title bar.
        BelviMex.Forms.Tools.FormHandler.FormSettingsSave(Me, False)
    End Sub

    Private Sub MeasurementAdvanced_load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A language passed to SetLanguage before the dialog is shown is kept; otherwise a new one
        ' is created here.
        If moLanguage Is Nothing Then
            moLanguage = New BelviMex.Globalization.Language(True)
        End If
        BelviMex.Forms.Tools.FormHandler.SetLanguageAwareness(Me, moLanguage)
        BelviMex.Forms.Tools.FormHandler.FormSettingsLoad(Me, BelviMex.Forms.Tools.FormHandler.FormLoadSettings.All)
        ' The Index setter accepts any integer, but setting nudIndex.Value outside its 1 to 9999
        ' range throws, so clamp first: 0 becomes 1, 12000 becomes 9999.
        If mintIndex < 1 Then
            mintIndex = 1
        End If
        If mintIndex > 9999 Then
            mintIndex = 9999
        End If
        chkFilter.Checked = mblnFiltering
        nudIndex.Value = mintIndex
        mblnInitialized = True          'we've finished initialization
    End Sub

    ''' <summary>
    ''' Used to set the language of this dialog.
    ''' </summary>
    ''' <param name="Language"></param>
    ''' <remarks></remarks>
    Public Sub SetLanguage(ByVal Language As BelviMex.Globalization.Language)
        moLanguage = Language
    End Sub

    ''' <summary>
    ''' Used to set/get the current state of the Filtering checkbox.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Public Property Filter() As Boolean
        Get
            Return mblnFiltering
        End Get
        Set(ByVal value As Boolean)
            mblnFiltering = value
        End Set
    End Property

    ''' <summary>
    ''' Used to set/get the current value of the Index
    ''' </summary>
    ''' <value>Integer</value>
    ''' <returns>Integer</returns>
    ''' <remarks></remarks>
    Public Property Index() As Integer
        Get
            Return mintIndex
        End Get
        Set(ByVal value As Integer)
            mintIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Track whether we're filtering
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkFilter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilter.CheckedChanged
        ' Skips changes raised before Load finishes, so only the user's edits reach the field that
        ' callers read back.
        If Not mblnInitialized Then Exit Sub
        mblnFiltering = chkFilter.Checked
    End Sub

    ''' <summary>
    ''' Used to track the current selected Index
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub nudIndex_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudIndex.ValueChanged
        ' Same guard as chkFilter: only edits made after Load update mintIndex.
        If Not mblnInitialized Then Exit Sub
        ' The control keeps the value within 1 to 9999, so the conversion cannot overflow.
        mintIndex = Convert.ToInt32(nudIndex.Value)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Filter and Index are updated as the user edits, so they hold the edits even when the
        ' result is Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
