' Declares an empty test form whose Load handler does no work.
Option Explicit On

Public Class TestForm1

    Private Sub TestForm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
