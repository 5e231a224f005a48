Imports BelviMex.Interop.quameTo
Imports BelviMex.IDEF.Toolkit.MDI
Imports BelviMex.ProFicient.PF4Support
Imports Xunit

Public Class SubgroupTests

    <Fact>
    Public Sub SavedSubgroupIsReadBackWithItsNamesValuesDescriptorAndComment()
        ' Each test gets a fresh data source from Connect, so the rows checked below come only
        ' from this test's saves.
        Dim oDatabase As Database = Connect()
        ' SaveSubgroup returns the Sgrp key the writer assigned, and Read takes that key back.
        Dim intSgrp As Integer = SaveSubgroup(oDatabase)

        Dim oReader As New SubgroupReader With {.Database = oDatabase}
        ' StatusDescription is passed as the failure message, so a failed read shows the reader's
        ' own reason.
        Assert.True(oReader.Read(intSgrp), oReader.StatusDescription)
        Dim oRead As MDISubgroup = oReader.MDISubgroup
        ' All ten names are compared as one array, so a failure shows every value and not just the
        ' first mismatch.
        Assert.Equal({"Housings", "H-100", "Machining", "Lathe 3", "Orders", "J-77", "L-5", "Shifts", "Day", "E12"},
                     {oRead.PartGroup, oRead.Part, oRead.ProcessGroup, oRead.Process, oRead.JobGroup, oRead.Job, oRead.Lot, oRead.ShiftGroup, oRead.Shift, oRead.Employee})
        Assert.Equal(New Date(2026, 3, 4, 10, 30, 0), oRead.DateTimeLocal)
        ' The characteristics come back in the order NewSubgroup added them, Diameter before
        ' Length.
        Assert.Equal({"Diameter", "Length"}, oRead.Characteristics.Cast(Of MDICharacteristic).Select(Function(c) c.TestName).ToArray())
        ' Rows and Measurements are indexed from 1, and a measurement's Value is nullable, hence
        ' the second .Value.
        Assert.Equal({10.1, 20.2}, oRead.Rows.Item(1).Measurements.Cast(Of MDIMeasurement).Select(Function(m) m.Value.Value).ToArray())
        Assert.Equal("Color/Red", oRead.Descriptors.Item(1).Group & "/" & oRead.Descriptors.Item(1).Item)
        Dim oComment As MDIComment = oRead.Comments.Item(1)
        Assert.Equal({"Chipped edge", "E12"}, {oComment.Note, oComment.Employee})
        ' The comment refers to its characteristic by index, so that index must survive the round
        ' trip through the database.
        Assert.Equal(oRead.Characteristics.Item(1).Index, oComment.CharacteristicIndex)
    End Sub

    <Fact>
    Public Sub MasterRowsAreAddedOnlyWhenMissing()
        Dim oDatabase As Database = Connect()
        SaveSubgroup(oDatabase)
        ' A second writer has empty lookup buffers, so it must find the rows in the database.
        SaveSubgroup(oDatabase)
        ' The third save differs only in its part name, so it should add just the part H-200 and
        ' reuse every other master row.
        SaveSubgroup(oDatabase, "H-200")

        ' Only the name field carries WhereEqual, so each Find matches by that field alone.
        Dim oPart As New PartDat With {.Name = "H-100", .NameFlag = SQLFlagConstants.WhereEqual}
        Dim oOtherPart As New PartDat With {.Name = "H-200", .NameFlag = SQLFlagConstants.WhereEqual}
        Dim oPartGroup As New PartGrp With {.Name = "Housings", .NameFlag = SQLFlagConstants.WhereEqual}
        Dim oProcess As New PrcsDat With {.Name = "Lathe 3", .NameFlag = SQLFlagConstants.WhereEqual}
        Dim oTest As New TestDat With {.Name = "Diameter", .NameFlag = SQLFlagConstants.WhereEqual}
        Dim oDescriptor As New DescDat With {.Name = "Red", .NameFlag = SQLFlagConstants.WhereEqual}
        Dim oEmployee As New EmplInf With {.Epid = "E12", .EpidFlag = SQLFlagConstants.WhereEqual}
        Assert.Equal({True, True, True, True, True, True, True},
                     {oPart.Find(oDatabase, 0), oOtherPart.Find(oDatabase, 0), oPartGroup.Find(oDatabase, 0), oProcess.Find(oDatabase, 0),
                      oTest.Find(oDatabase, 0), oDescriptor.Find(oDatabase, 0), oEmployee.Find(oDatabase, 0)})
        ' A count of 1 each means none of the three saves added a duplicate: Housings, Lathe 3,
        ' Diameter, Red and E12 were named three times but stored once.
        Assert.Equal({1, 1, 1, 1, 1, 1, 1},
                     {CInt(oPart.CountRec), CInt(oOtherPart.CountRec), CInt(oPartGroup.CountRec), CInt(oProcess.CountRec),
                      CInt(oTest.CountRec), CInt(oDescriptor.CountRec), CInt(oEmployee.CountRec)})
    End Sub

    <Fact>
    Public Sub SubgroupWithoutPartOrWithUnknownCharacteristicWritesNoRows()
        Dim oDatabase As Database = Connect()
        Dim oWriter As New SubgroupWriter With {.Database = oDatabase}
        ' A part name made only of spaces counts as no part.
        Assert.False(oWriter.Save(NewSubgroup("  ")))
        Assert.Equal(SubgroupWriter.SubgroupWriterErrorCodes.SGEC_NoPartDat, oWriter.ErrorCode)

        ' A measurement whose characteristic (index 3) the subgroup does not hold.
        Dim oSubgroup As MDISubgroup = NewSubgroup()
        Dim oOther As MDISubgroup = NewSubgroup()
        ' The characteristic is added to the other subgroup, so it gets an index that oSubgroup's
        ' two characteristics do not have.
        oSubgroup.Rows.Item(1).Measurements.Add(oOther.Characteristics.Add("Dimensions", "Width", MDIMeasurementTypes.Variable), 1)
        Assert.False(oWriter.Save(oSubgroup))
        Assert.Equal(SubgroupWriter.SubgroupWriterErrorCodes.SGEC_NoCharacteristicIndex, oWriter.ErrorCode)
        ' No SgrpInf row exists after either failure, so both checks fail before the subgroup row
        ' is written.
        Assert.False(New SgrpInf().Find(oDatabase, 0))
    End Sub

    <Fact>
    Public Sub RepeatedMeasurementsOfOneCharacteristicAreStoredWithTheirMean()
        Dim oDatabase As Database = Connect()
        Dim oSubgroup As MDISubgroup = NewSubgroup()
        ' Row 1 now holds two Diameter values, 10.1 and 10.3.
        oSubgroup.Rows.Item(1).Measurements.Add(oSubgroup.Characteristics.Item(1), 10.3)
        Dim oWriter As New SubgroupWriter With {.Database = oDatabase}
        Assert.True(oWriter.Save(oSubgroup), oWriter.ErrorDescription)

        ' The query filters SgrpTst rows by the new subgroup's key and by Diameter's test key.
        Dim oTests As New SgrpTst With {.Sgrp = CType(oWriter.SgrpInf, SgrpInf).Sgrp, .SgrpFlag = SQLFlagConstants.WhereEqual,
                                        .Test = DiameterTest(oDatabase), .TestFlag = SQLFlagConstants.WhereEqual, .Buffer = 100}
        Assert.True(oTests.Find(oDatabase, 0))
        Dim lstRows As New List(Of String)
        Do
            lstRows.Add(oTests.Sbno & "=" & oTests.Val.ToString("0.00", Globalization.CultureInfo.InvariantCulture))
        Loop While oTests.NextRec()
        ' The rows are sorted so the assertion does not depend on the order in which NextRec
        ' returns them.
        lstRows.Sort()
        ' Sbno 0 holds the mean, (10.1 + 10.3) / 2 = 10.20, and Sbno 1 and 2 hold the two
        ' measurements in the order they were added.
        Assert.Equal({"0=10.20", "1=10.10", "2=10.30"}, lstRows.ToArray())
    End Sub

    <Fact>
    Public Sub MissingMeasurementIsStoredAsZero()
        Dim oDatabase As Database = Connect()
        Dim oSubgroup As MDISubgroup = NewSubgroup()
        ' Clearing the nullable value leaves Diameter in the row with no reading.
        oSubgroup.Rows.Item(1).Measurements.Item(1).Value = Nothing
        Dim oWriter As New SubgroupWriter With {.Database = oDatabase}
        Assert.True(oWriter.Save(oSubgroup), oWriter.ErrorDescription)

        Dim oTests As New SgrpTst With {.Sgrp = CType(oWriter.SgrpInf, SgrpInf).Sgrp, .SgrpFlag = SQLFlagConstants.WhereEqual,
                                        .Test = DiameterTest(oDatabase), .TestFlag = SQLFlagConstants.WhereEqual}
        Assert.True(oTests.Find(oDatabase, 0))
        ' Find succeeds, so a row is still written for the empty reading, with the value 0.
        Assert.Equal(0.0, oTests.Val)
    End Sub

    ''' <summary>
    ''' Looks up the Test key of Diameter by name. The callers use it only after a save that names
    ''' Diameter.
    ''' </summary>
    Private Function DiameterTest(ByVal Database As Database) As Integer
        Dim oTest As New TestDat With {.Name = "Diameter", .NameFlag = SQLFlagConstants.WhereEqual}
        oTest.Find(Database, 0)
        Return oTest.Test
    End Function

End Class
