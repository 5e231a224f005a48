''' <summary>
''' Shows in miniature where the Prompter is placed on the screen: the outline is the screen and
''' the filled box is the dialog, moved to the sides that Alignment anchors it to.
''' </summary>
Public Class Positioner
    Inherits System.Windows.Forms.UserControl

    Private meAlignment As Prompter.Alignments = Prompter.Alignments.None

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub

    Public Property Alignment() As Prompter.Alignments
        Get
            Return meAlignment
        End Get
        Set(ByVal value As Prompter.Alignments)
            meAlignment = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim oScreen As Rectangle = Me.ClientRectangle
        oScreen.Inflate(-3, -3)
        e.Graphics.DrawRectangle(SystemPens.ControlDark, oScreen)
        ' With no anchor at all the dialog has no fixed place, so nothing is highlighted.
        If meAlignment = Prompter.Alignments.None Then Exit Sub

        Dim oDialog As New Rectangle(0, 0, oScreen.Width \ 3, oScreen.Height \ 3)
        Dim x As Integer = oScreen.Left + (oScreen.Width - oDialog.Width) \ 2
        Dim y As Integer = oScreen.Top + (oScreen.Height - oDialog.Height) \ 2
        If (meAlignment And Prompter.Alignments.Center) = 0 Then
            If (meAlignment And Prompter.Alignments.Left) <> 0 Then x = oScreen.Left + 2
            If (meAlignment And Prompter.Alignments.Right) <> 0 Then x = oScreen.Right - oDialog.Width - 1
            If (meAlignment And Prompter.Alignments.Top) <> 0 Then y = oScreen.Top + 2
            If (meAlignment And Prompter.Alignments.Bottom) <> 0 Then y = oScreen.Bottom - oDialog.Height - 1
        End If
        oDialog.Location = New Point(x, y)
        e.Graphics.FillRectangle(SystemBrushes.Highlight, oDialog)
    End Sub

End Class
