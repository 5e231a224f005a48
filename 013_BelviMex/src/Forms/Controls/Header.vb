' Title bar control that shows a header and a subheader in two labels and keeps itself pinned
' across the top of its parent. Load anchors it to the top, left and right and removes it from the
' tab order. Each paint moves it to the parent's left edge, below a menu strip if one is present,
' and stretches it to the parent's client width.
Imports System.Windows.Forms

Namespace Forms.Controls
Public Class Header
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private mstrHeader As String
    Private mstrSubHeader As String

    Private Sub ctlHeader_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        TabStop = False
    End Sub

    Public Property Header() As String
        Get
            Return mstrHeader
        End Get
        Set(ByVal Value As String)
            mstrHeader = Value
            lblHeader.Text = Value
        End Set
    End Property

    Public Property SubHeader() As String
        Get
            Return mstrSubHeader
        End Get
        Set(ByVal Value As String)
            mstrSubHeader = Value
            lblSubHeader.Text = Value
        End Set
    End Property

    Private Sub ctlHeader_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim lintTop As Integer = 0
        For Each lctlControl As Control In Parent.Controls
            ' Compares the full type name, so only an exact MenuStrip, not a derived type, shifts
            ' the header down by 25.
            If lctlControl.GetType.ToString.ToUpper = "SYSTEM.WINDOWS.FORMS.MENUSTRIP" Then
                lintTop = 25
                Exit For
            End If
        Next
        Top = lintTop
        Left = 0
        Width = Parent.DisplayRectangle.Width

    End Sub
End Class
End Namespace
