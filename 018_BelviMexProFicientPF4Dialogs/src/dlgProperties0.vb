Imports BelviMex.Globalization
Imports System.ComponentModel

Friend Class dlgProperties0

    Private moCallback As dlgProperties0_Callback
    Private moLanguage As Language
    Private mstrLocaleDecimal As String 'Holds the decimal separator symbol currently used by the system locale settings

    Public Sub New(ByVal Callback As dlgProperties0_Callback, ByVal Language As Language)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        moCallback = Callback
        moLanguage = Language

    End Sub

    Private Sub GroupDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        DialogSupport.ProcessLanguageForm(Me, moLanguage)
        ' Read once per load; a culture change while the dialog is open is not picked up.
        mstrLocaleDecimal = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    End Sub

    ' Description:  This sub handles the dialog's FormClosed event. When the dialog closes the
    '               callback object is reset to nothing.
    ' Parameters:   sender, e
    ' Return:       Nothing
    Private Sub GroupPropertiesDialog_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed

        ' Drops the caller reference so the closed dialog does not keep it alive.
        moCallback = Nothing
    End Sub

    ' Description:  This sub handles the OK button's Click event. If the save was successful we want to set the
    '               DialogResult to OK and close the dialog. Otherwise we do not set DialogResult or close dialog.
    ' Parameters:   sender, e
    ' Return:       Nothing
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' Only a True result closes the dialog; on False it stays open with the user's entries so
        ' they can be corrected. OK has no DialogResult of its own, so pressing Enter through
        ' AcceptButton also passes through this check.
        If moCallback.Save() = True Then

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ' Description:  This sub handles the Cancel button's Click event. Set the DialogResult and close the dialog.
    ' Parameters:   sender, e
    ' Return:       Nothing
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Selecting all on focus lets typing replace the whole value; the other text boxes do the
    ''' same.
    ''' </summary>
    Private Sub txtName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.GotFocus

        Dim txtTest As TextBox = CType(sender, TextBox)

        txtTest.SelectAll()
    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged

        EnableOKButton()
    End Sub

    Private Sub txtDescription_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.GotFocus

        Dim txtTest As TextBox = CType(sender, TextBox)

        txtTest.SelectAll()
    End Sub

    Private Sub txtDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged

    End Sub

    Private Sub txtAbbreviation_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAbbreviation.GotFocus

        Dim txtTest As TextBox = CType(sender, TextBox)

        txtTest.SelectAll()
    End Sub

    Private Sub txtFactor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFactor.GotFocus

        Dim txtTest As TextBox = CType(sender, TextBox)

        txtTest.SelectAll()
    End Sub

    Private Sub txtFactor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFactor.TextChanged

        EnableOKButton()
    End Sub

    ''' <summary>
    ''' OK starts disabled and is re-evaluated only when the name or factor text changes. Using And
    ''' rather than AndAlso runs both checks every time.
    ''' </summary>
    Private Sub EnableOKButton()

        ' Description:  This sub enables the OK button on the form, if the parameters meet
        '               the criteria.
        ' Parameters:   None
        ' Return:       None

        ' The following procedure enable the OK button if the name, factor are valid
        OK_Button.Enabled = DialogSupport.ValidateText(txtName) And DialogSupport.ValidateNumeric(txtFactor)
    End Sub

End Class
