Imports System.IO
Imports BelviMex.Interop
Imports Xunit

''' <summary>E1: reader passes turn new database records into documents, each record once.</summary>
Public Class ReaderEngineTests

    Private Shared Sub AddCompany(ByVal Name As String)
        Dim loCompany As New quameTo.CoInf
        loCompany.Name = Name
        loCompany.Text = "Company " & Name
        loCompany.Trtm = Date.UtcNow
        Assert.True(loCompany.Add(RouterHost.Connect("Plant"), 0))
    End Sub

    ''' <summary>The forwarded (archived) documents that name a company.</summary>
    Private Shared Function Exported(ByVal Host As RouterHost, ByVal Name As String) As Integer
        Return Host.Documents("Archive").Count(Function(lstrFile) File.ReadAllText(lstrFile).Contains(">" & Name & "<"))
    End Function

    <Fact>
    Public Sub APassExportsTheNewRecordsAndTheNextOnlyWhatChangedSince()
        Using loHost As New RouterHost
            loHost.ReaderConfiguration.UDIEnabled = True
            loHost.ReaderConfiguration.ArchiveEnabled = True
            loHost.ReaderConfiguration.ArchivePath = Path.Combine(loHost.ReaderConfiguration.StorePath, "Archive")
            loHost.Wire()
            ' The first pass only notes where the data source stands.
            loHost.Run(2)
            AddCompany("Acme")
            loHost.Run(5)

            Dim loFound As New quameTo.CoInf
            loFound.Name = "Acme"
            loFound.NameFlag = quameTo.SQLFlagConstants.WhereEqual
            Assert.True(loFound.Find(RouterHost.Connect("Central"), 0))
            Assert.Equal("Company Acme", loFound.Text)
            Assert.Equal(1, Exported(loHost, "Acme"))

            AddCompany("Beta")
            loHost.Run(5)
            Assert.Equal(1, Exported(loHost, "Beta"))
            Assert.Equal(1, Exported(loHost, "Acme"))
        End Using
    End Sub

End Class
