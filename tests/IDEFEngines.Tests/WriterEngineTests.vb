Imports BelviMex.IDEF.Toolkit
Imports BelviMex.Interop
Imports BelviMex.Utility.INI
Imports Xunit

''' <summary>E2: documents handed to the reader end in the writer's data source, in errors or in retry.</summary>
Public Class WriterEngineTests

    ''' <summary>
    ''' The company document carries a name and a text, and the text is checked after the write.
    ''' </summary>
    Private Const CompanyDocument As String = "<IDEF Version=""1.0"" Type=""UDI"" SubType=""CoInf""><CoInf_Name>Acme</CoInf_Name><CoInf_Text>Acme Pumps</CoInf_Text></IDEF>"

    <Fact>
    Public Sub DocumentsAreDispatchedByTypeIntoTheDataSourceOrToErrors()
        Using loHost As New RouterHost
            ' With handled types empty, all three documents reach the writer, the unknown type
            ' included, and the unknown one is rejected there.
            loHost.WriterConfiguration.HandledDocumentTypes = ""
            loHost.Wire()
            Assert.True(loHost.Reader.CreateIDEFDocument(CompanyDocument, "CoInf", "UDI"))
            ' The XML is cut short on purpose, so loading it fails.
            Assert.True(loHost.Reader.CreateIDEFDocument("<IDEF Type=""ProcessEvent""><Event>", "EvntInf", "ProcessEvent"))
            ' This document is well-formed, but its type is one the writer does not support.
            Assert.True(loHost.Reader.CreateIDEFDocument("<IDEF Type=""Unknown""/>", "", "Unknown"))
            loHost.Run(2)

            Dim loFound As New quameTo.CoInf
            loFound.Name = "Acme"
            loFound.NameFlag = quameTo.SQLFlagConstants.WhereEqual
            Assert.True(loFound.Find(RouterHost.Connect("Central"), 0))
            Assert.Equal("Acme Pumps", loFound.Text)

            Dim lastrErrors As String() = loHost.Documents("Error")
            ' Exactly two errors means the company document was the one that went through.
            Assert.Equal(2, lastrErrors.Length)
            ' SequenceEqual requires this single reason and no other history entries, such as
            ' retries before the error.
            Assert.Contains(lastrErrors, Function(lstrFile) RouterHost.ErrorReasons(lstrFile).SequenceEqual({"Error loading XML data"}))
            Assert.Contains(lastrErrors, Function(lstrFile) RouterHost.ErrorReasons(lstrFile).SequenceEqual({"Unsupported IDEF document type: Unknown"}))
        End Using
    End Sub

    <Fact>
    Public Sub ADataSourceThatRefusesTheWritersUserIsNotWrittenAndTheDocumentKept()
        Using loHost As New RouterHost
            ' Central takes only jdoe, so the component refuses the writer's IDEF user.
            IO.File.WriteAllText(IO.Path.Combine(loHost.Folder, "odbc.ini"), "[Plant]" & vbLf & "[Central]" & vbLf & "Users = jdoe" & vbLf)
            loHost.Wire()
            Assert.True(loHost.Reader.CreateIDEFDocument(CompanyDocument, "CoInf", "UDI"))
            ' UntilEmpty is False because the document is expected to remain in the store.
            loHost.Run(3, False)

            Dim loFound As New quameTo.CoInf
            loFound.Name = "Acme"
            loFound.NameFlag = quameTo.SQLFlagConstants.WhereEqual
            Assert.False(loFound.Find(RouterHost.Connect("Central"), 0))
            ' A count of one shows the refused document was kept for a later try rather than
            ' dropped.
            Assert.Equal(1, loHost.Reader.Count)
        End Using
    End Sub

    ''' <summary>
    ''' The other types, each built from its document model: the MDI document brings the part,
    ''' process, test, job, lot and employee that the later documents name.
    ''' </summary>
    <Fact>
    Public Sub EachOtherDocumentTypeEndsAsRowsInTheDataSource()
        Using loHost As New RouterHost
            Dim loDatabase As quameTo.Database = RouterHost.Connect("Central")
            ' These are rows the later documents name but no document here creates: the Operator
            ' role for the employee security, and the PLANT network with its ST-1 workstation for
            ' the sample request.
            Assert.True(New quameTo.SecuInf With {.Name = "Operator"}.Add(loDatabase))
            Dim loNetwork As New quameTo.NetInf With {.Name = "PLANT"}
            Assert.True(loNetwork.Add(loDatabase))
            ' The workstation is linked through the network's Net value, read after the network's
            ' Add.
            Assert.True(New quameTo.WkstInf With {.Name = "ST-1", .Net = loNetwork.Net}.Add(loDatabase))
            loHost.Wire()
            Dim loSubgroup As New MDI.MDISubgroup With {.PartGroup = "Housings", .Part = "H-100", .ProcessGroup = "Machining", .Process = "Lathe 3",
                                                        .JobGroup = "Orders", .Job = "J-77", .Lot = "L-5", .Employee = "E12", .DateTimeLocal = New Date(2026, 3, 4, 10, 30, 0)}
            loSubgroup.Rows.Add().Measurements.Add(loSubgroup.Characteristics.Add("Dimensions", "Diameter", MDI.MDIMeasurementTypes.Variable), 10.1)
            Dim loEvent As New ProcessEvent.EventInformation With {.Type = ProcessEvent.EventType.General, .Name = "Tool change", .Process = "Lathe 3",
                                                                   .Part = "H-100", .Test = "Diameter", .Epid = "E12", .TimeUTC = New Date(2026, 3, 4, 11, 0, 0)}
            Dim loRequirement As New SamplingRequirement.Requirement With {.Name = "Hourly check", .SampleSize = 5, .TargetTime = 3600, .Owner = "E12"}
            loRequirement.Parts.Add("H-100")
            loRequirement.Processes.Add("Lathe 3")
            loRequirement.Tests.Add("Diameter", 1)
            loRequirement.Descriptors.Add(SamplingRequirement.Requirement.DescriptorTypes.Lot, "H-100", "L-5", 1, 0, 0)
            ' The subgroup document comes first because it brings the part, process, test, job,
            ' lot and employee the other documents refer to.
            For Each loDocument As String In {loSubgroup.GetXMLString(), loEvent.GetXMLString(), loRequirement.GetXMLString(),
                                              New SampleRequest.Request("H-100", "Lathe 3", "Hourly check", "PLANT", "ST-1").GetXMLString(),
                                              New SpecificationLimits.Limit With {.PartGroup = "Housings", .Part = "H-100", .TestGroup = "Dimensions", .Test = "Diameter",
                                                                                  .TestType = SpecificationLimits.TestTypes.Variable, .Lsl = 9.5, .Usl = 10.5}.GetXMLString(),
                                              New EmployeeSecurity.SecurityInformation With {.Epid = "E12", .Role = "Operator", .Code = "jdoe", .Pwd = "hashed"}.GetXMLString()}
                Assert.True(loHost.Reader.CreateIDEFDocument(loDocument))
            Next
            loHost.Run(2)

            Assert.Empty(loHost.Documents("Error"))
            Dim loSubgroups As New quameTo.SgrpInf
            ' The measured subgroup and the one the sample request leaves pending.
            Assert.True(loSubgroups.Find(loDatabase, 0) AndAlso loSubgroups.NextRec() AndAlso Not loSubgroups.NextRec())
            Dim loEvents As New quameTo.EvntInf
            Dim loRequirements As New quameTo.SmplReq With {.Name = "Hourly check", .NameFlag = quameTo.SQLFlagConstants.WhereEqual}
            Dim loQueued As New quameTo.WkstXtr
            ' The limit row is looked up by the USL of 10.5 that the limit document carried.
            Dim loLimits As New quameTo.SpecLim With {.Usl = 10.5, .UslFlag = quameTo.SQLFlagConstants.WhereEqual}
            Dim loSecurity As New quameTo.EmplSec With {.Code = "jdoe", .CodeFlag = quameTo.SQLFlagConstants.WhereEqual}
            Assert.Equal({True, True, True, True, True}, {loEvents.Find(loDatabase, 0), loRequirements.Find(loDatabase, 0), loQueued.Find(loDatabase, 0),
                                                          loLimits.Find(loDatabase, 0), loSecurity.Find(loDatabase, 0)})
        End Using
    End Sub

    <Fact>
    Public Sub ADocumentWaitingForItsParentIsRetriedUpToTheLimitThenMovedToErrors()
        ' MaxRetries 3 and RetryInterval 100 let the retries finish within the run. Both are
        ' deleted in Finally so later tests read the defaults.
        IniFile.SetValue(Of Integer)(HiveConstants.LocalMachine, "EIS\Engines\PFWriter", "MaxRetries", 3)
        IniFile.SetValue(Of Integer)(HiveConstants.LocalMachine, "EIS\Engines\PFWriter", "RetryInterval", 100)
        Try
            Using loHost As New RouterHost
                loHost.Wire()
                ' The part lot names a part, Missing, that never exists, so every attempt finds
                ' its parent absent.
                Assert.True(loHost.Reader.CreateIDEFDocument("<IDEF Version=""1.0"" Type=""UDI"" SubType=""PartLot""><PartDat_Name>Missing</PartDat_Name><PartLot_Name>L-1</PartLot_Name></IDEF>", "PartLot", "UDI"))
                loHost.Run(2)

                ' Three retries with the same reason, then the error that ends them.
                Dim lastrReasons As String() = RouterHost.ErrorReasons(Assert.Single(loHost.Documents("Error")))
                ' Four entries: three retries plus the error that ends them.
                Assert.Equal(4, lastrReasons.Length)
                ' Distinct leaving one value means all three retries gave the same reason.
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
            ' Nowhere has no section in odbc.ini, so the writer cannot connect.
            loHost.WriterConfiguration.DSN = "Nowhere"
            loHost.Wire()
            Assert.True(loHost.Reader.CreateIDEFDocument(CompanyDocument, "CoInf", "UDI"))
            loHost.Run(3, False)

            Assert.Equal(1, loHost.Reader.Count)
            Assert.True(loHost.Reader.IsSleeping)
            ' An unreachable source suspends the reader instead of treating the document as
            ' failed, so Error stays empty.
            Assert.Empty(loHost.Documents("Error"))
        End Using
    End Sub

End Class
