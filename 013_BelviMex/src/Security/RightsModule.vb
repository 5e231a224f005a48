' Decides whether the current Windows user may read, write or delete a file by reading the file's
' access rules and matching them against the user's SID and group SIDs. Each public check rebuilds
' a per-thread FileSystemAccessRights object through LoadRightsForFileSystem and then asks that
' object for the answer. The load step and the query step share this per-thread field, so they
' must run in that order on the same thread. AccessRight and its list type hold a named right with
' explicit allow and deny flags.
Imports System.Collections.Generic
Imports System.Security.Principal
Imports System.Security.AccessControl


Namespace Security
''' <summary>
''' A named right carrying two explicit flags. Permission is derived from these flags rather than
''' stored.
''' </summary>
Class AccessRight

    Private mstrName As String
    Private mboolExplicitlyAllowed As Boolean
    Private mboolExplicitlyDenied As Boolean

    ''' <summary>
    ''' The deny flag comes before the allow flag in the parameter order, so callers must pass them
    ''' in that order.
    ''' </summary>
    Friend Sub New(ByVal Name As String, ByVal ExplicitlyDenied As Boolean, ByVal ExplicitlyAllowed As Boolean)
        mstrName = Name
        mboolExplicitlyDenied = ExplicitlyDenied
        mboolExplicitlyAllowed = ExplicitlyAllowed
    End Sub

    Public Property Name() As String
        Get
            Return mstrName
        End Get
        Set(ByVal value As String)
            mstrName = value
        End Set
    End Property

    Public ReadOnly Property ExplicitlyAllowed() As Boolean
        Get
            Return mboolExplicitlyAllowed
        End Get
    End Property

    Public ReadOnly Property ExplicitlyDenied() As Boolean
        Get
            Return mboolExplicitlyDenied
        End Get
    End Property

    ''' <summary>
    ''' Deny wins over allow, and no allow means no permission. For example, denied=True with
    ''' allowed=True gives False, and denied=False with allowed=False also gives False. Only
    ''' denied=False with allowed=True gives True.
    ''' </summary>
    Public ReadOnly Property HasPermission() As Boolean
        Get
            If mboolExplicitlyDenied Then
                Return False
            ElseIf Not mboolExplicitlyAllowed Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Because this is Shadows and not Overrides, code holding the item as Object or a base type
    ''' still gets Object.ToString. Only calls through an AccessRight reference return the name.
    ''' </summary>
    Public Shadows Function ToString() As String
        Return mstrName
    End Function

End Class

Class AccessRightCollection
    Inherits List(Of AccessRight)

    ''' <summary>
    ''' Shadows hides every base Add overload for callers typed as AccessRightCollection. The new
    ''' item is returned as Object, so callers must cast it to use its members.
    ''' </summary>
    Public Shadows Function Add(ByVal Name As String, ByVal ExplicitlyDenied As Boolean, ByVal ExplicitlyAllowed As Boolean) As Object
        Dim mobjNew As AccessRight
        mobjNew = New AccessRight(Name, ExplicitlyDenied, ExplicitlyAllowed)
        MyBase.Add(mobjNew)
        Return mobjNew
    End Function
End Class

''' <summary>
''' Results are held in Shared fields, so each CanRead, CanWrite or CanDelete call replaces the
''' rights loaded by the one before on the same thread.
''' </summary>
Public Class AccessRightsFile

    Private Shared mstrPath As String
    ''' <summary>
    ''' The field stays Nothing on a thread until LoadRightsForFileSystem runs there. The Can*
    ''' methods read it right after loading it.
    ''' </summary>
    <System.ThreadStatic()> Private Shared moRights As FileSystemAccessRights

#Region " SET USER RIGHTS "

    ''' <summary>
    ''' Builds a fresh rights object in two passes. The first pass covers rules whose identity is
    ''' the user's own SID, and the second covers rules naming any of the user's groups. Flags are
    ''' only ever set to True and never cleared. An Allow and a Deny for the same right can
    ''' therefore both end up set, and the FileSystemAccessRights object must reconcile them. Rules
    ''' that are neither Allow nor Deny are ignored.
    ''' </summary>
    Protected Shared Sub LoadRightsForFileSystem(ByVal ACLs As AuthorizationRuleCollection)

        Dim mccnGroups As IdentityReferenceCollection
        Dim mobjUser As SecurityIdentifier
        ' Only the user SID and the group list are kept. The identity object itself is disposed
        ' before the rules are scanned.
        Using moIdentity As WindowsIdentity = WindowsIdentity.GetCurrent
            mccnGroups = moIdentity.Groups
            mobjUser = moIdentity.User
        End Using
        Dim moACL As FileSystemAccessRule

        ' A new object each call keeps flags from an earlier file from carrying over into this
        ' result.
        moRights = New FileSystemAccessRights

        For Each moACL In ACLs
            ' The comparison works on SIDs because the callers request rules with identities as
            ' SecurityIdentifier, the same type WindowsIdentity returns.
            If mobjUser.Equals(moACL.IdentityReference) Then
                If moACL.AccessControlType = AccessControlType.Deny Then

                    ' Each right is tested with Contains, which requires every bit of that right
                    ' to be in the rule. A rule holding Modify therefore sets Read, Write and the
                    ' finer read and write flags too, but not FullControl.
                    If Contains(moACL, FileSystemRights.AppendData) Then moRights.mboolDenyAppendData = True
                    If Contains(moACL, FileSystemRights.ChangePermissions) Then moRights.mboolDenyChangePermissions = True
                    ' In FileSystemRights, CreateDirectories has the same value as AppendData. The
                    ' same holds for CreateFiles and WriteData, ListDirectory and ReadData, and
                    ' Traverse and ExecuteFile. Each such pair of flags is therefore set from the
                    ' same bit.
                    If Contains(moACL, FileSystemRights.AppendData) Then moRights.mboolDenyCreateDirectories = True
                    If Contains(moACL, FileSystemRights.WriteData) Then moRights.mboolDenyCreateFiles = True
                    If Contains(moACL, FileSystemRights.Delete) Then moRights.mboolDenyDelete = True
                    If Contains(moACL, FileSystemRights.DeleteSubdirectoriesAndFiles) Then moRights.mboolDenyDeleteSubdirectoriesAndFiles = True
                    If Contains(moACL, FileSystemRights.ExecuteFile) Then moRights.mboolDenyExecuteFile = True
                    If Contains(moACL, FileSystemRights.FullControl) Then moRights.mboolDenyFullControl = True
                    If Contains(moACL, FileSystemRights.ReadData) Then moRights.mboolDenyListDirectory = True
                    If Contains(moACL, FileSystemRights.Modify) Then moRights.mboolDenyModify = True
                    If Contains(moACL, FileSystemRights.Read) Then moRights.mboolDenyRead = True
                    If Contains(moACL, FileSystemRights.ReadAndExecute) Then moRights.mboolDenyReadAndExecute = True
                    If Contains(moACL, FileSystemRights.ReadAttributes) Then moRights.mboolDenyReadAttributes = True
                    If Contains(moACL, FileSystemRights.ReadData) Then moRights.mboolDenyReadData = True
                    If Contains(moACL, FileSystemRights.ReadExtendedAttributes) Then moRights.mboolDenyReadExtendedAttributes = True
                    If Contains(moACL, FileSystemRights.ReadPermissions) Then moRights.mboolDenyReadPermissions = True
                    If Contains(moACL, FileSystemRights.Synchronize) Then moRights.mboolDenySynchronize = True
                    If Contains(moACL, FileSystemRights.TakeOwnership) Then moRights.mboolDenyTakeOwnership = True
                    If Contains(moACL, FileSystemRights.ExecuteFile) Then moRights.mboolDenyTraverse = True
                    If Contains(moACL, FileSystemRights.Write) Then moRights.mboolDenyWrite = True
                    If Contains(moACL, FileSystemRights.WriteAttributes) Then moRights.mboolDenyWriteAttributes = True
                    If Contains(moACL, FileSystemRights.WriteData) Then moRights.mboolDenyWriteData = True
                    If Contains(moACL, FileSystemRights.WriteExtendedAttributes) Then moRights.mboolDenyWriteExtendedAttributes = True

                ElseIf moACL.AccessControlType = AccessControlType.Allow Then

                    If Contains(moACL, FileSystemRights.AppendData) Then moRights.mboolAllowAppendData = True
                    If Contains(moACL, FileSystemRights.ChangePermissions) Then moRights.mboolAllowChangePermissions = True
                    If Contains(moACL, FileSystemRights.AppendData) Then moRights.mboolAllowCreateDirectories = True
                    If Contains(moACL, FileSystemRights.WriteData) Then moRights.mboolAllowCreateFiles = True
                    If Contains(moACL, FileSystemRights.Delete) Then moRights.mboolAllowDelete = True
                    If Contains(moACL, FileSystemRights.DeleteSubdirectoriesAndFiles) Then moRights.mboolAllowDeleteSubdirectoriesAndFiles = True
                    If Contains(moACL, FileSystemRights.ExecuteFile) Then moRights.mboolAllowExecuteFile = True
                    If Contains(moACL, FileSystemRights.FullControl) Then moRights.mboolAllowFullControl = True
                    If Contains(moACL, FileSystemRights.ReadData) Then moRights.mboolAllowListDirectory = True
                    If Contains(moACL, FileSystemRights.Modify) Then moRights.mboolAllowModify = True
                    If Contains(moACL, FileSystemRights.Read) Then moRights.mboolAllowRead = True
                    If Contains(moACL, FileSystemRights.ReadAndExecute) Then moRights.mboolAllowReadAndExecute = True
                    If Contains(moACL, FileSystemRights.ReadAttributes) Then moRights.mboolAllowReadAttributes = True
                    If Contains(moACL, FileSystemRights.ReadData) Then moRights.mboolAllowReadData = True
                    If Contains(moACL, FileSystemRights.ReadExtendedAttributes) Then moRights.mboolAllowReadExtendedAttributes = True
                    If Contains(moACL, FileSystemRights.ReadPermissions) Then moRights.mboolAllowReadPermissions = True
                    If Contains(moACL, FileSystemRights.Synchronize) Then moRights.mboolAllowSynchronize = True
                    If Contains(moACL, FileSystemRights.TakeOwnership) Then moRights.mboolAllowTakeOwnership = True
                    If Contains(moACL, FileSystemRights.ExecuteFile) Then moRights.mboolAllowTraverse = True
                    If Contains(moACL, FileSystemRights.Write) Then moRights.mboolAllowWrite = True
                    If Contains(moACL, FileSystemRights.WriteAttributes) Then moRights.mboolAllowWriteAttributes = True
                    If Contains(moACL, FileSystemRights.WriteData) Then moRights.mboolAllowWriteData = True
                    If Contains(moACL, FileSystemRights.WriteExtendedAttributes) Then moRights.mboolAllowWriteExtendedAttributes = True

                End If
            End If
        Next moACL

        ' For each group, the full rule list is scanned again, so the work grows with the number
        ' of groups times the number of rules. Group rules add to the flags set by the user pass
        ' above.
        For Each mobjGroup As IdentityReference In mccnGroups
            For Each moACL In ACLs
                If mobjGroup.Equals(moACL.IdentityReference) Then

                    ' Enum Equals here gives the same result as the = comparison used in the user
                    ' pass.
                    If AccessControlType.Deny.Equals(moACL.AccessControlType) Then

                        If Contains(moACL, FileSystemRights.AppendData) Then moRights.mboolDenyAppendData = True
                        If Contains(moACL, FileSystemRights.ChangePermissions) Then moRights.mboolDenyChangePermissions = True
                        If Contains(moACL, FileSystemRights.AppendData) Then moRights.mboolDenyCreateDirectories = True
                        If Contains(moACL, FileSystemRights.WriteData) Then moRights.mboolDenyCreateFiles = True
                        If Contains(moACL, FileSystemRights.Delete) Then moRights.mboolDenyDelete = True
                        If Contains(moACL, FileSystemRights.DeleteSubdirectoriesAndFiles) Then moRights.mboolDenyDeleteSubdirectoriesAndFiles = True
                        If Contains(moACL, FileSystemRights.ExecuteFile) Then moRights.mboolDenyExecuteFile = True
                        If Contains(moACL, FileSystemRights.FullControl) Then moRights.mboolDenyFullControl = True
                        If Contains(moACL, FileSystemRights.ReadData) Then moRights.mboolDenyListDirectory = True
                        If Contains(moACL, FileSystemRights.Modify) Then moRights.mboolDenyModify = True
                        If Contains(moACL, FileSystemRights.Read) Then moRights.mboolDenyRead = True
                        If Contains(moACL, FileSystemRights.ReadAndExecute) Then moRights.mboolDenyReadAndExecute = True
                        If Contains(moACL, FileSystemRights.ReadAttributes) Then moRights.mboolDenyReadAttributes = True
                        If Contains(moACL, FileSystemRights.ReadData) Then moRights.mboolDenyReadData = True
                        If Contains(moACL, FileSystemRights.ReadExtendedAttributes) Then moRights.mboolDenyReadExtendedAttributes = True
                        If Contains(moACL, FileSystemRights.ReadPermissions) Then moRights.mboolDenyReadPermissions = True
                        If Contains(moACL, FileSystemRights.Synchronize) Then moRights.mboolDenySynchronize = True
                        If Contains(moACL, FileSystemRights.TakeOwnership) Then moRights.mboolDenyTakeOwnership = True
                        If Contains(moACL, FileSystemRights.ExecuteFile) Then moRights.mboolDenyTraverse = True
                        If Contains(moACL, FileSystemRights.Write) Then moRights.mboolDenyWrite = True
                        If Contains(moACL, FileSystemRights.WriteAttributes) Then moRights.mboolDenyWriteAttributes = True
                        If Contains(moACL, FileSystemRights.WriteData) Then moRights.mboolDenyWriteData = True
                        If Contains(moACL, FileSystemRights.WriteExtendedAttributes) Then moRights.mboolDenyWriteExtendedAttributes = True

                    ElseIf AccessControlType.Allow.Equals(moACL.AccessControlType) Then

                        If Contains(moACL, FileSystemRights.AppendData) Then moRights.mboolAllowAppendData = True
                        If Contains(moACL, FileSystemRights.ChangePermissions) Then moRights.mboolAllowChangePermissions = True
                        If Contains(moACL, FileSystemRights.AppendData) Then moRights.mboolAllowCreateDirectories = True
                        If Contains(moACL, FileSystemRights.WriteData) Then moRights.mboolAllowCreateFiles = True
                        If Contains(moACL, FileSystemRights.Delete) Then moRights.mboolAllowDelete = True
                        If Contains(moACL, FileSystemRights.DeleteSubdirectoriesAndFiles) Then moRights.mboolAllowDeleteSubdirectoriesAndFiles = True
                        If Contains(moACL, FileSystemRights.ExecuteFile) Then moRights.mboolAllowExecuteFile = True
                        If Contains(moACL, FileSystemRights.FullControl) Then moRights.mboolAllowFullControl = True
                        If Contains(moACL, FileSystemRights.ReadData) Then moRights.mboolAllowListDirectory = True
                        If Contains(moACL, FileSystemRights.Modify) Then moRights.mboolAllowModify = True
                        If Contains(moACL, FileSystemRights.Read) Then moRights.mboolAllowRead = True
                        If Contains(moACL, FileSystemRights.ReadAndExecute) Then moRights.mboolAllowReadAndExecute = True
                        If Contains(moACL, FileSystemRights.ReadAttributes) Then moRights.mboolAllowReadAttributes = True
                        If Contains(moACL, FileSystemRights.ReadData) Then moRights.mboolAllowReadData = True
                        If Contains(moACL, FileSystemRights.ReadExtendedAttributes) Then moRights.mboolAllowReadExtendedAttributes = True
                        If Contains(moACL, FileSystemRights.ReadPermissions) Then moRights.mboolAllowReadPermissions = True
                        If Contains(moACL, FileSystemRights.Synchronize) Then moRights.mboolAllowSynchronize = True
                        If Contains(moACL, FileSystemRights.TakeOwnership) Then moRights.mboolAllowTakeOwnership = True
                        If Contains(moACL, FileSystemRights.ExecuteFile) Then moRights.mboolAllowTraverse = True
                        If Contains(moACL, FileSystemRights.Write) Then moRights.mboolAllowWrite = True
                        If Contains(moACL, FileSystemRights.WriteAttributes) Then moRights.mboolAllowWriteAttributes = True
                        If Contains(moACL, FileSystemRights.WriteData) Then moRights.mboolAllowWriteData = True
                        If Contains(moACL, FileSystemRights.WriteExtendedAttributes) Then moRights.mboolAllowWriteExtendedAttributes = True

                    End If
                End If
            Next moACL
        Next mobjGroup

    End Sub

    ''' <summary>
    ''' File.Exists returns False for directories, missing files, Nothing, malformed paths and paths
    ''' the caller cannot access, without throwing.
    ''' </summary>
    Public Shared Function IsPathValid(ByVal Path As String) As Boolean
        Return System.IO.File.Exists(Path)
    End Function

    ''' <summary>
    ''' Tests whether the rule holds every bit of Rights, not just some of them. For example, a rule
    ''' with ReadAndExecute contains ReadData, so the result is True, but it does not contain all of
    ''' Write, so that result is False. The cast throws if the rule is not a file-system rule.
    ''' </summary>
    Private Shared Function Contains(ByVal Rule As AccessRule, ByVal Rights As FileSystemRights) As Boolean
        Dim objRule As FileSystemAccessRule = CType(Rule, FileSystemAccessRule)
        If ((objRule.FileSystemRights And Rights) = Rights) Then Return True
        Return False
    End Function

#End Region

    ''' <summary>
    ''' Reads the file's security descriptor, loads the rights for the current user, and returns the
    ''' loaded object's read answer. Any exception, such as a missing file or no right to read the
    ''' ACL, is swallowed and returns False. False therefore means either that reading is not
    ''' granted or that the rights could not be determined.
    ''' </summary>
    Public Shared Function CanRead(ByVal Path As String) As Boolean
        Try

            Dim fi As System.IO.FileInfo = New System.IO.FileInfo(Path)
            Dim fs As FileSecurity = fi.GetAccessControl()
            Dim t As Type = GetType(SecurityIdentifier)

            ' The two True arguments include both explicit and inherited rules. The type argument
            ' makes each rule's identity a SID so it can be compared with the user and group SIDs.
            Dim ACLs As AuthorizationRuleCollection = fs.GetAccessRules(True, True, t)

            LoadRightsForFileSystem(ACLs)

            If moRights.CanRead Then Return True

        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Follows the same flow as CanRead, including returning False on any exception. Only the
    ''' property queried at the end differs.
    ''' </summary>
    Public Shared Function CanWrite(ByVal Path As String) As Boolean
        Try

            Dim fi As System.IO.FileInfo = New System.IO.FileInfo(Path)
            Dim fs As FileSecurity = fi.GetAccessControl()
            Dim t As Type = GetType(SecurityIdentifier)

            Dim ACLs As AuthorizationRuleCollection = fs.GetAccessRules(True, True, t)


            LoadRightsForFileSystem(ACLs)

            ' The answer comes from the rights just loaded for this path on this thread.
            If moRights.CanWrite Then Return True

        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Follows the same flow as CanRead and CanWrite, and replaces this thread's loaded rights with
    ''' those of the given path.
    ''' </summary>
    Public Shared Function CanDelete(ByVal Path As String) As Boolean
        Try

            Dim fi As System.IO.FileInfo = New System.IO.FileInfo(Path)
            Dim fs As FileSecurity = fi.GetAccessControl()
            Dim t As Type = GetType(SecurityIdentifier)

            Dim ACLs As AuthorizationRuleCollection = fs.GetAccessRules(True, True, t)


            LoadRightsForFileSystem(ACLs)

            ' Reads the delete answer from the freshly rebuilt rights. An exception before this
            ' point leads to the False below.
            If moRights.CanDelete Then Return True

        Catch ex As Exception
        End Try
        Return False
    End Function

End Class
End Namespace
