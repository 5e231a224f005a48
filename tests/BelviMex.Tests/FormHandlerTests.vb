Imports System.Windows.Forms
Imports BelviMex.Forms.Tools
Imports Xunit

Public Class FormHandlerTests
    <Fact>
    Public Sub SavedFormPlaceIsRestoredOnANewInstance()
        Dim frmFirst As New Form With {.Name = "frmPlaceTest", .StartPosition = FormStartPosition.CenterScreen}
        frmFirst.Show()
        frmFirst.Bounds = New Drawing.Rectangle(70, 90, 320, 240)
        FormHandler.FormSettingsSave(frmFirst)
        frmFirst.Close()

        Dim frmSecond As New Form With {.Name = "frmPlaceTest", .StartPosition = FormStartPosition.CenterScreen}
        frmSecond.Show()
        FormHandler.FormSettingsLoad(frmSecond, FormHandler.FormLoadSettings.FormSize Or FormHandler.FormLoadSettings.FormLocation)
        Try
            Assert.Equal(New Drawing.Rectangle(70, 90, 320, 240), frmSecond.Bounds)
        Finally
            frmSecond.Close()
        End Try
    End Sub
End Class
