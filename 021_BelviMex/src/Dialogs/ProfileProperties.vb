' Shows a modal form for editing a user profile's organization, employee and sign-in details,
' exchanged with the caller through string properties backed by private fields. The caller sets
' the organization properties before showing the form, Load copies them into the text boxes, and
' on OK the boxes are checked and copied back into the same fields. OK is enabled only while both
' password boxes match, and ValidationEvent subscribers get a last chance to keep the dialog open.
' DialogResult tells the caller which button closed it.
Imports BelviMex.Forms.Tools

Namespace Dialogs
Public Class ProfileProperties
#Region "Constructor"
    ' default constructor
    Public Sub New()
        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Localize everything on the form.
        FormHandler.SetLanguageAwareness(Me, SystemManager.CreateLanguage())

        ' Cache the user profile label
        _userProfileLabel = Me.lblUserProfile.Text
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Set before the dialog loads to pre-fill the company box; after OK it holds the entered text.
    ''' </summary>
    Public Property UserCSCompany As String
        Get
            Return _userCSCompany
        End Get
        Set(ByVal value As String)
            _userCSCompany = value
        End Set
    End Property

    Public Property UserCSDivision As String
        Get
            Return _userCSDivision
        End Get
        Set(ByVal value As String)
            _userCSDivision = value
        End Set
    End Property

    Public Property UserCSSite As String
        Get
            Return _userCSSite
        End Get
        Set(ByVal value As String)
            _userCSSite = value
        End Set
    End Property

    Public Property UserCSDepartment As String
        Get
            Return _userCSDepartment
        End Get
        Set(ByVal value As String)
            _userCSDepartment = value
        End Set
    End Property

    ''' <summary>
    ''' Load never reads this value, so only its value after OK reflects the form.
    ''' </summary>
    Public Property UserEmployeeID As String
        Get
            Return _userEmployeeID
        End Get
        Set(ByVal value As String)
            _userEmployeeID = value
        End Set
    End Property

    Public Property UserEmployeeName As String
        Get
            Return _userEmployeeName
        End Get
        Set(ByVal value As String)
            _userEmployeeName = value
        End Set
    End Property

    Public Property UserEmployeeEmail As String
        Get
            Return _userEmployeeEmail
        End Get
        Set(ByVal value As String)
            _userEmployeeEmail = value
        End Set
    End Property

    Public Property UserAccountSignInName As String
        Get
            Return _userAccountSignInName
        End Get
        Set(ByVal value As String)
            _userAccountSignInName = value
        End Set
    End Property

    ''' <summary>
    ''' After OK this holds the first password box's text; the confirm box is only compared, never
    ''' stored.
    ''' </summary>
    Public Property UserAccountPassword As String
        Get
            Return _userAccountPassword
        End Get
        Set(ByVal value As String)
            _userAccountPassword = value
        End Set
    End Property
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised from the OK handler after the local checks pass; a handler sets Cancel to keep the
    ''' dialog open and can reach the form through the args' Dialog member.
    ''' </summary>
    Public Event ValidationEvent As EventHandler(Of CancelSpecialEventArgs2)
#End Region

#Region "Methods"
    ' OK button clicked - perform validation of user inputs
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Re-checks the password match and refreshes the button state before any other check runs.
        If Not Me.VerifyOkButtonEnabled() Then
            Return
        End If

        ' This call also copies the boxes into the backing fields, so subscribers see the new
        ' values; a cancel below leaves them updated while the form stays open.
        If Not Me.VerifyUserProperties() Then
            Return
        End If

        Dim evtArgs As CancelSpecialEventArgs2 = Nothing

        evtArgs = New CancelSpecialEventArgs2()
        evtArgs.Dialog = Me

        RaiseEvent ValidationEvent(Me, evtArgs)

        If evtArgs.Cancel Then
            Return
        End If

        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    ' user clicked cancel
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ' update the user name as it is entered
    Private Sub txtEmployeeName_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtEmployeeName.TextChanged
        ' Load sets this box too, so the label shows the name as soon as the form opens; a prefix
        ' of "Name: " and a typed "Ann" give "Name: Ann".
        Me.lblUserProfile.Text = _userProfileLabel + Me.txtEmployeeName.Text
    End Sub

    ' User changed password text
    Private Sub txtPassword_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPassword.TextChanged
        Me.VerifyOkButtonEnabled()
    End Sub

    ' Password confirm text changed
    Private Sub txtPasswordConfirm_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPasswordConfirm.TextChanged
        Me.VerifyOkButtonEnabled()
    End Sub

    ' Enable the OK button only when both passwords match
    Private Function VerifyOkButtonEnabled() As Boolean
        Dim enableOK As Boolean = False
        Dim p1 As String = Me.txtPassword.Text
        Dim p2 As String = Me.txtPasswordConfirm.Text

        ' The compare is case-sensitive: "Abc" against "abc" disables OK, while two empty boxes
        ' compare equal and enable it, leaving empty boxes to VerifyUserProperties.
        If String.Compare(p1, p2, False) = 0 Then
            enableOK = True
        End If

        Me.btnOK.Enabled = enableOK

        Return enableOK
    End Function

    ' Verify the user properties
    Private Function VerifyUserProperties() As Boolean
        ' Every box is checked without stopping early, so one message covers any number of gaps; a
        ' box holding only spaces counts as filled.
        Dim isCorrect As Boolean = True

        ' verify that all properties are present
        If String.IsNullOrEmpty(Me.txtCompany.Text) Then
            isCorrect = False
        End If

        If String.IsNullOrEmpty(Me.txtDivision.Text) Then
            isCorrect = False
        End If

        If String.IsNullOrEmpty(Me.txtSite.Text) Then
            isCorrect = False
        End If

        If String.IsNullOrEmpty(Me.txtDepartment.Text) Then
            isCorrect = False
        End If

        If String.IsNullOrEmpty(Me.txtEmployeeID.Text) Then
            isCorrect = False
        End If

        If String.IsNullOrEmpty(Me.txtEmployeeName.Text) Then
            isCorrect = False
        End If

        If String.IsNullOrEmpty(Me.txtEmployeeEmail.Text) Then
            isCorrect = False
        End If

        If String.IsNullOrEmpty(Me.txtSignInName.Text) Then
            isCorrect = False
        End If

        If String.IsNullOrEmpty(Me.txtPassword.Text) Then
            isCorrect = False
        End If

        If String.IsNullOrEmpty(Me.txtPasswordConfirm.Text) Then
            isCorrect = False
        End If

        If isCorrect = False Then
            Dim msg As String = "Some required fields are missing."
            Dim caption As String = "Missing Items"

            MessageBox.Show(Me, msg, caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        Else
            ' The fields change only when all boxes are filled, so a failed check keeps their
            ' previous values.
            _userCSCompany = Me.txtCompany.Text
            _userCSDivision = Me.txtDivision.Text
            _userCSSite = Me.txtSite.Text
            _userCSDepartment = Me.txtDepartment.Text
            _userEmployeeID = Me.txtEmployeeID.Text
            _userEmployeeName = Me.txtEmployeeName.Text
            _userEmployeeEmail = Me.txtEmployeeEmail.Text
            _userAccountSignInName = Me.txtSignInName.Text
            _userAccountPassword = Me.txtPassword.Text
        End If

        Return isCorrect
    End Function

    ' Initialize the dialog
    Private Sub ProfileProperties_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Only the four organization boxes come from properties; the identity and account boxes
        ' get fixed text. Setting each password box fires its TextChanged handler, and because the
        ' two boxes end up matching, OK is enabled when the form opens.
        Me.txtCompany.Text = _userCSCompany
        Me.txtDivision.Text = _userCSDivision
        Me.txtSite.Text = _userCSSite
        Me.txtDepartment.Text = _userCSDepartment
        Me.txtEmployeeID.Text = "ADMIN_001"
        Me.txtEmployeeName.Text = "Administrator"
        Me.txtEmployeeEmail.Text = "admin@vendor.example"
        Me.txtSignInName.Text = "admin"
        Me.txtPassword.Text = "admin"
        Me.txtPasswordConfirm.Text = "admin"
    End Sub
#End Region


#Region "Fields"
    ''' <summary>
    ''' Backing stores shared by the properties, Load and VerifyUserProperties; they hold Nothing
    ''' until something sets them.
    ''' </summary>
    Private _userCSCompany As String
    Private _userCSDivision As String
    Private _userCSSite As String
    Private _userCSDepartment As String
    Private _userEmployeeID As String
    Private _userEmployeeName As String
    Private _userEmployeeEmail As String
    Private _userAccountSignInName As String
    Private _userAccountPassword As String
    Private _userProfileLabel As String
#End Region

End Class
End Namespace
