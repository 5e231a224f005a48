''' <summary>
''' A dialog that collects an email address and comments for an issue report and hands submission to
''' the owning IssueClient. On load it fills the email box from a current-user registry value,
''' falling back to a placeholder, and uses that result to pick which box gets focus once the form
''' is shown. The email is written back to the registry whenever its box loses focus. Submit stays
''' disabled until the comments contain non-blank text, and a successful send sets DialogResult to
''' OK.
''' </summary>
Friend Class frmBTClient
    Inherits System.Windows.Forms.Form

#Region "Constants"
    ''' <summary>
    ''' The placeholder doubles as a marker: if the registry lookup still yields it, no address has
    ''' been saved, so focus starts on the email box.
    ''' </summary>
    Private Const DEFAULT_EMAIL As String = "YOU@DOMAIN.COM"
    Private Const REG_KEY_EMAIL As String = "eSPC\Dialogs\IssueTracker"
    Private Const REG_VAL_EMAIL As String = "Email Address"
#End Region

#Region "Private Enums"
    Private Enum InitialFocusConstants
        ifc_Any
        ifc_EmailAddress
        ifc_Comments
    End Enum
#End Region

#Region "Private Data Members"
    Private moParentObject As Diagnostics.IssueClient
    ''' <summary>
    ''' Decided in Load but applied in Shown, since controls cannot take focus before the form is
    ''' visible.
    ''' </summary>
    Private meInitialFocus As InitialFocusConstants
    Private mboolIssueSent As Boolean
#End Region

#Region "Public Interface"
    Public ReadOnly Property IssueSent() As Boolean
        Get
            Return mboolIssueSent
        End Get
    End Property
#End Region

#Region "Constructors"
    Friend Sub New(ByVal ParentObject As Diagnostics.IssueClient)
        MyBase.New()

        meInitialFocus = InitialFocusConstants.ifc_Any
        mboolIssueSent = False
        InitializeComponent()
        moParentObject = ParentObject
    End Sub
#End Region

#Region "Form Events"
    Private Sub frmBTClient_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Get Default Email
        txtEmailAddress.Text = Utility.Registry.GetValue(Of String)(Utility.Registry.HiveConstants.CurrentUser, REG_KEY_EMAIL, REG_VAL_EMAIL, DEFAULT_EMAIL)
        ' The comparison is exact and case-sensitive, so any edited address, even one differing
        ' only in case, counts as saved.
        If txtEmailAddress.Text = DEFAULT_EMAIL Then
            meInitialFocus = InitialFocusConstants.ifc_EmailAddress
        Else
            meInitialFocus = InitialFocusConstants.ifc_Comments
        End If

        cmdSubmit.Enabled = False
    End Sub

    Private Sub frmBTClient_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        If meInitialFocus = InitialFocusConstants.ifc_Comments Then
            txtComments.Focus()
            txtComments.SelectAll()
        Else
            txtEmailAddress.Focus()
            txtEmailAddress.SelectAll()
        End If
    End Sub

    Private Sub txtEmailAddress_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmailAddress.GotFocus
        txtEmailAddress.SelectAll()
    End Sub

    Private Sub txtEmailAddress_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmailAddress.LostFocus
        ' Set Default Email
        Utility.Registry.SetValue(Of String)(Utility.Registry.HiveConstants.CurrentUser, REG_KEY_EMAIL, REG_VAL_EMAIL, txtEmailAddress.Text)
    End Sub

    Private Sub txtComments_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtComments.TextChanged
        ' Whitespace-only comments such as "   " trim to length 0 and keep Submit disabled.
        If txtComments.Text.Trim.Length > 0 Then
            cmdSubmit.Enabled = True
        Else
            cmdSubmit.Enabled = False
        End If
    End Sub

    Private Sub txtComments_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtComments.GotFocus
        txtComments.SelectAll()
    End Sub

    Private Sub cmdDetails_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDetails.Click
        Using o As New frmDetails
            o.ShowDialog()
        End Using
    End Sub

    Private Sub cmdSubmit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSubmit.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The flag is passed as the argument and rechecked afterwards; only True sets
            ' DialogResult, so an unsent issue leaves the dialog open.
            moParentObject.SubmitClick(mboolIssueSent)
            Me.Cursor = Cursors.Default
            If mboolIssueSent = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            ' The cursor is reset on both paths, and any exception is reported only as a generic
            ' message.
            Me.Cursor = Cursors.Default
            MsgBox("Submit Failed!", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub frmBTClient_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        moParentObject = Nothing
    End Sub
#End Region

End Class
