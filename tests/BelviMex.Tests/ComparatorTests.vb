Imports System.IO
Imports BelviMex.Diagnostics
Imports Xunit

Public Class ComparatorTests
    <Fact>
    Public Sub InstalledFilesAreComparedWithTheReleaseDescription()
        ' The folder is reused by every run. CreateDirectory does nothing when it already exists,
        ' and WriteAllText replaces the earlier files.
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "BelviMexTestsRvd")
        Directory.CreateDirectory(strFolder)
        Dim strFile As String = Path.Combine(strFolder, "data.txt")
        IO.File.WriteAllText(strFile, "12345")
        ' ModifiedOn comes from the file's own write time in local XML form, so the date in the
        ' description agrees with the file.
        Dim strModified As String = Xml.XmlConvert.ToString(IO.File.GetLastWriteTime(strFile), Xml.XmlDateTimeSerializationMode.Local)
        Dim strRvd As String = Path.Combine(strFolder, "Client.rvd")
        Dim oComparator As New Comparator

        ' Size 5 is the length of "12345". A match leaves FileDetails empty.
        IO.File.WriteAllText(strRvd, "<Files><File Name=""data.txt"" Path=""" & strFolder & """ Size=""5"" ModifiedOn=""" & strModified & """ MaxDateDifference=""2""/></Files>")
        Assert.Equal(Comparator.CompareResultConstants.crc_Match, oComparator.Compare(Comparator.RVDFSourceConstants.rvdfsc_Client, strRvd))
        Assert.Equal("<FileDetails />", oComparator.XML)

        ' Size 9 differs from the file's 5 bytes, and gone.dll is absent from the folder. Both are
        ' reported, giving a mismatch.
        IO.File.WriteAllText(strRvd, "<Files><File Name=""data.txt"" Path=""" & strFolder & """ Size=""9"" ModifiedOn=""" & strModified & """/><File Name=""gone.dll"" Path=""" & strFolder & """ Version=""1.0.0.0"" Size=""1""/></Files>")
        Assert.Equal(Comparator.CompareResultConstants.crc_Mismatch, oComparator.Compare(Comparator.RVDFSourceConstants.rvdfsc_Client, strRvd))
        Assert.Contains("<Name>data.txt</Name>", oComparator.XML)
        Assert.Contains("Local file missing", oComparator.XML)

        ' A description file that does not exist yields InvalidRVDFile.
        Assert.Equal(Comparator.CompareResultConstants.crc_InvalidRVDFile, oComparator.Compare(Comparator.RVDFSourceConstants.rvdfsc_Client, Path.Combine(strFolder, "none.rvd")))
    End Sub
End Class
