' Answers whether the current Windows user may read, write or delete a registry key named by a
' full path that begins with a hive name such as HKEY_LOCAL_MACHINE. Each public check opens the
' key asking only for ReadPermissions, takes its security descriptor, and lists its explicit and
' inherited access rules keyed by SID. LoadRightsForRegistry matches those rules against the
' user's own SID and then each group SID, setting allow and deny flags on a fresh thread-static
' RegistryAccessRights. The check then reads one property of that object, and any exception along
' the way yields False.
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Microsoft.Win32

Namespace Security

	''' <summary>
	''' Every member is Shared, and per-call state lives in the thread-static moRights, so checks
	''' running on different threads keep separate results.
	''' </summary>
	Public Class AccessRightsRegistry

#Region " Private variables "

		Private Shared mstrPath As String

#End Region

#Region " Objects"

		''' <summary>
		''' Holds the result of the most recent CanRead, CanWrite or CanDelete call on this thread only.
		''' Each call replaces it.
		''' </summary>
		<System.ThreadStatic()> Private Shared moRights As RegistryAccessRights

#End Region

#Region " Shared methods "

		''' <summary>
		''' Runs the same rule query as GetACLs, but opens the key itself from the shared mstrPath
		''' instead of taking a RegistrySecurity from the caller.
		''' </summary>
		Private Shared Function GetAuthorizationRules() As AuthorizationRuleCollection

			Dim regKey As RegistryKey = AccessRightsRegistry.GetRegistryKeyFromPath(mstrPath)
			Dim security As RegistrySecurity = regKey.GetAccessControl()

			Return security.GetAccessRules(True, True, GetType(SecurityIdentifier))

		End Function

		''' <summary>
		''' Opens the key only to confirm it exists, then closes it at once. The lookup throws
		''' ArgumentException for a Nothing or empty path, an unrecognised hive or a missing subkey,
		''' and that exception leaves this method, as does any exception raised by OpenSubKey.
		''' </summary>
		Public Shared Function IsPathValid(ByVal Path As String) As Boolean
			Dim oKey As RegistryKey

			oKey = GetRegistryKeyFromPath(Path)
			If Not oKey Is Nothing Then
				oKey.Close()
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Turns the text into an open key or throws an exception. The caller owns the returned key
		''' and must close it, as IsPathValid and the Using blocks do.
		''' </summary>
		Private Shared Function GetRegistryKeyFromPath(ByVal Path As String) As RegistryKey
			Dim arrParts() As String

			If Path Is Nothing Then
				Throw New ArgumentException("Invalid Registry path")
			End If
			If Path.Length = 0 Then
				Throw New ArgumentException("Invalid Registry path")
			End If

			' Splitting on backslash turns "HKEY_CURRENT_USER\Software\App" into
			' {"HKEY_CURRENT_USER", "Software", "App"}, and the first element picks the hive.
			arrParts = Path.Split("\"c)
			If arrParts.Length > 0 Then
				Dim oRegKey As RegistryKey

				oRegKey = GetRegistryKeyFromPath(arrParts)
				' Nothing from the array overload means the subkey does not exist, and this is
				' reported the same way as a malformed path.
				If oRegKey Is Nothing Then
					Throw New ArgumentException("Invalid Registry path")
				End If
				Return oRegKey
			End If
			Return Nothing
		End Function

		Private Shared Function GetRegistryKeyFromPath(ByVal arrParts() As String) As RegistryKey
			Dim oRegRoot As RegistryKey = Nothing
			Dim strSubKeyPath As String
			Dim oRegKey As RegistryKey

			' The first segment must equal one of the five full hive names in GetRootKey, so an
			' abbreviation such as HKLM gives Nothing and raises here.
			oRegRoot = GetRootKey(arrParts(0))
			If oRegRoot Is Nothing Then
				Throw New ArgumentException("Invalid Registry path")
			End If

			' Rejoins every segment after the hive, so the example path yields "Software\App",
			' opened relative to Registry.CurrentUser.
			strSubKeyPath = String.Join("\", arrParts, 1, arrParts.Length - 1)
			oRegKey = Nothing
			Try
				' OpenSubKey with only ReadPermissions requested opens the key for reading its ACL
				' and returns Nothing when it does not exist.
				oRegKey = oRegRoot.OpenSubKey(strSubKeyPath, RegistryKeyPermissionCheck.Default, RegistryRights.ReadPermissions)
			Catch ex As Exception
				Throw ex
			End Try
			If oRegKey Is Nothing = False Then
				Return oRegKey
			Else
				Return Nothing
			End If

		End Function

		''' <summary>
		''' Maps a full hive name to the matching root key from Microsoft.Win32.Registry, and any
		''' other text falls through to Nothing.
		''' </summary>
		Private Shared Function GetRootKey(ByVal KeyName As String) As RegistryKey
			Select Case KeyName
				Case "HKEY_CLASSES_ROOT"
					Return Registry.ClassesRoot
				Case "HKEY_CURRENT_USER"
					Return Registry.CurrentUser
				Case "HKEY_LOCAL_MACHINE"
					Return Registry.LocalMachine
				Case "HKEY_USERS"
					Return Registry.Users
				Case "HKEY_CURRENT_CONFIG"
					Return Registry.CurrentConfig
			End Select

			Return Nothing
		End Function

		''' <summary>
		''' Fills moRights for this path and reports its CanReadKey flag. The key is disposed as
		''' soon as the security descriptor has been taken. Every exception, whether from a bad
		''' path, a refused open or rule evaluation, is swallowed and becomes False, so False covers
		''' both "no access" and "could not check".
		''' </summary>
		Public Shared Function CanRead(ByVal Path As String) As Boolean

			Try
				' ACLs is typed Object, so passing it to LoadRightsForRegistry depends on an
				' implicit conversion back to AuthorizationRuleCollection, which compiles only
				' with Option Strict Off.
				Dim ACLs As Object

				Dim security As RegistrySecurity
				Using oKey As RegistryKey = GetRegistryKeyFromPath(Path)
					security = oKey.GetAccessControl()
				End Using

				ACLs = GetACLs(security)
				LoadRightsForRegistry(ACLs)

				If moRights.CanReadKey Then
					Return True
				End If
			Catch ex As Exception
			End Try
			Return False
		End Function

		''' <summary>
		''' Same sequence as CanRead, but reads CanWriteKey. The key is opened only for
		''' ReadPermissions, so this inspects the ACL and never attempts a write.
		''' </summary>
		Public Shared Function CanWrite(ByVal Path As String) As Boolean
			Try
				Dim ACLs As Object

				Dim security As RegistrySecurity
				Using oKey As RegistryKey = GetRegistryKeyFromPath(Path)
					security = oKey.GetAccessControl()
				End Using

				ACLs = GetACLs(security)
				LoadRightsForRegistry(ACLs)

				If moRights.CanWriteKey Then
					Return True
				End If
			Catch ex As Exception
			End Try
			Return False
		End Function

		''' <summary>
		''' Same sequence as CanRead, but reads the CanDelete flag.
		''' </summary>
		Public Shared Function CanDelete(ByVal Path As String) As Boolean
			Try
				Dim ACLs As Object

				Dim security As RegistrySecurity
				Using oKey As RegistryKey = GetRegistryKeyFromPath(Path)
					security = oKey.GetAccessControl()
				End Using

				ACLs = GetACLs(security)
				LoadRightsForRegistry(ACLs)

				If moRights.CanDelete Then
					Return True
				End If
			Catch ex As Exception
			End Try
			Return False
		End Function

		''' <summary>
		''' Requests explicit and inherited rules with identities as SecurityIdentifier, so they
		''' compare directly with the SIDs from WindowsIdentity.User and Groups.
		''' </summary>
		Protected Shared Function GetACLs(ByVal RegSecurity As RegistrySecurity) As AuthorizationRuleCollection
			Dim security As RegistrySecurity = RegSecurity
			Return security.GetAccessRules(True, True, GetType(SecurityIdentifier))
		End Function

		''' <summary>
		''' Builds flags for the current Windows identity from the given rules. Flags are only ever
		''' set to True and never cleared, so rule order does not matter, and a right that is both
		''' allowed and denied keeps both flags set.
		''' </summary>
		Private Shared Sub LoadRightsForRegistry(ByVal ACLs As AuthorizationRuleCollection)
			Dim oUser As WindowsIdentity = WindowsIdentity.GetCurrent()

			' A new object on each call drops the flags left by any earlier check on this thread.
			moRights = New RegistryAccessRights

			Dim oRegACL As RegistryAccessRule
			' First pass covers only rules whose SID is the user's own. Each right is tested with
			' Contains, so a composite right such as FullControl or WriteKey is flagged only when
			' the rule carries all of its bits.
			For Each oRegACL In ACLs
				If oUser.User.Equals(oRegACL.IdentityReference) Then
					If oRegACL.AccessControlType = AccessControlType.Deny Then
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.ChangePermissions) Then
							moRights.mboolDenyChangePermissions = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.CreateSubKey) Then
							moRights.mboolDenyCreateSubKey = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.Delete) Then
							moRights.mboolDenyDelete = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.EnumerateSubKeys) Then
							moRights.mboolDenyEnumerateSubKeys = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.FullControl) Then
							moRights.mboolDenyFullControl = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.QueryValues) Then
							moRights.mboolDenyQueryValues = True
						End If
						' RegistryRights.ExecuteKey has the same value as ReadKey, so this sets
						' the read-key flag when the rule holds every ReadKey bit.
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.ExecuteKey) Then
							moRights.mboolDenyReadKey = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.ReadPermissions) Then
							moRights.mboolDenyReadPermissions = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.SetValue) Then
							moRights.mboolDenySetValue = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.TakeOwnership) Then
							moRights.mboolDenyTakeOwnership = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.WriteKey) Then
							moRights.mboolDenyWriteKey = True
						End If
					ElseIf oRegACL.AccessControlType = AccessControlType.Allow Then
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.ChangePermissions) Then
							moRights.mboolAllowChangePermissions = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.CreateSubKey) Then
							moRights.mboolAllowCreateSubKey = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.Delete) Then
							moRights.mboolAllowDelete = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.EnumerateSubKeys) Then
							moRights.mboolAllowEnumerateSubKeys = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.FullControl) Then
							moRights.mboolAllowFullControl = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.QueryValues) Then
							moRights.mboolAllowQueryValues = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.ExecuteKey) Then
							moRights.mboolAllowReadKey = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.ReadPermissions) Then
							moRights.mboolAllowReadPermissions = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.SetValue) Then
							moRights.mboolAllowSetValue = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.TakeOwnership) Then
							moRights.mboolAllowTakeOwnership = True
						End If
						If AccessRightsRegistry.Contains(oRegACL, RegistryRights.WriteKey) Then
							moRights.mboolAllowWriteKey = True
						End If
					End If
				End If
			Next oRegACL

			' Second pass applies the same mapping to every group SID of the token, merging rights
			' granted or denied through group membership into the flags already set from the
			' user's own rules.
			For Each oUserGrpRef As IdentityReference In oUser.Groups
				For Each oRegACL In ACLs
					If oUserGrpRef.Equals(oRegACL.IdentityReference) Then
						If oRegACL.AccessControlType.Equals(AccessControlType.Deny) Then
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.ChangePermissions) Then
								moRights.mboolDenyChangePermissions = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.CreateSubKey) Then
								moRights.mboolDenyCreateSubKey = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.Delete) Then
								moRights.mboolDenyDelete = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.EnumerateSubKeys) Then
								moRights.mboolDenyEnumerateSubKeys = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.FullControl) Then
								moRights.mboolDenyFullControl = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.QueryValues) Then
								moRights.mboolDenyQueryValues = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.ExecuteKey) Then
								moRights.mboolDenyReadKey = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.ReadPermissions) Then
								moRights.mboolDenyReadPermissions = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.SetValue) Then
								moRights.mboolDenySetValue = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.TakeOwnership) Then
								moRights.mboolDenyTakeOwnership = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.WriteKey) Then
								moRights.mboolDenyWriteKey = True
							End If
						ElseIf oRegACL.AccessControlType.Equals(AccessControlType.Allow) Then
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.ChangePermissions) Then
								moRights.mboolAllowChangePermissions = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.CreateSubKey) Then
								moRights.mboolAllowCreateSubKey = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.Delete) Then
								moRights.mboolAllowDelete = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.EnumerateSubKeys) Then
								moRights.mboolAllowEnumerateSubKeys = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.FullControl) Then
								moRights.mboolAllowFullControl = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.QueryValues) Then
								moRights.mboolAllowQueryValues = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.ExecuteKey) Then
								moRights.mboolAllowReadKey = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.ReadPermissions) Then
								moRights.mboolAllowReadPermissions = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.SetValue) Then
								moRights.mboolAllowSetValue = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.TakeOwnership) Then
								moRights.mboolAllowTakeOwnership = True
							End If
							If AccessRightsRegistry.Contains(oRegACL, RegistryRights.WriteKey) Then
								moRights.mboolAllowWriteKey = True
							End If
						End If
					End If
				Next
			Next oUserGrpRef
			' Releases the token handle held by the identity returned from GetCurrent.
			oUser.Dispose()
		End Sub

		''' <summary>
		''' Returns True only when every bit of Rights is present in the rule. For example, a rule
		''' granting ReadKey (QueryValues, EnumerateSubKeys, Notify and ReadPermissions) gives True
		''' for QueryValues and for ReadKey, but False for FullControl, which needs more bits. The
		''' assignment to RegistryAccessRule throws InvalidCastException for any other rule type.
		''' </summary>
		Private Shared Function Contains(ByVal Rule As AccessRule, ByVal Rights As RegistryRights) As Boolean
			Dim oRegACL As RegistryAccessRule

			oRegACL = Rule
			If ((oRegACL.RegistryRights And Rights) = Rights) Then
				Return True
			End If
			Return False
		End Function

#End Region

	End Class

End Namespace
