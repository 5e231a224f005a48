Imports BelviMex.Interop.quameTo
Imports BelviMex.IDEF.Toolkit.SampleRequest
Imports BelviMex.ProFicient.PF4Support
Imports Xunit
Imports RequirementWriter = BelviMex.ProFicient.PF4Support.SamplingRequirement.Writer

Public Class SampleRequestTests

    <Fact>
    Public Sub RequestAddsAPendingSubgroupForTheNamedWorkstation()
        Dim oDatabase As Database = Connect()
        AddMasterRows(oDatabase)
        ' The requirement is filed first, and its key is kept to check the queue row's Var1 later.
        Dim intSreq As Integer = New RequirementWriter With {.Database = oDatabase}.Save(SamplingRequirementTests.NewRequirement())
        ' The network and workstation names match the last two Request arguments, PLANT and ST-1.
        Dim oNetwork As New NetInf With {.Name = "PLANT"}
        Assert.True(oNetwork.Add(oDatabase))
        Dim oStation As New WkstInf With {.Name = "ST-1", .Net = oNetwork.Net}
        Assert.True(oStation.Add(oDatabase))

        Dim oWriter As New SampleRequestWriter With {.Database = oDatabase}
        Assert.True(oWriter.Save(New Request("H-100", "Lathe 3", "Hourly check", "PLANT", "ST-1")), oWriter.ErrorDescription)

        Dim oSubgroup As SgrpInf = oWriter.SgrpInf
        ' The new subgroup is expected to carry flag 2.
        Assert.Equal(2, oSubgroup.Flag)
        ' The DSN is new, so the workstation's queue row is the only one.
        Dim oQueued As New WkstXtr
        Assert.True(oQueued.Find(oDatabase, 0))
        ' Exactly one queue row is expected. It must point at the workstation with type 2001, hold
        ' the requirement key in Var1 and the new subgroup's key in Var2.
        Assert.Equal({1, oStation.Wkst, 2001, intSreq, oSubgroup.Sgrp}, {Rows(AddressOf oQueued.FirstRec, AddressOf oQueued.NextRec), oQueued.Wkst, oQueued.Typ, oQueued.Var1, oQueued.Var2})
    End Sub

    <Fact>
    Public Sub RequestForAnUnknownRequirementOrWorkstationWritesNothing()
        Dim oDatabase As Database = Connect()
        AddMasterRows(oDatabase)
        Dim oWriter As New SampleRequestWriter With {.Database = oDatabase}
        ' With no requirement filed, the missing requirement is reported first, even though the
        ' workstation is missing too.
        Assert.False(oWriter.Save(New Request("H-100", "Lathe 3", "Hourly check", "PLANT", "ST-1")))
        Assert.Equal(SampleRequestWriter.SampleRequestWriterErrorCodes.SGEC_MissingRequirement, oWriter.ErrorCode)

        Call New RequirementWriter With {.Database = oDatabase}.Save(SamplingRequirementTests.NewRequirement())
        Assert.False(oWriter.Save(New Request("H-100", "Lathe 3", "Hourly check", "PLANT", "ST-1")))
        ' Once the requirement exists, the missing network and workstation are reported instead.
        ' No subgroup row is written in either case.
        Assert.Equal(SampleRequestWriter.SampleRequestWriterErrorCodes.SGEC_MissingDomain, oWriter.ErrorCode)
        Assert.False(New SgrpInf().Find(oDatabase, 0))
    End Sub

End Class
