Imports BelviMex.Interop.quameTo
Imports BelviMex.IDEF.Toolkit.SamplingRequirement
Imports Xunit
Imports RequirementReader = BelviMex.ProFicient.PF4Support.SamplingRequirement.Reader
Imports RequirementWriter = BelviMex.ProFicient.PF4Support.SamplingRequirement.Writer

Public Class SamplingRequirementTests

    ''' <summary>
    ''' This is shared with SampleRequestTests. It builds one part, one process, one test carrying a
    ''' property, and two descriptors of different types, so every child list is exercised.
    ''' </summary>
    Friend Shared Function NewRequirement() As Requirement
        Dim oRequirement As New Requirement
        oRequirement.Name = "Hourly check" : oRequirement.Abbr = "HC" : oRequirement.Text = "Five pieces an hour"
        oRequirement.SampleSize = 5 : oRequirement.TargetTime = 3600 : oRequirement.MaximumTime = 4200
        oRequirement.Owner = "E12"
        oRequirement.Parts.Add("H-100")
        oRequirement.Processes.Add("Lathe 3")
        oRequirement.Tests.Add("Diameter", 1).Properties.Add(1, 1, "Gauge 4")
        oRequirement.Descriptors.Add(Requirement.DescriptorTypes.Job, "Orders", "J-77", 1, 1, 0)
        oRequirement.Descriptors.Add(Requirement.DescriptorTypes.Lot, "H-100", "L-5", 2, 0, 1)
        Return oRequirement
    End Function

    ''' <summary>
    ''' Describe flattens every field and child list into one string, so a single Assert.Equal
    ''' compares them all and a failure shows both strings in full. For example, the numbers section
    ''' reads "5/3600/4200". Parts and processes are identified by RecID, tests by RecID#Index, and
    ''' descriptors by type, group, RecID, index, required and locked.
    ''' </summary>
    Private Shared Function Describe(ByVal Requirement As Requirement) As String
        Return String.Join(";", {Requirement.Name, Requirement.Abbr, Requirement.Text, Requirement.SampleSize & "/" & Requirement.TargetTime & "/" & Requirement.MaximumTime, Requirement.Owner,
                                 String.Join(",", Requirement.Parts.Cast(Of Requirement.ResourceItem).Select(Function(i) i.RecID)),
                                 String.Join(",", Requirement.Processes.Cast(Of Requirement.ResourceItem).Select(Function(i) i.RecID)),
                                 String.Join(",", Requirement.Tests.Cast(Of Requirement.TestItem).Select(Function(i) i.RecID & "#" & i.Index)),
                                 String.Join(",", Requirement.Descriptors.Cast(Of Requirement.DescriptorItem).Select(Function(i) i.Type.ToString & ":" & i.Group & "/" & i.RecID & "#" & i.Index & "," & i.Required & "," & i.Locked))})
    End Function

    <Fact>
    Public Sub SavedRequirementIsReadBack()
        Dim oDatabase As Database = Connect()
        AddMasterRows(oDatabase)
        Dim oWriter As New RequirementWriter With {.Database = oDatabase}
        Dim intSreq As Integer = oWriter.Save(NewRequirement())
        Assert.True(intSreq <> 0, oWriter.StatusDescription)

        Dim oReader As New RequirementReader With {.Database = oDatabase}
        Assert.True(oReader.Read(intSreq), oReader.StatusDescription)
        ' The comparison is against a freshly built requirement, not the object that was saved, so
        ' nothing the writer changed on that object can hide a difference.
        Assert.Equal(Describe(NewRequirement()), Describe(oReader.Requirement))
    End Sub

    <Fact>
    Public Sub SecondSaveReplacesTheChildRowsAndKeepsTheKey()
        Dim oDatabase As Database = Connect()
        AddMasterRows(oDatabase)
        Dim oWriter As New RequirementWriter With {.Database = oDatabase}
        Dim intSreq As Integer = oWriter.Save(NewRequirement())

        ' An identical second save keeps the key and reports scNoChangeRequired.
        Assert.Equal(intSreq, oWriter.Save(NewRequirement()))
        Assert.Equal(RequirementWriter.StatusCodes.scNoChangeRequired, oWriter.StatusCode)

        Dim oChanged As Requirement = NewRequirement()
        ' One part is added and every descriptor removed. The read-back must show both parts and
        ' no descriptors, so child rows are replaced rather than merged.
        oChanged.Parts.Add("H-200")
        oChanged.Descriptors.Clear()
        Assert.Equal(intSreq, oWriter.Save(oChanged))
        Assert.Equal(RequirementWriter.StatusCodes.scEditSuccesful, oWriter.StatusCode)
        Dim oReader As New RequirementReader With {.Database = oDatabase}
        Assert.True(oReader.Read(intSreq))
        Assert.Equal(Describe(oChanged), Describe(oReader.Requirement))

        ' The test's property row is written once per save, against the stored test row.
        Dim oTest As New SmplReqTest With {.Sreq = intSreq, .SreqFlag = SQLFlagConstants.WhereEqual}
        Assert.True(oTest.Find(oDatabase, 0))
        Dim oOption As New SmplReqTestopt With {.Sreq_Test = oTest.Id, .Sreq_TestFlag = SQLFlagConstants.WhereEqual}
        Assert.True(oOption.Find(oDatabase, 0))
        ' After two saves of the same test property there must be one option row with text "Gauge
        ' 4", not two.
        Assert.Equal("Gauge 4:1", oOption.Lstr & ":" & Rows(AddressOf oOption.FirstRec, AddressOf oOption.NextRec))
    End Sub

    <Fact>
    Public Sub RequirementNamingAnUnknownPartOrOwnerIsRefused()
        Dim oDatabase As Database = Connect()
        AddMasterRows(oDatabase)
        Dim oWriter As New RequirementWriter With {.Database = oDatabase}
        Dim oRequirement As Requirement = NewRequirement()
        ' One unknown part is enough to refuse the whole requirement, even though H-100 is valid.
        oRequirement.Parts.Add("H-999")
        Assert.Equal(0, oWriter.Save(oRequirement))
        Assert.Equal(RequirementWriter.StatusCodes.scPartDatNotFound, oWriter.StatusCode)

        oRequirement = NewRequirement()
        oRequirement.Owner = "E99"
        Assert.Equal(0, oWriter.Save(oRequirement))
        Assert.Equal(RequirementWriter.StatusCodes.scEmplINfNotFound, oWriter.StatusCode)
        ' Counting requirements by name shows that neither refused save filed anything.
        Assert.Equal(0, RequirementsNamedHourlyCheck(oDatabase))
    End Sub

    Private Shared Function RequirementsNamedHourlyCheck(ByVal Database As Database) As Integer
        Dim oRequirements As New SmplReq With {.Name = "Hourly check", .NameFlag = SQLFlagConstants.WhereEqual}
        ' This returns CountRec when Find succeeds and 0 otherwise.
        Return If(oRequirements.Find(Database, 0), CInt(oRequirements.CountRec), 0)
    End Function

End Class
