Imports System.IO
Imports BelviMex.Interop
Imports BelviMex.Utility.INI
Imports Xunit

''' <summary>The UnitTest form: the UDI toolkit on the document and the data source its settings name.</summary>
Public Class UnitTestFormTests

    <Fact>
    Public Sub UnitTestFormImportsTheDocumentOfItsSettingsIntoTheirDataSource()
        ' The file name ends in the SubType followed by IDEF.UDI.xml. The GUID keeps each run's
        ' file distinct within Folder.
        Dim lstrDSN As String = NewDataSource()
        Dim lstrDocument As String = Path.Combine(Folder, Guid.NewGuid().ToString("N") & ".PartGrp.IDEF.UDI.xml")
        File.WriteAllText(lstrDocument, UDI("PartGrp", "<PartGrp_Name>Jars</PartGrp_Name>").Document)
        ' The form takes its data source and document path from these two settings under
        ' EIS\UDIToolkit.
        IniFile.SetValue(Of String)(HiveConstants.LocalMachine, "EIS\UDIToolkit", "UnitTestDSN", lstrDSN)
        IniFile.SetValue(Of String)(HiveConstants.LocalMachine, "EIS\UDIToolkit", "UnitTestDocument", lstrDocument)
        ' Finally deletes both settings even if the form throws, so no later run picks them up.
        Try
            Using loForm As New UnitTest
                ' The import happens while the form is shown. The row is checked only after the
                ' form is disposed.
                loForm.Show()
            End Using
        Finally
            IniFile.DeleteValue(HiveConstants.LocalMachine, "EIS\UDIToolkit", "UnitTestDSN")
            IniFile.DeleteValue(HiveConstants.LocalMachine, "EIS\UDIToolkit", "UnitTestDocument")
        End Try
        ' A fresh connection to the same DSN confirms the Jars group landed in the data source the
        ' settings named.
        Assert.True(FindByName(New quameTo.PartGrp, Connect(lstrDSN), "Jars"))
    End Sub

End Class
