Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Xunit

''' <summary>008: the shared-folder permissions utility, run as its users run it.</summary>
Public Class SharedUtilityTests

    <Fact>
    Public Sub UtilitySetsRulesOnEveryItemOfTheSharedFolders()
        ' A uniquely named folder under the BelviMex International tree keeps runs apart; Finally
        ' deletes it whatever the outcome.
        Dim root As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
                                          "BelviMex International", "SharedUtilityTest_" & Guid.NewGuid.ToString("N"))
        Dim file As String = Path.Combine(root, "Sub", "item.ini")
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        ' An empty file one level down shows whether the utility reaches nested items.
        IO.File.WriteAllText(file, "")
        Try
            Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BelviMex.Shared.Utility.exe")
            Dim onMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
            ' On Mono the runtime is started with the quoted exe path as its argument; elsewhere
            ' the exe runs directly with no arguments. Output is redirected so the test can read
            ' it.
            Dim info As New ProcessStartInfo(If(onMono, "mono", exe), If(onMono, """" & exe & """", "")) With {
                .UseShellExecute = False, .RedirectStandardOutput = True}
            Dim output As String
            Using utility As Process = Process.Start(info)
                ' Reading to the end before WaitForExit keeps a full output pipe from blocking the
                ' child while the test waits.
                output = utility.StandardOutput.ReadToEnd()
                utility.WaitForExit()
                Assert.Equal(0, utility.ExitCode)
            End Using

            If onMono Then
                ' Mono cannot set NTFS rules: the walk still reaches every item, and the utility's
                ' own handler reports each one.
                Assert.Contains("Error: Operation is not supported on this platform." & vbCrLf & "  '" & file & "'", output)
            Else
                ' Only explicit rules are read, without inherited ones, with identities given as
                ' SIDs.
                Dim rules = IO.File.GetAccessControl(file).GetAccessRules(True, False, GetType(SecurityIdentifier))
                ' The test expects an explicit FullControl rule for SID S-1-1-0 on the file.
                Assert.Contains(rules.Cast(Of FileSystemAccessRule)(),
                                Function(r) r.IdentityReference.Value = "S-1-1-0" AndAlso r.FileSystemRights = FileSystemRights.FullControl)
            End If
        Finally
            Directory.Delete(root, True)
        End Try
    End Sub

End Class
