Namespace Diagnostics
''' <summary>
''' Tells the user that the issue went to the server and shows the issue number it was given.
''' </summary>
Friend Class frmConfirmation

    Public Sub New(ByVal IssueID As Integer)
        InitializeComponent()
        lblIssueID.Text = "Issue " & IssueID.ToString
    End Sub

End Class
End Namespace
