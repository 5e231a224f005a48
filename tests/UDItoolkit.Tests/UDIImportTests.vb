Imports BelviMex.IDEF.UDItoolkit
Imports BelviMex.Interop
Imports Xunit

''' <summary>UDI import: UDIToolkit.ProcessUDIs on documents into a data source of the stand-in.</summary>
Public Class UDIImportTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each fact, so each fact gets its own connection
    ''' and toolkit. Counts such as the single part row below assume the data source holds no rows
    ''' from other facts.
    ''' </summary>
    Private ReadOnly moDatabase As quameTo.Database = Connect(NewDataSource())
    Private ReadOnly moToolkit As New UDIToolkit()

    ''' <summary>
    ''' ProcessUDIs works against whatever Database is set on the toolkit, so the connection is
    ''' wired in here before any fact runs.
    ''' </summary>
    Public Sub New()
        moToolkit.Database = moDatabase
    End Sub

    <Fact>
    Public Sub ProcessUDIs_AddsAndEditsRowsResolvingNamesToKeys()
        ' The owner elements name the division, company and group by their Name values only. The
        ' toolkit has to look each one up and store its key, which the Ptgp and Div asserts at the
        ' end check.
        Const Owners As String = "<DivInf_Name>Glassworks</DivInf_Name><CoInf_Name>Acme</CoInf_Name><PartGrp_Name>Bottles</PartGrp_Name>"
        ' The order matters: the company goes in before the division and both owners before the
        ' part. A row whose parent name does not resolve is refused, as the next fact shows.
        Assert.True(moToolkit.ProcessUDIs(UDI("CoInf", "<CoInf_Name>Acme</CoInf_Name>")), moToolkit.ErrorReason)
        Assert.True(moToolkit.ProcessUDIs(UDI("DivInf", "<DivInf_Name>Glassworks</DivInf_Name><CoInf_Name>Acme</CoInf_Name>")), moToolkit.ErrorReason)
        Assert.True(moToolkit.ProcessUDIs(UDI("PartGrp", "<PartGrp_Name>Bottles</PartGrp_Name><PartGrp_Text>Glass</PartGrp_Text>")), moToolkit.ErrorReason)
        Assert.True(moToolkit.ProcessUDIs(UDI("PartDat", "<PartDat_Name>B-100</PartDat_Name><PartDat_Text>Half litre</PartDat_Text>" & Owners)), moToolkit.ErrorReason)
        ' A later edit of the same part changes its row; an older one is stale and changes nothing.
        Assert.True(moToolkit.ProcessUDIs(UDI("PartDat", "<PartDat_Name>B-100</PartDat_Name><PartDat_Text>One litre</PartDat_Text>" & Owners, "2026-01-06T10:00:00Z")), moToolkit.ErrorReason)
        ' The older Edtm still returns True. A stale edit is not an error; it just leaves the
        ' stored text as it was.
        Assert.True(moToolkit.ProcessUDIs(UDI("PartDat", "<PartDat_Name>B-100</PartDat_Name><PartDat_Text>Stale</PartDat_Text>" & Owners, "2026-01-05T11:00:00Z")), moToolkit.ErrorReason)

        Dim loDivision As New quameTo.DivInf
        Assert.True(FindByName(loDivision, moDatabase, "Glassworks"))
        Dim loGroup As New quameTo.PartGrp
        Assert.True(FindByName(loGroup, moDatabase, "Bottles"))
        Assert.Equal("Glass", loGroup.Text)
        Dim loPart As New quameTo.PartDat
        Assert.True(FindByName(loPart, moDatabase, "B-100"))
        ' A CountRec of 1 shows that both edits changed the one existing row and did not add a new
        ' one.
        Assert.Equal(1, CInt(loPart.CountRec))
        Assert.Equal("One litre", loPart.Text)
        ' The nonzero check stops the next equality from passing when both keys are simply unset.
        Assert.NotEqual(0, loGroup.Ptgp)
        Assert.Equal(loGroup.Ptgp, loPart.Ptgp)
        Assert.Equal(loDivision.Div, loPart.Div)
    End Sub

    <Fact>
    Public Sub ProcessUDIs_RowWhoseParentIsMissingIsLeftForRetry()
        ' No DescGrp named Shift exists yet, so there is no key to give the descriptor, and no row
        ' is written.
        Assert.False(moToolkit.ProcessUDIs(UDI("DescDat", "<DescDat_Name>Night</DescDat_Name><DescGrp_Name>Shift</DescGrp_Name>")))
        ' RetryDocument marks a failure that can succeed later, unlike the refusals in the
        ' unsupported-document fact, where it stays False.
        Assert.True(moToolkit.RetryDocument)
        Assert.Equal(UDIToolkit.StatusCodes.scReferenceNotFound, moToolkit.StatusCode)
        Assert.False(FindByName(New quameTo.DescDat, moDatabase, "Night"))

        ' Once the parent has come, the same document goes in under it.
        Assert.True(moToolkit.ProcessUDIs(UDI("DescGrp", "<DescGrp_Name>Shift</DescGrp_Name>")), moToolkit.ErrorReason)
        Assert.True(moToolkit.ProcessUDIs(UDI("DescDat", "<DescDat_Name>Night</DescDat_Name><DescGrp_Name>Shift</DescGrp_Name>")), moToolkit.ErrorReason)
        Dim loGroup As New quameTo.DescGrp
        Assert.True(FindByName(loGroup, moDatabase, "Shift"))
        Dim loDescriptor As New quameTo.DescDat
        Assert.True(FindByName(loDescriptor, moDatabase, "Night"))
        Assert.Equal(loGroup.Dsgp, loDescriptor.Dsgp)
    End Sub

    <Fact>
    Public Sub ProcessUDIs_RefusesADocumentWithABadNumberEvenWhenALaterDoubleHasAComma()
        ' Dsbl holds a non-numeric value, so the whole document must fail with a parsing status.
        ' The comma-separated Fctr after it must not hide that error or let a row through.
        Assert.False(moToolkit.ProcessUDIs(UDI("PartGrp", "<PartGrp_Name>Cups</PartGrp_Name><PartGrp_Dsbl>x</PartGrp_Dsbl><PartGrp_Fctr>1,5</PartGrp_Fctr>")))
        Assert.Equal(UDIToolkit.StatusCodes.scParsingError, moToolkit.StatusCode)
        Assert.False(FindByName(New quameTo.PartGrp, moDatabase, "Cups"))
    End Sub

    <Fact>
    Public Sub ProcessUDIs_RefusesDocumentsItCannotPlace()
        ' Three separate refusals each give their own status: an unknown SubType, an element name
        ' without the table prefix and underscore, and no Name element to key the row on.
        Assert.False(moToolkit.ProcessUDIs(UDI("Unknown", "<PartDat_Name>B-1</PartDat_Name>")))
        Assert.Equal(UDIToolkit.StatusCodes.scUnsupportedSubType, moToolkit.StatusCode)
        Assert.False(moToolkit.ProcessUDIs(UDI("PartDat", "<PartDatName>B-1</PartDatName>")))
        Assert.Equal(UDIToolkit.StatusCodes.scInvalidElementName, moToolkit.StatusCode)
        Assert.False(moToolkit.ProcessUDIs(UDI("PartDat", "<PartDat_Text>No name</PartDat_Text>")))
        Assert.Equal(UDIToolkit.StatusCodes.scMissingUniqueKey, moToolkit.StatusCode)
        ' RetryDocument is read after the last refusal only, the missing unique key.
        Assert.False(moToolkit.RetryDocument)
    End Sub

    <Fact>
    Public Sub ProcessUDIs_PlaceholderDocumentTimesAreNotStored()
        ' 1969-12-31 23:59:59 stands for "no time": it is not written to the row as a time.
        Dim loDocument As New BelviMex.IDEF.IDEFDocument
        ' The document is built by hand so both Crtm and Edtm carry the placeholder time.
        loDocument.Document = "<IDEF Version=""1.0"" Type=""UDI"" SubType=""CoInf"" User="""" Crtm=""1969-12-31T23:59:59"" Edtm=""1969-12-31T23:59:59""><CoInf_Name>Acme</CoInf_Name></IDEF>"
        Assert.True(moToolkit.ProcessUDIs(loDocument), moToolkit.ErrorReason)

        Dim loCompany As New quameTo.CoInf
        Assert.True(FindByName(loCompany, moDatabase, "Acme"))
        Dim ldtPlaceholder As New Date(1969, 12, 31, 23, 59, 59)
        ' A gap of more than a day allows for time-zone shifts while still proving the placeholder
        ' was not stored. On failure, the message shows the stored time in sortable form.
        Assert.True(Math.Abs((loCompany.Crtm - ldtPlaceholder).TotalHours) > 24, loCompany.Crtm.ToString("s"))
        Assert.True(Math.Abs((loCompany.Edtm - ldtPlaceholder).TotalHours) > 24, loCompany.Edtm.ToString("s"))
    End Sub

End Class
