Imports BelviMex.Data.Utilities
Imports BelviMex.Enumerations
Imports BelviMex.ProFicient.Database
Imports BelviMex.ProFicient.Database.ProFicientDataSet
Imports BelviMex.Forms.Tools
Imports BelviMex.Globalization
Imports BelviMex.Security.Tokens
Imports BelviMex.Data
Imports BelviMex.Security.Cryptography

Namespace Dialogs

    ''' <summary>
    '''     Provides the dialog for determining the connection information for the BelviMex master database.
    ''' </summary>
    ''' <remarks>
    '''     The connect dialog provides the user interface for specifying the database connection information and the sign-in credentials.
    '''     The dialog can be used for different types of database connections.
    ''' They have to be specified via the SelectedDatabaseScope property:
    '''     1. the Enterprise Channel (corresponds to the connection with enterprise master database)
    '''     2. the Device Channel (corresponds to the connection with master database)
    ''' </remarks>
    Public Class ConnectDialog

        ''' <summary>
        ''' The first member has the value 0, so a dialog whose ViewStyle was never set starts in
        ''' the data-source view.
        ''' </summary>
        Public Enum DialogViewStyle
            ''' <summary>
            '''     Provides Check Spec View Style.
            ''' </summary>
            DatasourceUsernamePassword      'Check Spec View Default
            ''' <summary>
            '''     Provides GageRR View Style.
            ''' </summary>
            UsernamePassword    'GageRR View
            ''' <summary>
            '''     Provides Initial Log In Style.
            ''' </summary>
            EmployeeNamePassword    'Initial Log In Style 
        End Enum

        ''' <summary>
        '''     Provides possible states of the GetUserToken method execution.
        ''' </summary>
        Private Enum UserTokenStatusResults As Integer
            ''' <summary>
            ''' ConnectionBrowse reacts to each value. Success ends the browse, and Cancel remembers
            ''' the choice. OpenDatabaseFailed reopens the picker, and NotAnBelviMexDb re-probes the
            ''' same database after its tables were created. OldBelviMexDb follows a conversion
            ''' prompt.
            ''' </summary>
            Success
            OpenDatabaseFailed
            NotAnBelviMexDb
            OldBelviMexDb
            Cancel
        End Enum

#Region " Constructor "

        Public Sub New()

            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            _lng = SystemManager.CreateLanguage()

            FormHandler.SetLanguageAwareness(Me, _lng)

        End Sub

#End Region

#Region "Private Fields"

        ''' <summary>
        ''' Gets the Username 
        ''' </summary>
        Private _userName As String

        ''' <summary>
        ''' Gets the Password 
        ''' </summary>
        Private _password As String

        ''' <summary>
        ''' Gets the Database Scope
        ''' </summary>
        Private _databaseScope As DatabaseScope

        ''' <summary>
        ''' Gets the Connection Info
        ''' </summary>
        Private _connectionInfo As ConnectionInfo

        ''' <summary>
        ''' Gets a value specifying whether the dialog should be in
        ''' an add or edit state.
        ''' </summary>
        Private _editType As MasterDbManagerEditType

        ''' <summary>
        ''' Gets a reference to the user token returned from the connect procedure.
        ''' </summary>
        Private _userToken As UserToken

        ''' <summary>
        ''' Gets the language object.
        ''' </summary>
        Private _lng As Language

        ''' <summary>
        ''' Gets the View style
        ''' </summary>
        Private _dialogViewStyle As DialogViewStyle

        ''' <summary>
        ''' Gets the employee name.
        ''' </summary>
        Private _employeeName As String

        ''' <summary>
        '''     Provides a DBManager for performing various tasks on the master database.
        ''' </summary>
        Private Shared _dbManager As DBManager

#End Region

#Region "Overloaded ShowDialog Methods"

        ''' <summary>
        '''     Shows the dialog to the user as an application modal dialog.
        ''' </summary>
        Public Overloads Function ShowDialog() As DialogResult
            ' This uses the current view style and edit type 0.
            Return Me.ShowDialog(Nothing, _dialogViewStyle, 0)
        End Function

        ''' <summary>
        '''     Shows the dialog to the user as an application modal dialog.
        ''' </summary>
        ''' <param name="owner">
        '''     The parent form associated with the dialog.
        ''' </param>
        Public Overloads Function ShowDialog(ByVal owner As IWin32Window) As DialogResult
            Return Me.ShowDialog(owner, _dialogViewStyle, 0)
        End Function

        ''' <summary>
        '''     Shows the dialog to the user as an application modal dialog.
        ''' </summary>
        ''' <param name="owner">
        '''     The parent form associated with the dialog.
        ''' </param>
        ''' <param name="showStyle">
        '''     Set to DialogViewStyle.DatasourceUsernamePassword to show the both connection string controls and username and password controls in the dialog.
        '''     Set to DialogViewStyle.UsernamePassword to show the username and password controls in the dialog. This option should be specified if the database select had already been made and the dialog is invoked just for the login purposes.
        '''     Set to DialogViewStyle.EmployeeNamePassword to show All controls and password controls in the dialog.
        ''' </param>
        Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal showStyle As DialogViewStyle) As DialogResult
            Return Me.ShowDialog(owner, showStyle, 0)
        End Function

        ''' <summary>
        '''     Shows the dialog to the user as an application modal dialog.
        ''' </summary>
        ''' <param name="owner">
        '''     The parent form associated with the dialog.
        ''' </param>
        ''' <param name="showStyle">
        '''     Set to DialogViewStyle.DatasourceUsernamePassword to show the both connection string controls and username and password controls in the dialog.
        '''     Set to DialogViewStyle.UsernamePassword to show the username and password controls in the dialog. This option should be specified if the database select had already been made and the dialog is invoked just for the login purposes.
        '''     Set to DialogViewStyle.EmployeeNamePassword to show All controls and password controls in the dialog.
        ''' </param>
        ''' <param name="showType">
        '''     Set to MasterDbManagerEditType.None if you want to allow adding and editing of datasources and changing the master database location.
        '''     Set to MasterDbManagerEditType.AllowRead if you want to show only those Datasources that the system can open for reading. This value will cause the Add and Edit buttons to not display.
        '''     Set to MasterDbManagerEditType.AllowEdit if you want to show only those Datasources that the system can open for writing. This value will cause the Add and Edit buttons to not display.
        ''' </param>
        Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal showStyle As DialogViewStyle, ByVal showType As MasterDbManagerEditType) As DialogResult

            ' Load dialog
            _dialogViewStyle = showStyle
            LoadShowDialog(showType)

            ' show dialog
            Dim results As DialogResult = DialogResult.None
            ' Without an owner, Form.ShowDialog uses the currently active window as owner.
            If owner Is Nothing Then
                results = MyBase.ShowDialog()
            Else
                results = MyBase.ShowDialog(owner)
            End If
            If results = DialogResult.OK Then

                ' Get connection String info
                Dim dbScope As DatabaseScope = Me.SelectedDatabaseScope
                Dim connInfo As ConnectionInfo = Me.SelectedConnectionInfo

                ' Save last connection
                Dim oldCompanyName As String = connInfo.CompanyName
                Dim newCompanyName As String = connInfo.CompanyName
                ' btnOK_Click set _userName from the text box just before closing, so this
                ' compares the typed name with the token's sign-in name. The setting stores the
                ' token's Token value, not the typed name.
                If _userName = _userToken.SignInName Then
                    Dim username As String = _userToken.Token
                    My.Settings.LastEmployeeName = username
                    My.Settings.LastEmployeeID = _userToken.EmployeeID
                    My.Settings.Save()
                End If

            Else
                ' A non-OK result clears the remembered employee and the selection only when a
                ' token exists and reports itself invalid. Otherwise the previous selection
                ' survives for the next ShowDialog.
                If _userToken IsNot Nothing AndAlso Not _userToken.IsValid Then

                    My.Settings.LastEmployeeName = String.Empty
                    My.Settings.LastEmployeeID = 0
                    My.Settings.Save()

                    'Clear the selection
                    Me.SelectedConnectionInfo = Nothing
                    Me.SelectedDatabaseScope = Nothing
                    Me.txtDataSource.Text = ""
                    Me.txtSignInName.Text = ""
                    Me.txtPassword.Text = ""
                End If
            End If

            Return results

        End Function

        ''' <summary>
        ''' Loads dialog
        ''' </summary>
        ''' <param name="editType">Specifies the dialog edit type.</param>
        Private Sub LoadShowDialog(ByVal editType As MasterDbManagerEditType)

            ' This must run before the fields are filled. With no connection it forces the default
            ' view, and it refreshes _userName from the current token, which is what goes into the
            ' sign-in box below.
            ControlsLayoutAdjustPerShowStyle()

            ' Load connection info
            _editType = editType
            If _connectionInfo IsNot Nothing Then
                txtDataSource.Text = _connectionInfo.CompanyName
                txtSignInName.Text = _userName
                ' The password is never carried over and must be typed again on every show.
                txtPassword.Text = ""
            End If

        End Sub

#End Region

#Region " Object Events "

        ''' <summary>
        ''' Gets or sets the view type 
        ''' </summary>
        ''' <value>
        ''' Check spec view style is the default
        ''' </value>
        ''' <remarks>
        ''' Use this property to handle the different view styles.
        ''' You can have in view:
        ''' 1. data source, user name, password;
        ''' 2. user name, password;
        ''' 3. no data source, employee name and password.
        ''' </remarks>
        Public Property ViewStyle() As DialogViewStyle
            Get
                Return Me._dialogViewStyle
            End Get
            Set(ByVal Value As DialogViewStyle)
                ' The new style takes effect when the dialog is next shown.
                Me._dialogViewStyle = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets a value specifying whether the dialog should be in
        ''' an add or edit state.
        ''' </summary>
        Public Property EditType() As MasterDbManagerEditType
            Get
                Return Me._editType
            End Get
            Set(ByVal Value As MasterDbManagerEditType)
                Me._editType = Value
            End Set
        End Property

        Private Sub ConnectDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        End Sub

        Private meKeyCode As System.Windows.Forms.Keys
        Private mboolKeyDowned As Boolean

        ''' <summary>
        ''' KeyPreview is set on the form, so these handlers see Enter before the focused control
        ''' does.
        ''' </summary>
        Private Sub ConnectDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
            If e.KeyCode = Keys.Enter AndAlso btnOK.Enabled Then
                mboolKeyDowned = True
            End If
        End Sub

        Private Sub ConnectDialog_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
            If mboolKeyDowned AndAlso e.KeyCode = Keys.Enter Then
                meKeyCode = Keys.None
                mboolKeyDowned = False
                btnOK_Click(Nothing, Nothing)
            End If
        End Sub

        Private Sub ConnectDialog_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
            ' Windows raises KeyDown, KeyPress and KeyUp in that order, so during the Enter
            ' press meKeyCode is not yet Enter. OK runs from KeyUp when that key is released,
            ' and both flags are cleared there.
            If mboolKeyDowned AndAlso meKeyCode = Keys.Enter Then
                ' btnOK_Click ignores its arguments, so Nothing is passed.
                btnOK_Click(Nothing, Nothing)
                meKeyCode = Keys.None
                mboolKeyDowned = False
            End If
        End Sub

#End Region

#Region "Buttons Actions"
        ''' <summary>
        '''     Sign in, on successful login store username and password information and returning OK.
        ''' </summary>
        ''' <remarks>
        '''   Sign in, on successful login store username and password information and returning OK.
        '''   Pressing OK retrieves the UserToken from the controls information and from the database specified by the Master Database user selection.
        '''   In case of successful UserToken retrieves it returns OK and closes the dialog
        ''' </remarks>
        Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
            ' Validate input data
            Dim result As Boolean = ValidateOkButtonEnabled()

            'Sign in 
            If result Then
                ' The Enter-key path reaches here without a click, so the field check above is
                ' repeated instead of relying on the button state. DatabaseSignIn rethrows its
                ' exceptions, which then leave this handler.
                result = DatabaseSignIn()
            End If

            'Handle results of database sign in
            If result Then
                ' These are stored only on success; ShowDialog compares _userName with the token's
                ' sign-in name afterwards.
                _userName = txtSignInName.Text
                _password = txtPassword.Text
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        End Sub
        ''' <summary>
        '''     Perform the following assuming the user is not willing to sign in with the current user name information.
        ''' Return to the previous view of the dialog. The default view of the dialog is the view in which datasource control, sign in and password control are visible
        '''</summary>
        ''' <remarks>
        ''' 1. If current dialog view is the Default view, the method returns Cancel and closes the dialog
        ''' 2. If current view is the Username/Password view, the Default view is loaded
        ''' 3. If current view is the Initial Log In View, the Default View is loaded 
        ''' </remarks>
        Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

            'Return to the previous view of the dialog
            If _dialogViewStyle = DialogViewStyle.DatasourceUsernamePassword Then
                Me.DialogResult = DialogResult.Cancel
                Me.Close()
            ElseIf _dialogViewStyle = DialogViewStyle.UsernamePassword Then
                ' In the other two views Cancel does not close the dialog. It returns to the
                ' default view, and a second Cancel closes with Cancel.
                _dialogViewStyle = DialogViewStyle.DatasourceUsernamePassword
                LoadShowDialog(_editType)
            ElseIf _dialogViewStyle = DialogViewStyle.EmployeeNamePassword Then
                _dialogViewStyle = DialogViewStyle.DatasourceUsernamePassword
                LoadShowDialog(_editType)
            End If

        End Sub
        ''' <summary>
        '''     Select the database and show dialog with the updated data source information.
        ''' </summary>
        ''' <remarks>
        '''     Procedure:
        ''' 1. Show the databases dialog
        ''' 2. Retrieve the User Token for the selected data source
        ''' 3. Display the new Data Source name in the Connect Dialog
        ''' </remarks>
        Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

            'Select the database and show dialog with updated datasource information
            If ConnectionBrowse() Then
                ' A new data source makes the typed password meaningless, so it is cleared and
                ' focus goes to the end of the sign-in name.
                txtPassword.Text = String.Empty
                txtSignInName.SelectionStart = txtSignInName.Text.Length
                txtSignInName.Focus()
            End If

        End Sub

        ''' <summary>
        ''' Change user password.
        ''' </summary>
        ''' <param name="sender">Identifies the control that raised the event.</param>
        ''' <param name="e">Provides data for the event.</param>
        ''' <remarks>
        ''' This method wraps up a ChangePassword dialog that validates changes made to the user
        ''' credentials.
        ''' </remarks>
        Private Sub btnChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangePassword.Click

            ' Initialize
            Dim chgPasswordDialog As ChangePassword = Nothing
            Try
                ' The dialog starts with the currently typed sign-in name; OnPasswordChanging does
                ' the actual check and update.
                chgPasswordDialog = New ChangePassword(_lng, txtSignInName.Text)
                AddHandler chgPasswordDialog.PasswordChanging, AddressOf OnPasswordChanging

                chgPasswordDialog.ShowDialog(Me)
            Catch ex As Exception
                ' Ignore errors.
            Finally
                RemoveHandler chgPasswordDialog.PasswordChanging, AddressOf OnPasswordChanging
                chgPasswordDialog.Dispose()
            End Try

        End Sub

        ''' <summary>
        ''' Change the password for the user.
        ''' </summary>
        ''' <param name="sender">The sender of the event.</param>
        ''' <param name="args">Provides data for the validation.</param>
        Private Sub OnPasswordChanging(ByVal sender As Object, ByVal args As PasswordValidationEventArgs)

            Dim result As AuthenticationResults
            Dim userToken As UserToken
            Dim signInName As String = args.SignInName
            Dim passwordOld As String = args.PasswordCurrent
            Dim passwordNew As String = args.PasswordNew
            ' The scope of the current token is used, or the selected scope when no token exists
            ' yet, while the database name comes from the text box.
            Dim scope As DatabaseScope = If(_userToken IsNot Nothing, _userToken.DatabaseScope, _databaseScope)
            ' The text box holds the company name of the selected connection, which serves as the
            ' database name here.
            Dim dbName As String = txtDataSource.Text

            ' Check current password validity
            userToken = SystemManager.CreateUserToken(scope, dbName, signInName, passwordOld)
            result = userToken.AuthenticationResult
            ' AuthenticationResult is a bit set; only the Success bit is tested.
            If (result And AuthenticationResults.Success) = AuthenticationResults.Success Then

                ' Attempt to change the password
                Try
                    Me.Cursor = Cursors.WaitCursor
                    Me.Refresh()
                    ' If this call throws, the change is cancelled.
                    userToken = SystemManager.UpdateUserToken(scope, dbName, signInName, passwordOld, passwordNew)
                Catch ex As Exception

                    args.Cancel = True
                    Return
                Finally
                    Me.Cursor = Cursors.Default
                    Me.Refresh()
                End Try

                ' Keep the changed user token if the update succeeded
                result = userToken.AuthenticationResult
                ' A successful result keeps the new token; any other result cancels the change.
                If (result And AuthenticationResults.Success) = AuthenticationResults.Success Then
                    _userToken = userToken
                Else
                    args.Cancel = True
                End If
            Else

                ' Old password is not valid so ask for old password again
                Dim lng As LanguageAwareMessageBox = New LanguageAwareMessageBox(SystemManager.CreateLanguage())
                lng.IconStyle = LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.Critical
                lng.Caption = "22|Error"
                lng.Message = "3565|Invalid Password"
                lng.ShowMessageBox()
                args.Cancel = True
            End If

        End Sub

#End Region

#Region "TextBoxes Events"

        Private Sub txtDataSource_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDataSource.TextChanged
            ValidateOkButtonEnabled()
            ValidateChangePasswordButtonEnabled()
        End Sub


        Private Sub txtSignInName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSignInName.TextChanged
            ValidateOkButtonEnabled()
            ValidateChangePasswordButtonEnabled()
        End Sub

        ''' <summary>
        ''' Change Password does not depend on the password, so only OK is re-evaluated.
        ''' </summary>
        Private Sub txtPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.TextChanged
            ValidateOkButtonEnabled()
        End Sub

        ''' <summary>
        '''   Select the database and show dialog with the updated data source information if the data source text is double-clicked.
        ''' </summary>
        Private Sub txtDataSource_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtDataSource.MouseDoubleClick

            If ConnectionBrowse() Then
                txtSignInName.SelectionStart = txtSignInName.Text.Length
                txtSignInName.Focus()
            End If

        End Sub

#End Region

#Region "Public Properties"
        ''' <summary>
        '''     Sets the data source from which the user can select the configured connection.
        ''' </summary>
        Public Sub SelectedScopedDatasourceSet(ByVal scope As DatabaseScope, ByVal datasource As String)

            ' Call this before ShowDialog so LoadShowDialog can fill the fields. A null or empty
            ' name, a name not found in MasterDb, or any exception leaves the previous selection
            ' unchanged.
            If String.IsNullOrEmpty(datasource) Then
                Return
            End If

            Dim db As MasterDb = Nothing
            Dim conn As ConnectionInfo = Nothing
            Try
                db = New MasterDb()
                conn = db.Find(scope, datasource)
                If conn IsNot Nothing Then
                    Me._connectionInfo = conn
                    Me._databaseScope = scope
                End If

            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        '''     Gets the current connection information.
        ''' </summary>
        Public Property SelectedConnectionInfo() As ConnectionInfo
            Get
                Return _connectionInfo
            End Get
            Friend Set(ByVal value As ConnectionInfo)
                _connectionInfo = value
            End Set
        End Property

        ''' <summary>
        '''     Gets the current database scope.
        ''' </summary>
        Public Property SelectedDatabaseScope() As DatabaseScope
            Get
                Return _databaseScope
            End Get
            Friend Set(ByVal value As DatabaseScope)
                _databaseScope = value
            End Set
        End Property

        ''' <summary>
        '''     Gets the current username.
        ''' </summary>
        Public Property SelectedUserName() As String
            Get
                Return Me._userName
            End Get
            Set(ByVal value As String)
                Me._userName = value
            End Set
        End Property

        ''' <summary>
        '''     Gets the current password.
        ''' </summary>
        Public Property SelectedPassword() As String
            Get
                Return Me._password
            End Get
            Set(ByVal value As String)
                Me._password = value
            End Set
        End Property

        ''' <summary>
        '''     Gets the current employee name.
        ''' </summary>
        Public Property SelectedEmployeeName() As String
            Get
                Return Me._employeeName
            End Get
            Set(ByVal value As String)
                Me._employeeName = value
            End Set
        End Property

        ''' <summary>
        '''     Gets a reference to the user token returned from the connect procedure.
        ''' </summary>
        Public ReadOnly Property SelectedUserToken() As UserToken
            Get
                Return _userToken
            End Get
        End Property

        ''' <summary>
        '''     Provides a DBManager instance specifically for the BelviMex database.
        ''' </summary>
        Public ReadOnly Property DBManagerInstance() As DBManager
            Get
                ' This field is shared across instances. It is Nothing until some dialog has
                ' probed a database, and afterwards it holds the manager of the latest probe.
                Return _dbManager
            End Get
        End Property

#End Region

#Region "Private Methods"

        ''' <summary>
        '''     Allows the user to select a datasource in a connection dialog(open or create a new datasource).
        ''' The datasource is retrieved and returned if the open or create the datasource is successful
        ''' </summary>
        ''' <remarks>
        ''' The user token check, which requires the datasource information, is performed inside the connection Dialog.
        ''' </remarks>
        Private Function ConnectionBrowse() As Boolean

            'Select the database and show dialog with the updated datasource information
            Dim connection As ConnectionInfo = Nothing
            Dim dbScope As DatabaseScope = Nothing
            Dim results As DialogResult
            ' The ByRef outputs are written only on OK; otherwise they stay Nothing.
            results = ConnectionBrowse(connection, dbScope)
            If results = DialogResult.OK Then
                Dim database As String = connection.CompanyName
                txtDataSource.Text = database
                _connectionInfo = connection
                _databaseScope = dbScope
                ' The title refresh must follow the _connectionInfo assignment, since
                ' WindowTextSet reads that field.
                WindowTextSet(Me)
                Return True 'Assume it was successful - checked inside ConnectionBrowse()
            End If

            Return False 'Assume it was unsuccessful - checked inside ConnectionBrowse()

        End Function
        ''' <summary>
        '''     Set the dialog form window text for the selected  datasource.
        ''' </summary>
        ''' <remarks>
        '''     If there is no datasource, the window text carries no datasource name.
        ''' </remarks>
        Private Sub WindowTextSet(ByVal dlg As Form)
            Dim windowText As String = "2479|Select BelviMex Data Source"
            ' The key is translated before the placeholder is appended, so the lookup sees only
            ' the keyed text. Example: a translation "Select BelviMex Data Source" and company
            ' "Plant A" give "Select BelviMex Data Source: [Plant A]".
            windowText = _lng.Text(windowText)
            If _connectionInfo Is Nothing Then
                dlg.Text = windowText
            Else
                windowText &= ": [{0}]"
                dlg.Text = String.Format(windowText, _connectionInfo.CompanyName)
            End If
        End Sub

        ''' <summary>
        '''     Loads the database connection dialog, which is MasterDb Dialog. Then retrieves the database connection and its UserToken.
        ''' Makes sure that the database has the BelviMex infrastructure.
        ''' </summary>
        ''' <remarks>
        ''' Checks for the user token, and the database infrastructure asks the user 
        ''' 1. to update the infrastructure if it is of an older version (the user can cancel this operation, thus, he also can cancel the database open)
        ''' 2. create a new database infrastructure if it does not exist (the user can cancel this operation, thus, he also can cancel the database open)
        ''' </remarks>
        Private Function ConnectionBrowse(ByRef connection As ConnectionInfo, ByRef dbScope As DatabaseScope) As DialogResult

            Dim dbScopeForDb As DatabaseScope
            Try
                Dim notAnBelviMexDb As Boolean = False
                Dim db As MasterDb = Nothing
                Dim userToken As UserToken = Nothing
                Dim companyName As String = String.Empty
                ' The loop runs until a probe succeeds (OK) or the picker is cancelled (Cancel).
                ' Any exception, including one rethrown by GetUserToken, ends it with Cancel
                ' through the fallback below.
                Do
                    ' If we do not already have a reference to the attached database then use the Master Db dialog.
                    ' Otherwise, re-use the prior MasterDb object and skip this step so that the prior settings are maintained.
                    If Not notAnBelviMexDb Then
                        ' A new picker is shown on every pass except the one right after tables
                        ' were created. That pass re-probes the same MasterDb selection.
                        db = New MasterDb()
                        ' The picker preselects the current connection if one exists. Otherwise it
                        ' preselects the database the user cancelled out of on the previous pass.
                        If _connectionInfo IsNot Nothing Then
                            db.SelectedDatabaseScope = _databaseScope
                            db.SelectedCompanyName = _connectionInfo.CompanyName
                        Else
                            If Not String.IsNullOrEmpty(companyName) Then
                                ' dbScopeForDb is assigned together with companyName in the Cancel
                                ' case, so it is set whenever companyName is not empty.
                                db.SelectedDatabaseScope = dbScopeForDb
                                db.SelectedCompanyName = companyName
                            End If
                        End If
                        Dim dlgResult As DialogResult = db.ShowDialog(Me.Owner, _lng, _editType)
                        ' The wait cursor covers the probe. The Finally block always restores the
                        ' default cursor, including on a return from inside the loop.
                        Me.Cursor = Cursors.WaitCursor
                        Me.Refresh()
                        If dlgResult = DialogResult.Cancel Then
                            Return DialogResult.Cancel
                        End If
                    Else
                        notAnBelviMexDb = False
                    End If

                    ' Initialize from the selected data source
                    Dim scope As DatabaseScope = db.SelectedDatabaseScope
                    ' cn is used without a Nothing check; a failure here ends the browse with
                    ' Cancel through the catch.
                    Dim cn As ConnectionInfo = db.SelectedConnectionInfo
                    Dim dbName As String = cn.CompanyName
                    Dim connStr As String = cn.ConnectionString
                    ' These stay empty. GetUserToken receives them ByVal, so credentials it reads
                    ' from the profile dialog do not flow back here.
                    Dim username As String = String.Empty
                    Dim pswd As String = String.Empty

                    ' Determine the user token status for the selected source.
                    Dim tokenResults As UserTokenStatusResults = GetUserToken(Me.Owner, scope, dbName, username, pswd, userToken)
                    Select Case tokenResults

                        ' Success
                        Case UserTokenStatusResults.Success
                            ' Only this path writes the ByRef outputs and the dialog's token.
                            connection = cn
                            dbScope = scope
                            _userToken = userToken
                            Return DialogResult.OK

                            ' Failure
                        Case UserTokenStatusResults.Cancel
                            ' The cancelled choice is remembered so the next picker preselects it.
                            dbScopeForDb = scope
                            companyName = dbName
                        ' The error message was already shown inside GetUserToken; the loop simply
                        ' reopens the picker.
                        Case UserTokenStatusResults.OpenDatabaseFailed
                            'do nothing
                        Case UserTokenStatusResults.NotAnBelviMexDb
                            notAnBelviMexDb = True
                        Case UserTokenStatusResults.OldBelviMexDb
                            tokenResults = GetUserToken(Me.Owner, scope, dbName, username, pswd, userToken)
                            If tokenResults = UserTokenStatusResults.Success Then
                                connection = cn
                                dbScope = scope
                                _userToken = userToken
                                Return DialogResult.OK
                            End If

                    End Select
                Loop
            Catch ex As Exception
                MessageBox.Show(Me, ex.Message, _lng.Text("22|Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Me.Cursor = Cursors.Default
                Me.Refresh()
            End Try

            ' Safely fall back to returning a Cancel result
            Return DialogResult.Cancel

        End Function
        ''' <summary>
        '''     Gets user token for the datasource selected from the Master Database.
        ''' </summary>
        ''' <remarks>
        '''     Checks for the user token, and database infrastructure.
        ''' </remarks>
        Private Function GetUserToken(ByVal owner As IWin32Window, ByVal scope As DatabaseScope, ByVal databaseName As String, ByVal userName As String, ByVal pswd As String, ByRef userToken As UserToken) As UserTokenStatusResults

            ' The first token is requested with an empty sign-in name and password, before any
            ' credentials are known. It probes the database: structural problems surface as the
            ' OpenDatabaseException, NotBelviMexDatabaseException and OldBelviMexDatabaseException
            ' handled below.
            Dim ss As String = String.Empty
            Dim ssTest As String = String.Empty

            Try
                userToken = SystemManager.CreateUserToken(scope, databaseName, ss, ssTest)

                ' Check if the user token is null.
                If userToken Is Nothing Then
                    ' A missing token is treated like the user cancelling, which makes
                    ' ConnectionBrowse preselect this database in the picker next time.
                    Return UserTokenStatusResults.Cancel
                End If

                ' Create a reference.
                _dbManager = New DBManager(userToken)
                Dim ds As New ProFicientDataSet()
                ' Tables of the typed dataset are filled one at a time without their related rows.
                ' With constraints enforced, rows whose parent rows are absent would raise during
                ' the fill.
                ds.EnforceConstraints = False

                ' Attempt to find the administrator account.
                If DatabaseAdminExists(_dbManager, ds) Then
                    Return UserTokenStatusResults.Success

                    ' No administrator exists.
                Else
                    ' No administrator exists yet. The profile dialog collects the first company,
                    ' division, site, department, employee and account, prefilled with these
                    ' placeholder names, and its ValidationEvent saves them through
                    ' OnValidationEvent.
                    Dim profile As ProfileProperties = New ProfileProperties()
                    profile.UserCSCompany = "Company"
                    profile.UserCSDivision = "Division"
                    profile.UserCSSite = "Site"
                    profile.UserCSDepartment = "Department"
                    profile.Text &= ": "
                    Dim results As DialogResult
                    AddHandler profile.ValidationEvent, AddressOf OnValidationEvent
                    results = profile.ShowDialog(owner)
                    RemoveHandler profile.ValidationEvent, AddressOf OnValidationEvent

                    ' Check results.
                    If results <> DialogResult.OK Then
                        Return UserTokenStatusResults.Cancel
                    End If

                    ' Initialize.
                    userName = profile.UserAccountSignInName
                    pswd = profile.UserAccountPassword
                    ' The new administrator's credentials are copied into the text boxes so the
                    ' user can press OK straight away.
                    txtSignInName.Text = userName
                    txtPassword.Text = pswd

                    ' Update user token to supply user administrator information after successful validation
                    userToken = SystemManager.CreateUserToken(scope, databaseName, userName, pswd)

                End If
            Catch ex As OpenDatabaseException
                MessageBox.Show(ex.Message & vbLf & vbLf & " Open Database", "DATABASE ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return UserTokenStatusResults.OpenDatabaseFailed
            Catch exNotBelviMex As NotBelviMexDatabaseException

                'Exception did not contain infrastructure/BelviMex tables
                If DisplayOkCancelDialog(exNotBelviMex) = DialogResult.Cancel Then
                    ' Declining the exception's own message cancels before the create-tables
                    ' confirmation is shown.
                    Return UserTokenStatusResults.Cancel
                End If

                'Prompt to create Infrastructure
                Dim mbResults As DialogResult
                Dim message As String = String.Empty
                message = "2489|DATABASE TABLES MUST BE CREATED! " & vbCrLf & vbCrLf
                message &= "You must be logged in as the Database Owner (dbo) in order to create the required tables." & vbCrLf & vbCrLf
                message &= "NOTE: These tables may exist, but may be inaccessible due to security settings. " & vbCrLf
                message &= "CONSULT YOUR DATABASE ADMINISTRATOR BEFORE CONTINUING!" & vbCrLf
                message &= "Do you wish to CREATE all tables required by BelviMex?"
                mbResults = DisplayOkCancelDialog(New Exception(message))
                Select Case mbResults
                    Case DialogResult.OK
                        Try
                            SystemManager.CreateDatabasePackage(scope, databaseName, New ProFicientDataSet())
                            ' After the tables are created, this status makes ConnectionBrowse
                            ' probe the same database again without reopening the picker.
                            Return UserTokenStatusResults.NotAnBelviMexDb
                        Catch
                            ' The rethrow leaves this method; ConnectionBrowse catches it and
                            ' returns Cancel.
                            Throw
                        End Try
                    ' An OK/Cancel box returns only OK or Cancel; No is listed as well.
                    Case DialogResult.No, DialogResult.Cancel
                        Return UserTokenStatusResults.Cancel
                End Select
            Catch exOldBelviMex As OldBelviMexDatabaseException
                'Exception was detected as BelviMex tables but was an older BelviMex version

                If DisplayOkCancelDialog(exOldBelviMex) = DialogResult.Cancel Then
                    Return UserTokenStatusResults.Cancel
                End If

                'Prompt to convert
                Dim mbResults As DialogResult
                Dim message As String = ""
                message = "2490|WARNING! DATABASE CONVERSION ABOUT TO TAKE PLACE!\n\nBACKUP YOUR DATABASE AND CONSULT YOUR DATABASE ADMINISTRATOR BEFORE CONTINUING!\n\nNOTE: YOU MUST BE LOGGED IN AS THE DATABASE OWNER (DBO) IN ORDER TO CONVERT TO THE DATABASE STRUCTURE.\n\nPROCEED WITH DATABASE CONVERSION?"
                ' VB string literals have no escape sequences, so the "\n" markers in the text are
                ' turned into real line breaks here.
                message = message.Replace("\n", vbCrLf)
                mbResults = DisplayYesNoCancelDialog(New Exception(message))
                Select Case mbResults
                    Case DialogResult.Yes
                        ' The upgrade runs before returning. Yes and No both return OldBelviMexDb;
                        ' only Cancel stops the browse.
                        SystemManager.UpdateDatabasePackage(scope, databaseName, New ProFicientDataSet())
                        Return UserTokenStatusResults.OldBelviMexDb
                    Case DialogResult.No
                        ' No leaves the tables as they are but still returns OldBelviMexDb.
                        Return UserTokenStatusResults.OldBelviMexDb
                    Case DialogResult.Cancel
                        Return UserTokenStatusResults.Cancel
                End Select
            End Try

            Return UserTokenStatusResults.Success

        End Function

        ''' <summary>
        '''     Displays exceptions in a message box.
        ''' </summary>
        ''' <param name="ex">
        '''     The exception to display.
        ''' </param>
        Private Shared Sub DisplayErrors(ByVal ex As Exception)

            ' Initialize.
            Dim lng As Language = SystemManager.CreateLanguage()
            Dim message As String = ex.Message
            message = lng.Text(message)

            ' Display a message box.
            Dim results As DialogResult
            results = MessageBox.Show(message, lng.Text("22|Error"), MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Error)
            If results = DialogResult.Abort Then
                Application.Exit()
            End If

        End Sub

        ''' <summary>
        ''' Displays exceptions in a message box.
        ''' </summary>
        ''' <param name="ex">The exception to display</param>
        ''' <returns>The dialog result from the message box.</returns>
        ''' <remarks>
        ''' Asks the user to continue executing in case of exception by clicking OK
        ''' Asks the user to stop execution by clicking Cancel in case of for exception
        ''' </remarks>
        Private Shared Function DisplayOkCancelDialog(ByVal ex As Exception) As DialogResult

            Dim message As String = ex.Message
            Dim lng As Language = SystemManager.CreateLanguage()
            message = lng.Text(message)

            ' Display a message box.
            Dim results As DialogResult
            results = MessageBox.Show(message, "Error", MessageBoxButtons.OKCancel, MessageBoxIcon.Error)
            Return results

        End Function

        ''' <summary>
        '''     Displays exceptions in a message box.
        ''' </summary>
        ''' <param name="ex">
        '''     The exception to display.
        ''' </param>
        Private Shared Function DisplayYesNoCancelDialog(ByVal ex As Exception) As DialogResult

            ' Display a message box.
            Dim message As String = ex.Message
            Dim lng As Language = SystemManager.CreateLanguage()
            message = lng.Text(message)
            Dim results As DialogResult = MessageBox.Show(message, "Warning", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Error)
            Return results

        End Function

        ''' <summary>
        '''     Validates that at least one administrator account is present in the database.
        ''' </summary>
        ''' <param name="dbm">
        '''     The DBManager instance.
        ''' </param>
        ''' <param name="prof">
        '''     The DataSet to fill during the calls to the DBManager instance.
        ''' </param>
        Private Shared Function DatabaseAdminExists(ByVal dbm As DBManager, ByVal prof As ProFicientDataSet) As Boolean

            Dim rs As Integer
            Dim row As SECU_INFRow = Nothing
            Dim sec As EMPL_SECDataTable = Nothing
            Dim secu As SECU_INFDataTable = Nothing

            ' Any exception is passed on to the caller, so a query failure does not read the
            ' same as having no administrator.
            Try
                secu = prof.SECU_INF
                Dim secuCri As SECU_INFCriteria = Nothing
                secuCri = TryCast(secu.CreateCriteria(), SECU_INFCriteria)
                If secuCri Is Nothing Then Return False
                ' This looks for roles flagged as administrator (ADMN = 1), the flag
                ' DatabaseAdminProfileAdd sets on the Administrator role.
                secuCri.AddWhereEqual(SECU_INFCriteria.SECU_INFColumn.ADMN, 1)
                secuCri.MaxRecords = 0
                rs = dbm.ExecuteFind(secu, secuCri)
                ' No administrator role at all means no administrator.
                If rs = 0 Then Return False

                ' A role alone is not enough: at least one EMPL_SEC account must reference it. The
                ' first role with an account ends the search with True.
                For Each row In secu.Rows
                    sec = prof.EMPL_SEC
                    Dim secCri As EMPL_SECCriteria = Nothing
                    secCri = CType(sec.CreateCriteria(), EMPL_SECCriteria)
                    If secCri Is Nothing Then Return False
                    secCri.AddWhereEqual(EMPL_SECCriteria.EMPL_SECColumn.SECU, row.F_SECU)
                    secCri.MaxRecords = 0
                    rs = dbm.ExecuteFind(sec, secCri)
                    If rs > 0 Then
                        Return True
                    End If
                Next row

            Catch ex As Exception
                Throw
            Finally
                ' Cleanup.
                If sec IsNot Nothing Then
                    ' The finally block disposes tables that belong to the caller's dataset, so
                    ' callers must not use those tables afterwards.
                    sec.Dispose()
                End If

                If secu IsNot Nothing Then
                    secu.Dispose()
                End If
            End Try

            Return False

        End Function

        ''' <summary>
        '''     Determines whether the data source, sign in name and password are filled in, and enables the OK button accordingly.
        ''' </summary>
        Private Function ValidateOkButtonEnabled() As Boolean

            Dim result As Boolean = True
            Dim signInName As String = Nothing
            Dim password As String = Nothing

            Dim dataSource As String = Me.txtDataSource.Text
            If String.IsNullOrEmpty(dataSource) Then
                result = False
            End If

            signInName = Me.txtSignInName.Text
            If String.IsNullOrEmpty(signInName) Then
                result = False
            End If

            password = Me.txtPassword.Text
            If String.IsNullOrEmpty(password) Then
                result = False
            End If

            ' Disabled whenever any of the three fields is empty.
            Me.btnOK.Enabled = result

            'Return results
            Return result

        End Function

        ''' <summary>
        '''     Determines whether the connection information is valid for enabling the change password control.
        ''' </summary>
        Private Sub ValidateChangePasswordButtonEnabled()

            ' Initialize.
            Dim result As Boolean = False
            ' Data Source Validation.
            Try
                Dim dataSource As String = Me.txtDataSource.Text
                If String.IsNullOrEmpty(dataSource) Then
                    Return
                End If
                Dim username As String = Me.txtSignInName.Text
                If String.IsNullOrEmpty(username) Then
                    Return
                End If
                result = True
            Finally
                ' Finally also runs on the early Returns, so the button is disabled whenever the
                ' data source or the sign-in name is empty.
                Me.btnChangePassword.Enabled = result
            End Try
        End Sub

        ''' <summary>
        '''     Sign in, on successful login store and return the user token.
        ''' </summary>
        ''' <remarks>
        '''     Controls that do not provide the valid login data are disabled.
        ''' </remarks>
        Private Function DatabaseSignIn() As Boolean

            Dim result As Boolean = False
            Dim scope As UserToken = Nothing

            Try

                ' Get the user token
                Dim signInName As String = Me.txtSignInName.Text
                Dim password As String = Me.txtPassword.Text
                ' This requires _connectionInfo. OK is only enabled while the data source text is
                ' filled, and that text is set from this field.
                scope = SystemManager.CreateUserToken(_databaseScope, _connectionInfo.CompanyName, signInName, password)
                ' When the Validated bit is clear, the database must also have an administrator.
                ' Otherwise InvalidOperationException is thrown and leaves btnOK_Click.
                If scope IsNot Nothing AndAlso (scope.AuthenticationResult And AuthenticationResults.Validated) <> AuthenticationResults.Validated Then

                    ' Fill the dataset with data from the database
                    Dim dbm As DBManager = New DBManager(scope)
                    Dim proFic As ProFicientDataSet = New ProFicientDataSet()

                    proFic.EnforceConstraints = False
                    ' Fail if the database administrator does not exist 
                    If Not DatabaseAdminExists(dbm, proFic) Then
                        Throw New InvalidOperationException()
                    End If
                End If

                'Check if any of validation errors occured
                If scope Is Nothing OrElse (scope.AuthenticationResult And AuthenticationResults.Validated) = AuthenticationResults.Validated Then

                    ' The generic invalid-credentials box is shown only when none of the
                    ' Cancelled, ConnectionErrors, Expired or Locked bits is set.
                    If scope Is Nothing OrElse (scope.AuthenticationResult And AuthenticationResults.Cancelled) <> AuthenticationResults.Cancelled AndAlso (scope.AuthenticationResult And AuthenticationResults.ConnectionErrors) <> AuthenticationResults.ConnectionErrors AndAlso (scope.AuthenticationResult And AuthenticationResults.Expired) <> AuthenticationResults.Expired AndAlso (scope.AuthenticationResult And AuthenticationResults.Locked) <> AuthenticationResults.Locked Then
                        If _lng Is Nothing Then
                            _lng = SystemManager.CreateLanguage()
                        End If
                        Dim title As String = "22|Error"
                        title = _lng.Text(title)
                        Dim message As String = "5386|Invalid username and/or password."
                        message = _lng.Text(message)
                        Dim lbdButtons As MessageBoxButtons = MessageBoxButtons.OK
                        Dim lbdIcon As MessageBoxIcon = MessageBoxIcon.Error
                        MessageBox.Show(Me, message, title, lbdButtons, lbdIcon)
                    End If
                    result = False
                    Return False

                ElseIf (scope.AuthenticationResult And CType(64, AuthenticationResults)) = CType(64, AuthenticationResults) Then

                    'Password expiration notification
                    If _lng Is Nothing Then
                        _lng = SystemManager.CreateLanguage()
                    End If
                    Dim title As String = "4153|Advance Notification of Password Expiration"
                    title = _lng.Text(title)
                    Dim message As String
                    ' The first entry of UserProperties supplies the remaining time. For the value
                    ' 5 the text reads "Your password will expire soon.  Expiration: 5 Days" after
                    ' translation.
                    If scope.UserProperties.Count > 0 Then
                        message = "5389|Your password will expire soon.  Expiration: {0} {1}"
                        message = _lng.Text(message)
                        Dim expirationKey As String = scope.UserProperties.Keys(0)
                        Dim expirationValue As Object = scope.UserProperties.Values(0)
                        Dim daysCaption As String = "495|Days"
                        daysCaption = _lng.Text(daysCaption)
                        message = String.Format(message, expirationValue, daysCaption)
                    Else
                        message = "5389|Your password will expire soon.  Expiration"
                        message = _lng.Text(message)
                    End If
                    Dim btns As MessageBoxButtons = MessageBoxButtons.OK
                    Dim ico As MessageBoxIcon = MessageBoxIcon.Exclamation

                    ' Display a message box.
                    MessageBox.Show(Me, message, title, btns, ico)

                End If

                'Set user token
                _userToken = scope
                result = True

            Catch ex As Exception
                Throw
            End Try
            Return result

        End Function

        ''' <summary>
        '''     Add database owners profile.
        ''' </summary>
        Private Shared Function DatabaseAdminProfileAdd(ByVal dbm As DBManager, ByVal prof As ProFicientDataSet, ByVal company As String, ByVal division As String, ByVal site As String, ByVal department As String, ByVal employeeId As String, ByVal employeeName As String, ByVal employeeEmail As String, ByVal signInName As String, ByVal password As String) As Boolean

            ' Add the company if it does not exist.
            Dim co As CO_INFRow = Nothing
            ' Rows are written parent first: company, division, site, department, then role,
            ' employee and account. Each child takes its parent's key (F_CO, F_DIV, F_SITE,
            ' F_DEPT, F_SECU, F_EMPL), so reordering these blocks would read keys of rows not yet
            ' found or inserted. The method stops at the first insert that affects no rows, and
            ' rows already inserted stay in place.
            If Not DatabaseAdminProfileCompanyExists(dbm, prof, company, co) Then
                Dim c As CO_INFDataTable = prof.CO_INF
                co = c.NewCO_INFRow()
                co.F_NAME = company
                c.AddCO_INFRow(co)
                If dbm.ExecuteInsert(c) = 0 Then
                    Return False
                End If
            End If

            ' Add the division if it does not exist.
            Dim div As DIV_INFRow = Nothing
            ' Matching is by name only, so an existing division with this name is reused even if
            ' it belongs to another company. The same holds for site and department.
            If Not DatabaseAdminProfileDivisionExists(dbm, prof, division, div) Then
                Dim d As DIV_INFDataTable = prof.DIV_INF
                div = d.NewDIV_INFRow()
                div.F_NAME = division
                div.F_CO = co.F_CO
                d.AddDIV_INFRow(div)
                If dbm.ExecuteInsert(d) = 0 Then
                    Return False
                End If
            End If

            ' Add the site if it does not exist.
            Dim s As SITE_INFRow = Nothing
            If Not DatabaseAdminProfileSiteExists(dbm, prof, site, s) Then
                Dim d As SITE_INFDataTable = prof.SITE_INF
                s = d.NewSITE_INFRow()
                s.F_NAME = site
                s.F_DIV = div.F_DIV
                d.AddSITE_INFRow(s)
                If dbm.ExecuteInsert(d) = 0 Then
                    Return False
                End If
            End If

            ' Add the department if it does not exist.
            Dim dept As DEPT_INFRow = Nothing
            If Not DatabaseAdminProfileDepartmentExists(dbm, prof, department, dept) Then
                Dim d As DEPT_INFDataTable = prof.DEPT_INF
                dept = d.NewDEPT_INFRow()
                dept.F_NAME = department
                dept.F_SITE = s.F_SITE
                d.AddDEPT_INFRow(dept)
                If dbm.ExecuteInsert(d) = 0 Then
                    Return False
                End If
            End If

            ' Add the administrator role if it does not exist.
            Dim secu As SECU_INFRow = Nothing
            ' The role is found by this name and created with F_ADMN = 1. That is the flag
            ' DatabaseAdminExists searches for, so once an account row references this role, later
            ' probes report an administrator.
            Dim role As String = "Administrator"
            If Not DatabaseAdminProfileRoleExists(dbm, prof, role, secu) Then
                Dim d As SECU_INFDataTable = prof.SECU_INF
                secu = d.NewSECU_INFRow()
                secu.F_NAME = role
                secu.F_ADMN = 1
                d.AddSECU_INFRow(secu)
                If dbm.ExecuteInsert(d) = 0 Then
                    Return False
                End If
            End If

            ' Add the employee id if it does not exist.
            Dim empl As EMPL_INFRow = Nothing
            If Not DatabaseAdminProfileEmployeeExists(dbm, prof, employeeId, empl) Then
                Dim d As EMPL_INFDataTable = prof.EMPL_INF
                empl = d.NewEMPL_INFRow()
                empl.F_NAME = employeeName
                empl.F_EPID = employeeId
                empl.F_EMAIL = employeeEmail
                empl.F_DEPT = dept.F_DEPT
                d.AddEMPL_INFRow(empl)
                If dbm.ExecuteInsert(d) = 0 Then
                    Return False
                End If
            End If

            ' Add the account credentials if it does not exist.
            Dim sec As EMPL_SECRow = Nothing
            If Not DatabaseAdminProfileAccountExists(dbm, prof, signInName, sec) Then
                Dim d As EMPL_SECDataTable = prof.EMPL_SEC
                sec = d.NewEMPL_SECRow()
                sec.F_CODE = signInName

                'Hash the password
                Dim cu As CryptoUtility = New CryptoUtility()
                ' Only the hash from CryptoUtility is stored in F_PWD; the plain password is not
                ' written to the row.
                sec.F_PWD = cu.HashString(password)
                sec.F_SECU = secu.F_SECU
                sec.F_EMPL = empl.F_EMPL
                d.AddEMPL_SECRow(sec)
                If dbm.ExecuteInsert(d) = 0 Then
                    Return False
                End If
            End If

            ' Return success.
            Return True

        End Function

        ''' <summary>
        '''     Validates a company.
        ''' </summary>
        Private Shared Function DatabaseAdminProfileCompanyExists(ByVal dbm As DBManager, ByVal prof As ProFicientDataSet, ByVal company As String, ByRef row As CO_INFRow) As Boolean
            Dim cri As CO_INFCriteria = Nothing
            Dim table As CO_INFDataTable = prof.CO_INF
            cri = TryCast(table.CreateCriteria(), CO_INFCriteria)
            If cri Is Nothing Then
                Return False
            End If
            cri.AddWhereEqual(CO_INFCriteria.CO_INFColumn.NAME, company)
            Dim rs As Integer = dbm.ExecuteFind(table, cri)
            ' Only exactly one match counts, here and in the sibling lookups. Zero or several
            ' matches return False and leave row untouched, so with duplicate names the caller
            ' inserts yet another row. The Integer 1 returned below converts to True.
            If rs = 1 Then
                row = TryCast(table.Rows(0), CO_INFRow)
                Return 1
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Validates a division.
        ''' </summary>
        ''' <param name="dbm">The DBManager instance.</param>
        ''' <param name="prof">The ProFicientDataSet instance.</param>
        ''' <param name="division">The division value to validate.</param>
        ''' <param name="row">The row to search.</param>
        ''' <returns>True if exists, otherwise, false.</returns>
        Private Shared Function DatabaseAdminProfileDivisionExists(ByVal dbm As DBManager, ByVal prof As ProFicientDataSet, ByVal division As String, ByRef row As DIV_INFRow) As Boolean
            Dim cri As DIV_INFCriteria = Nothing
            Dim table As DIV_INFDataTable = prof.DIV_INF
            cri = TryCast(table.CreateCriteria(), DIV_INFCriteria)
            If cri Is Nothing Then
                Return False
            End If
            cri.AddWhereEqual(DIV_INFCriteria.DIV_INFColumn.NAME, division)
            Dim rs As Integer = dbm.ExecuteFind(table, cri)
            If rs = 1 Then
                row = TryCast(table.Rows(0), DIV_INFRow)
                Return 1
            End If
            Return 0
        End Function

        ''' <summary>
        '''     Validates a site.
        ''' </summary>
        Private Shared Function DatabaseAdminProfileSiteExists(ByVal dbm As DBManager, ByVal prof As ProFicientDataSet, ByVal site As String, ByRef row As SITE_INFRow) As Boolean
            Dim cri As SITE_INFCriteria = Nothing
            Dim table As SITE_INFDataTable = prof.SITE_INF
            cri = TryCast(table.CreateCriteria(), SITE_INFCriteria)
            If cri Is Nothing Then
                Return False
            End If
            cri.AddWhereEqual(SITE_INFCriteria.SITE_INFColumn.NAME, site)
            Dim rs As Integer = dbm.ExecuteFind(table, cri)
            If rs = 1 Then
                row = TryCast(table.Rows(0), SITE_INFRow)
                Return 1
            End If
            Return 0
        End Function

        ''' <summary>
        '''     Validates a department.
        ''' </summary>
        Private Shared Function DatabaseAdminProfileDepartmentExists(ByVal dbm As DBManager, ByVal prof As ProFicientDataSet, ByVal department As String, ByRef row As DEPT_INFRow) As Boolean
            Dim cri As DEPT_INFCriteria = Nothing
            Dim table As DEPT_INFDataTable = prof.DEPT_INF
            cri = TryCast(table.CreateCriteria(), DEPT_INFCriteria)
            If cri Is Nothing Then
                Return False
            End If
            cri.AddWhereEqual(DEPT_INFCriteria.DEPT_INFColumn.NAME, department)
            Dim rs As Integer = dbm.ExecuteFind(table, cri)
            If rs = 1 Then
                row = TryCast(table.Rows(0), DEPT_INFRow)
                Return 1
            End If
            Return False
        End Function

        ''' <summary>
        '''     Validates a role.
        ''' </summary>
        Private Shared Function DatabaseAdminProfileRoleExists(ByVal dbm As DBManager, ByVal prof As ProFicientDataSet, ByVal role As String, ByRef row As SECU_INFRow) As Boolean
            Dim cri As SECU_INFCriteria = Nothing
            Dim table As SECU_INFDataTable = prof.SECU_INF
            cri = TryCast(table.CreateCriteria(), SECU_INFCriteria)
            If cri Is Nothing Then
                Return False
            End If
            cri.AddWhereEqual(SECU_INFCriteria.SECU_INFColumn.NAME, role)
            Dim rs As Integer = dbm.ExecuteFind(table, cri)
            If rs = 1 Then
                row = TryCast(table.Rows(0), SECU_INFRow)
                Return 1
            End If
            Return 0
        End Function

        ''' <summary>
        '''     Validates a employee.
        ''' </summary>
        Private Shared Function DatabaseAdminProfileEmployeeExists(ByVal dbm As DBManager, ByVal prof As ProFicientDataSet, ByVal employeeId As String, ByRef row As EMPL_INFRow) As Boolean
            Dim cri As EMPL_INFCriteria = Nothing
            Dim table As EMPL_INFDataTable = prof.EMPL_INF
            cri = TryCast(table.CreateCriteria(), EMPL_INFCriteria)
            If cri Is Nothing Then
                Return False
            End If
            cri.AddWhereEqual(EMPL_INFCriteria.EMPL_INFColumn.EMPL_ID, employeeId)
            Dim rs As Integer = dbm.ExecuteFind(table, cri)
            If rs = 1 Then
                row = TryCast(table.Rows(0), EMPL_INFRow)
                Return 1
            End If
            Return 0
        End Function

        ''' <summary>
        '''     Validates an account.
        ''' </summary>
        Private Shared Function DatabaseAdminProfileAccountExists(ByVal dbm As DBManager, ByVal prof As ProFicientDataSet, ByVal employeeId As String, ByRef row As EMPL_SECRow) As Boolean
            Dim cri As EMPL_SECCriteria = Nothing
            Dim table As EMPL_SECDataTable = prof.EMPL_SEC
            cri = TryCast(table.CreateCriteria(), EMPL_SECCriteria)
            If cri Is Nothing Then
                Return False
            End If
            cri.AddWhereEqual(EMPL_SECCriteria.EMPL_SECColumn.CODE, employeeId)
            Dim rs As Integer = dbm.ExecuteFind(table, cri)
            If rs = 1 Then
                row = TryCast(table.Rows(0), EMPL_SECRow)
                Return 1
            End If
            Return 0
        End Function

        ''' <summary>
        '''     Saves the database admin profile entered in the profile dialog, and cancels the validation if it fails.
        ''' </summary>
        Private Shared Sub OnValidationEvent(ByVal sender As Object, ByVal e As CancelSpecialEventArgs2)

            ' Cancel starts as True so that the early return below, taken when the sender's dialog
            ' is not a ProfileProperties, counts as a failed save rather than a success.
            e.Cancel = True

            Dim company As String
            Dim division As String
            Dim site As String
            Dim department As String
            Dim employeeId As String
            Dim employeeName As String
            Dim employeeEmail As String
            Dim signInName As String
            Dim password As String

            Dim pp As ProfileProperties = TryCast(e.Dialog, ProfileProperties)
            If pp Is Nothing Then
                Return
            End If

            Dim ds As ProFicientDataSet = New ProFicientDataSet()
            company = pp.UserCSCompany
            division = pp.UserCSDivision
            site = pp.UserCSSite
            department = pp.UserCSDepartment
            employeeId = pp.UserEmployeeID
            employeeName = pp.UserEmployeeName
            employeeEmail = pp.UserEmployeeEmail
            signInName = pp.UserAccountSignInName
            password = pp.UserAccountPassword

            Dim res As Boolean = False
            ' This relies on _dbManager having been set by GetUserToken for the database being
            ' probed. Each attempt starts from a new, empty dataset.
            res = DatabaseAdminProfileAdd(_dbManager, ds, company, division, site, department, employeeId, employeeName, employeeEmail, signInName, password)

            If Not res Then
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End Sub


        ''' <summary>
        '''     Adjust the layout object states depending on the ShowStyle.
        ''' </summary>
        Private Sub ControlsLayoutAdjustPerShowStyle()

            'Default show style is view with the enabled datasource, and sign-in controls

            If _connectionInfo Is Nothing Then
                ' The other views hide the data-source controls, so without a connection there
                ' would be nothing to sign in to.
                _dialogViewStyle = DialogViewStyle.DatasourceUsernamePassword
            End If

            If _dialogViewStyle = DialogViewStyle.DatasourceUsernamePassword Then

                'Data Source, User Name, Password

                Me.SuspendLayout()
                Me.lblEmployeeNameLabel.Visible = False
                Me.lblEmployeeName.Visible = False
                Me.lblDataSource.Location = New System.Drawing.Point(29, 154)
                Me.lblDataSource.Visible = True
                Me.txtDataSource.Location = New System.Drawing.Point(32, 172)
                Me.txtDataSource.Visible = True
                Me.btnBrowse.Location = New System.Drawing.Point(634, 169)
                Me.btnBrowse.Visible = True
                Me.lblSignIn.Location = New System.Drawing.Point(29, 199)
                Me.lblSignIn.Visible = True
                Me.txtSignInName.Location = New System.Drawing.Point(32, 215)
                Me.txtSignInName.Visible = True
                If _userToken IsNot Nothing Then
                    ' _userName is refreshed from the token here; LoadShowDialog copies it into
                    ' the sign-in box.
                    _userName = _userToken.SignInName
                Else
                    _userName = String.Empty
                End If
                Me.lblPassword.Location = New System.Drawing.Point(29, 242)
                Me.lblPassword.Visible = True
                Me.txtPassword.Location = New System.Drawing.Point(32, 258)
                Me.txtPassword.Visible = True
                Me.lblEmployeeNameLabel.Visible = False
                ' Each view sets its own height: 365 for the default view, 318 without the data
                ' source, 300 for the employee view.
                Me.Height = 365
                WindowTextSet(Me)
                Me.ResumeLayout()

            ElseIf _dialogViewStyle = DialogViewStyle.UsernamePassword Then

                'Username, Password

                Me.SuspendLayout()
                Me.lblEmployeeNameLabel.Visible = False
                Me.lblEmployeeName.Visible = False
                Me.lblDataSource.Visible = False
                Me.txtDataSource.Visible = False
                Me.btnBrowse.Visible = False
                Me.lblSignIn.Location = New System.Drawing.Point(29, 150)
                Me.lblSignIn.Visible = True
                Me.txtSignInName.Location = New System.Drawing.Point(32, 167)
                Me.txtSignInName.Visible = True
                Me.lblPassword.Location = New System.Drawing.Point(29, 193)
                Me.lblPassword.Visible = True
                Me.txtPassword.Location = New System.Drawing.Point(32, 210)
                Me.txtPassword.Visible = True
                Me.lblEmployeeNameLabel.Visible = False
                Me.lblEmployeeName.Visible = False
                Me.Height = 318
                WindowTextSet(Me)
                Me.ResumeLayout()

            ElseIf _dialogViewStyle = DialogViewStyle.EmployeeNamePassword Then

                'Employee Name, Password
                Me.SuspendLayout()
                ' The name is shown as a label. The sign-in box is hidden in this view, but its
                ' text is still what the OK check and DatabaseSignIn use.
                Me.lblEmployeeName.Text = _userName
                Me.lblDataSource.Visible = False
                Me.txtDataSource.Visible = False
                Me.btnBrowse.Visible = False
                Me.lblEmployeeNameLabel.Location = New System.Drawing.Point(29, 145)
                Me.lblEmployeeNameLabel.Visible = True
                Me.lblEmployeeName.Location = New System.Drawing.Point(29, 161)
                Me.lblEmployeeName.Visible = True
                Me.lblSignIn.Visible = False
                Me.txtSignInName.Visible = False
                Me.lblPassword.Location = New System.Drawing.Point(29, 177)
                Me.lblPassword.Visible = True
                Me.txtPassword.Location = New System.Drawing.Point(32, 197)
                Me.txtPassword.Visible = True
                Me.lblEmployeeNameLabel.Visible = True
                Me.Height = 300
                WindowTextSet(Me)
                Me.ResumeLayout()
            Else
                ' Any value other than the three views throws.
                Throw New ArgumentOutOfRangeException("[ShowStyle]", "The current [ShowStyle] is invalid")
            End If

        End Sub

#End Region

    End Class
End Namespace
