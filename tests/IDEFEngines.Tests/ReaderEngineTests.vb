Imports System.IO
Imports BelviMex.IDEF.Toolkit
Imports BelviMex.Interop
Imports BelviMex.ProFicient.PF4Support
Imports Xunit

''' <summary>E1: reader passes turn new database records into documents, each record once.</summary>
Public Class ReaderEngineTests

    Private Shared Sub AddCompany(ByVal Name As String)
        Dim loCompany As New quameTo.CoInf
        loCompany.Name = Name
        loCompany.Text = "Company " & Name
        ' Company rows go straight into Plant, the data source the reader watches. The assert
        ' fails the test if the insert is refused.
        Assert.True(loCompany.Add(RouterHost.Connect("Plant"), 0))
    End Sub

    ''' <summary>The forwarded (archived) documents that name a company.</summary>
    Private Shared Function Exported(ByVal Host As RouterHost, ByVal Name As String) As Integer
        ' A document counts only when the name stands alone between tags, as an element value
        ' does. For example, ">Acme<" matches <CoInf_Name>Acme</CoInf_Name>, but a name that only
        ' appears inside a longer word does not.
        Return Host.Documents("Archive").Count(Function(lstrFile) File.ReadAllText(lstrFile).Contains(">" & Name & "<"))
    End Function

    <Fact>
    Public Sub APassExportsTheNewRecordsAndTheNextOnlyWhatChangedSince()
        Using loHost As New RouterHost
            loHost.ReaderConfiguration.UDIEnabled = True
            loHost.ReaderConfiguration.ArchiveEnabled = True
            ' Forwarded documents are archived under the store, so they remain on disk to be
            ' counted after the writer has taken them.
            loHost.ReaderConfiguration.ArchivePath = Path.Combine(loHost.ReaderConfiguration.StorePath, "Archive")
            loHost.ReaderConfiguration.RouteByID = True
            ' The UDI documents carry this reader's ClientID to a writer that takes signed readers' only.
            loHost.WriterConfiguration.RequireSignatures = True
            Dim loSignatures As New Signatures(RouterHost.Connect("Central"))
            loSignatures.Add(New Signature(loHost.ReaderConfiguration.ClientID, "This reader", Signature.ReceptionFlags.Accept))
            Assert.True(loSignatures.Save())
            ' The engines are wired only after the settings and signature are in place, so the
            ' first pass already runs with them.
            loHost.Wire()
            ' The first pass only notes where the data source stands.
            loHost.Run(2)
            ' A pass reads a record once it is 4 s old: the engine and its UDI reader each hold back 2 s.
            AddCompany("Acme")
            ' Eight seconds covers the four-second hold-back plus one-second pass intervals. Run
            ' then keeps waiting until the store is empty.
            loHost.Run(8)

            Dim loFound As New quameTo.CoInf
            loFound.Name = "Acme"
            loFound.NameFlag = quameTo.SQLFlagConstants.WhereEqual
            ' Finding the row in Central shows the document went through the writer, not only into
            ' the archive.
            Assert.True(loFound.Find(RouterHost.Connect("Central"), 0))
            Assert.Equal("Company Acme", loFound.Text)
            Assert.Equal(1, Exported(loHost, "Acme"))
            Assert.Contains(loHost.Documents("Archive"), Function(lstrFile) File.ReadAllText(lstrFile).Contains("<CoInf_Co>"))

            AddCompany("Beta")
            loHost.Run(8)
            ' One Beta document, with Acme still counted once, shows the second pass exported only
            ' the record added since the first.
            Assert.Equal(1, Exported(loHost, "Beta"))
            Assert.Equal(1, Exported(loHost, "Acme"))
        End Using
    End Sub

    <Fact>
    Public Sub ADataSourceThatRefusesTheReadersUserIsNotRead()
        Using loHost As New RouterHost
            ' Plant takes only jdoe, so the component refuses the reader's IDEF user.
            File.WriteAllText(Path.Combine(loHost.Folder, "odbc.ini"), "[Plant]" & vbLf & "Users = jdoe" & vbLf & "[Central]" & vbLf)
            loHost.ReaderConfiguration.UDIEnabled = True
            loHost.ReaderConfiguration.ArchiveEnabled = True
            loHost.ReaderConfiguration.ArchivePath = Path.Combine(loHost.ReaderConfiguration.StorePath, "Archive")
            loHost.Wire()
            loHost.Run(2)
            AddCompany("Acme")
            loHost.Run(8)

            ' Zero archived documents naming the company means no pass read it.
            Assert.Equal(0, Exported(loHost, "Acme"))
        End Using
    End Sub

    ''' <summary>The documents of one type the reader wrote (forwarded or in errors).</summary>
    Private Shared Function Written(ByVal Host As RouterHost, ByVal IDEFType As String) As Integer
        ' Archive and Error are counted together by file-name suffix, so a document counts whether
        ' the writer took or rejected it. For example, a file ending ".IDEF.MDI.xml" counts for
        ' MDI.
        Return Host.Documents("Archive").Concat(Host.Documents("Error")).Count(Function(lstrFile) lstrFile.EndsWith(".IDEF." & IDEFType & ".xml"))
    End Function

    <Fact>
    Public Sub NewSubgroupsEventsRequirementsAndSecurityAreWrittenOnceEach()
        Using loHost As New RouterHost
            loHost.ReaderConfiguration.MDIEnabled = True
            loHost.ReaderConfiguration.ProcessEventEnabled = True
            loHost.ReaderConfiguration.SamplingRequirementEnabled = True
            loHost.ReaderConfiguration.EmployeeSecurityEnabled = True
            loHost.ReaderConfiguration.ArchiveEnabled = True
            loHost.ReaderConfiguration.ArchivePath = Path.Combine(loHost.ReaderConfiguration.StorePath, "Archive")
            loHost.Wire()
            loHost.Run(2)
            ' The four records are added after the first pass, so they are new to the reader.
            Dim loDatabase As quameTo.Database = RouterHost.Connect("Plant")
            Dim loSubgroup As New MDI.MDISubgroup With {.Part = "H-100", .Process = "Lathe 3", .Employee = "E12", .DateTimeLocal = New Date(2026, 3, 4, 10, 30, 0)}
            loSubgroup.Rows.Add().Measurements.Add(loSubgroup.Characteristics.Add("Dimensions", "Diameter", MDI.MDIMeasurementTypes.Variable), 10.1)
            Assert.True(New SubgroupWriter With {.Database = loDatabase}.Save(loSubgroup))
            Assert.NotEqual(0, New BelviMex.ProFicient.PF4Support.ProcessEvent.Writer With {.Database = loDatabase}.Save(New ProcessEvent.EventInformation With {
                .Type = ProcessEvent.EventType.General, .Name = "Tool change", .Process = "Lathe 3", .Part = "H-100", .Epid = "E12", .TimeUTC = New Date(2026, 3, 4, 11, 0, 0)}))
            Dim loRequirement As New SamplingRequirement.Requirement With {.Name = "Hourly check", .SampleSize = 5, .Owner = "E12"}
            loRequirement.Parts.Add("H-100")
            Assert.NotEqual(0, New BelviMex.ProFicient.PF4Support.SamplingRequirement.Writer With {.Database = loDatabase}.Save(loRequirement))
            ' The Operator role is added before the employee security row that names it.
            Assert.True(New quameTo.SecuInf With {.Name = "Operator"}.Add(loDatabase))
            Assert.NotEqual(0, New BelviMex.ProFicient.PF4Support.EmployeeSecurity.Writer With {.Database = loDatabase}.Save(
                New EmployeeSecurity.SecurityInformation With {.Epid = "E12", .Role = "Operator", .Code = "jdoe"}))
            loHost.Run(5)
            ' A further pass finds nothing changed since.
            loHost.Run(3)

            ' Exactly one of each kind across both runs shows each record was written once and the
            ' second run added none again.
            Assert.Equal({1, 1, 1, 1}, {Written(loHost, "MDI"), Written(loHost, "ProcessEvent"), Written(loHost, "SamplingRequirement"), Written(loHost, "EmployeeSecurity")})
        End Using
    End Sub

End Class
