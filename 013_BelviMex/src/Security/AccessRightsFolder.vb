' Answers whether the current Windows user may read, write or delete a directory by reading that
' directory's access control list and merging every matching rule into a FileSystemAccessRights
' object kept per thread. Each public check gets the path's DirectorySecurity and asks for both
' explicit and inherited rules, keyed by SID. It passes them to LoadRightsForFileSystem, which
' resets moRights and records allow and deny flags, first for the user's own SID and then for each
' group SID in the user's token. The check then reads one verdict back from moRights. Any
' exception along the way yields False, such as a bad path or permissions that cannot be read.
Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal

Namespace Security
    ''' <summary>
    ''' Every member is Shared, so callers never create an instance; the state a check depends on is
    ''' moRights, filled by LoadRightsForFileSystem and read right after by CanRead, CanWrite or
    ''' CanDelete.
    ''' </summary>
    Public Class AccessRightsFolder

        Private Shared mstrPath As String
        ''' <summary>
        ''' ThreadStatic gives each thread its own copy, so checks running at the same time on
        ''' different threads do not overwrite each other's result. It is Nothing on a thread until
        ''' LoadRightsForFileSystem has run there.
        ''' </summary>
        <System.ThreadStatic()> Private Shared moRights As FileSystemAccessRights

        ''' <summary>
        ''' Rebuilds moRights from ACLs by accumulation. Flags are only ever set to True, never
        ''' cleared, so the result is the union of every allow and every deny rule naming the user
        ''' or one of the user's groups, whatever their order. Duplicate rules therefore change
        ''' nothing. Allow and deny are stored in separate flags; weighing one against the other is
        ''' left to the moRights properties the callers read. An empty ACLs leaves moRights exactly
        ''' as constructed.
        ''' </summary>
        Protected Shared Sub LoadRightsForFileSystem(ByVal ACLs As AuthorizationRuleCollection)

            Dim oRule As FileSystemAccessRule
            ' GetCurrent returns the token of the impersonated thread or else of the process. Its
            ' User and Groups are SIDs, so rules only match when ACLs also carries
            ' SecurityIdentifier references, as the callers request.
            Dim oCurrent As WindowsIdentity = WindowsIdentity.GetCurrent
            Dim oGroups As IdentityReferenceCollection
            Dim oGroupOrUser As IdentityReference

            ' Initialize.
            moRights = New FileSystemAccessRights

            ' First pass: only rules whose identity is exactly the user's own SID.
            For Each oRule In ACLs

                If oCurrent.User.Equals(oRule.IdentityReference) Then

                    ' Each rule is tested against every named right on its own, so one rule
                    ' carrying Modify also sets the flags for the smaller rights it includes, such
                    ' as ReadData, WriteData and Delete.
                    If oRule.AccessControlType = AccessControlType.Deny Then

                        If Contains(oRule, FileSystemRights.AppendData) Then moRights.mboolDenyAppendData = True
                        If Contains(oRule, FileSystemRights.ChangePermissions) Then moRights.mboolDenyChangePermissions = True
                        ' In FileSystemRights, AppendData and CreateDirectories share one bit, so
                        ' the AppendData test serves both flags. The same holds for WriteData and
                        ' CreateFiles, ReadData and ListDirectory, and ExecuteFile and Traverse in
                        ' the lines below.
                        If Contains(oRule, FileSystemRights.AppendData) Then moRights.mboolDenyCreateDirectories = True
                        If Contains(oRule, FileSystemRights.WriteData) Then moRights.mboolDenyCreateFiles = True
                        If Contains(oRule, FileSystemRights.Delete) Then moRights.mboolDenyDelete = True
                        If Contains(oRule, FileSystemRights.DeleteSubdirectoriesAndFiles) Then moRights.mboolDenyDeleteSubdirectoriesAndFiles = True
                        If Contains(oRule, FileSystemRights.ExecuteFile) Then moRights.mboolDenyExecuteFile = True
                        ' FullControl is a composite mask, so through Contains it only matches a
                        ' rule holding every one of its bits; a rule granting Modify alone leaves
                        ' this flag unset.
                        If Contains(oRule, FileSystemRights.FullControl) Then moRights.mboolDenyFullControl = True
                        If Contains(oRule, FileSystemRights.ReadData) Then moRights.mboolDenyListDirectory = True
                        If Contains(oRule, FileSystemRights.Modify) Then moRights.mboolDenyModify = True
                        If Contains(oRule, FileSystemRights.Read) Then moRights.mboolDenyRead = True
                        If Contains(oRule, FileSystemRights.ReadAndExecute) Then moRights.mboolDenyReadAndExecute = True
                        If Contains(oRule, FileSystemRights.ReadAttributes) Then moRights.mboolDenyReadAttributes = True
                        If Contains(oRule, FileSystemRights.ReadData) Then moRights.mboolDenyReadData = True
                        If Contains(oRule, FileSystemRights.ReadExtendedAttributes) Then moRights.mboolDenyReadExtendedAttributes = True
                        If Contains(oRule, FileSystemRights.ReadPermissions) Then moRights.mboolDenyReadPermissions = True
                        If Contains(oRule, FileSystemRights.Synchronize) Then moRights.mboolDenySynchronize = True
                        If Contains(oRule, FileSystemRights.TakeOwnership) Then moRights.mboolDenyTakeOwnership = True
                        If Contains(oRule, FileSystemRights.ExecuteFile) Then moRights.mboolDenyTraverse = True
                        If Contains(oRule, FileSystemRights.Write) Then moRights.mboolDenyWrite = True
                        If Contains(oRule, FileSystemRights.WriteAttributes) Then moRights.mboolDenyWriteAttributes = True
                        If Contains(oRule, FileSystemRights.WriteData) Then moRights.mboolDenyWriteData = True
                        If Contains(oRule, FileSystemRights.WriteExtendedAttributes) Then moRights.mboolDenyWriteExtendedAttributes = True

                    ElseIf oRule.AccessControlType = AccessControlType.Allow Then

                        ' Same right-to-flag mapping as the deny branch, written to the allow
                        ' flags instead.
                        If Contains(oRule, FileSystemRights.AppendData) Then moRights.mboolAllowAppendData = True
                        If Contains(oRule, FileSystemRights.ChangePermissions) Then moRights.mboolAllowChangePermissions = True
                        If Contains(oRule, FileSystemRights.AppendData) Then moRights.mboolAllowCreateDirectories = True
                        If Contains(oRule, FileSystemRights.WriteData) Then moRights.mboolAllowCreateFiles = True
                        If Contains(oRule, FileSystemRights.Delete) Then moRights.mboolAllowDelete = True
                        If Contains(oRule, FileSystemRights.DeleteSubdirectoriesAndFiles) Then moRights.mboolAllowDeleteSubdirectoriesAndFiles = True
                        If Contains(oRule, FileSystemRights.ExecuteFile) Then moRights.mboolAllowExecuteFile = True
                        If Contains(oRule, FileSystemRights.FullControl) Then moRights.mboolAllowFullControl = True
                        If Contains(oRule, FileSystemRights.ReadData) Then moRights.mboolAllowListDirectory = True
                        If Contains(oRule, FileSystemRights.Modify) Then moRights.mboolAllowModify = True
                        If Contains(oRule, FileSystemRights.Read) Then moRights.mboolAllowRead = True
                        If Contains(oRule, FileSystemRights.ReadAndExecute) Then moRights.mboolAllowReadAndExecute = True
                        If Contains(oRule, FileSystemRights.ReadAttributes) Then moRights.mboolAllowReadAttributes = True
                        If Contains(oRule, FileSystemRights.ReadData) Then moRights.mboolAllowReadData = True
                        If Contains(oRule, FileSystemRights.ReadExtendedAttributes) Then moRights.mboolAllowReadExtendedAttributes = True
                        If Contains(oRule, FileSystemRights.ReadPermissions) Then moRights.mboolAllowReadPermissions = True
                        If Contains(oRule, FileSystemRights.Synchronize) Then moRights.mboolAllowSynchronize = True
                        If Contains(oRule, FileSystemRights.TakeOwnership) Then moRights.mboolAllowTakeOwnership = True
                        If Contains(oRule, FileSystemRights.ExecuteFile) Then moRights.mboolAllowTraverse = True
                        If Contains(oRule, FileSystemRights.Write) Then moRights.mboolAllowWrite = True
                        If Contains(oRule, FileSystemRights.WriteAttributes) Then moRights.mboolAllowWriteAttributes = True
                        If Contains(oRule, FileSystemRights.WriteData) Then moRights.mboolAllowWriteData = True
                        If Contains(oRule, FileSystemRights.WriteExtendedAttributes) Then moRights.mboolAllowWriteExtendedAttributes = True

                    End If

                End If

            Next

            ' Get the collection of groups for the current user.
            oGroups = oCurrent.Groups

            ' Collect the rights granted or denied to the user's groups.
            For Each oGroupOrUser In oGroups
                ' Second pass: the whole ACL is scanned again for each group SID in the token, so
                ' the work grows as groups times rules. A rule naming one of the user's groups
                ' counts exactly as one naming the user directly.
                For Each oRule In ACLs
                    If oGroupOrUser.Equals(oRule.IdentityReference) Then

                        ' Equals on the enum gives the same test as the = comparison in the first
                        ' pass.
                        If oRule.AccessControlType.Equals(AccessControlType.Deny) Then

                            If Contains(oRule, FileSystemRights.AppendData) Then moRights.mboolDenyAppendData = True
                            If Contains(oRule, FileSystemRights.ChangePermissions) Then moRights.mboolDenyChangePermissions = True
                            If Contains(oRule, FileSystemRights.AppendData) Then moRights.mboolDenyCreateDirectories = True
                            If Contains(oRule, FileSystemRights.WriteData) Then moRights.mboolDenyCreateFiles = True
                            If Contains(oRule, FileSystemRights.Delete) Then moRights.mboolDenyDelete = True
                            If Contains(oRule, FileSystemRights.DeleteSubdirectoriesAndFiles) Then moRights.mboolDenyDeleteSubdirectoriesAndFiles = True
                            If Contains(oRule, FileSystemRights.ExecuteFile) Then moRights.mboolDenyExecuteFile = True
                            If Contains(oRule, FileSystemRights.FullControl) Then moRights.mboolDenyFullControl = True
                            If Contains(oRule, FileSystemRights.ReadData) Then moRights.mboolDenyListDirectory = True
                            If Contains(oRule, FileSystemRights.Modify) Then moRights.mboolDenyModify = True
                            If Contains(oRule, FileSystemRights.Read) Then moRights.mboolDenyRead = True
                            If Contains(oRule, FileSystemRights.ReadAndExecute) Then moRights.mboolDenyReadAndExecute = True
                            If Contains(oRule, FileSystemRights.ReadAttributes) Then moRights.mboolDenyReadAttributes = True
                            If Contains(oRule, FileSystemRights.ReadData) Then moRights.mboolDenyReadData = True
                            If Contains(oRule, FileSystemRights.ReadExtendedAttributes) Then moRights.mboolDenyReadExtendedAttributes = True
                            If Contains(oRule, FileSystemRights.ReadPermissions) Then moRights.mboolDenyReadPermissions = True
                            If Contains(oRule, FileSystemRights.Synchronize) Then moRights.mboolDenySynchronize = True
                            If Contains(oRule, FileSystemRights.TakeOwnership) Then moRights.mboolDenyTakeOwnership = True
                            If Contains(oRule, FileSystemRights.ExecuteFile) Then moRights.mboolDenyTraverse = True
                            If Contains(oRule, FileSystemRights.Write) Then moRights.mboolDenyWrite = True
                            If Contains(oRule, FileSystemRights.WriteAttributes) Then moRights.mboolDenyWriteAttributes = True
                            If Contains(oRule, FileSystemRights.WriteData) Then moRights.mboolDenyWriteData = True
                            If Contains(oRule, FileSystemRights.WriteExtendedAttributes) Then moRights.mboolDenyWriteExtendedAttributes = True

                        ElseIf oRule.AccessControlType.Equals(AccessControlType.Allow) Then

                            If Contains(oRule, FileSystemRights.AppendData) Then moRights.mboolAllowAppendData = True
                            If Contains(oRule, FileSystemRights.ChangePermissions) Then moRights.mboolAllowChangePermissions = True
                            If Contains(oRule, FileSystemRights.AppendData) Then moRights.mboolAllowCreateDirectories = True
                            If Contains(oRule, FileSystemRights.WriteData) Then moRights.mboolAllowCreateFiles = True
                            If Contains(oRule, FileSystemRights.Delete) Then moRights.mboolAllowDelete = True
                            If Contains(oRule, FileSystemRights.DeleteSubdirectoriesAndFiles) Then moRights.mboolAllowDeleteSubdirectoriesAndFiles = True
                            If Contains(oRule, FileSystemRights.ExecuteFile) Then moRights.mboolAllowExecuteFile = True
                            If Contains(oRule, FileSystemRights.FullControl) Then moRights.mboolAllowFullControl = True
                            If Contains(oRule, FileSystemRights.ReadData) Then moRights.mboolAllowListDirectory = True
                            If Contains(oRule, FileSystemRights.Modify) Then moRights.mboolAllowModify = True
                            If Contains(oRule, FileSystemRights.Read) Then moRights.mboolAllowRead = True
                            If Contains(oRule, FileSystemRights.ReadAndExecute) Then moRights.mboolAllowReadAndExecute = True
                            If Contains(oRule, FileSystemRights.ReadAttributes) Then moRights.mboolAllowReadAttributes = True
                            If Contains(oRule, FileSystemRights.ReadData) Then moRights.mboolAllowReadData = True
                            If Contains(oRule, FileSystemRights.ReadExtendedAttributes) Then moRights.mboolAllowReadExtendedAttributes = True
                            If Contains(oRule, FileSystemRights.ReadPermissions) Then moRights.mboolAllowReadPermissions = True
                            If Contains(oRule, FileSystemRights.Synchronize) Then moRights.mboolAllowSynchronize = True
                            If Contains(oRule, FileSystemRights.TakeOwnership) Then moRights.mboolAllowTakeOwnership = True
                            If Contains(oRule, FileSystemRights.ExecuteFile) Then moRights.mboolAllowTraverse = True
                            If Contains(oRule, FileSystemRights.Write) Then moRights.mboolAllowWrite = True
                            If Contains(oRule, FileSystemRights.WriteAttributes) Then moRights.mboolAllowWriteAttributes = True
                            If Contains(oRule, FileSystemRights.WriteData) Then moRights.mboolAllowWriteData = True
                            If Contains(oRule, FileSystemRights.WriteExtendedAttributes) Then moRights.mboolAllowWriteExtendedAttributes = True

                        End If

                    End If

                Next
            Next

            ' Releases the token handle held by the WindowsIdentity obtained at the start.
            oCurrent.Dispose()

        End Sub

        ''' <summary>
        ''' Directory.Exists returns False rather than throwing for null, empty or malformed paths,
        ''' for paths naming a file, and for directories the caller cannot see. It does not look at
        ''' moRights.
        ''' </summary>
        Public Shared Function IsPathValid(ByVal Path As String) As Boolean
            Return Directory.Exists(Path)
        End Function

        ''' <summary>
        ''' Returns True only when every bit of Rights is present in the rule's mask, not just some
        ''' of them. A rule whose mask is WriteData alone, tested against Write, gives WriteData And
        ''' Write = WriteData, which differs from Write, so the result is False. The same rule
        ''' tested against WriteData gives True.
        ''' </summary>
        Private Shared Function Contains(ByVal Rule As AccessRule, ByVal Rights As FileSystemRights) As Boolean
            ' The cast is needed to reach the FileSystemRights mask, which the base AccessRule
            ' type does not expose.
            Dim oRule As FileSystemAccessRule = CType(Rule, FileSystemAccessRule)
            If (oRule.FileSystemRights And Rights) = Rights Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Loads the directory's rules into moRights for this thread and returns its CanRead
        ''' verdict. A null or empty Path, a missing directory or unreadable permissions all throw
        ''' inside the Try and end as False.
        ''' </summary>
        Public Shared Function CanRead(ByVal Path As String) As Boolean
            Try
                Dim oDirInfo As DirectoryInfo = New DirectoryInfo(Path)
                Dim oDirSecurity As DirectorySecurity = oDirInfo.GetAccessControl()
                ' True, True requests both explicit and inherited rules. Asking for
                ' SecurityIdentifier keeps every IdentityReference a SID, so the Equals tests in
                ' LoadRightsForFileSystem can match the token's SIDs.
                Dim oFileSystemAccessRules As AuthorizationRuleCollection = oDirSecurity.GetAccessRules(True, True, GetType(SecurityIdentifier))
                ' This must come before moRights is read, since moRights otherwise still holds the
                ' previous load on this thread.
                LoadRightsForFileSystem(oFileSystemAccessRules)
                If moRights.CanRead Then Return True
            Catch ex As Exception
                ' Invalid.
            End Try
            ' Reached both when moRights denies reading and when any step above threw, so callers
            ' cannot tell the two apart.
            Return False
        End Function

        ''' <summary>
        ''' Same steps as CanRead, ending in the CanWrite verdict of the freshly loaded moRights.
        ''' </summary>
        Public Shared Function CanWrite(ByVal Path As String) As Boolean
            Try
                Dim oDirInfo As DirectoryInfo = New DirectoryInfo(Path)
                Dim oDirSecurity As DirectorySecurity = oDirInfo.GetAccessControl()
                Dim oFileSystemAccessRules As AuthorizationRuleCollection = oDirSecurity.GetAccessRules(True, True, GetType(SecurityIdentifier))
                LoadRightsForFileSystem(oFileSystemAccessRules)
                ' The verdict comes only from the flags collected for this path, because the load
                ' above replaced moRights first.
                If moRights.CanWrite Then Return True
            Catch ex As Exception
                ' Invalid.
            End Try
            Return False
        End Function

        ''' <summary>
        ''' Same steps as CanRead, ending in the CanDelete verdict of the freshly loaded moRights.
        ''' </summary>
        Public Shared Function CanDelete(ByVal Path As String) As Boolean
            Try
                Dim oDirInfo As DirectoryInfo = New DirectoryInfo(Path)
                Dim oDirSecurity As DirectorySecurity = oDirInfo.GetAccessControl()
                Dim oFileSystemAccessRules As AuthorizationRuleCollection = oDirSecurity.GetAccessRules(True, True, GetType(SecurityIdentifier))
                LoadRightsForFileSystem(oFileSystemAccessRules)
                If moRights.CanDelete Then Return True
            Catch ex As Exception
                ' Invalid.
            End Try
            ' False covers both a denied delete and any exception while reading the directory's
            ' rules.
            Return False
        End Function

    End Class
End Namespace
