' Modal sign-in form: OK or Cancel sets DialogResult and closes it, after which the caller reads
' UserName and Password.
#Region " Imports "

#End Region

Namespace Dialogs
Public Class SignInDialog

#Region "Private Member Declarations"

   Private _userName As String = String.Empty

   Private _password As String = String.Empty

#End Region

#Region "Public Properties"

   ''' <summary>
   ''' Reads the text box directly rather than the _userName field.
   ''' </summary>
   Public ReadOnly Property UserName() As String
      Get
         Return Me.txtUserName.Text
      End Get
   End Property

   Public ReadOnly Property Password() As String
      Get
         Return Me.txtPassword.Text
      End Get
   End Property

#End Region

   Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
      ' Setting DialogResult before Close is what ShowDialog returns to the caller.
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
      Me.Close()
   End Sub

   Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
      Me.DialogResult = Windows.Forms.DialogResult.OK
      Me.Close()
   End Sub

   Private Sub txtUserName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserName.TextChanged
      ' Runs on every edit, so _userName always equals the box.
      Me._userName = Me.txtUserName.Text
   End Sub

End Class
End Namespace
