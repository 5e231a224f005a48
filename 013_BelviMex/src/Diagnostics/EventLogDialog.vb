' Opens the Dialogs.EventViewer form modally, centered on the given owner, passing the language
' object through and forwarding ComponentName only when it is not blank, then disposes the form.
Imports System.Windows.Forms

Namespace Diagnostics
Public Class EventLogDialog
    Private mstrComponent As String = ""

    Public Sub ShowDialog(ByVal Owner As Form, ByVal LanguageObject As Globalization.Language)
        Dim frm As New Dialogs.EventViewer

        ' A blank or all-whitespace name leaves the viewer's ComponentName unset.
        If mstrComponent.Trim() <> "" Then
            frm.ComponentName = mstrComponent
        End If

        'This is needed to center the dialog on the form
        frm.StartPosition = FormStartPosition.CenterParent

        'Display the dialog
        frm.ShowDialog(Owner, LanguageObject)
        frm.Dispose()
    End Sub

    Public Property ComponentName() As String
        Get
            Return mstrComponent
        End Get
        Set(ByVal Value As String)
            mstrComponent = Value
        End Set
    End Property

End Class
End Namespace
