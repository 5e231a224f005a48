Imports System.Security
Imports Xunit
Imports BelviMex.Security.Tokens

''' <summary>020: the user token, its permissions and its policy settings.</summary>
Public Class TokensTests

    ''' <summary>
    ''' Builds a signed-in token with three permissions and seals it with Protect last, so the seal
    ''' covers every value set above it.
    ''' </summary>
    Private Shared Function SignedInToken() As UserToken
        Dim token As New UserToken With {.SignInName = "jdoe", .EmployeeID = 7, .RoleID = 3,
            .AuthenticationResult = AuthenticationResults.AuthenticationResultSucceeded}
        token.Permissions.Add(Products.ProductSPC, Resources.ResourcesSubgroups, Rights.RightAdd)
        token.Permissions.Add(New Permission(Products.ProductSystem, Resources.ResourcesProduct, Rights.RightLogon))
        ' A table permission: its resource is the table's number.
        token.Permissions.Add(Products.ProductDORVERIO, CType(37, Resources), Rights.RightReadWriteDelete)
        token.AuthenticatedOnSet()
        token.Protect()
        Return token
    End Function

    <Fact>
    Public Sub PermissionListIsBuiltChangedAndRoundTripsThroughTheTokenXml()
        Dim token As UserToken = SignedInToken()
        Assert.True(token.Permissions.HasPermission(Products.ProductSPC, Resources.ResourcesSubgroups, Rights.RightAdd))
        Assert.False(token.Permissions.HasPermission(Products.ProductSPC, Resources.ResourcesSubgroups, Rights.RightDelete))
        ' The permission list refuses removal.
        Assert.Throws(Of NotSupportedException)(Sub() token.Permissions.RemoveAt(0))

        ' A change made in place raises the list's change event, which breaks the token's seal
        ' even when the old value is put back.
        token.Permissions(0).Right = Rights.RightDelete
        Assert.True(token.Permissions.HasPermission(Products.ProductSPC, Resources.ResourcesSubgroups, Rights.RightDelete))
        token.Permissions(0).Right = Rights.RightAdd
        Assert.False(token.IsValid)

        ' Token holds XML in which each p element under ps stores the enum names of its product
        ' (pr), resource (re) and right (ri).
        Dim xml As XElement = XElement.Parse(token.Token)
        Dim read = xml.Element("ps").Elements("p").Select(Function(p) New Permission(
            CType([Enum].Parse(GetType(Products), p.Element("pr").Value), Products),
            CType([Enum].Parse(GetType(Resources), p.Element("re").Value), Resources),
            CType([Enum].Parse(GetType(Rights), p.Element("ri").Value), Rights))).ToList()
        ' Permissions are compared through ToString in list order, so the round trip must keep
        ' both the values and their order.
        Assert.Equal(token.Permissions.Select(Function(p) p.ToString()), read.Select(Function(p) p.ToString()))
        Assert.Equal("jdoe", xml.Element("SignInName").Value)
    End Sub

    <Fact>
    Public Sub PolicySettingsAreAppliedComparedAndGuardedByTheSeal()
        Dim token As UserToken = SignedInToken()
        Dim expected As New PolicySettings
        ' The same rules go on the token's settings and on a fresh object, which gives Equals a
        ' value to compare against.
        For Each policy As PolicySettings In {token.PolicySettings, expected}
            ' As the sign-in applies the database's password rules.
            policy.MinimumPasswordLength.Characters = 8
            policy.MinimumPasswordLength.NotEnforced = False
            policy.MaximumPasswordAge.Days = 90
            policy.MaximumPasswordAge.NotEnforced = False
            policy.PasswordsRequireBothAlphaAndNumericCharacters = True
        Next
        ' Equals compares setting values, since the two are separate objects.
        Assert.True(token.PolicySettings.Equals(expected))
        ' Changing the policy after SignedInToken sealed the token broke the seal, and Protect
        ' restores it.
        Assert.False(token.IsValid)
        token.Protect()
        Assert.True(token.IsValid)

        ' Relaxing a rule after the token was sealed is seen as tampering.
        token.PolicySettings.MinimumPasswordLength.Characters = 1
        Assert.False(token.PolicySettings.Equals(expected))
        Assert.False(token.IsValid)
    End Sub

    <Fact>
    Public Sub TokenIsVerifiedAndRefusedAfterTampering()
        Dim token As UserToken = SignedInToken()
        ' Verify returns without an exception on an untampered token.
        token.Verify()
        Assert.True(token.IsValid)

        ' Changing RoleID, a sealed field, both clears IsValid and makes Verify throw.
        token.RoleID = 1
        Assert.False(token.IsValid)
        Assert.Throws(Of SecurityException)(Sub() token.Verify())

        token.Protect()
        Assert.True(token.IsValid)
        ' Add raises no change event; the seal still covers the list.
        token.Permissions.Add(Products.ProductSystem, Resources.ResourcesSecurity, Rights.RightSecurity)
        Assert.False(token.IsValid)

        ' A token that was never protected fails Verify.
        Assert.Throws(Of SecurityException)(Sub() Call New UserToken().Verify())
    End Sub

    <Fact>
    Public Sub SealedTokenOfAFailedSignInIsNotValid()
        Dim token As New UserToken With {.SignInName = "jdoe"}
        ' An expired password: authenticated, but the sign-in failed.
        token.AuthenticationResult = AuthenticationResults.AuthenticationResultFailedPasswordExpired Or
            AuthenticationResults.AuthenticationResultFailed Or AuthenticationResults.AuthenticationResultSucceeded
        token.Protect()
        token.Verify()
        ' The seal is intact, since Verify does not throw, yet IsValid is False because the result
        ' includes a failure.
        Assert.False(token.IsValid)
        ' Validated and Expired work as masks; And keeps only their bits of the combined result.
        Assert.Equal(AuthenticationResults.Validated, token.AuthenticationResult And AuthenticationResults.Validated)
        Assert.Equal(AuthenticationResults.Expired, token.AuthenticationResult And AuthenticationResults.Expired)
    End Sub

End Class
