Imports System.Windows.Forms
Imports BelviMex
Imports BelviMex.Dialogs
Imports Xunit

''' <summary>
''' The dialogs as a user works them: a timer ticking inside their modal loops hands each new
''' form to the step the test names for its type.
''' </summary>
Public Class DialogTests

    ''' <summary>
    ''' Runs opener, which shows a modal dialog, while a WinForms timer checks Application.OpenForms
    ''' every 200 ms. The timer can tick because ShowDialog's modal loop keeps pumping messages on
    ''' this thread. A visible form whose type name (for example "ConnectDialog") is a key in steps
    ''' gets that step once; seen stops it from being driven again. A form whose type has no step is
    ''' left alone, so a dialog that nothing closes keeps opener from returning.
    ''' </summary>
    Private Shared Sub Drive(ByVal steps As Dictionary(Of String, Action(Of Form)), ByVal opener As Action)
        Dim seen As New List(Of Form)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   ' ToList takes a snapshot, so the loop walks a fixed list even
                                   ' if forms open or close while it runs.
                                   For Each form As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       ' A form that is built but not yet shown is skipped now and
                                       ' picked up on a later tick.
                                       If form.Visible AndAlso Not seen.Contains(form) AndAlso steps.ContainsKey(form.GetType().Name) Then
                                           seen.Add(form)
                                           Dim [step] As Action(Of Form) = steps(form.GetType().Name)
                                           ' BeginInvoke queues the step on the form's message
                                           ' loop instead of running it inside the Tick handler,
                                           ' so the tick returns first and the step runs from the
                                           ' queue.
                                           form.BeginInvoke([step], form)
                                       End If
                                   Next
                               End Sub
        ' The timer has to start before opener, because opener blocks until the dialog closes.
        timer.Start()
        Try
            opener()
        Finally
            ' Disposing in Finally stops the ticks even when opener throws, so no stray timer goes
            ' on to drive the forms of a later test.
            timer.Dispose()
        End Try
    End Sub

    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        ' Searches nested containers too. If no control has the name, indexing element 0 throws,
        ' and CType throws if the control has another type, so a renamed control fails the test
        ' here.
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Sub Click(ByVal form As Form, ByVal buttonText As String)
        ' Matches by caption among the form's own buttons and the buttons one container down. A
        ' button nested deeper is not found, and First throws when no caption equals buttonText
        ' exactly.
        form.Controls.OfType(Of Button).Concat(form.Controls.Cast(Of Control).SelectMany(Function(c) c.Controls.OfType(Of Button))).
            First(Function(b) b.Text = buttonText).PerformClick()
    End Sub

    <Fact>
    Public Sub ConnectDialogCreatesTheTablesAndFirstAdministratorThenSignsIn()
        ' The data source now points at a fresh folder that holds no database, so the dialog first
        ' meets a database without its tables.
        TestDatabase.UseEmptyDatabase()
        Dim messages As New List(Of String)
        Dim dialog As New ConnectDialog()
        Dim result As DialogResult
        Drive(New Dictionary(Of String, Action(Of Form)) From {
            {"ConnectDialog", Sub(form)
                                  Find(Of Button)(form, "btnBrowse").PerformClick()
                                  ' Picking the data source clears the password; the new administrator types it.
                                  Find(Of TextBox)(form, "txtPassword").Text = "admin"
                                  Find(Of Button)(form, "btnOK").PerformClick()
                              End Sub},
            {"MasterDb", Sub(form)
                             ' Takes the first list box on the form and selects its first entry;
                             ' this throws if the list is empty.
                             form.Controls.OfType(Of ListBox)().First().SelectedIndex = 0
                             Click(form, "OK")
                         End Sub},
            {"MessageBoxForm", Sub(form)
                                   ' Each message box is recorded by its title, and the count is
                                   ' checked after the dialog closes.
                                   messages.Add(form.Text)
                                   Click(form, "OK")
                               End Sub},
            {"ProfileProperties", Sub(form) Find(Of Button)(form, "btnOK").PerformClick()}},
            Sub() result = dialog.ShowDialog())

        Assert.Equal(DialogResult.OK, result)
        ' The database was not a BelviMex one, then the tables were created.
        Assert.Equal(2, messages.Count)
        ' The empty database held no rows, so the token's names can only come from records the
        ' dialog created itself.
        Assert.True(dialog.SelectedUserToken.IsValid)
        Assert.Equal("Administrator", dialog.SelectedUserToken.EmployeeName)
        Assert.Equal("Company", dialog.SelectedUserToken.Company)
        ' The last employee is remembered for the next start.
        Dim settings As Object = Activator.CreateInstance(GetType(SystemManager).Assembly.GetType("BelviMex.My.MySettings"), True)
        Assert.Equal(dialog.SelectedUserToken.EmployeeID, CInt(CallByName(settings, "LastEmployeeID", CallType.Get)))
    End Sub

    <Fact>
    Public Sub ConnectDialogKeepsChangePasswordOpenWhenThePolicyRefusesTheNewPassword()
        TestDatabase.UseNewDatabase()
        TestDatabase.AddAccount(1, "jdoe", "secret1", changedDaysAgo:=1)
        ' At least 6 characters.
        TestDatabase.SetPolicy(10001, 6, 0, 0, 0)
        Dim dialog As New ConnectDialog()
        ' Pointing the dialog at the test database before showing it means this test needs no
        ' browse step.
        dialog.SelectedScopedDatasourceSet(TestDatabase.Scope, TestDatabase.Source)
        Dim changeResult As DialogResult = DialogResult.None
        Dim failure As Exception = Nothing
        Drive(New Dictionary(Of String, Action(Of Form)) From {
            {"ConnectDialog", Sub(form)
                                  ' Change Password before signing in.
                                  Find(Of TextBox)(form, "txtSignInName").Text = "jdoe"
                                  ' Cancel below is pressed only after this click returns, which
                                  ' ends ShowDialog without signing in.
                                  Find(Of Button)(form, "btnChangePassword").PerformClick()
                                  Find(Of Button)(form, "btnCancel").PerformClick()
                              End Sub},
            {"ChangePassword", Sub(form)
                                   Find(Of TextBox)(form, "txtPasswordCurrent").Text = "secret1"
                                   Find(Of TextBox)(form, "txtPasswordNew").Text = "abc1"
                                   Find(Of TextBox)(form, "txtPasswordNewConfirm").Text = "abc1"
                                   ' An exception from the OK handler is caught here so it stays
                                   ' out of the dialog's message loop and is reported by
                                   ' Assert.Null afterwards.
                                   Try
                                       Find(Of Button)(form, "btnOK").PerformClick()
                                   Catch ex As Exception
                                       failure = ex
                                   End Try
                                   ' The result is read before Close, because closing a modal form
                                   ' whose DialogResult is None sets it to Cancel.
                                   changeResult = form.DialogResult
                                   ' Closing the form whatever the result lets the Change Password
                                   ' click in the connect step return.
                                   form.Close()
                               End Sub}},
            Sub() dialog.ShowDialog())

        Assert.Null(failure)
        ' The refused change keeps the dialog open, and the old password still signs in.
        Assert.NotEqual(DialogResult.OK, changeResult)
        ' Signing in directly with the old password shows that the refused change wrote nothing.
        Assert.True(SystemManager.CreateUserToken(TestDatabase.Scope, TestDatabase.Source, "jdoe", "secret1").IsValid)
    End Sub

    <Fact>
    Public Sub SignInDialogReturnsWhatWasEntered()
        ' No database is set up, because this dialog only collects what is typed.
        Dim dialog As New SignInDialog()
        Dim result As DialogResult
        Drive(New Dictionary(Of String, Action(Of Form)) From {
            {"SignInDialog", Sub(form)
                                 Find(Of TextBox)(form, "txtUserName").Text = "jdoe"
                                 Find(Of TextBox)(form, "txtPassword").Text = "secret1"
                                 Find(Of Button)(form, "btnOK").PerformClick()
                             End Sub}},
            Sub() result = dialog.ShowDialog())

        Assert.Equal(DialogResult.OK, result)
        Assert.Equal("jdoe", dialog.UserName)
        Assert.Equal("secret1", dialog.Password)
    End Sub

    <Fact>
    Public Sub ChangePasswordHandsOnTheEnteredPasswords()
        ' The sign-in name given here comes back unchanged in the event arguments.
        Dim dialog As New ChangePassword(SystemManager.CreateLanguage(), "jdoe")
        Dim raised As PasswordValidationEventArgs = Nothing
        ' raised keeps the last arguments. If the event never fires it stays Nothing, and the
        ' asserts below fail with a null reference.
        AddHandler dialog.PasswordChanging, Sub(sender, args) raised = args
        Dim result As DialogResult
        Drive(New Dictionary(Of String, Action(Of Form)) From {
            {"ChangePassword", Sub(form)
                                   Find(Of TextBox)(form, "txtPasswordCurrent").Text = "secret1"
                                   Find(Of TextBox)(form, "txtPasswordNew").Text = "secret22"
                                   Find(Of TextBox)(form, "txtPasswordNewConfirm").Text = "secret22"
                                   Find(Of Button)(form, "btnOK").PerformClick()
                               End Sub}},
            Sub() result = dialog.ShowDialog())

        Assert.Equal(DialogResult.OK, result)
        Assert.Equal("jdoe", raised.SignInName)
        Assert.Equal("secret1", raised.PasswordCurrent)
        Assert.Equal("secret22", raised.PasswordNew)
    End Sub

End Class
