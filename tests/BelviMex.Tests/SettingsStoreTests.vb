Imports System.IO
Imports BelviMex.Utility
Imports BelviMex.Utility.INI
Imports Xunit

Public Class SettingsStoreTests
    ''' <summary>
    ''' The backslash puts the section under BelviMexTests. The next test expects its values in the
    ''' settings file named for BelviMexTests.
    ''' </summary>
    Private Const SECTION As String = "BelviMexTests\Store"

    <Fact>
    Public Sub PlainAndSecureValuesSectionsAndDeleteRoundTrip()
        ' Deleting the section first clears values left by an earlier run.
        IniFile.DeleteKey(HiveConstants.LocalMachine, SECTION)
        IniFile.SetValue(Of String)(HiveConstants.LocalMachine, SECTION, "Address", "http://127.0.0.1/x")
        IniFile.SetValue(Of Integer)(HiveConstants.LocalMachine, SECTION, "Count", 7)
        IniFile.SetSecureValue(Of String)(HiveConstants.LocalMachine, SECTION, "Password", "s3cret!")

        Assert.Equal("http://127.0.0.1/x", IniFile.GetValue(Of String)(HiveConstants.LocalMachine, SECTION, "Address", ""))
        Assert.Equal(7, IniFile.GetValue(Of Integer)(HiveConstants.LocalMachine, SECTION, "Count", 0))
        Assert.Equal("s3cret!", IniFile.GetSecureValue(Of String)(HiveConstants.LocalMachine, SECTION, "Password", ""))

        ' GetSections returns the sections keyed by name. Section values come back as stored text,
        ' so Count reads "7".
        Dim oSection As Section = IniFile.GetSections(HiveConstants.LocalMachine, SECTION).Item(SECTION)
        Assert.NotNull(oSection)
        Assert.Equal("7", oSection.GetValue("Count"))

        IniFile.DeleteValue(HiveConstants.LocalMachine, SECTION, "Count")
        ' Once the value is deleted, the default passed in is returned.
        Assert.Equal(-1, IniFile.GetValue(Of Integer)(HiveConstants.LocalMachine, SECTION, "Count", -1))
        IniFile.DeleteKey(HiveConstants.LocalMachine, SECTION)
        ' DeleteKey removes the whole section, so Address falls back to its default as well.
        Assert.Equal("gone", IniFile.GetValue(Of String)(HiveConstants.LocalMachine, SECTION, "Address", "gone"))
    End Sub

    <Fact>
    Public Sub SecureValueIsStoredEncryptedUnderItsOwnKey()
        IniFile.SetSecureValue(Of String)(HiveConstants.LocalMachine, SECTION, "Token", "PlainTokenText")
        Dim strFolder As String = ""
        FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, strFolder)
        Dim strFile As String = Path.Combine(Path.Combine(strFolder, "Settings"), "DORVERIO_BelviMexTests.ini")
        Dim strText As String = File.ReadAllText(strFile)
        Assert.DoesNotContain("PlainTokenText", strText)
        ' Neither the value nor its name appears as plain text, because the value name is
        ' encrypted as well.
        Assert.DoesNotContain("Token=", strText)
        ' A value read back under another value name does not decrypt to the secret.
        Assert.Equal("none", IniFile.GetSecureValue(Of String)(HiveConstants.LocalMachine, SECTION, "Other", "none"))
        Assert.Equal("PlainTokenText", IniFile.GetSecureValue(Of String)(HiveConstants.LocalMachine, SECTION, "Token", ""))
    End Sub

    <Fact>
    Public Sub StoredTokensStayRawAndIndentedLinesReadWhole()
        ' A token is kept as written, so it follows a later change of its folder.
        IniFile.SetValue(Of String)(HiveConstants.LocalMachine, SECTION, "Buttons", "%TOOLBAR%\buttons.bmp")
        ' The folder is set only after the token was stored. The read still gives T:\Toolbar
        ' because the token is expanded when the value is read.
        IniFile.SetValue(Of String)(HiveConstants.LocalMachine, "PATHS", "ToolbarFolder", "T:\Toolbar")
        Try
            Assert.Equal("T:\Toolbar\buttons.bmp", IniFile.GetValue(Of String)(HiveConstants.LocalMachine, SECTION, "Buttons", ""))
        Finally
            IniFile.DeleteValue(HiveConstants.LocalMachine, "PATHS", "ToolbarFolder")
            IniFile.DeleteValue(HiveConstants.LocalMachine, SECTION, "Buttons")
        End Try

        ' A hand-edited file may indent its lines.
        Dim strFolder As String = ""
        FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, strFolder)
        Dim strFile As String = Path.Combine(Path.Combine(strFolder, "Settings"), "DORVERIO_BelviMexTestsIndented.ini")
        ' The file is written by hand with a four-space indent before Port.
        File.WriteAllText(strFile, "[BelviMexTestsIndented]" & vbCrLf & "    Port=8080" & vbCrLf)
        Try
            ' The indent must not become part of the key, so Port is found and its value is read
            ' whole.
            Assert.Equal("8080", IniFile.GetValue(Of String)(HiveConstants.LocalMachine, "BelviMexTestsIndented", "Port", ""))
        Finally
            File.Delete(strFile)
        End Try
    End Sub
End Class
