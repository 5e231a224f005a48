Option Explicit On
Option Strict On
Option Infer On

Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml
Imports BelviMex.Enumerations

''' <summary>
''' The signed-in user: identity, role, permissions, policy settings and the result of the
''' sign-in. Protect seals the current contents with a keyed hash; a later change to any of them
''' (including a permission or a policy setting changed in place) breaks the seal, so IsValid
''' turns False and Verify refuses the token until it is protected again.
''' </summary>
Public NotInheritable Class UserToken

    ''' <summary>The kinds of change reported for the token's contents.</summary>
    Public Enum UserTokenChangeType
        Changed
    End Enum

    ' The key of the seal; made once per process, so only this process can seal a token.
    Private Shared ReadOnly mabytKey As Byte() = CreateKey()

    ''' <summary>
    ''' WithEvents so that moPermissions_OnChanged runs whenever the collection reports an in-place
    ''' change. The Permissions property returns this same instance, so callers edit it directly
    ''' rather than a copy.
    ''' </summary>
    Private WithEvents moPermissions As New Permissions
    ''' <summary>
    ''' Works the same way as moPermissions: its OnChanged event clears the seal through
    ''' moPolicySettings_OnChanged. Policy settings are not in the text ComputeSeal hashes, so that
    ''' event is the only way a change to them reaches the seal.
    ''' </summary>
    Private WithEvents moPolicySettings As New PolicySettings
    ''' <summary>
    ''' A sorted list, so Token and ComputeSeal walk the entries in key order whatever order they
    ''' were added in. Adding or changing an entry raises no event and leaves mstrSeal as it is.
    ''' IsSealIntact still fails afterwards, because ComputeSeal hashes every entry, unless the new
    ''' value converts to the same text.
    ''' </summary>
    Private ReadOnly moUserProperties As New SortedList(Of String, Object)

    ''' <summary>
    ''' Base64 text of the HMAC set by Protect. Nothing means the token was never protected or a
    ''' change event cleared the seal. IsSealIntact treats Nothing as broken, and Token writes it as
    ''' an empty Seal element.
    ''' </summary>
    Private mstrSeal As String
    Private mstrConnectionStringName As String = String.Empty
    Private meDatabaseScope As DatabaseScope
    Private mstrSignInName As String = String.Empty
    Private mstrEmployeeName As String = String.Empty
    Private mintEmployeeID As Integer
    Private mstrRole As String = String.Empty
    Private mintRoleID As Integer
    Private mstrDepartment As String = String.Empty
    Private mintDepartmentID As Integer
    Private mstrSite As String = String.Empty
    Private mintSiteID As Integer
    Private mstrDivision As String = String.Empty
    Private mintDivisionID As Integer
    Private mstrCompany As String = String.Empty
    Private mintCompanyID As Integer
    Private mboolIsAdmin As Boolean
    Private meAccessLevel As AccessLevelType
    Private meAuthenticationResult As AuthenticationResults
    Private mdtAuthenticatedOn As DateTime

#Region " Properties "

    Public Property ConnectionStringName As String
        Get
            Return mstrConnectionStringName
        End Get
        Set(value As String)
            ' The setters only store the value and do not clear the seal. A change is still caught
            ' because IsSealIntact recomputes the hash from the current fields. Setting a field
            ' back to its sealed value makes the seal match again, unlike the change events, which
            ' discard it.
            mstrConnectionStringName = value
        End Set
    End Property

    Public Property DatabaseScope As DatabaseScope
        Get
            Return meDatabaseScope
        End Get
        Set(value As DatabaseScope)
            meDatabaseScope = value
        End Set
    End Property

    Public Property SignInName As String
        Get
            Return mstrSignInName
        End Get
        Set(value As String)
            mstrSignInName = value
        End Set
    End Property

    Public Property EmployeeName As String
        Get
            Return mstrEmployeeName
        End Get
        Set(value As String)
            mstrEmployeeName = value
        End Set
    End Property

    Public Property EmployeeID As Integer
        Get
            Return mintEmployeeID
        End Get
        Set(value As Integer)
            mintEmployeeID = value
        End Set
    End Property

    Public Property Role As String
        Get
            Return mstrRole
        End Get
        Set(value As String)
            mstrRole = value
        End Set
    End Property

    Public Property RoleID As Integer
        Get
            Return mintRoleID
        End Get
        Set(value As Integer)
            mintRoleID = value
        End Set
    End Property

    Public Property Department As String
        Get
            Return mstrDepartment
        End Get
        Set(value As String)
            mstrDepartment = value
        End Set
    End Property

    Public Property DepartmentID As Integer
        Get
            Return mintDepartmentID
        End Get
        Set(value As Integer)
            mintDepartmentID = value
        End Set
    End Property

    Public Property Site As String
        Get
            Return mstrSite
        End Get
        Set(value As String)
            mstrSite = value
        End Set
    End Property

    Public Property SiteID As Integer
        Get
            Return mintSiteID
        End Get
        Set(value As Integer)
            mintSiteID = value
        End Set
    End Property

    Public Property Division As String
        Get
            Return mstrDivision
        End Get
        Set(value As String)
            mstrDivision = value
        End Set
    End Property

    Public Property DivisionID As Integer
        Get
            Return mintDivisionID
        End Get
        Set(value As Integer)
            mintDivisionID = value
        End Set
    End Property

    Public Property Company As String
        Get
            Return mstrCompany
        End Get
        Set(value As String)
            mstrCompany = value
        End Set
    End Property

    Public Property CompanyID As Integer
        Get
            Return mintCompanyID
        End Get
        Set(value As Integer)
            mintCompanyID = value
        End Set
    End Property

    Public Property IsAdmin As Boolean
        Get
            Return mboolIsAdmin
        End Get
        Set(value As Boolean)
            mboolIsAdmin = value
        End Set
    End Property

    Public Property AccessLevel As AccessLevelType
        Get
            Return meAccessLevel
        End Get
        Set(value As AccessLevelType)
            meAccessLevel = value
        End Set
    End Property

    Public Property AuthenticationResult As AuthenticationResults
        Get
            Return meAuthenticationResult
        End Get
        Set(value As AuthenticationResults)
            meAuthenticationResult = value
        End Set
    End Property

    Public ReadOnly Property Permissions As Permissions
        Get
            Return moPermissions
        End Get
    End Property

    Public ReadOnly Property PolicySettings As PolicySettings
        Get
            Return moPolicySettings
        End Get
    End Property

    ''' <summary>Further values of the sign-in, such as the days left before the password expires.</summary>
    Public ReadOnly Property UserProperties As SortedList(Of String, Object)
        Get
            Return moUserProperties
        End Get
    End Property

    ''' <summary>
    ''' The token as XML: identity, sign-in result, permissions and the seal set by Protect.
    ''' </summary>
    Public ReadOnly Property Token As String
        Get
            Dim sb As New StringBuilder
            ' Leaving out the declaration makes the returned text begin directly with the
            ' UserToken element.
            Dim settings As New XmlWriterSettings With {.OmitXmlDeclaration = True}
            Using writer As XmlWriter = XmlWriter.Create(sb, settings)
                writer.WriteStartElement("UserToken")
                ' The identity fields come out as child elements in the order Fields builds, which
                ' is the same order ComputeSeal hashes them in.
                For Each field As KeyValuePair(Of String, String) In Fields()
                    writer.WriteElementString(field.Key, field.Value)
                Next
                For Each item As KeyValuePair(Of String, Object) In moUserProperties
                    writer.WriteStartElement("UserProperty")
                    writer.WriteAttributeString("Name", item.Key)
                    ' The invariant culture writes numbers and dates the same way whatever the
                    ' thread's culture, matching the text ComputeSeal hashes for the same entry.
                    writer.WriteString(Convert.ToString(item.Value, System.Globalization.CultureInfo.InvariantCulture))
                    writer.WriteEndElement()
                Next
                moPermissions.ToStringXml(writer)
                ' An unprotected token still serializes, with an empty Seal element.
                writer.WriteElementString("Seal", If(mstrSeal, String.Empty))
                writer.WriteEndElement()
            End Using
            Return sb.ToString()
        End Get
    End Property

    ''' <summary>
    ''' True while the token is sealed, unchanged since, and its sign-in succeeded.
    ''' </summary>
    Public ReadOnly Property IsValid As Boolean
        Get
            ' All three checks must hold: the seal matches the current contents, the Succeeded bit
            ' is set, and the Failed bit is clear. For example, &H41 (Succeeded plus the
            ' warn-password-expired bit) passes. &H6 (Failed plus locked account) fails, and &H3,
            ' with both bits set, also fails.
            Return IsSealIntact() _
                AndAlso (meAuthenticationResult And AuthenticationResults.AuthenticationResultSucceeded) = AuthenticationResults.AuthenticationResultSucceeded _
                AndAlso (meAuthenticationResult And AuthenticationResults.AuthenticationResultFailed) <> AuthenticationResults.AuthenticationResultFailed
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>Records the time of a successful authentication.</summary>
    Public Sub AuthenticatedOnSet()
        ' Local clock time, not UTC. Its Ticks are among the sealed fields, so calling this after
        ' Protect breaks the seal; call it before.
        mdtAuthenticatedOn = DateTime.Now
    End Sub

    ''' <summary>Seals the token's current contents.</summary>
    Public Sub Protect()
        ' Hashes every field, user property and permission as they stand now, so it belongs after
        ' the last of them is set. Any later change needs another Protect.
        mstrSeal = ComputeSeal()
    End Sub

    ''' <summary>
    ''' Checks the seal. Throws a SecurityException when the token was never protected or was
    ''' changed after it was.
    ''' </summary>
    Public Sub Verify()
        ' Unlike IsValid, this checks only the seal and ignores the sign-in result, so a sealed
        ' token whose authentication failed still passes.
        If Not IsSealIntact() Then
            Throw New System.Security.SecurityException("The user token is not protected or was changed after it was protected.")
        End If
    End Sub

    Private Function IsSealIntact() As Boolean
        ' The Nothing test comes first because ComputeSeal always returns a string. The comparison
        ' is ordinal because Base64 text is case-sensitive.
        Return mstrSeal IsNot Nothing AndAlso String.Equals(mstrSeal, ComputeSeal(), StringComparison.Ordinal)
    End Function

    ' A change made in place to a listed permission or to a policy setting breaks the seal, even
    ' when a later change puts the old value back.
    Private Sub moPermissions_OnChanged(sender As Object, e As PermissionChangeEventArgs) Handles moPermissions.OnChanged
        mstrSeal = Nothing
    End Sub

    Private Sub moPolicySettings_OnChanged(sender As Object, e As EventArgs) Handles moPolicySettings.OnChanged
        mstrSeal = Nothing
    End Sub

    ''' <summary>
    ''' Builds the name and value pairs that Token and ComputeSeal share, so both see the same
    ''' fields in the same order. Values are converted with the invariant culture, and a Nothing
    ''' string becomes an empty one, so ComputeSeal can read every value's Length.
    ''' </summary>
    Private Function Fields() As List(Of KeyValuePair(Of String, String))
        Dim list As New List(Of KeyValuePair(Of String, String))
        Dim add As Action(Of String, Object) = Sub(name, value) list.Add(New KeyValuePair(Of String, String)(name, Convert.ToString(value, System.Globalization.CultureInfo.InvariantCulture)))
        add("ConnectionStringName", mstrConnectionStringName)
        add("DatabaseScope", meDatabaseScope)
        add("SignInName", mstrSignInName)
        add("EmployeeName", mstrEmployeeName)
        add("EmployeeID", mintEmployeeID)
        add("Role", mstrRole)
        add("RoleID", mintRoleID)
        add("Department", mstrDepartment)
        add("DepartmentID", mintDepartmentID)
        add("Site", mstrSite)
        add("SiteID", mintSiteID)
        add("Division", mstrDivision)
        add("DivisionID", mintDivisionID)
        add("Company", mstrCompany)
        add("CompanyID", mintCompanyID)
        add("IsAdmin", mboolIsAdmin)
        add("AccessLevel", meAccessLevel)
        ' Cast to Integer so the flag set is written as one number, for example 65 for &H41,
        ' rather than as a list of member names.
        add("AuthenticationResult", CInt(meAuthenticationResult))
        ' Ticks keep the full precision of the time, which the default text form would drop below
        ' a second.
        add("AuthenticatedOn", mdtAuthenticatedOn.Ticks)
        Return list
    End Function

    Private Function ComputeSeal() As String
        Dim sb As New StringBuilder
        Dim fieldList As List(Of KeyValuePair(Of String, String)) = Fields()
        ' User properties join the list under the prefix "UserProperty ", so an entry named like a
        ' field, such as Role, still hashes apart from the field itself.
        For Each item As KeyValuePair(Of String, Object) In moUserProperties
            fieldList.Add(New KeyValuePair(Of String, String)("UserProperty " & item.Key, Convert.ToString(item.Value, System.Globalization.CultureInfo.InvariantCulture)))
        Next
        ' For example, the pair Role and Admin is appended as 4:Role5:Admin followed by a line
        ' feed.
        For Each field As KeyValuePair(Of String, String) In fieldList
            ' Each value is written with its length, so no two contents give the same text.
            sb.Append(field.Key.Length).Append(":"c).Append(field.Key).Append(field.Value.Length).Append(":"c).Append(field.Value).Append(ControlChars.Lf)
        Next
        ' The permissions then append their own text to the same builder, so a change in them
        ' alters the hash.
        moPermissions.ToStringFromStringBuilder(sb)
        ' The keyed SHA-256 hash of the UTF-8 text is 32 bytes, which Base64 turns into a
        ' 44-character string.
        Using hmac As New HMACSHA256(mabytKey)
            Return Convert.ToBase64String(hmac.ComputeHash(Encoding.UTF8.GetBytes(sb.ToString())))
        End Using
    End Function

    Private Shared Function CreateKey() As Byte()
        ' 32 bytes, the same size as the SHA-256 output, filled from the cryptographic random
        ' generator.
        Dim key(31) As Byte
        Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
            rng.GetBytes(key)
        End Using
        Return key
    End Function

#End Region

End Class
