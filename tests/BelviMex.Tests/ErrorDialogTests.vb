Imports System.IO
Imports System.Windows.Forms
Imports BelviMex.Diagnostics
Imports Xunit

Public Class ErrorDialogTests
    <Fact>
    Public Sub ErrorDialogShowsTheErrorExpandsDetailsAndOpensTheReportForm()
        Dim exError As Exception
        Try
            Throw New IOException("The disk is full.")
        Catch ex As Exception
            exError = ex
        End Try
        Dim oDialog As New ErrorDialog(3) With {.Title = "Saving failed", .Description = "The file could not be saved.", .ExceptionObject = exError}

        Dim strTitle As String = Nothing, strDescription As String = Nothing
        Dim bCollapsedDetails As Boolean = True, bExpandedDetails As Boolean = False
        Dim bReportFormOpened As Boolean = False
        Dim oHandlers As New Dictionary(Of String, Action(Of Form))
        oHandlers("frmError") = Sub(frm)
                                    strTitle = frm.Controls.Find("lblTitle", True)(0).Text
                                    strDescription = frm.Controls.Find("lblDescription", True)(0).Text
                                    Dim txtDetails As Control = frm.Controls.Find("txtDetails", True)(0)
                                    bCollapsedDetails = txtDetails.Visible
                                    CType(frm.Controls.Find("cmdDetails", True)(0), Button).PerformClick()
                                    bExpandedDetails = txtDetails.Visible AndAlso txtDetails.Text.Contains("The disk is full.")
                                    frm.BeginInvoke(New Action(AddressOf CType(frm.Controls.Find("cmdReport", True)(0), Button).PerformClick))
                                End Sub
        oHandlers("frmBTClient") = Sub(frm)
                                       bReportFormOpened = True
                                       frm.Close()
                                       Application.OpenForms.Cast(Of Form).First(Function(f) f.GetType.Name = "frmError").Close()
                                   End Sub
        FormWatcher.WhenEach(oHandlers, Sub() oDialog.Show())

        Assert.Equal("Saving failed", strTitle)
        Assert.Equal("The file could not be saved.", strDescription)
        Assert.False(bCollapsedDetails)
        Assert.True(bExpandedDetails)
        Assert.True(bReportFormOpened)
    End Sub
End Class
