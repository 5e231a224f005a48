Imports System.Windows.Forms
Imports BelviMex.Interop
Imports BelviMex.ProFicient.PF4Dialogs
Imports Xunit

''' <summary>
''' xUnit builds a new instance for each test, so each test gets its own connection, owner form and
''' run tag, and Dispose closes them when the test ends.
''' </summary>
Public Class LocationDialogTests
    Implements IDisposable

    Private ReadOnly moDatabase As quameTo.Database = TestDatabase.Connect()
    Private ReadOnly moOwner As New Form With {.Text = "PF4Dialogs tests"}
    ''' <summary>
    ''' Every name made here ends with this tag, so lookups by name find this run's rows and not
    ''' rows left by other runs.
    ''' </summary>
    Private ReadOnly mstrRun As String = TestDatabase.RunTag()

    Public Sub Dispose() Implements IDisposable.Dispose
        moDatabase.Disconnect()
        moOwner.Dispose()
    End Sub

    ''' <summary>
    ''' Both tests that walk the tree look it up under this control name.
    ''' </summary>
    Private Shared Function Tree(ByVal Form As Form) As TreeView
        Return DialogDriver.Ctl(Of TreeView)(Form, "tvwList")
    End Function

    ''' <summary>
    ''' The location tree is walked from company to process unit: each level is added under the
    ''' one selected above it, a site is renamed, and the new process unit is chosen.
    ''' </summary>
    <Fact>
    Public Sub EachLevelIsAddedUnderItsParentEditedAndChosen()
        ' Substring(6) strips the six-letter "mnuAdd" prefix to give the level word, e.g.
        ' "mnuAddSite" becomes "Site", which is used to name each new location.
        Dim astrLevels() As String = {"mnuAddCompany", "mnuAddDivision", "mnuAddSite", "mnuAddDepartment", "mnuAddArea", "mnuAddProcessUnit"}
        Dim oDriver As New DialogDriver()
        For intLevel As Integer = 0 To astrLevels.Length - 1
            Dim strMenu As String = astrLevels(intLevel)
            ' After each add the tree is rebuilt with the new location selected, so the next level goes under it.
            Dim strParent As String = If(intLevel = 0, Nothing, astrLevels(intLevel - 1).Substring(6) & " " & mstrRun)
            ' The steps are only queued here; the driver plays them in order once Run opens the
            ' dialog.
            oDriver.On("dlgLocationSelect", Sub(f)
                                                If strParent IsNot Nothing Then Assert.Equal(strParent, Tree(f).SelectedNode.Text)
                                                DialogDriver.Menu(f, strMenu)
                                            End Sub)
            ' The company, at the top level, uses dlgProperties0; every lower level uses
            ' dlgProperties1, whose category box must show a parent.
            oDriver.On(If(intLevel = 0, "dlgProperties0", "dlgProperties1"), Sub(f)
                                                                                 If strMenu <> "mnuAddCompany" Then Assert.NotEqual("", DialogDriver.Ctl(Of TextBox)(f, "txtCategory").Text)
                                                                                 DialogDriver.Type(f, "txtName", strMenu.Substring(6) & " " & mstrRun)
                                                                                 DialogDriver.Click(f, "OK_Button")
                                                                             End Sub)
        Next
        oDriver.On("dlgLocationSelect", Sub(f)
                                            ' The company is level 0, so the process unit is level
                                            ' 5, and three Parent steps up from it reach the site
                                            ' at level 2.
                                            Assert.Equal(5, Tree(f).SelectedNode.Level)
                                            Tree(f).SelectedNode = Tree(f).SelectedNode.Parent.Parent.Parent
                                            DialogDriver.Menu(f, "mnuEdit")
                                        End Sub)
        oDriver.On("dlgProperties1", Sub(f)
                                         ' The site's category is its ancestors' path joined with
                                         ' "/": company, then division.
                                         Assert.Equal("Company " & mstrRun & "/Division " & mstrRun, DialogDriver.Ctl(Of TextBox)(f, "txtCategory").Text)
                                         DialogDriver.Type(f, "txtName", "Plant " & mstrRun)
                                         DialogDriver.Click(f, "OK_Button")
                                     End Sub)
        Dim strPath As String = Nothing
        oDriver.On("dlgLocationSelect", Sub(f)
                                            ' Other runs may have left companies in the tree, so
                                            ' the walk starts from this run's company and takes
                                            ' the first child at each level, which is the only one
                                            ' this run added.
                                            Dim oUnit As TreeNode = Tree(f).Nodes.Cast(Of TreeNode).Single(Function(n) n.Text = "Company " & mstrRun)
                                            Do While oUnit.Nodes.Count > 0
                                                oUnit = oUnit.Nodes(0)
                                            Loop
                                            Tree(f).SelectedNode = oUnit
                                            ' FullPath joins the nodes with the tree's separator,
                                            ' checked below as "\" with the renamed site, "Plant",
                                            ' in place of "Site".
                                            strPath = oUnit.FullPath
                                            DialogDriver.Click(f, "OK_Button")
                                        End Sub)

        Dim oLocations As New LocationDialog(moDatabase, Nothing)
        Dim blnChosen As Boolean
        ' Every queued step runs inside the dialog's own message loop while this call blocks.
        oDriver.Run(Sub() blnChosen = oLocations.SelectAnyLocation(moOwner, LocationDialog.LocationTypes.Prut, LocationDialog.LocationTypes.Co, 0))

        Assert.True(blnChosen)
        Assert.Equal(String.Join("\", {"Company", "Division", "Plant", "Department", "Area", "ProcessUnit"}.Select(Function(s) s & " " & mstrRun)), strPath)
        ' The chosen location is reported as a process unit, the lowest level.
        Assert.Equal(LocationDialog.LocationTypes.Prut, oLocations.LocationType)
        Dim oUnitInf As quameTo.PrcsUnt = oLocations.Location
        Assert.Equal("ProcessUnit " & mstrRun, oUnitInf.Name)
    End Sub

    ''' <summary>A company held in Location is edited and saved: only its own row is renamed.</summary>
    <Fact>
    Public Sub EditedCompanyAloneTakesTheNewName()
        ' A second company is added so the test can show that a row other than the edited one
        ' keeps its name.
        For Each strName As String In {"Edited " & mstrRun, "Other " & mstrRun}
            Dim oCoInf As New quameTo.CoInf
            oCoInf.Name = strName
            Assert.True(oCoInf.Add(moDatabase))
        Next
        Dim oLocations As New LocationDialog(moDatabase, Nothing)
        ' EditCompany edits the company held in Location, so that one is set first.
        oLocations.Location = TestDatabase.FindByName(GetType(quameTo.CoInf), moDatabase, "Edited " & mstrRun)
        Dim blnSaved As Boolean
        Dim oDriver As New DialogDriver()
        oDriver.On("dlgProperties0", Sub(f)
                                         DialogDriver.Type(f, "txtName", "Renamed " & mstrRun)
                                         DialogDriver.Click(f, "OK_Button")
                                     End Sub)
        oDriver.Run(Sub() blnSaved = oLocations.EditCompany(moOwner, 0))

        Assert.True(blnSaved)
        ' FindByName fails when no row has the name.
        Dim oRenamed As quameTo.CoInf = TestDatabase.FindByName(GetType(quameTo.CoInf), moDatabase, "Renamed " & mstrRun)
        ' "Other" is still found under its old name, and the two rows have different keys, so the
        ' rename reached the edited row alone.
        Dim oOther As quameTo.CoInf = TestDatabase.FindByName(GetType(quameTo.CoInf), moDatabase, "Other " & mstrRun)
        Assert.NotEqual(oRenamed.Co, oOther.Co)
    End Sub

End Class
