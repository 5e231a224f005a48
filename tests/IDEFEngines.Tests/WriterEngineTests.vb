Imports BelviMex.Interop
Imports BelviMex.Utility.INI
Imports Xunit

''' <summary>E2: documents handed to the reader end in the writer's data source, in errors or in retry.</summary>
Public Class WriterEngineTests

    Private Const CompanyDocument As String = "<IDEF Version=""1.0"" Type=""UDI"" SubType=""CoInf""><CoInf_Name>Acme</CoInf_Name><CoInf_Text>Acme Pumps</CoInf_Text></IDEF>"

    <Fact>
    Public Sub DocumentsAreDispatchedByTypeIntoTheDataSourceOrToErrors()
        Using loHost As New RouterHost
            loHost.WriterConfiguration.HandledDocumentTypes = ""
            loHost.Wire()
            Assert.True(loHost.Reader.CreateIDEFDocument(CompanyDocument, "CoInf", "UDI"))
            Assert.True(loHost.Reader.CreateIDEFDocument("<IDEF Type=""ProcessEvent""><Event>", "EvntInf", "ProcessEvent"))
            Assert.True(loHost.Reader.CreateIDEFDocument("<IDEF Type=""Unknown""/>", "", "Unknown"))
            loHost.Run(2)

            Dim loFound As New quameTo.CoInf
            loFound.Name = "Acme"
            loFound.NameFlag = quameTo.SQLFlagConstants.WhereEqual
            Assert.True(loFound.Find(RouterHost.Connect("Central"), 0))
            Assert.Equal("Acme Pumps", loFound.Text)

            Dim lastrErrors As String() = loHost.Documents("Error")
            Assert.Equal(2, lastrErrors.Length)
            Assert.Contains(lastrErrors, Function(lstrFile) RouterHost.ErrorReasons(lstrFile).SequenceEqual({"Error loading XML data"}))
            Assert.Contains(lastrErrors, Function(lstrFile) RouterHost.ErrorReasons(lstrFile).SequenceEqual({"Unsupported IDEF document type: Unknown"}))
        End Using
    End Sub

    <Fact>
    Public Sub ADocumentWaitingForItsParentIsRetriedUpToTheLimitThenMovedToErrors()
        IniFile.SetValue(Of Integer)(HiveConstants.LocalMachine, "EIS\Engines\PFWriter", "MaxRetries", 3)
        IniFile.SetValue(Of Integer)(HiveConstants.LocalMachine, "EIS\Engines\PFWriter", "RetryInterval", 100)
        Try
            Using loHost As New RouterHost
                loHost.Wire()
                Assert.True(loHost.Reader.CreateIDEFDocument("<IDEF Version=""1.0"" Type=""UDI"" SubType=""PartLot""><PartDat_Name>Missing</PartDat_Name><PartLot_Name>L-1</PartLot_Name></IDEF>", "PartLot", "UDI"))
                loHost.Run(2)

                ' Three retries with the same reason, then the error that ends them.
                Dim lastrReasons As String() = RouterHost.ErrorReasons(Assert.Single(loHost.Documents("Error")))
                Assert.Equal(4, lastrReasons.Length)
                Assert.Single(lastrReasons.Take(3).Distinct())
                Assert.EndsWith("Max Retries Exceeded!", lastrReasons(3))
            End Using
        Finally
            IniFile.DeleteValue(HiveConstants.LocalMachine, "EIS\Engines\PFWriter", "MaxRetries")
            IniFile.DeleteValue(HiveConstants.LocalMachine, "EIS\Engines\PFWriter", "RetryInterval")
        End Try
    End Sub

    <Fact>
    Public Sub AnUnreachableDataSourceSuspendsTheReaderAndKeepsTheDocument()
        Using loHost As New RouterHost
            loHost.WriterConfiguration.DSN = "Nowhere"
            loHost.Wire()
            Assert.True(loHost.Reader.CreateIDEFDocument(CompanyDocument, "CoInf", "UDI"))
            loHost.Run(3, False)

            Assert.Equal(1, loHost.Reader.Count)
            Assert.True(loHost.Reader.IsSleeping)
            Assert.Empty(loHost.Documents("Error"))
        End Using
    End Sub

End Class
