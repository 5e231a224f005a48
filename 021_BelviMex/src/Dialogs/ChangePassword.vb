' Presents a dialog where a user enters the current password and a new password twice, then hands
' the values to the owner through the PasswordChanging event instead of changing anything itself.
' Each edit in the three text boxes re-runs ValidateOkButton, which enables OK only when all boxes
' are filled and the two new entries match, and copies the text into the fields the properties
' expose. Enter and OK both go through InvokeOkClick, which checks again, raises the event and
' closes with DialogResult.OK unless a handler set Cancel.
Option Explicit On

Imports System.Security.Cryptography

Namespace Dialogs
Public Class ChangePassword

#Region " Events "

    Public Event PasswordChanging(ByVal sender As Object, ByVal args As PasswordValidationEventArgs)
#End Region

#Region " Class Level Variables "

    Private mstrPasswordCurrent As String
    Private mstrSignInName As String
    Private mstrPasswordNew As String

#End Region

#Region " Construction and Destruction "

    ''' <summary>
    ''' Builds the sign-in label from the translated label text plus the name in brackets, then
    ''' formats away any placeholder: a translated "User {0}" with name "user1" becomes "User
    ''' {0}[user1]" and then "User [user1]". A missing language falls back to a new default
    ''' Language.
    ''' </summary>
    Public Sub New(ByVal Language As Globalization.Language, ByVal SignInName As String)

        Me.InitializeComponent()
        mstrSignInName = SignInName

        If Language Is Nothing Then Language = New BelviMex.Globalization.Language

        Forms.Tools.FormHandler.SetLanguageAwareness(Me, Language)

        Dim strText As String = Language.Text(Me.lblSignInName.Text)
        strText = strText & "[" & SignInName & "]"
        strText = String.Format(strText, "")
        Me.lblSignInName.Text = strText

    End Sub

#End Region

#Region " Form Events "

    Private Sub ChangePassword_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub ChangePassword_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' Enter follows the same checked path as the OK button, so it does nothing while the entries
    ''' are incomplete or mismatched.
    ''' </summary>
    Private Sub ChangePassword_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Enter Then
            Me.InvokeOkClick()
        End If
    End Sub

#End Region

#Region " Button Click Events "

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Me.InvokeOkClick()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

#End Region

#Region " TextChanged Events (also Enabled OK button) "

    Private Sub txtPasswordCurrent_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPasswordCurrent.TextChanged

        Me.ValidateOkButton()
        Me.mstrPasswordCurrent = Me.txtPasswordCurrent.Text

    End Sub

    Private Sub txtPasswordNew_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPasswordNew.TextChanged

        Me.ValidateOkButton()
        Me.mstrPasswordNew = Me.txtPasswordNew.Text

    End Sub

    ''' <summary>
    ''' The stored new password is refreshed from the confirmation box only when both new entries
    ''' match, so it then equals what the event will carry.
    ''' </summary>
    Private Sub txtPasswordNewConfirm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPasswordNewConfirm.TextChanged

        If Me.ValidateOkButton() Then
            Me.mstrPasswordNew = Me.txtPasswordNewConfirm.Text
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when all three boxes hold text and the two new entries are equal by a
    ''' case-sensitive comparison, so "Abc" against "abc" fails. Each early Return False still
    ''' passes through Finally, which writes the still-False flag into btnOK.Enabled, so the button
    ''' always reflects the latest check; an exception also leaves it disabled.
    ''' </summary>
    Private Function ValidateOkButton()

        Dim boolEnabled As Boolean = False

        Try

            If String.IsNullOrEmpty(Me.txtPasswordCurrent.Text) Then Return False
            If String.IsNullOrEmpty(Me.txtPasswordNew.Text) Then Return False
            If String.IsNullOrEmpty(Me.txtPasswordNewConfirm.Text) Then Return False
            If (String.Compare(Me.txtPasswordNew.Text, Me.txtPasswordNewConfirm.Text, False) <> 0) Then Return False

            boolEnabled = True

        Catch expError As Exception

        Finally
            Me.btnOK.Enabled = boolEnabled
        End Try

        Return boolEnabled

    End Function

    ''' <summary>
    ''' Handlers receive the sign-in name and the values last copied from the text boxes; setting
    ''' Cancel on the arguments keeps the dialog open with the entries intact.
    ''' </summary>
    Private Sub InvokeOkClick()

        If Me.ValidateOkButton() Then
            Dim args As New PasswordValidationEventArgs(Me.mstrSignInName, Me.mstrPasswordCurrent, Me.mstrPasswordNew)
            RaiseEvent PasswordChanging(Me, args)
            If args.Cancel Then
                Exit Sub
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

#End Region

#Region " Properties "

    Public Property SignInName() As String
        Get
            Return Me.mstrSignInName
        End Get
        Set(ByVal value As String)
            Me.mstrSignInName = value
        End Set
    End Property

    Public Property PasswordCurrent() As String
        Get
            Return Me.mstrPasswordCurrent
        End Get
        Set(ByVal value As String)
            Me.mstrPasswordCurrent = value
        End Set
    End Property

    Public Property PasswordNew() As String
        Get
            Return Me.mstrPasswordNew
        End Get
        Set(ByVal value As String)
            Me.mstrPasswordNew = value
        End Set
    End Property

#End Region

End Class

''' <summary>
''' Event data for PasswordChanging: the three values are fixed at construction and only Cancel can
''' be changed, which the dialog reads back after the event returns.
''' </summary>
Public Class PasswordValidationEventArgs
    Inherits EventArgs

    Private mboolCancel As Boolean
    Private mstrSignInName As String
    Private mstrPasswordCurrent As String
    Private mstrPasswordNew As String

    Public Sub New(ByVal SignInName As String, ByVal PasswordCurrent As String, ByVal PasswordNew As String)
        MyBase.New()
        Me.mstrSignInName = SignInName
        Me.mstrPasswordCurrent = PasswordCurrent
        Me.mstrPasswordNew = PasswordNew
    End Sub

    Public ReadOnly Property SignInName() As String
        Get
            Return Me.mstrSignInName
        End Get
    End Property

    Public ReadOnly Property PasswordCurrent() As String
        Get
            Return Me.mstrPasswordCurrent
        End Get
    End Property

    Public ReadOnly Property PasswordNew() As String
        Get
            Return Me.mstrPasswordNew
        End Get
    End Property

    Public Property Cancel() As Boolean
        Get
            Return Me.mboolCancel
        End Get
        Set(ByVal value As Boolean)
            Me.mboolCancel = value
        End Set
    End Property

End Class
End Namespace
