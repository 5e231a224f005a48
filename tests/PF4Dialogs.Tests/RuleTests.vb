Imports System.Windows.Forms
Imports BelviMex.Interop
Imports BelviMex.ProFicient.PF4Dialogs
Imports Xunit

''' <summary>The rules the dialogs rest on: filtering a list by location, refusing duplicate names.</summary>
Public Class RuleTests
    Implements IDisposable

    ''' <summary>
    ''' A new connection is opened for each test, because xUnit builds a fresh instance of the class
    ''' per test. If TestDatabase.Connect is refused it throws, so the test fails before it runs;
    ''' Dispose closes the connection again.
    ''' </summary>
    Private ReadOnly moDatabase As quameTo.Database = TestDatabase.Connect()
    ''' <summary>
    ''' This is the owner form passed to every SelectItem, AddItem and EditItem call, and it is
    ''' disposed together with the connection.
    ''' </summary>
    Private ReadOnly moOwner As New Form With {.Text = "PF4Dialogs tests"}
    ''' <summary>
    ''' These eight hex characters of a new GUID are appended to every name a test files. Records of
    ''' different tests share one DSN, so the suffix is what keeps a test's own rows apart; Mine
    ''' filters on it.
    ''' </summary>
    Private ReadOnly mstrRun As String = TestDatabase.RunTag()

    Public Sub Dispose() Implements IDisposable.Dispose
        moDatabase.Disconnect()
        moOwner.Dispose()
    End Sub

    ''' <summary>
    ''' AddPart files a part and fails the test at once if Add returns False. It returns the record
    ''' so callers can use the key Add filled in, as the rename test does with oOther.Part.
    ''' </summary>
    Private Function AddPart(ByVal Name As String, ByVal Div As Integer, Optional ByVal Ptgp As Integer = 0) As quameTo.PartDat
        Dim oPart As quameTo.PartDat = New quameTo.PartDat With {.Name = Name, .Div = Div, .Ptgp = Ptgp, .Fctr = 1}
        Assert.True(oPart.Add(moDatabase))
        Return oPart
    End Function

    ''' <summary>Picks the location node by its path in the location tree and clicks OK.</summary>
    Private Shared Function ChooseLocation(ByVal Path As String) As Action(Of Form)
        ' The path is walked one segment at a time. Each segment must match the text of exactly
        ' one node among the current node's children, or Single throws and fails the test. For "Co
        ' 1a2b3c4d\North" it finds the company node at the top level, then North beneath it. The
        ' run tag is hex, so it never contains the backslash separator.
        Return Sub(f)
                   Dim tvw As TreeView = DialogDriver.Ctl(Of TreeView)(f, "tvwList")
                   Dim oNodes As TreeNodeCollection = tvw.Nodes, oNode As TreeNode = Nothing
                   For Each strName As String In Path.Split("\"c)
                       oNode = oNodes.Cast(Of TreeNode).Single(Function(n) n.Text = strName)
                       oNodes = oNode.Nodes
                   Next
                   tvw.SelectedNode = oNode
                   DialogDriver.Click(f, "OK_Button")
               End Sub
    End Function

    ''' <summary>
    ''' A division filter lists only that division's parts; a company filter lists the parts of all
    ''' its divisions and none of another company's; "all" lists them all again.
    ''' </summary>
    <Fact>
    Public Sub PartListIsFilteredByDivisionAndByCompany()
        Dim strCo As String = "Co " & mstrRun, strOtherCo As String = "Other co " & mstrRun
        Dim oCo As quameTo.CoInf = New quameTo.CoInf With {.Name = strCo, .Fctr = 1}
        Dim oOtherCo As quameTo.CoInf = New quameTo.CoInf With {.Name = strOtherCo, .Fctr = 1}
        ' And, unlike AndAlso, evaluates both sides, so both Add calls run even when the first one
        ' fails.
        Assert.True(oCo.Add(moDatabase) And oOtherCo.Add(moDatabase))
        ' oCo.Co and oOtherCo.Co are read after Add, so Add is expected to fill them. North and
        ' South belong to the first company and Away to the other.
        Dim oNorth As quameTo.DivInf = New quameTo.DivInf With {.Name = "North", .Co = oCo.Co, .Fctr = 1}
        Dim oSouth As quameTo.DivInf = New quameTo.DivInf With {.Name = "South", .Co = oCo.Co, .Fctr = 1}
        Dim oAway As quameTo.DivInf = New quameTo.DivInf With {.Name = "Away", .Co = oOtherCo.Co, .Fctr = 1}
        Assert.True(oNorth.Add(moDatabase) And oSouth.Add(moDatabase) And oAway.Add(moDatabase))
        Dim strNorthPart As String = "North part " & mstrRun, strSouthPart As String = "South part " & mstrRun, strAwayPart As String = "Away part " & mstrRun
        AddPart(strNorthPart, oNorth.Div) : AddPart(strSouthPart, oSouth.Div) : AddPart(strAwayPart, oAway.Div)

        ' Only this run's rows are kept, sorted so the assertions do not depend on the order the
        ' dialog lists them. That is why the expected arrays are alphabetical: Away, North, South.
        Dim Mine = Function(f As Form) DialogDriver.Rows(f).Where(Function(r) r.EndsWith(mstrRun)).OrderBy(Function(r) r).ToList()
        Dim oParts As New PartDialog(moDatabase, Nothing)
        ' The handlers follow the expected flow of forms: the list with all three parts; a
        ' division filter leaving North only; a company filter giving North and South but not
        ' Away; the All filter bringing back all three; then Cancel.
        Call New DialogDriver() _
            .On("dlgListSelect1", Sub(f)
                                      Assert.Equal({strAwayPart, strNorthPart, strSouthPart}, Mine(f))
                                      DialogDriver.Menu(f, "mnuFilterLocation")
                                  End Sub) _
            .On("dlgLocationSelect", ChooseLocation(strCo & "\North")) _
            .On("dlgListSelect1", Sub(f)
                                      Assert.Equal({strNorthPart}, Mine(f))
                                      ' The filter text separates company and division with "/",
                                      ' while ChooseLocation's tree path uses "\".
                                      Assert.Equal("Division: " & strCo & "/North", DialogDriver.Ctl(Of TextBox)(f, "txtFilter").Text)
                                      DialogDriver.Menu(f, "mnuFilterLocation")
                                  End Sub) _
            .On("dlgLocationSelect", ChooseLocation(strCo)) _
            .On("dlgListSelect1", Sub(f)
                                      Assert.Equal({strNorthPart, strSouthPart}, Mine(f))
                                      DialogDriver.Menu(f, "mnuFilterAll")
                                  End Sub) _
            .On("dlgListSelect1", Sub(f)
                                      Assert.Equal({strAwayPart, strNorthPart, strSouthPart}, Mine(f))
                                      ' After Cancel, SelectItem is expected to return False,
                                      ' which the action passed to Run asserts.
                                      DialogDriver.Click(f, "Cancel_Button")
                                  End Sub) _
            .Run(Sub() Assert.False(oParts.SelectItem(moOwner)))
    End Sub

    ''' <summary>
    ''' A name already on file is refused with a message, on add and on rename, and the properties
    ''' dialog stays open; a rename that changes only the letter case is allowed.
    ''' </summary>
    <Fact>
    Public Sub DuplicateNamesAreRefusedOnAddAndOnRename()
        Dim strTaken As String = "Taken " & mstrRun
        Dim oGroup As quameTo.PartGrp = New quameTo.PartGrp With {.Name = "Family " & mstrRun}
        Assert.True(oGroup.Add(moDatabase))
        AddPart(strTaken, 0, oGroup.Ptgp)
        Dim oOther As quameTo.PartDat = AddPart("Other " & mstrRun, 0, oGroup.Ptgp)
        Dim strMessage As String = Nothing
        ' Refused expects this sequence: type the name, click OK, see a message box (its caption
        ' is kept, then the box is closed), then find the properties dialog still open and cancel
        ' it. If OK closed the dialog despite the duplicate, the last handler would never fire.
        Dim Refused As Func(Of String, DialogDriver) =
            Function(strName) New DialogDriver() _
                .On("dlgProperties2", Sub(f)
                                          DialogDriver.Type(f, "txtName", strName)
                                          DialogDriver.Click(f, "OK_Button")
                                      End Sub) _
                .On("MessageBoxForm", Sub(f)
                                          strMessage = f.Text
                                          f.Close()
                                      End Sub) _
                .On("dlgProperties2", Sub(f) DialogDriver.Click(f, "Cancel_Button"))

        ' blnSaved starts as True, so Assert.False proves AddItem actually returned False.
        Dim blnSaved As Boolean = True
        ' Only the group is preset; the name comes from what the handler types into txtName.
        Dim oNewPart As New PartDialog(moDatabase, Nothing) With {.PartDat = New quameTo.PartDat With {.Ptgp = oGroup.Ptgp}}
        Refused(strTaken).Run(Sub() blnSaved = oNewPart.AddItem(moOwner))
        Assert.False(blnSaved)
        Assert.Equal("Part: Add", strMessage)

        blnSaved = True
        ' Renaming oOther to the name already taken must be refused too. The record is then read
        ' back by its old name; FindByName throws if the name is gone.
        Refused(strTaken).Run(Sub() blnSaved = New PartDialog(moDatabase, Nothing).EditItem(moOwner, oOther.Part))
        Assert.False(blnSaved)
        Assert.Equal("Other " & mstrRun, CType(TestDatabase.FindByName(GetType(quameTo.PartDat), moDatabase, "Other " & mstrRun), quameTo.PartDat).Name)

        ' The run tag is lowercase hex, so "OTHER " plus the tag differs from the stored name only
        ' in letter case. No message box handler is registered, and EditItem must return True.
        Call New DialogDriver().On("dlgProperties2", Sub(f)
                                                         DialogDriver.Type(f, "txtName", "OTHER " & mstrRun)
                                                         DialogDriver.Click(f, "OK_Button")
                                                     End Sub).Run(Sub() blnSaved = New PartDialog(moDatabase, Nothing).EditItem(moOwner, oOther.Part))
        Assert.True(blnSaved)
    End Sub

End Class
