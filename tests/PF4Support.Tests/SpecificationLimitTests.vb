Imports BelviMex.Interop.quameTo
Imports BelviMex.IDEF.Toolkit.SpecificationLimits
Imports Xunit
Imports LimitWriter = BelviMex.ProFicient.PF4Support.SpecificationLimit.Writer

Public Class SpecificationLimitTests

    ''' <summary>
    ''' Only the upper alarm is set, and all three limit values are given.
    ''' </summary>
    Private Shared Function NewLimit() As Limit
        Return New Limit With {.PartGroup = "Housings", .Part = "H-100", .TestGroup = "Dimensions", .Test = "Diameter",
                               .TestType = TestTypes.Variable, .Lsl = 9.5, .Tar = 10, .Usl = 10.5, .UslAlarm = True}
    End Function

    Private Shared Function Stored(ByVal Spec As Integer, ByVal Database As Database) As SpecLim
        Dim oSpecLim As New SpecLim With {.Spec = Spec, .SpecFlag = SQLFlagConstants.WhereEqual}
        Assert.True(oSpecLim.Find(Database, 0))
        Return oSpecLim
    End Function

    <Fact>
    Public Sub LimitIsAddedWithItsPartAndTestThenEdited()
        Dim oDatabase As Database = Connect()
        ' AddMasterRows is not called here, yet the H-100 part is found after the save and its key
        ' must equal the limit's Part.
        Dim oWriter As New LimitWriter With {.Database = oDatabase}
        Dim intSpec As Integer = oWriter.Save(NewLimit())
        Assert.True(intSpec <> 0, oWriter.StatusDescription)
        Assert.Equal(LimitWriter.StatusCodes.scAddSuccessful, oWriter.StatusCode)
        Dim oSpecLim As SpecLim = Stored(intSpec, oDatabase)
        Assert.Equal({9.5, 10, 10.5}, {oSpecLim.Lsl, oSpecLim.Tar, oSpecLim.Usl})
        ' Eflag is expected to carry a use bit for each limit given, and Aflag only the USL bit,
        ' since only UslAlarm is True.
        Assert.Equal(SpecLimUseConstants.UseLSL Or SpecLimUseConstants.UseTAR Or SpecLimUseConstants.UseUSL, CType(oSpecLim.Eflag, SpecLimUseConstants))
        Assert.Equal(SpecLimUseConstants.UseUSL, CType(oSpecLim.Aflag, SpecLimUseConstants))
        Dim oPart As New PartDat With {.Name = "H-100", .NameFlag = SQLFlagConstants.WhereEqual}
        Assert.True(oPart.Find(oDatabase, 0))
        Assert.Equal(oPart.Part, oSpecLim.Part)

        Dim oChanged As Limit = NewLimit()
        oChanged.Usl = 10.4
        ' Passing NaN for Lsl on an edit leaves the stored 9.5 in place but clears its use bit.
        ' Eflag becomes TAR Or USL, while Usl moves to 10.4.
        oChanged.Lsl = Double.NaN
        Assert.Equal(intSpec, New LimitWriter With {.Database = oDatabase}.Save(oChanged))
        oSpecLim = Stored(intSpec, oDatabase)
        Assert.Equal({9.5, 10, 10.4}, {oSpecLim.Lsl, oSpecLim.Tar, oSpecLim.Usl})
        Assert.Equal(SpecLimUseConstants.UseTAR Or SpecLimUseConstants.UseUSL, CType(oSpecLim.Eflag, SpecLimUseConstants))
    End Sub

    <Fact>
    Public Sub NewLimitStoresAnAlarmSetToFalseAsOff()
        Dim oDatabase As Database = Connect()
        Dim oLimit As Limit = NewLimit()
        ' Setting LslAlarm to False explicitly must not set its alarm bit, so Aflag stays just
        ' USL.
        oLimit.LslAlarm = False
        Dim intSpec As Integer = New LimitWriter With {.Database = oDatabase}.Save(oLimit)
        Assert.Equal(SpecLimUseConstants.UseUSL, CType(Stored(intSpec, oDatabase).Aflag, SpecLimUseConstants))
    End Sub

    <Fact>
    Public Sub UnchangedLimitIsNotWrittenAndLimitWithoutPartIsRefused()
        Dim oDatabase As Database = Connect()
        Dim oWriter As New LimitWriter With {.Database = oDatabase}
        Dim intSpec As Integer = oWriter.Save(NewLimit())
        ' An identical second save returns the same key with scNoChangeRequired.
        Assert.Equal(intSpec, oWriter.Save(NewLimit()))
        Assert.Equal(LimitWriter.StatusCodes.scNoChangeRequired, oWriter.StatusCode)

        Dim oLimit As Limit = NewLimit()
        oLimit.Part = ""
        ' An empty Part is refused with key 0 and scPartMissing.
        Assert.Equal(0, oWriter.Save(oLimit))
        Assert.Equal(LimitWriter.StatusCodes.scPartMissing, oWriter.StatusCode)
    End Sub

End Class
