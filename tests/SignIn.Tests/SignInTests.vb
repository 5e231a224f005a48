Imports BelviMex
Imports BelviMex.Data
Imports BelviMex.ProFicient.Database
Imports BelviMex.Security.Tokens
Imports Xunit

''' <summary>
''' Sign-in, password change and the database package, through SystemManager on the SQLite
''' database of "Test Plant".
''' </summary>
Public Class SignInTests

    ''' <summary>
    ''' Always uses the test scope and source. A failed sign-in still returns a token, so tests read
    ''' IsValid and AuthenticationResult. Only an outdated database throws.
    ''' </summary>
    Private Shared Function SignIn(ByVal name As String, ByVal password As String) As UserToken
        Return SystemManager.CreateUserToken(TestDatabase.Scope, TestDatabase.Source, name, password)
    End Function

    Private Shared Function Change(ByVal name As String, ByVal current As String, ByVal newPassword As String) As AuthenticationResults
        ' Keeps only the result flags of the update; the rest of the returned token is dropped.
        Return SystemManager.UpdateUserToken(TestDatabase.Scope, TestDatabase.Source, name, current, newPassword).AuthenticationResult
    End Function

    Private Shared Function Has(ByVal result As AuthenticationResults, ByVal flag As AuthenticationResults) As Boolean
        ' The results are combined bit flags, so a test passes only when every bit of flag is set.
        ' For example, a result holding Locked together with another bit still passes for Locked.
        Return (result And flag) = flag
    End Function

    <Fact>
    Public Sub SignInGivesValidTokenWithNamesRoleAndPermissions()
        TestDatabase.UseNewDatabase()
        TestDatabase.AddAccount(1, "jdoe", "secret1")

        ' The name is typed in capitals while the account was stored as "jdoe". Sign-in still
        ' matches, and the token reports the stored spelling.
        Dim token As UserToken = SignIn("JDOE", "secret1")

        Assert.True(SystemManager.VerifyUserToken(token))
        Assert.Equal("jdoe", token.SignInName)
        Assert.Equal("Employee 1", token.EmployeeName)
        Assert.Equal("Administrator", token.Role)
        ' The department and the company come from the rows UseNewDatabase chains together:
        ' department, site, division, company.
        Assert.Equal("Quality", token.Department)
        Assert.Equal("Acme", token.Company)
        Assert.True(token.IsAdmin)
        ' The role's system bits are 0, so this right comes from the administrator flag that
        ' AddAccount sets by default.
        Assert.True(token.Permissions.HasPermission(Products.ProductSystem, Resources.ResourcesSecurity, Rights.RightSecurity))
    End Sub

    <Fact>
    Public Sub RoleBitsGiveOnlyTheirRights()
        TestDatabase.UseNewDatabase()
        ' System: sign on (1) and add employees (&H80); SPC: sign on (1) and rules (&H4000).
        TestDatabase.AddAccount(2, "operator", "secret1", admin:=0, systemBits:=&H81, spcBits:=&H4001)
        ' AddAccount has no parameter for the GTS column, so the column is set afterwards for the
        ' same role row.
        TestDatabase.Execute("UPDATE SECU_INF SET F_GTS = @p0 WHERE F_SECU = 2", &H801)  ' GTS: sign on (1) and preferences (&H800).

        Dim permissions As Permissions = SignIn("operator", "secret1").Permissions

        ' &H81 holds the add-employees bit but not the delete bit, so add is granted and delete is
        ' refused.
        Assert.True(permissions.HasPermission(Products.ProductSystem, Resources.ResourcesEmployees, Rights.RightAdd))
        Assert.False(permissions.HasPermission(Products.ProductSystem, Resources.ResourcesEmployees, Rights.RightDelete))
        Assert.True(permissions.HasPermission(Products.ProductSPC, Resources.ResourcesRules, Rights.RightAddEdit))
        ' The SPC bits grant rules only, so parts stays refused even though SPC sign-on is set.
        Assert.False(permissions.HasPermission(Products.ProductSPC, Resources.ResourcesParts, Rights.RightAddEdit))
        Assert.True(permissions.HasPermission(Products.ProductGTS, Resources.ResourcesProduct, Rights.RightLogon))
    End Sub

    <Fact>
    Public Sub SignInNameIsMatchedAsAValue()
        TestDatabase.UseNewDatabase()
        TestDatabase.AddAccount(1, "o'neil", "secret1")

        ' The quote in the stored name does not stop an exact match.
        Assert.True(SignIn("o'neil", "secret1").IsValid)
        ' This text is compared as a literal sign-in name, so its quoted OR clause matches no
        ' account and the token is invalid.
        Assert.False(SignIn("x' OR '1'='1", "secret1").IsValid)
    End Sub

    <Fact>
    Public Sub WrongPasswordsLockTheAccountAfterThePolicyCount()
        TestDatabase.UseNewDatabase()
        TestDatabase.AddAccount(1, "jdoe", "secret1")
        ' Lock-out after more than 2 failures within 10 minutes, for 5 minutes.
        TestDatabase.SetPolicy(10003, 0, 2, 10, 5)

        ' Two failures do not exceed the limit of 2, so neither result carries Locked.
        Assert.False(Has(SignIn("jdoe", "wrong").AuthenticationResult, AuthenticationResults.Locked))
        Assert.False(Has(SignIn("jdoe", "wrong").AuthenticationResult, AuthenticationResults.Locked))
        ' The third failure exceeds the limit within the 10-minute window, so it locks the
        ' account.
        Dim third As AuthenticationResults = SignIn("jdoe", "wrong").AuthenticationResult
        ' This correct password is tried after the lock, inside its 5 minutes, so it is refused as
        ' well.
        Dim rightPassword As UserToken = SignIn("jdoe", "secret1")

        Assert.True(Has(third, AuthenticationResults.Locked))
        Assert.False(rightPassword.IsValid)
        Assert.True(Has(rightPassword.AuthenticationResult, AuthenticationResults.Locked))
    End Sub

    <Fact>
    Public Sub ExpiredPasswordIsRefusedWithItsReason()
        TestDatabase.UseNewDatabase()
        TestDatabase.AddAccount(1, "jdoe", "secret1", changedDaysAgo:=3)
        ' Passwords expire after 2 days.
        TestDatabase.SetPolicy(10001, 0, 0, 2, 0)

        ' The password was changed 3 days ago and expiry is 2 days, so 3 > 2 and the right
        ' password gives an expired token.
        Dim token As UserToken = SignIn("jdoe", "secret1")

        Assert.False(SystemManager.VerifyUserToken(token))
        Assert.True(Has(token.AuthenticationResult, AuthenticationResults.Expired))
    End Sub

    <Fact>
    Public Sub PasswordChangeEnforcesThePolicyAndTheNewPasswordSignsIn()
        TestDatabase.UseNewDatabase()
        TestDatabase.AddAccount(1, "jdoe", "secret1", changedDaysAgo:=1)
        ' secret22 was the password until yesterday.
        TestDatabase.AddHistory(1, "secret22", daysAgo:=1)
        ' At least 6 characters; letters and digits required and no reuse within 30 days.
        TestDatabase.SetPolicy(10001, 6, 0, 0, 0)
        ' A second policy row of type 10002 adds the history window and the letters-and-digits
        ' rule.
        TestDatabase.SetPolicy(10002, 30, 1, 0, 0)

        ' "abc1" has 4 characters, which is below the 6 required.
        Assert.True(Has(Change("jdoe", "secret1", "abc1"), AuthenticationResults.AuthenticationResultFailedNewPasswordInvalid))
        ' Letters only, then digits only below; both lengths of 7 pass, so only the mix rule
        ' refuses them.
        Assert.True(Has(Change("jdoe", "secret1", "abcdefg"), AuthenticationResults.AuthenticationResultFailedNewPasswordAlphaNumericRequired))
        Assert.True(Has(Change("jdoe", "secret1", "1234567"), AuthenticationResults.AuthenticationResultFailedNewPasswordAlphaNumericRequired))
        ' secret22 was stored in the history 1 day ago, which lies inside the 30-day window.
        Assert.True(Has(Change("jdoe", "secret1", "secret22"), AuthenticationResults.AuthenticationResultFailedNewPasswordinHistory))
        ' secret33 is 8 characters, mixes letters and digits and is not in the history, so it is
        ' accepted.
        Assert.True(Has(Change("jdoe", "secret1", "secret33"), AuthenticationResults.Success))

        Assert.True(SignIn("jdoe", "secret33").IsValid)
        ' After the change the old password no longer signs in.
        Assert.False(SignIn("jdoe", "secret1").IsValid)
    End Sub

    <Fact>
    Public Sub PasswordCannotChangeBeforeTheMinimumAge()
        TestDatabase.UseNewDatabase()
        TestDatabase.AddAccount(1, "jdoe", "secret1")
        ' Passwords must be kept 1 day.
        TestDatabase.SetPolicy(10001, 0, 1, 0, 0)

        ' The account was changed today (changedDaysAgo defaults to 0), short of the 1-day
        ' minimum. The change fails with the general failure flag and the old password stays
        ' valid.
        Assert.True(Has(Change("jdoe", "secret1", "secret22"), AuthenticationResults.AuthenticationResultFailed))
        Assert.True(SignIn("jdoe", "secret1").IsValid)
    End Sub

    <Fact>
    Public Sub DatabaseManagerWorksOnTheSignedInDatabase()
        TestDatabase.UseNewDatabase()
        TestDatabase.AddAccount(1, "jdoe", "secret1")

        Dim manager As DBManager = SystemManager.CreateDatabaseManager(SignIn("jdoe", "secret1"), Nothing)
        Dim roles As ProFicientDataSet.SECU_INFDataTable = New ProFicientDataSet().SECU_INF

        ' The criteria are empty, and ExecuteFind returns 1, matching the single role row
        ' AddAccount inserted.
        Assert.Equal(1, manager.ExecuteFind(roles, roles.CreateCriteria()))
        ' Without a signed-in token no manager is created, and an ArgumentException is thrown
        ' instead.
        Assert.Throws(Of ArgumentException)(Sub() SystemManager.CreateDatabaseManager(Nothing, Nothing))
    End Sub

    <Fact>
    Public Sub UpdateDatabasePackageUpgradesAnOlderDatabase()
        TestDatabase.UseNewDatabase()
        TestDatabase.AddAccount(1, "jdoe", "secret1")
        ' Dropping the password-history table leaves a database with the older layout.
        TestDatabase.Execute("DROP TABLE EMPL_PCH")

        ' On that database sign-in throws the old-database exception instead of returning an
        ' invalid token.
        Assert.Throws(Of OldBelviMexDatabaseException)(Sub() SignIn("jdoe", "secret1"))
        ' The update restores the missing table and keeps the account rows, which the next sign-in
        ' shows.
        SystemManager.UpdateDatabasePackage(TestDatabase.Scope, TestDatabase.Source, New ProFicientDataSet())

        Assert.True(SignIn("jdoe", "secret1").IsValid)
    End Sub

End Class
