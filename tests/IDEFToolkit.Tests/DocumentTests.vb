Imports BelviMex.IDEF.Toolkit
Imports Xunit

''' <summary>
''' The IDEF document models are built, written as XML and read back, the way the Transporter's
''' senders and the IDEF engines exchange them.
''' </summary>
Public Class DocumentTests

    <Fact>
    Public Sub DocumentsAreBuiltSavedAndLoadedBack()
        ' The time has no fractional seconds, so the equality check after the round trip does not
        ' depend on how many digits the XML keeps.
        Dim datTime As New DateTime(2024, 3, 5, 14, 30, 15, DateTimeKind.Utc)

        Dim oSubgroup As New MDI.MDISubgroup
        ' The ampersand has to be escaped when the XML is written and restored when it is read.
        oSubgroup.Part = "Bolt & Nut"
        oSubgroup.Process = "Lathe 2"
        oSubgroup.Size = 5
        oSubgroup.DateTimeUTC = datTime
        Dim oSubgroupRead As New MDI.MDISubgroup
        ' A fresh instance reads the XML, so nothing carries over from the object that wrote it.
        oSubgroupRead.LoadXMLString(oSubgroup.GetXMLString)
        Assert.Equal("Bolt & Nut", oSubgroupRead.Part)
        Assert.Equal("Lathe 2", oSubgroupRead.Process)
        Assert.Equal(5, oSubgroupRead.Size)
        Assert.Equal(datTime, oSubgroupRead.DateTimeUTC)

        Dim oLimit As New SpecificationLimits.Limit
        oLimit.Part = "Bolt"
        oLimit.Test = "Diameter"
        oLimit.Factor = 1.5
        Dim oLimitRead As New SpecificationLimits.Limit
        oLimitRead.LoadXMLString(oLimit.GetXMLString)
        Assert.Equal("Diameter", oLimitRead.Test)
        Assert.Equal(1.5, oLimitRead.Factor)

        Dim oRequest As New SampleRequest.Request("Bolt", "Lathe 2", "Hourly")
        oRequest.Workstations.Add("PLANT", "WS01")
        Dim oRequestRead As New SampleRequest.Request
        oRequestRead.LoadXMLString(oRequest.GetXMLString)
        Assert.Equal("Hourly", oRequestRead.Requirement)
        ' Single fails unless exactly one workstation is read back.
        Assert.Equal("WS01", oRequestRead.Workstations.Cast(Of SampleRequest.Workstation).Single.StationName)

        Dim oRequirement As New SamplingRequirement.Requirement
        oRequirement.Name = "Hourly"
        oRequirement.SampleSize = 3
        oRequirement.Parts.Add("17")
        Dim oRequirementRead As New SamplingRequirement.Requirement
        oRequirementRead.LoadXMLString(oRequirement.GetXMLString)
        Assert.Equal("Hourly", oRequirementRead.Name)
        Assert.Equal(3, oRequirementRead.SampleSize)
        ' One part was added, so a count of one shows the list survived the round trip without
        ' loss or duplication.
        Assert.Equal(1, oRequirementRead.Parts.Count)
    End Sub

    <Fact>
    Public Sub ClearedSubgroupWritesNoPromptsOfItsEarlierContents()
        Dim oSubgroup As New MDI.MDISubgroup
        oSubgroup.Part = "Bolt"
        oSubgroup.JobPrompt = "Job number?"
        oSubgroup.PartRevisionPrompt = "Revision?"
        ' Part is set again after Clear, so the document written is not empty and the prompt check
        ' below has something to search.
        oSubgroup.Clear()
        oSubgroup.Part = "Nut"
        Dim oDocument As New Xml.XmlDocument
        oDocument.LoadXml(oSubgroup.GetXMLString)
        ' The XPath matches any element whose Prompt attribute holds either earlier text; an empty
        ' result means Clear dropped both prompts.
        Assert.Empty(oDocument.SelectNodes("//*[@Prompt='Job number?' or @Prompt='Revision?']").Cast(Of Xml.XmlNode))
    End Sub

    <Fact>
    Public Sub PaddingAndMissingMeasurementsStayMissing()
        Dim oSubgroup As New MDI.MDISubgroup
        Dim oCharacteristic As MDI.MDICharacteristic = oSubgroup.Characteristics.Add("Group", "Diameter", MDI.MDIMeasurementTypes.Variable, "", "")
        Dim oRow As MDI.MDIRow = oSubgroup.Rows.Add()
        oRow.Measurements.Add(oCharacteristic, 10.5, "", 1)
        ' Positions 1 and 3 are given, so position 2 is padding; the check below shows that
        ' padding holds no value rather than zero.
        oRow.Measurements.Add(oCharacteristic, 12.5, "", 3)
        Assert.Null(oRow.Measurements.Item(2).Value)
        ' Assigning Nothing clears a value that was set, as opposed to leaving 10.5 or storing 0.
        oRow.Measurements.Item(1).Value = Nothing
        Assert.Null(oRow.Measurements.Item(1).Value)

        Dim oRead As New MDI.MDISubgroup
        oRead.LoadXMLString(oSubgroup.GetXMLString)
        Dim oMeasurements As MDI.MDIMeasurements = oRead.Rows.Item(1).Measurements
        ' CType makes the array's element type Double?, so each Nothing compares as a missing
        ' value; with a plain 12.5 the array would be Double() and each Nothing would become 0.
        Assert.Equal({Nothing, Nothing, CType(12.5, Double?)}, oMeasurements.Cast(Of MDI.MDIMeasurement).Select(Function(m) m.Value).ToArray())
    End Sub

    <Fact>
    Public Sub ATestAddedToAReadSubgroupGetsAnIndexOfItsOwn()
        ' The document read back holds only the characteristic with index 2.
        Dim oSubgroup As New MDI.MDISubgroup
        oSubgroup.Characteristics.Add("Group", "Diameter", MDI.MDIMeasurementTypes.Variable)
        oSubgroup.Characteristics.Add("Group", "Length", MDI.MDIMeasurementTypes.Variable)
        Dim oDocument As New Xml.XmlDocument
        oDocument.LoadXml(oSubgroup.GetXMLString)
        Dim oFirst As Xml.XmlNode = oDocument.SelectSingleNode("//Characteristic[@Index='1']")
        ' After this removal the document holds only Length, at index 2, so the reader has a gap
        ' at index 1.
        oFirst.ParentNode.RemoveChild(oFirst)
        Dim oRead As New MDI.MDISubgroup
        oRead.LoadXMLString(oDocument.OuterXml)

        Dim oWidth As MDI.MDICharacteristic = oRead.Characteristics.Add("Group", "Width", MDI.MDIMeasurementTypes.Variable)
        Assert.Equal("Width", oWidth.TestName)
        ' The new index is 3, one past the highest index read; using the count plus one would give
        ' 2 and clash with Length.
        Assert.Equal(3, oWidth.Index)
        ' The removed Diameter stays gone, and the new test follows the read one in order.
        Assert.Equal({"Length", "Width"}, oRead.Characteristics.Cast(Of MDI.MDICharacteristic).Select(Function(c) c.TestName).ToArray())
    End Sub

End Class
