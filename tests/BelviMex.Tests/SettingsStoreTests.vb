Imports System.IO
Imports BelviMex.Utility
Imports BelviMex.Utility.INI
Imports Xunit

Public Class SettingsStoreTests
    Private Const SECTION As String = "BelviMexTests\Store"

    <Fact>
    Public Sub PlainAndSecureValuesSectionsAndDeleteRoundTrip()
        IniFile.DeleteKey(HiveConstants.LocalMachine, SECTION)
        IniFile.SetValue(Of String)(HiveConstants.LocalMachine, SECTION, "Address", "http://127.0.0.1/x")
        IniFile.SetValue(Of Integer)(HiveConstants.LocalMachine, SECTION, "Count", 7)
        IniFile.SetSecureValue(Of String)(HiveConstants.LocalMachine, SECTION, "Password", "s3cret!")

        Assert.Equal("http://127.0.0.1/x", IniFile.GetValue(Of String)(HiveConstants.LocalMachine, SECTION, "Address", ""))
        Assert.Equal(7, IniFile.GetValue(Of Integer)(HiveConstants.LocalMachine, SECTION, "Count", 0))
        Assert.Equal("s3cret!", IniFile.GetSecureValue(Of String)(HiveConstants.LocalMachine, SECTION, "Password", ""))

        Dim oSection As Section = IniFile.GetSections(HiveConstants.LocalMachine, SECTION).Item(SECTION)
        Assert.NotNull(oSection)
        Assert.Equal("7", oSection.GetValue("Count"))

        IniFile.DeleteValue(HiveConstants.LocalMachine, SECTION, "Count")
        Assert.Equal(-1, IniFile.GetValue(Of Integer)(HiveConstants.LocalMachine, SECTION, "Count", -1))
        IniFile.DeleteKey(HiveConstants.LocalMachine, SECTION)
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
        Assert.DoesNotContain("Token=", strText)
        ' A value read back under another value name does not decrypt to the secret.
        Assert.Equal("none", IniFile.GetSecureValue(Of String)(HiveConstants.LocalMachine, SECTION, "Other", "none"))
        Assert.Equal("PlainTokenText", IniFile.GetSecureValue(Of String)(HiveConstants.LocalMachine, SECTION, "Token", ""))
    End Sub
End Class
