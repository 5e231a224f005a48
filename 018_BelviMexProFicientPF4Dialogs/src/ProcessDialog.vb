' Runs the add, edit and select dialogs for PrcsDat records, and acts as the callback object for
' both a list-selection dialog and a properties dialog. AddItem and EditItem prepare moPrcsDat,
' the title and the group and unit lookups, then ShowPropertiesDialog fills the form; while that
' form is open it calls back into Save, SelectGroup and SelectCategory. SelectItem opens the list
' dialog, which calls back into Refresh, Add, Edit, the filter methods and ItemSelectionChanged.
' The current filter is held in menumFilter and mintFilterID, and the loaded rows in
' moPrcsDatList. moSelectionDialog and moPropertiesDialog are set just before their dialog is
' shown, so each callback relies on the matching dialog field.
Imports BelviMex.ProFicient.PF4Dialogs.PF4DialogExceptions
Imports BelviMex.Globalization
Imports BelviMex.Interop

''' <summary>
''' Add and Edit from the list each open a fresh ProcessDialog, so a child's record and properties
''' dialog stay apart from the list's own selection state in moPrcsDat.
''' </summary>
Public Class ProcessDialog
    Implements dlgListSelect1_Callback, dlgProperties2_Callback

    '********************************************************************************
    'Properties Specific to this Item
    '********************************************************************************
    Public Property PrcsDat() As Object
        Get
            ' Creates an empty record with a factor of 1 the first time it is read, so callers
            ' never get Nothing from PrcsDat.
            If moPrcsDat Is Nothing Then
                moPrcsDat = New quameTo.PrcsDat
                moPrcsDat.Fctr = 1
            End If
            Return moPrcsDat
        End Get
        Set(ByVal Value As Object)
            ' Keeps the result of DatabaseSupport.CloneTableObject rather than the object the
            ' caller passed in.
            moPrcsDat = DatabaseSupport.CloneTableObject(Value)
        End Set
    End Property

    '********************************************************************************
    'Public Methods Specific to this Item
    '********************************************************************************
    Public Function AddItem(ByVal Form As Form) As Boolean
        'Initialize the dialog and display it.

        With DatabaseSupport.ResolveDatabase(moDatabase)
            'Add default values
            CType(PrcsDat, quameTo.PrcsDat).Prcs = 0 'Default new ID to zero
            ' Reading PrcsDat on the line above ensures moPrcsDat exists here, because the getter
            ' creates it when it is Nothing.
            moPrcsUnt = DatabaseSupport.ResolvePrcsUnt(moDatabase, CType(moPrcsDat, quameTo.PrcsDat).Prut)
            ' A title the caller set beforehand takes precedence; the default title is built only
            ' when DialogTitle is empty.
            If DialogTitle = "" Then
                DialogTitle = moLanguage.Text("86|Process: ") & moLanguage.Text("391|Add")
            End If
        End With

        ' Returns True only when the properties dialog ends with DialogResult.OK.
        Return ShowPropertiesDialog(Form)
    End Function

    ''' <summary>
    ''' When Prcs is 0, the record already assigned through PrcsDat is edited; a nonzero Prcs loads
    ''' that record from the database first.
    ''' </summary>
    Public Function EditItem(ByVal Form As Form, ByVal Prcs As Integer) As Boolean
        'Initialize the dialog and display it

        With DatabaseSupport.ResolveDatabase(moDatabase)
            'Get the recrod to modify, if necessary
            If Prcs <> 0 Then
                PrcsDat = DatabaseSupport.ResolvePrcsDat(moDatabase, Prcs)
            End If

            'Verify that we have the correct record
            If CType(PrcsDat, quameTo.PrcsDat).Prcs = 0 Then
                ' AddItem uses Prcs 0 for a record not yet stored, so such a record cannot be
                ' edited and InvalidItemException is thrown.
                Throw New InvalidItemException
            End If

            If DialogTitle = "" Then
                ' The default edit title ends with the record's current Name in parentheses.
                DialogTitle = moLanguage.Text("86|Process: ") & moLanguage.Text("339|Edit") & " (" & CType(PrcsDat, quameTo.PrcsDat).Name & ")"
            End If
        End With

        Return ShowPropertiesDialog(Form)
    End Function

    Public Function SelectItem(ByVal Form As Form, ByVal Prcs As Integer) As Boolean
        ' Assigns the field directly, skipping the cloning setter, so IsSelected can preselect
        ' these records when Refresh fills the list.
        moPrcsDat = DatabaseSupport.ResolvePrcsDat(moDatabase, Prcs)
        Return SelectItem(Form)
    End Function

    Public Function SelectItem(ByVal Form As Form) As Boolean
        ' A new list dialog is made on every call and given Me as its callback, so its refresh,
        ' add, edit and filter actions come back to this instance.
        moSelectionDialog = New dlgListSelect1(Me, moLanguage)

        Dim oList As quameTo.PrcsDat
        Dim lvwItem As ListViewItem

        With CType(PrcsDat, quameTo.PrcsDat)
            ' This group is used for the title, for group filtering in Refresh, and as the default
            ' group in Add.
            moPrcsGrp = DatabaseSupport.ResolvePrcsGrp(moDatabase, .Prgp)
        End With

        If DialogTitle = "" Then
            DialogTitle = moLanguage.Text("86|Process: ") & moLanguage.Text("2450|Select")
            If LockGroup Then DialogTitle = DialogTitle & " (" & moPrcsGrp.Name & ")"
        End If

        moSelectionDialog.Text = DialogTitle

        If LockGroup Then
            ' With LockGroup set, the group filter is in force before the dialog opens, so the
            ' first Refresh lists only that group.
            menumFilter = FilterType.FilterByGroup
        End If

        moSelectionDialog.LockFilterItems(False, LockGroup)
        moSelectionDialog.lvwList.MultiSelect = AllowMultiSelect 'Allow multiselect if requested...
        Try
            moSelectionDialog.ShowDialog()

            If moSelectionDialog.DialogResult = DialogResult.OK Then
                ' Builds a new record set from each selected row's Tag, which is the Prcs value
                ' that Refresh gave AddListItem, and reads each record again from the database.
                oList = New quameTo.PrcsDat
                For Each lvwItem In moSelectionDialog.lvwList.Items
                    If lvwItem.Selected Then oList.AddRec(DatabaseSupport.ResolvePrcsDat(moDatabase, lvwItem.Tag))
                Next lvwItem
                ' Going through the property setter stores a clone of the collected records.
                PrcsDat = oList
                Return True
            Else
                Return False
            End If
        Finally
            ' The list dialog is disposed on every exit, including when ShowDialog or a callback
            ' throws.
            moSelectionDialog.Dispose()
        End Try
    End Function

    Private Function ShowPropertiesDialog(ByVal Form As Form) As Boolean
        'Initialize the dialog and display it.
        Dim oPrcsDat As quameTo.PrcsDat

        moPropertiesDialog = New dlgProperties2(Me, moLanguage)
        moPropertiesDialog.Text = DialogTitle
        ' Under LockGroup the group button is disabled, so SelectGroup cannot be reached from this
        ' form.
        moPropertiesDialog.bnGroup.Enabled = Not LockGroup

        oPrcsDat = PrcsDat
        With oPrcsDat
            ' moPrcsGrp and moPrcsUnt are resolved again from the record here; Save writes their
            ' Prgp and Prut back unless SelectGroup or SelectCategory replaced them first.
            moPrcsGrp = DatabaseSupport.ResolvePrcsGrp(moDatabase, .Prgp)
            moPropertiesDialog.txtGroup.Text = moPrcsGrp.Name
            moPrcsUnt = DatabaseSupport.ResolvePrcsUnt(moDatabase, .Prut)
            moPropertiesDialog.txtLocation.Text = DatabaseSupport.ResolveLocationText(moDatabase, moPrcsUnt)
            ' Puts the caret after the last character of the location text.
            moPropertiesDialog.txtLocation.SelectionStart = moPropertiesDialog.txtLocation.Text.Length
            moPropertiesDialog.txtName.Text = .Name
            moPropertiesDialog.txtDescription.Text = .Text
            moPropertiesDialog.txtAbbreviation.Text = .Abbr
            ' Fctr is converted to text for the box; Save reads it back with Double.TryParse.
            moPropertiesDialog.txtFactor.Text = .Fctr
        End With

        Try
            ' Save is called by the dialog while ShowDialog is running, so moPropertiesDialog must
            ' still be set at that point.
            Return (moPropertiesDialog.ShowDialog(Form) = DialogResult.OK)
        Finally
            moPropertiesDialog.Dispose()
            ' The field is cleared after disposal, so no later call reaches a disposed form
            ' through it.
            moPropertiesDialog = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Searches for records whose Name equals the given name; on a match it shows a critical
    ''' message box under DialogTitle and returns True.
    ''' </summary>
    Private Function NameAlreadyExists(ByVal Name As String) As Boolean
        Dim oPrcsDat As New quameTo.PrcsDat

        oPrcsDat.Name = Name
        oPrcsDat.NameFlag = quameTo.SQLFlagConstants.WhereEqual
        If oPrcsDat.Find(moDatabase, 0) Then
            MsgBox(moLanguage.Text("6580|Name already exists: ") & Name, MsgBoxStyle.Critical, DialogTitle)
            Return True
        Else
            Return False
        End If
    End Function

    '********************************************************************************
    'Dialog event like controls (share up and down a call chain)
    '********************************************************************************
    Friend Function Save() As Object Implements dlgProperties2_Callback.Save
        ' Despite its prefix this variable is a Double, which lets fractional factors through.
        Dim iNewFactor As Double
        Dim oPrcsDat As New quameTo.PrcsDat

        ' Text that does not parse, such as an empty box, falls back to a factor of 1, the same
        ' default a new record gets.
        If Double.TryParse(moPropertiesDialog.txtFactor.Text, iNewFactor) = False Then iNewFactor = 1

        With oPrcsDat
            ' The new object is first filled from moPrcsDat through AddRec, then the form values
            ' below overwrite the edited fields.
            .AddRec(moPrcsDat)
            .Prgp = moPrcsGrp.Prgp
            .Prut = moPrcsUnt.Prut
            .Name = moPropertiesDialog.txtName.Text
            .Text = moPropertiesDialog.txtDescription.Text
            .Abbr = moPropertiesDialog.txtAbbreviation.Text
            .Fctr = iNewFactor

            ' A Prcs of 0 marks a record from AddItem, so it is inserted rather than updated.
            If .Prcs = 0 Then
                ' A duplicate name stops the insert and Save returns False.
                If NameAlreadyExists(.Name) Then
                    Return False
                Else
                    If .Add(moDatabase, 0) = False Then Return False
                End If
                ' The inserted record is stored through the setter, so the caller can read PrcsDat
                ' after AddItem returns.
                PrcsDat = oPrcsDat
            Else
                ' We are editing the item
                'Only check for duplicate if there has been a change
                If .Name <> moPrcsDat.Name OrElse
                    .Text <> moPrcsDat.Text OrElse
                    .Abbr <> moPrcsDat.Abbr OrElse
                    .Fctr <> moPrcsDat.Fctr Then

                    'Only check the name against those on file if the name has been changed
                    If String.Compare(.Name, moPrcsDat.Name, True) <> 0 Then
                        ' The name test ignores case: renaming "Mixer" to "MIXER" skips the
                        ' duplicate check, but renaming "Mixer" to "Mixer 2" runs it.
                        If NameAlreadyExists(.Name) Then Return False
                    End If

                End If

                ' The update is keyed on Prcs equality.
                .PrcsFlag = quameTo.SQLFlagConstants.WhereEqual
                If .Edit(moDatabase) Then
                    ' PrcsDat is replaced only after a successful Edit, so a failed update leaves
                    ' moPrcsDat as it was.
                    PrcsDat = oPrcsDat
                Else
                    Return False
                End If
            End If
        End With
        Return True
    End Function

    Friend Sub Add(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.Add
        Dim oNewItem As New ProcessDialog(moDatabase, moLanguage)
        Dim oPrcsDat As New quameTo.PrcsDat

        oPrcsDat.Fctr = 1
        ' With a row selected, the new record takes that row's Prgp, Prut and Fctr as defaults;
        ' with none, it gets only the current group, and only when filtering by group or locked.
        If SelectedID > 0 Then
            With DatabaseSupport.ResolvePrcsDat(moDatabase, SelectedID)
                oPrcsDat.Prgp = .Prgp
                oPrcsDat.Prut = .Prut
                oPrcsDat.Fctr = .Fctr
            End With
        Else
            'If we don't already have a selected ID to mimic, set the prgp if we're locked in a group
            If menumFilter = FilterType.FilterByGroup Or LockGroup Then
                oPrcsDat.Prgp = moPrcsGrp.Prgp
            End If
        End If
        ' The setter stores a clone, so later changes to oPrcsDat do not reach the child.
        oNewItem.PrcsDat = oPrcsDat
        ' Passing LockGroup on keeps the group button disabled in the child form; on success the
        ' list's refresh menu item is clicked, which leads back to Refresh.
        oNewItem.LockGroup = LockGroup

        'If we successfully add an item, refresh the list
        If oNewItem.AddItem(moSelectionDialog) Then moSelectionDialog.mnuRefresh.PerformClick()
    End Sub

    Friend Sub Edit(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.Edit
        Dim oNewItem As New ProcessDialog(moDatabase, moLanguage)
        ' The child's EditItem throws InvalidItemException when the record it resolves has Prcs 0.
        oNewItem.LockGroup = LockGroup
        'If we successfully edit an item, refresh the list
        If oNewItem.EditItem(moSelectionDialog, SelectedID) Then moSelectionDialog.mnuRefresh.PerformClick()
    End Sub

    ''' <summary>
    ''' Reloads the list from the database, ordered by Name. Group and process-unit filters narrow
    ''' the query itself; the higher location levels narrow it in memory against a set of PrcsUnt
    ''' records.
    ''' </summary>
    Friend Sub Refresh() Implements dlgListSelect1_Callback.Refresh
        Dim oPrcsUnt As quameTo.PrcsUnt
        Dim alvilixArea As quameTo.AreaInf
        Dim alvilixDepartment As quameTo.DeptInf
        Dim alvilixDivision As quameTo.DivInf
        Dim alvilixSite As quameTo.SiteInf

        moPrcsDatList = New quameTo.PrcsDat
        moPrcsDatList.Buffer = 10000
        moPrcsDatList.NameFlag = quameTo.SQLFlagConstants.OrderByAscending

        SetFilterText()

        oPrcsUnt = Nothing
        ' The group condition is added on top of any location filter, so a locked group still
        ' applies while filtering by location.
        If menumFilter = FilterType.FilterByGroup Or LockGroup Then
            moPrcsDatList.Prgp = moPrcsGrp.Prgp
            moPrcsDatList.PrgpFlag = quameTo.SQLFlagConstants.WhereEqual
        End If

        Select Case menumFilter
            ' Each higher level walks down the hierarchy level by level until it reaches the
            ' PrcsUnt records beneath the chosen item.
            Case FilterType.FilterByCompany
                alvilixDivision = DatabaseSupport.ResolveDivInfByCo(moDatabase, mintFilterID)
                alvilixSite = DatabaseSupport.ResolveSiteInfByDiv(moDatabase, alvilixDivision)
                alvilixDepartment = DatabaseSupport.ResolveDeptInfBySite(moDatabase, alvilixSite)
                alvilixArea = DatabaseSupport.ResolveAreaInfByDept(moDatabase, alvilixDepartment)
                oPrcsUnt = DatabaseSupport.ResolvePrcsUntByArea(moDatabase, alvilixArea)
            Case FilterType.FilterByDivision
                alvilixSite = DatabaseSupport.ResolveSiteInfByDiv(moDatabase, mintFilterID)
                alvilixDepartment = DatabaseSupport.ResolveDeptInfBySite(moDatabase, alvilixSite)
                alvilixArea = DatabaseSupport.ResolveAreaInfByDept(moDatabase, alvilixDepartment)
                oPrcsUnt = DatabaseSupport.ResolvePrcsUntByArea(moDatabase, alvilixArea)
            Case FilterType.FilterBySite
                alvilixDepartment = DatabaseSupport.ResolveDeptInfBySite(moDatabase, mintFilterID)
                alvilixArea = DatabaseSupport.ResolveAreaInfByDept(moDatabase, alvilixDepartment)
                oPrcsUnt = DatabaseSupport.ResolvePrcsUntByArea(moDatabase, alvilixArea)
            Case FilterType.FilterByDepartment
                alvilixArea = DatabaseSupport.ResolveAreaInfByDept(moDatabase, mintFilterID)
                oPrcsUnt = DatabaseSupport.ResolvePrcsUntByArea(moDatabase, alvilixArea)
            Case FilterType.FilterByArea
                oPrcsUnt = DatabaseSupport.ResolvePrcsUntByArea(moDatabase, mintFilterID)
            Case FilterType.FilterByProcessUnit
                ' A process-unit filter goes straight into the query and leaves oPrcsUnt as
                ' Nothing, so the in-memory check below is skipped.
                moPrcsDatList.Prut = mintFilterID
                moPrcsDatList.PrutFlag = quameTo.SQLFlagConstants.WhereEqual
        End Select

        Dim Add As Boolean

        If moPrcsDatList.Find(moDatabase, 0) Then
            Do
                Add = True
                ' A record is kept only if its Prut matches one in oPrcsUnt. For example, with
                ' units 5 and 7, a record with Prut 5 is listed and one with Prut 9 is not.
                If oPrcsUnt Is Nothing = False Then
                    Add = False
                    oPrcsUnt.FirstRec()
                    Do
                        If moPrcsDatList.Prut = oPrcsUnt.Prut Then
                            Add = True
                            Exit Do
                        End If
                    Loop While oPrcsUnt.NextRec()
                End If
                ' The last argument marks rows already in moPrcsDat as selected.
                If Add Then moSelectionDialog.AddListItem(moPrcsDatList.Prcs, moPrcsDatList.Name, moPrcsDatList.Text, moPrcsDatList.Abbr, IsSelected(moPrcsDatList.Prcs))
            Loop While moPrcsDatList.NextRec()
        End If
    End Sub

    Private Sub SetFilterText()
        'Set the text of the txtFilter object based on the current filter
        Try
            ' Each case labels the filter with the resolved name or location text of the item that
            ' mintFilterID points to.
            Select Case menumFilter
                Case FilterType.FilterByGroup
                    moSelectionDialog.txtFilter.Text = moLanguage.Text("4034|Family: ") & moPrcsGrp.Name
                Case FilterType.FilterByCompany
                    moSelectionDialog.txtFilter.Text = moLanguage.Text("111|Company: ") & DatabaseSupport.ResolveCoInf(moDatabase, mintFilterID).Name
                Case FilterType.FilterByDivision
                    moSelectionDialog.txtFilter.Text = moLanguage.Text("3971|Division: ") & DatabaseSupport.ResolveLocationText(moDatabase, DatabaseSupport.ResolveDivInf(moDatabase, mintFilterID))
                Case FilterType.FilterBySite
                    moSelectionDialog.txtFilter.Text = moLanguage.Text("3972|Site: ") & DatabaseSupport.ResolveLocationText(moDatabase, DatabaseSupport.ResolveSiteInf(moDatabase, mintFilterID))
                Case FilterType.FilterByDepartment
                    moSelectionDialog.txtFilter.Text = moLanguage.Text("114|Department: ") & DatabaseSupport.ResolveLocationText(moDatabase, DatabaseSupport.ResolveDeptInf(moDatabase, mintFilterID))
                Case FilterType.FilterByArea
                    moSelectionDialog.txtFilter.Text = moLanguage.Text("116|Area: ") & DatabaseSupport.ResolveLocationText(moDatabase, DatabaseSupport.ResolveAreaInf(moDatabase, mintFilterID))
                Case FilterType.FilterByProcessUnit
                    moSelectionDialog.txtFilter.Text = moLanguage.Text("3973|Process Unit: ") & DatabaseSupport.ResolveLocationText(moDatabase, DatabaseSupport.ResolvePrcsUnt(moDatabase, mintFilterID))
                Case Else
                    moSelectionDialog.txtFilter.Text = moLanguage.Text("2602|<all items>")
            End Select
        Catch ex As Exception
            ' Any lookup failure blanks the filter text instead of letting the exception out of
            ' Refresh.
            moSelectionDialog.txtFilter.Text = ""
        End Try
        moSelectionDialog.txtFilter.SelectionStart = moSelectionDialog.txtFilter.Text.Length
    End Sub

    Friend Sub FilterByGroup(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.FilterByGroup
        Dim oNewItem As New ProcessGroupDialog(moDatabase, moLanguage)
        ' The group picker opens on the selected row's group; on OK the filter switches to that
        ' group and the list refreshes, leaving mintFilterID unchanged.
        If oNewItem.SelectItem(moSelectionDialog, DatabaseSupport.ResolvePrcsDat(moDatabase, SelectedID).Prgp) Then
            menumFilter = FilterType.FilterByGroup
            moPrcsGrp = oNewItem.PrcsGrp
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

    Friend Sub FilterByLocation(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.FilterByLocation
        Dim oNewItem As New LocationDialog(moDatabase, moLanguage)
        Dim eLoc As LocationDialog.LocationTypes
        ' Maps the current filter to a location level, so the picker opens where the user last
        ' filtered.
        Select Case menumFilter
            Case FilterType.FilterByCompany
                eLoc = LocationDialog.LocationTypes.Co
            Case FilterType.FilterByDivision
                eLoc = LocationDialog.LocationTypes.Div
            Case FilterType.FilterBySite
                eLoc = LocationDialog.LocationTypes.Site
            Case FilterType.FilterByDepartment
                eLoc = LocationDialog.LocationTypes.Dept
            Case FilterType.FilterByArea
                eLoc = LocationDialog.LocationTypes.Area
            Case FilterType.FilterByProcessUnit
                eLoc = LocationDialog.LocationTypes.Prut
                ' With no unit chosen yet, the picker starts from the current record's Prut.
                If mintFilterID = 0 Then mintFilterID = moPrcsDat.Prut
            Case Else
                eLoc = LocationDialog.LocationTypes.Prut
                ' With no location filter in force, the picker starts at the unit level on the
                ' current record's Prut.
                mintFilterID = moPrcsDat.Prut
        End Select
        ' The user may choose any level, so the chosen level is mapped back to a filter kind and
        ' its ID stored in mintFilterID.
        If oNewItem.SelectAnyLocation(moSelectionDialog, LocationDialog.LocationTypes.Prut, eLoc, mintFilterID) Then
            Select Case oNewItem.LocationType
                Case LocationDialog.LocationTypes.Co
                    menumFilter = FilterType.FilterByCompany
                    mintFilterID = DirectCast(oNewItem.Location, quameTo.CoInf).Co
                Case LocationDialog.LocationTypes.Div
                    menumFilter = FilterType.FilterByDivision
                    mintFilterID = DirectCast(oNewItem.Location, quameTo.DivInf).Div
                Case LocationDialog.LocationTypes.Site
                    menumFilter = FilterType.FilterBySite
                    mintFilterID = DirectCast(oNewItem.Location, quameTo.SiteInf).Site
                Case LocationDialog.LocationTypes.Dept
                    menumFilter = FilterType.FilterByDepartment
                    mintFilterID = DirectCast(oNewItem.Location, quameTo.DeptInf).Dept
                Case LocationDialog.LocationTypes.Area
                    menumFilter = FilterType.FilterByArea
                    mintFilterID = DirectCast(oNewItem.Location, quameTo.AreaInf).Area
                Case LocationDialog.LocationTypes.Prut
                    menumFilter = FilterType.FilterByProcessUnit
                    mintFilterID = DirectCast(oNewItem.Location, quameTo.PrcsUnt).Prut
            End Select
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

    Friend Sub FilterByNone() Implements dlgListSelect1_Callback.FilterByNone
        ' Clearing the filter falls back to the group filter under LockGroup, so a locked list
        ' never shows other groups.
        menumFilter = IIf(LockGroup, FilterType.FilterByGroup, FilterType.FilterNone)
        moSelectionDialog.mnuRefresh.PerformClick()
    End Sub

    Friend ReadOnly Property AllowFilterByLocation() As Boolean Implements dlgListSelect1_Callback.AllowFilterByLocation
        Get
            ' Location filtering is always offered to the list dialog.
            Return True
        End Get
    End Property

    Friend Sub SelectGroup() Implements dlgProperties2_Callback.SelectGroup
        Dim oNewItem As New ProcessGroupDialog(moDatabase, moLanguage)

        oNewItem.PrcsGrp = moPrcsGrp
        ' The picker opens on the current group. On OK only moPrcsGrp and the text box change; the
        ' record changes only when Save runs.
        If oNewItem.SelectItem(moPropertiesDialog) Then
            moPrcsGrp = oNewItem.PrcsGrp
            moPropertiesDialog.txtGroup.Text = moPrcsGrp.Name
        End If
    End Sub

    Friend Sub SelectCategory() Implements dlgProperties2_Callback.SelectCategory
        Dim oNewItem As New LocationDialog(moDatabase, moLanguage)

        ' Works like SelectGroup but for the unit: the picker starts at the current Prut, and Save
        ' writes the chosen unit's Prut.
        If oNewItem.SelectCategory(moPropertiesDialog, LocationDialog.LocationTypes.Prut, moPrcsUnt.Prut) Then
            moPrcsUnt = oNewItem.Location
            moPropertiesDialog.txtLocation.Text = DatabaseSupport.ResolveLocationText(moDatabase, moPrcsUnt)
            moPropertiesDialog.txtLocation.SelectionStart = moPropertiesDialog.txtLocation.Text.Length
        End If
    End Sub

    ''' <summary>
    ''' Scans every record in moPrcsDat for the given Prcs; an empty set yields False.
    ''' </summary>
    Private Function IsSelected(ByVal ID As Integer) As Boolean
        'Return true if the specified ID is one of those selcted

        With moPrcsDat
            If .FirstRec Then
                Do
                    If .Prcs = ID Then Return True
                Loop While .NextRec
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds moPrcsDat from the selected rows, taking each record from moPrcsDatList instead of
    ''' rereading the database.
    ''' </summary>
    Public Sub ItemSelectionChanged() Implements dlgListSelect1_Callback.ItemSelectionChanged
        'Update moPrcsDat to the list of selected recs
        Dim lvwItem As ListViewItem

        With moPrcsDat
            .Clear()
            For Each lvwItem In moSelectionDialog.lvwList.Items
                If lvwItem.Selected Then
                    ' GoToListItem leaves moPrcsDatList on the matching record, which is the one
                    ' AddRec then takes; rows not found in the loaded list are skipped.
                    If GoToListItem(lvwItem.Tag) Then .AddRec(moPrcsDatList)
                End If
            Next lvwItem
        End With
    End Sub

    Private Function GoToListItem(ByVal ID As Integer) As Boolean
        'Return true if the specified ID is one of those listed in a recordset

        With moPrcsDatList
            ' Stops on the first record whose Prcs matches and returns True; when nothing matches,
            ' or the list is empty, it returns False.
            If .FirstRec Then
                Do
                    If ID = .Prcs Then Return True
                Loop While .NextRec
            End If
        End With
        Return False
    End Function

    Private Enum FilterType
        FilterNone
        FilterByGroup
        FilterByProcessUnit
        FilterByArea
        FilterByDepartment
        FilterBySite
        FilterByDivision
        FilterByCompany
    End Enum

    ''' <summary>
    ''' How mintFilterID is read depends on menumFilter: it holds a Co, Div, Site, Dept, Area or
    ''' Prut value to match.
    ''' </summary>
    Private menumFilter As FilterType = FilterType.FilterNone
    Private mintFilterID As Integer

    Private moSelectionDialog As dlgListSelect1
    Private moPropertiesDialog As dlgProperties2

    Private moDatabase As quameTo.Database
    Private moPrcsDat As quameTo.PrcsDat
    ''' <summary>
    ''' Filled by Refresh and used by ItemSelectionChanged to look up selected rows.
    ''' </summary>
    Private moPrcsDatList As quameTo.PrcsDat
    ''' <summary>
    ''' Group and unit start as new empty objects, so reading their fields before the first lookup
    ''' does not hit Nothing.
    ''' </summary>
    Private moPrcsGrp As New quameTo.PrcsGrp
    Private moPrcsUnt As New quameTo.PrcsUnt
    ''' <summary>
    ''' Once set, whether by the caller or by a default, the title stays for later dialogs on the
    ''' same instance.
    ''' </summary>
    Public DialogTitle As String

    Private moLanguage As BelviMex.Globalization.Language
    Private mintGroupID As Integer = 0

    Public AllowMultiSelect As Boolean = False
    Public LockGroup As Boolean = False

    '********************************************************************************
    'Class Specific Functions
    '********************************************************************************
    Public Sub New(ByVal Database As Object, ByVal Language As Language)
        moDatabase = DatabaseSupport.ResolveDatabase(Database)
        moLanguage = Language
        ' A missing Language is replaced with New Language(True), so moLanguage.Text can be called
        ' without a null check.
        If moLanguage Is Nothing Then moLanguage = New Language(True)
    End Sub

End Class
