' Shows an editor dialog for a category record that is either a location or a group. It hands
' saving and category picking to the callback object passed to the constructor. The Load handler
' sets the label captions through the given Language, and the text-change handlers keep the OK
' button enabled only while the required fields pass DialogSupport checks. OK closes the dialog
' only when the callback reports a successful save.
Imports BelviMex.Globalization

Friend Class dlgProperties1
  ''' <summary>
  ''' Set this before the form loads, because both the Load handler and EnableOKButton read it to
  ''' choose Group or Location behaviour.
  ''' </summary>
  Public CateogryType As CategoryTypes = CategoryTypes.Location
  Public Enum CategoryTypes
    Location
    Group
  End Enum
#Region " public members "
  ''' <summary>
  ''' The constructor.
  ''' </summary>
  Public Sub New(ByVal Callback As dlgProperties1_Callback, _
   ByVal Language As Language)
    InitializeComponent()
    moCallback = Callback
    moLanguage = Language
  End Sub
#End Region
#Region " private members "
  Private moCallback As dlgProperties1_Callback
  Private moLanguage As BelviMex.Globalization.Language
  Private mstrLocaleDecimal As String
  Private Sub dlgProperties1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    ' In Group mode the category label gets a different captioned string. Location mode keeps the
    ' designer caption.
    If CateogryType = CategoryTypes.Group Then
      lblCategory.Text = moLanguage.Text("4034|&A. Family:")
    End If

    ' Dynamic language processing of form display caption strings.
    DialogSupport.ProcessLanguageForm(Me, moLanguage)
    mstrLocaleDecimal = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
  End Sub
  Private Sub dlgProperties1_FormClosed(ByVal sender As System.Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
    moCallback = Nothing
  End Sub
  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    ' When Save returns False the dialog stays open and DialogResult is left unchanged, so the
    ' user can correct the input.
    If moCallback.Save = True Then
      ' Save changes to the transaction record.
      Me.DialogResult = DialogResult.OK
      Me.Close()
    End If
  End Sub
  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    Me.DialogResult = DialogResult.Cancel
    Me.Close()
  End Sub
  Private Sub bnLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnCategory.Click
    ' The button only asks the callback to choose a category. Any update to txtCategory comes from
    ' the callback and then triggers EnableOKButton.
    moCallback.SelectCategory()
  End Sub
  Private Sub txtCategory_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCategory.GotFocus
    ' Selecting all on focus lets typing replace the whole existing value.
    DirectCast(sender, TextBox).SelectAll()
  End Sub
  Private Sub txtCategory_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCategory.TextChanged
    EnableOKButton()
  End Sub
  Private Sub txtName_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.GotFocus
    DirectCast(sender, TextBox).SelectAll()
  End Sub
  Private Sub txtAbbreviation_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAbbreviation.GotFocus
    DirectCast(sender, TextBox).SelectAll()
  End Sub
  Private Sub txtDescription_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescription.GotFocus
    DirectCast(sender, TextBox).SelectAll()
  End Sub
  Private Sub txtFactor_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFactor.GotFocus
    DirectCast(sender, TextBox).SelectAll()
  End Sub
  Private Sub txtFactor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFactor.TextChanged
    EnableOKButton()
  End Sub
  Private Sub EnableOKButton()
    Dim blretval As Boolean = True
    ' AndAlso means txtCategory is checked only in Group mode. In Location mode a valid name and
    ' factor enable OK whatever the category box holds.
    If CateogryType = CategoryTypes.Group AndAlso DialogSupport.ValidateText(txtCategory) = False Then blretval = False
    If DialogSupport.ValidateText(txtName) = False Then blretval = False
    If DialogSupport.ValidateNumeric(txtFactor) = False Then blretval = False
    OK_Button.Enabled = blretval
  End Sub
  Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
    EnableOKButton()
  End Sub
  ''' <summary>
  ''' Description is not part of the OK validation, so this handler does nothing.
  ''' </summary>
  Private Sub txtDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged
  End Sub
#End Region
End Class
