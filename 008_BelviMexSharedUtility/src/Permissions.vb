Imports System
Imports System.IO
Imports System.Security
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Microsoft.Win32

''' <summary>
''' Grants the built-in Everyone group Modify rights on the product's shared data folders and
''' everything beneath them. SetPermissions handles two roots: a subfolder of the common application
''' data folder, then the same subfolder under the Common Documents path read from the registry.
''' SetFolderPermissions walks each tree depth-first. For every folder, it updates the folder's rule
''' before listing its files and subfolders. UpdateFolderACL and UpdateFileACL each report failures
''' to the console instead of throwing.
''' </summary>
Public Class Permissions

    Friend Sub SetPermissions()
        Dim rkey As RegistryKey
        Dim strPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

        SetFolderPermissions(Path.Combine(strPath, "BelviMex International"))

        '  This is the old way of doing this
        Dim sErr As String = ""

        Const sKeyCommonDoc As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders"

        Try
            strPath = ""
            rkey = Registry.LocalMachine.OpenSubKey(sKeyCommonDoc, False)
            ' A missing registry key or value raises an exception here, so the catch handles both
            ' cases.
            strPath = rkey.GetValue("Common Documents").ToString
            SetFolderPermissions(Path.Combine(strPath, "BelviMex International"))
        Catch err As System.Exception
            strPath = ""
            sErr = err.Message
        End Try

        ' A non-empty path means the registry read succeeded and the grant was attempted. The
        ' catch blanks the path, so the message below shows an empty path along with the error
        ' text.
        If strPath.Length > 0 Then Exit Sub

        Console.WriteLine("Error: " & sErr & vbCrLf & "  '" & strPath & "'")
    End Sub

    Private Sub SetFolderPermissions(ByVal strFolderPath As String)
        Dim files As String()
        Dim dirs As String()
        Dim filepath As String
        Dim strSubDir As String

        ' The folder rule is applied before the existence check, because UpdateFolderACL does its
        ' own existence check and returns quietly for a missing folder.
        UpdateFolderACL(strFolderPath)

        If Not Directory.Exists(strFolderPath) Then Exit Sub

        ' Get Files
        files = Directory.GetFiles(strFolderPath, "*.*")

        ' Process Files
        For Each filepath In files
            UpdateFileACL(filepath)
        Next

        ' Process sub-directories
        dirs = Directory.GetDirectories(strFolderPath)
        For Each strSubDir In dirs
            ' Recursion visits every nested folder, so a deep tree is fully covered in one call.
            SetFolderPermissions(strSubDir)
        Next
    End Sub

    Private Sub UpdateFolderACL(ByVal FolderPath As String)
        Dim newid As SecurityIdentifier = Nothing
        Dim account As NTAccount = Nothing
        Dim structInheritance As InheritanceFlags
        Dim astrPropogation As PropagationFlags
        Dim acessRule As FileSystemAccessRule = Nothing
        Dim pAcl As DirectorySecurity = Nothing
        Dim pInfo As DirectoryInfo = Nothing
        Dim bModified As Boolean
        Try
            ' Translating the well-known SID produces the localized account name, so the rule
            ' names the right group whatever the Windows display language.
            newid = New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing)
            account = TryCast(newid.Translate(GetType(NTAccount)), NTAccount)

            ' With these flags, files and folders created later inherit the rule. Existing
            ' children with their own rules are still updated one by one during the walk.
            structInheritance = InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit
            astrPropogation = PropagationFlags.None


            ' Every user may read and write the shared files (the settings store's local machine
            ' files among them); Modify leaves changing access rules and ownership to administrators.
            acessRule = New FileSystemAccessRule(account.ToString(), FileSystemRights.Modify, structInheritance, astrPropogation, AccessControlType.Allow)


            If Not Directory.Exists(FolderPath) Then Exit Sub

            pInfo = New DirectoryInfo(FolderPath)
            pAcl = pInfo.GetAccessControl(AccessControlSections.Access)

            ' Add merges this rule with any existing Allow entry for the same group. When the
            ' grant is already present, bModified stays False and nothing is written.
            pAcl.ModifyAccessRule(AccessControlModification.Add, acessRule, bModified)

            If Not bModified Then Exit Sub

            pInfo.SetAccessControl(pAcl)

        Catch oErr As Exception
            ' The error is reported but not rethrown, so the walk carries on with the remaining
            ' entries.
            Console.WriteLine("Error: " & oErr.Message & vbCrLf & "  '" & FolderPath & "'")

        Finally
            pAcl = Nothing
            acessRule = Nothing
            pInfo = Nothing
        End Try
    End Sub

    Private Sub UpdateFileACL(ByVal FileName As String)
        Dim newid As SecurityIdentifier = Nothing
        Dim account As NTAccount = Nothing
        Dim acessRule As FileSystemAccessRule = Nothing
        Dim pAcl As FileSecurity
        Dim pInfo As FileInfo
        Dim bModified As Boolean

        Try
            newid = New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing)
            account = TryCast(newid.Translate(GetType(NTAccount)), NTAccount)
            ' Files have no children, so this rule has no inheritance or propagation flags.
            acessRule = New FileSystemAccessRule(account.ToString(), FileSystemRights.Modify, InheritanceFlags.None, PropagationFlags.None, AccessControlType.Allow)
            If Not File.Exists(FileName) Then Exit Sub
            pInfo = New FileInfo(FileName)
            pAcl = pInfo.GetAccessControl(AccessControlSections.Access)
            ' Set replaces any existing Allow entries for this group on the file with this single
            ' Modify rule, unlike the Add used for folders.
            pAcl.ModifyAccessRule(AccessControlModification.Set, acessRule, bModified)
            If Not bModified Then Exit Sub
            pInfo.SetAccessControl(pAcl)

        Catch oErr As Exception
            Console.WriteLine("Error: " & oErr.Message & vbCrLf & "  '" & FileName & "'")

        Finally
            pAcl = Nothing
            acessRule = Nothing
            pInfo = Nothing
        End Try
    End Sub

End Class
