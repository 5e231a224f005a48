Imports System.Windows.Forms
Imports BelviMex.Interop
Imports BelviMex.ProFicient.PF4Dialogs
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each dialog family as its users go through it on the stand-in database: a group is added and
''' renamed through the group dialog; the item list's Add opens the properties dialog, whose group
''' button opens the group list; the new item is listed and chosen; EditItem renames it, keeping OK
''' disabled while the name is empty.
''' </summary>
Public Class ItemDialogTests
    Implements IDisposable

    Private ReadOnly moDatabase As quameTo.Database = TestDatabase.Connect()
    Private ReadOnly moOwner As New Form With {.Text = "PF4Dialogs tests"}
    Private ReadOnly mstrRun As String = TestDatabase.RunTag()

    Public Sub Dispose() Implements IDisposable.Dispose
        moDatabase.Disconnect()
        moOwner.Dispose()
    End Sub

    ''' <summary>Names the record in a properties form and clicks OK.</summary>
    Private Shared Function NameIt(ByVal Name As String) As Action(Of Form)
        Return Sub(f)
                   DialogDriver.Type(f, "txtName", Name)
                   DialogDriver.Type(f, "txtDescription", Name & " (tests)")
                   DialogDriver.Click(f, "OK_Button")
               End Sub
    End Function

    ''' <summary>EditItem through the properties form: an empty name keeps OK disabled.</summary>
    Private Function Rename(ByVal Dialog As Object, ByVal PropertiesForm As String, ByVal ID As Integer, ByVal NewName As String) As Boolean
        Dim blnSaved As Boolean
        Call New DialogDriver().On(PropertiesForm, Sub(f)
                                                       DialogDriver.Type(f, "txtName", "  ")
                                                       Assert.False(DialogDriver.Ctl(Of Button)(f, "OK_Button").Enabled)
                                                       NameIt(NewName).Invoke(f)
                                                   End Sub).Run(Sub() blnSaved = Dialog.EditItem(moOwner, ID))
        Return blnSaved
    End Function

    <Theory>
    <InlineData("Part")>
    <InlineData("Process")>
    <InlineData("Job")>
    <InlineData("Shift")>
    <InlineData("Descriptor")>
    Public Sub FamilyIsAddedChosenAndRenamed(ByVal Family As String)
        ' The group and item dialogs, their record properties and types, the keys, and the item's properties form.
        Dim oGroups, oItems As Object
        Dim strGroupRecord, strGroupKey, strItemRecord, strItemKey As String
        Dim tGroup, tItem As Type
        Dim strProperties As String = "dlgProperties2", strGroupButton As String = "bnGroup"
        Select Case Family
            Case "Part"
                oGroups = New PartGroupDialog(moDatabase, Nothing) : oItems = New PartDialog(moDatabase, Nothing)
                strGroupRecord = "PartGrp" : strGroupKey = "Ptgp" : strItemRecord = "PartDat" : strItemKey = "Part"
                tGroup = GetType(quameTo.PartGrp) : tItem = GetType(quameTo.PartDat)
            Case "Process"
                oGroups = New ProcessGroupDialog(moDatabase, Nothing) : oItems = New ProcessDialog(moDatabase, Nothing)
                strGroupRecord = "PrcsGrp" : strGroupKey = "Prgp" : strItemRecord = "PrcsDat" : strItemKey = "Prcs"
                tGroup = GetType(quameTo.PrcsGrp) : tItem = GetType(quameTo.PrcsDat)
            Case "Job"
                oGroups = New JobGroupDialog(moDatabase, Nothing) : oItems = New JobDialog(moDatabase, Nothing)
                strGroupRecord = "JobGrp" : strGroupKey = "Jbgp" : strItemRecord = "JobDat" : strItemKey = "Job"
                tGroup = GetType(quameTo.JobGrp) : tItem = GetType(quameTo.JobDat)
            Case "Shift"
                oGroups = New ShiftGroupDialog(moDatabase, Nothing) : oItems = New ShiftDialog(moDatabase, Nothing)
                strGroupRecord = "ShftGrp" : strGroupKey = "Shgp" : strItemRecord = "ShftDat" : strItemKey = "Shft"
                tGroup = GetType(quameTo.ShftGrp) : tItem = GetType(quameTo.ShftDat)
                strProperties = "dlgProperties1" : strGroupButton = "bnCategory"
            Case Else
                ' Descriptors are listed within a caller's group by default (LockGroup); here the user picks it.
                oGroups = New DescriptorGroupDialog(moDatabase, Nothing) : oItems = New DescriptorDialog(moDatabase, Nothing) With {.LockGroup = False}
                strGroupRecord = "DescGrp" : strGroupKey = "Dsgp" : strItemRecord = "DescDat" : strItemKey = "Desc"
                tGroup = GetType(quameTo.DescGrp) : tItem = GetType(quameTo.DescDat)
                strProperties = "dlgProperties1" : strGroupButton = "bnCategory"
        End Select
        Dim strGroupName As String = Family & " group " & mstrRun
        Dim strName As String = Family & " " & mstrRun

        ' The group: added, then renamed.
        Dim blnDone As Boolean
        Call New DialogDriver().On("dlgProperties0", NameIt(strGroupName & "x")).Run(Sub() blnDone = oGroups.AddItem(moOwner))
        Assert.True(blnDone, "AddItem of the group")
        Dim intGroup As Integer = TestDatabase.Field(CallByName(oGroups, strGroupRecord, CallType.Get), tGroup, strGroupKey)
        Assert.True(intGroup > 0, "the group's key")
        Assert.True(Rename(oGroups, "dlgProperties0", intGroup, strGroupName), "EditItem of the group")

        ' The item: added (from the list where the list offers Add; the job list does not) with its
        ' group chosen from the group list, then chosen in the list.
        Dim AddSteps = Function(oDriver As DialogDriver) oDriver _
            .On(strProperties, Sub(f)
                                   Assert.False(DialogDriver.Ctl(Of Button)(f, "OK_Button").Enabled)
                                   DialogDriver.Click(f, strGroupButton)
                               End Sub) _
            .On("dlgListSelect0", Sub(f)
                                      DialogDriver.Pick(f, strGroupName)
                                      DialogDriver.Click(f, "OK_Button")
                                  End Sub) _
            .On(strProperties, NameIt(strName))
        Dim ChooseStep As Action(Of Form) = Sub(f)
                                                DialogDriver.Pick(f, strName)
                                                DialogDriver.Click(f, "OK_Button")
                                            End Sub
        If Family = "Job" Then
            AddSteps(New DialogDriver()).Run(Sub() blnDone = oItems.AddItem(moOwner))
            Assert.True(blnDone, "AddItem")
            oItems = New JobDialog(moDatabase, Nothing)
            Call New DialogDriver().On("dlgListSelect1", ChooseStep).Run(Sub() blnDone = oItems.SelectItem(moOwner))
        Else
            AddSteps(New DialogDriver().On("dlgListSelect1", Sub(f) DialogDriver.Menu(f, "mnuAdd"))) _
                .On("dlgListSelect1", ChooseStep) _
                .Run(Sub() blnDone = oItems.SelectItem(moOwner))
        End If
        Assert.True(blnDone, "SelectItem")
        Dim oChosen As Object = CallByName(oItems, strItemRecord, CallType.Get)
        Assert.Equal(strName, TestDatabase.Field(oChosen, tItem, "Name"))
        Assert.Equal(intGroup, CInt(TestDatabase.Field(oChosen, tItem, strGroupKey)))
        Dim intID As Integer = TestDatabase.Field(oChosen, tItem, strItemKey)

        ' EditItem renames it; a later Find by the new name sees the same record.
        Assert.True(Rename(oItems, strProperties, intID, strName & " renamed"), "EditItem")
        Assert.Equal(intID, CInt(TestDatabase.Field(TestDatabase.FindByName(tItem, moDatabase, strName & " renamed"), tItem, strItemKey)))
    End Sub

    ''' <summary>
    ''' Lots belong to a part: AddItem's family button opens the part list; the new lot is
    ''' released for testing, so the lot list shows it; EditItem renames it.
    ''' </summary>
    <Fact>
    Public Sub LotIsAddedToAPartChosenAndRenamed()
        Dim oPart As quameTo.PartDat = New quameTo.PartDat With {.Name = "Lot part " & mstrRun, .Fctr = 1}
        Assert.True(oPart.Add(moDatabase))
        Dim strLot As String = "Lot " & mstrRun
        Dim oLots As New LotDialog(moDatabase, Nothing)
        Dim blnDone As Boolean
        Call New DialogDriver() _
            .On("dlgProperties2", Sub(f) DialogDriver.Click(f, "bnGroup")) _
            .On("dlgListSelect1", Sub(f)
                                      DialogDriver.Pick(f, oPart.Name)
                                      DialogDriver.Click(f, "OK_Button")
                                  End Sub) _
            .On("dlgProperties2", NameIt(strLot)) _
            .Run(Sub() blnDone = oLots.AddItem(moOwner))
        Assert.True(blnDone)

        oLots = New LotDialog(moDatabase, Nothing)
        Call New DialogDriver().On("dlgListSelect1", Sub(f)
                                                         DialogDriver.Pick(f, strLot)
                                                         DialogDriver.Click(f, "OK_Button")
                                                     End Sub).Run(Sub() blnDone = oLots.SelectItem(moOwner))
        Assert.True(blnDone)
        Dim oLot As quameTo.PartLot = oLots.PartLot
        Assert.Equal(strLot, oLot.Name)
        Assert.Equal(oPart.Part, oLot.Part)

        Assert.True(Rename(New LotDialog(moDatabase, Nothing), "dlgProperties2", oLot.Lot, strLot & " renamed"))
        Assert.Equal(oLot.Lot, CType(TestDatabase.FindByName(GetType(quameTo.PartLot), moDatabase, strLot & " renamed"), quameTo.PartLot).Lot)
    End Sub

End Class
