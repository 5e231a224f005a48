' Runs a modal dialog that edits a name, description, abbreviation, numeric factor and group, and
' hands saving and category or group selection to the callback given at construction. The OK
' button is enabled only while the group and name text and the numeric factor pass DialogSupport
' validation. That check reruns on every change to those three boxes. OK closes the dialog with an
' OK result only when the callback's Save returns True. Cancel always closes it.
Imports System.Globalization

Friend Class dlgProperties2

    Private moCallback As dlgProperties2_Callback
    Private moLanguage As Globalization.Language
    Private mstrLocaleDecimal As String

    ''' <summary>
    ''' Callback must not be null, because OK and both selection buttons call it without a check.
    ''' </summary>
    Public Sub New(ByVal Callback As dlgProperties2_Callback, ByVal Language As Globalization.Language)
        MyBase.New()

        Me.InitializeComponent()

        Me.moCallback = Callback
        Me.moLanguage = Language

    End Sub

    Private Sub GroupDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Applies the given language to the form's controls once, when the form loads.
        DialogSupport.ProcessLanguageForm(Me, Me.moLanguage)

        Me.mstrLocaleDecimal = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles OK_Button.Click

        ' A False result from Save leaves the dialog open with no result set, so the user can
        ' correct the input and try again.
        If Me.moCallback.Save = True Then

            Me.DialogResult = DialogResult.OK
            Me.Close()

        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Cancel_Button.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub txtName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtName.GotFocus

        ' Selecting all the text on focus lets typing replace the whole value.
        Call CType(sender, TextBox).SelectAll()

    End Sub

    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtName.TextChanged

        Call Me.EnableOKButton()

    End Sub

    Private Sub txtDescription_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtDescription.GotFocus

        Call CType(sender, TextBox).SelectAll()

    End Sub

    Private Sub txtAbbreviation_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtAbbreviation.GotFocus

        Call CType(sender, TextBox).SelectAll()

    End Sub

    Private Sub txtFactor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles txtFactor.GotFocus

        Call CType(sender, TextBox).SelectAll()

    End Sub

    Private Sub txtFactor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
         Handles txtFactor.TextChanged

        Call Me.EnableOKButton()

    End Sub

    Private Sub bnLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles bnLocation.Click

        Me.moCallback.SelectCategory()

    End Sub

    Private Sub bnGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles bnGroup.Click

        Me.moCallback.SelectGroup()

    End Sub

    Private Sub EnableOKButton()

        ' Uses And rather than AndAlso, so all three validations run every time. For example, if
        ' the name passes but the factor fails, OK stays disabled.
        Me.OK_Button.Enabled = (DialogSupport.ValidateText(Me.txtGroup) And _
            DialogSupport.ValidateText(Me.txtName) And _
            DialogSupport.ValidateNumeric(Me.txtFactor))

    End Sub

    Private Sub txtGroup_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
 Handles txtGroup.TextChanged

        Call Me.EnableOKButton()

    End Sub

End Class
