Imports System.IO
Imports BelviMex.Globalization
Imports BelviMex.Utility
Imports Xunit

Public Class LanguageTests
    ''' <summary>Writes a German language file into the language folder for the test's span.</summary>
    Private Shared Function WriteGermanFile() As String
        Dim strFolder As String = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_LanguageFolder)
        Directory.CreateDirectory(strFolder)
        Dim strFile As String = Path.Combine(strFolder, "de.LNG.UTF8")
        IO.File.WriteAllText(strFile, "279" & vbTab & "Über" & vbCrLf & "387" & vbTab & "GELÖSCHTES KANN NICHT WIEDERHERGESTELLT WERDEN!" & vbCrLf & "not a line" & vbCrLf, Text.Encoding.UTF8)
        Return strFile
    End Function

    <Fact>
    Public Sub ImportedLanguageFileTranslatesTextsAndFallsBackToTheInlineText()
        Dim strFile As String = WriteGermanFile()
        Try
            Dim oLanguage As New Language("de")
            Assert.Equal("Über", oLanguage.Text("279|About"))
            ' Unknown IDs, and texts without an ID, keep the text after the pipe or the text itself.
            Assert.Equal("Settings", oLanguage.Text("99999|Settings"))
            Assert.Equal("Plain text", oLanguage.Text("Plain text"))
            ' Punctuation around the inline text stays around the translation.
            Assert.Equal("Über...", oLanguage.Text("279|About..."))
        Finally
            IO.File.Delete(strFile)
        End Try
    End Sub

    <Fact>
    Public Sub BareIDsAreTranslatedAndThePreservedIDAppearsOnce()
        Dim strFile As String = WriteGermanFile()
        Try
            Dim oLanguage As New Language("de")
            Assert.Equal("Über", oLanguage.Text("279"))
            Assert.Equal("Über Speichern", oLanguage.Text("279|| Speichern"))
            oLanguage.PreserveResourceID = True
            Assert.Equal("(279)Über...", oLanguage.Text("279|About..."))
        Finally
            IO.File.Delete(strFile)
        End Try
    End Sub
End Class
