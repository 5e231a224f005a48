Imports System.Windows.Forms
Imports BelviMex.Forms.Tools
Imports Xunit

Public Class FormHandlerTests
    <Fact>
    Public Sub SavedFormPlaceIsRestoredOnANewInstance()
        ' Both forms share this Name and type, so the second form finds the place the first one
        ' saved.
        Dim frmFirst As New Form With {.Name = "frmPlaceTest", .StartPosition = FormStartPosition.CenterScreen}
        frmFirst.Show()
        ' Bounds are set after Show, because a CenterScreen form is placed when it shows and would
        ' move bounds set before it.
        frmFirst.Bounds = New Drawing.Rectangle(70, 90, 320, 240)
        FormHandler.FormSettingsSave(frmFirst)
        frmFirst.Close()

        Dim frmSecond As New Form With {.Name = "frmPlaceTest", .StartPosition = FormStartPosition.CenterScreen}
        frmSecond.Show()
        ' The two flags are combined with Or, so both size and location come back, and the
        ' restored bounds replace the centered place.
        FormHandler.FormSettingsLoad(frmSecond, FormHandler.FormLoadSettings.FormSize Or FormHandler.FormLoadSettings.FormLocation)
        Try
            Assert.Equal(New Drawing.Rectangle(70, 90, 320, 240), frmSecond.Bounds)
        Finally
            frmSecond.Close()
        End Try
    End Sub

    <Fact>
    Public Sub SizeFactorStepsFromTheFactorTheFormIsAt()
        Dim frmSized As New SizedForm With {.FormBorderStyle = FormBorderStyle.None, .StartPosition = FormStartPosition.Manual, .Location = New Drawing.Point(0, 0)}
        frmSized.Show()
        frmSized.Size = New Drawing.Size(200, 150)
        Try
            ' Double turns 200x150 into 400x300. A second Double keeps that size because the step
            ' is taken from the factor the form is already at, and Normal returns it to 200x150.
            FormHandler.FormSizeFactorSet(frmSized, FormHandler.FactorType.Double)
            Assert.Equal(New Drawing.Size(400, 300), frmSized.Size)
            ' Double again keeps the size; Normal brings the form back.
            FormHandler.FormSizeFactorSet(frmSized, FormHandler.FactorType.Double)
            Assert.Equal(New Drawing.Size(400, 300), frmSized.Size)
            FormHandler.FormSizeFactorSet(frmSized, FormHandler.FactorType.Normal)
            Assert.Equal(New Drawing.Size(200, 150), frmSized.Size)
            Assert.Equal(1.0!, frmSized.SizeFactor)
        Finally
            frmSized.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Gives FormHandler a SizeFactor property on the form, which the test expects to read 1.0
    ''' after Normal.
    ''' </summary>
    Private Class SizedForm
        Inherits Form
        Public Property SizeFactor As Single
    End Class
End Class
