Imports BelviMex.Forms.Tools
Imports BelviMex.Globalization

Namespace Utility.About
''' <summary>
''' The Help > About dialog: names the product and its version in the caller's language.
''' </summary>
Public Class dlgHelpAbout

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Overloads Function ShowDialog(ByVal Owner As IWin32Window, ByVal LanguageObject As Language, _
                                         ByVal Product As String, ByVal Version As String) As DialogResult
        If LanguageObject Is Nothing Then LanguageObject = New Language(True)
        FormHandler.SetLanguageAwareness(Me, LanguageObject)
        Me.Text = LanguageObject.Text("279|About") & " " & Product
        lblProduct.Text = Product
        lblVersion.Text = "Version " & Version
        Return MyBase.ShowDialog(Owner)
    End Function

End Class
End Namespace
