' Wraps two dialogs for the part table: a properties dialog that adds or edits one part, and a
' list dialog that picks one or more parts. Callers set DialogTitle, LockGroup, AllowMultiSelect
' or PartDat, then call AddItem, EditItem or SelectItem. While those dialogs are modal, they call
' back into this class: the properties dialog calls Save, SelectGroup and SelectCategory, and the
' list dialog calls Refresh, Add, Edit, ItemSelectionChanged and the filter methods. moPartDat
' holds the current or selected records. moPartGrp and moDivInf serve as the values Save writes in
' properties mode and as the filter values in list mode.
Imports System.Windows.Forms
Imports BelviMex
Imports BelviMex.Globalization
Imports BelviMex.Interop
Public Class PartDialog
    Implements dlgListSelect1_Callback, dlgProperties2_Callback

#Region "Declarations"

    ''' <summary>
    ''' Chooses which restriction Refresh applies to the part query. FilterByCompany is applied by
    ''' checking each part's division in code, not by a WHERE flag on the part query.
    ''' </summary>
    Private Enum FilterType
        FilterNone
        FilterByGroup
        FilterByDivision
        FilterByCompany
    End Enum

    ''' <summary>
    ''' Set by the filter callbacks and forced to FilterByGroup when LockGroup is on. Otherwise it
    ''' keeps its last value across calls on the same instance.
    ''' </summary>
    Private menumFilter As FilterType = FilterType.FilterNone

    Private moSelectionDialog As dlgListSelect1
    Private moPropertiesDialog As dlgProperties2
    Private moDatabase As quameTo.Database
    Private moPartDat As quameTo.PartDat
    ''' <summary>
    ''' Result set of the latest Refresh. ItemSelectionChanged and GoToListItem look IDs up only in
    ''' this list.
    ''' </summary>
    Private moPartDatList As quameTo.PartDat
    Private moPartGrp As New quameTo.PartGrp
    Private moDivInf As New quameTo.DivInf
    ''' <summary>
    ''' Each entry point fills in a default title only when this is empty. Once set, the title stays
    ''' for any later call on the same instance.
    ''' </summary>
    Public DialogTitle As String

    Private moLanguage As Language
    Private mintGroupID As Integer = 0

    Public AllowMultiSelect As Boolean = False
    Public LockGroup As Boolean = False


#End Region

#Region "Constructor"

    ''' <summary>
    ''' DatabaseSupport.ResolveDatabase turns the Database argument into the typed database that
    ''' every query here uses. A Nothing language is replaced with New Language(True).
    ''' </summary>
    Public Sub New(ByVal Database As Object, ByVal Language As Language)
        moDatabase = DatabaseSupport.ResolveDatabase(Database)
        moLanguage = Language

        If moLanguage Is Nothing Then
            moLanguage = New Language(True)
        End If
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' The getter creates an empty record with factor 1 when none exists, so AddItem and
    ''' ShowPropertiesDialog always have a record to read. The setter stores whatever
    ''' CloneTableObject returns for the value.
    ''' </summary>
    Public Property PartDat() As Object
        Get
            If moPartDat Is Nothing Then
                moPartDat = New quameTo.PartDat
                moPartDat.Fctr = 1&
            End If

            Return moPartDat
        End Get
        Set(ByVal value As Object)
            moPartDat = DatabaseSupport.CloneTableObject(value)
        End Set
    End Property

#End Region

#Region "Methods (public)"

#Region "Add Item"

    ''' <summary>
    ''' Forces Part to 0, so Save takes its new-record branch. Any group, division and factor
    ''' already in PartDat become the defaults shown in the dialog.
    ''' </summary>
    Public Function AddItem(ByVal Form As Form) As Boolean
        DatabaseSupport.ResolveDatabase(moDatabase)

        CType(PartDat, quameTo.PartDat).Part = 0
        moDivInf = DatabaseSupport.ResolveDivInf(moDatabase, moPartDat.Div)

        If DialogTitle = "" Then
            DialogTitle = moLanguage.Text("84|Part: ") + moLanguage.Text("391|Add")
        End If

        Return ShowPropertiesDialog(Form)
    End Function

#End Region

#Region "Edit Item"

    ''' <summary>
    ''' With a Part of 0, the record already in PartDat is edited; a nonzero Part loads that record
    ''' first. If the resulting record still has Part 0, InvalidItemException is thrown before any
    ''' dialog opens.
    ''' </summary>
    Public Function EditItem(ByVal Form As Form, ByVal Part As Integer) As Boolean
        DatabaseSupport.ResolveDatabase(moDatabase)

        If Part <> 0 Then PartDat = DatabaseSupport.ResolvePartDat(moDatabase, Part)
        If CType(PartDat, quameTo.PartDat).Part = 0 Then Throw New PF4DialogExceptions.InvalidItemException

        If DialogTitle = "" Then
            DialogTitle = moLanguage.Text("84|Part: ") & moLanguage.Text("339|Edit") & " (" & CType(PartDat, quameTo.PartDat).Name & ")"
        End If

        Return ShowPropertiesDialog(Form)
    End Function

#End Region

#Region "Select Item (Multi-Select)"

    ''' <summary>
    ''' Loads this part into moPartDat so that IsSelected marks it as selected when the list is
    ''' filled.
    ''' </summary>
    Public Function SelectItem(ByVal Form As Form, ByVal Part As Integer) As Boolean
        moPartDat = DatabaseSupport.ResolvePartDat(moDatabase, Part)
        Return SelectItem(Form)
    End Function

    ''' <summary>
    ''' Shows the list modally. On OK, every selected row's Tag (a part ID) is resolved and appended
    ''' to a fresh multi-record PartDat, so with multi-select the caller walks several records. On
    ''' cancel, PartDat keeps whatever ItemSelectionChanged last built.
    ''' </summary>
    Public Function SelectItem(ByVal Form As Form) As Boolean
        moSelectionDialog = New dlgListSelect1(Me, moLanguage)

        Dim oTemp As quameTo.PartDat

        ' The incoming record's group becomes the title suffix and, with LockGroup, the fixed
        ' filter.
        With CType(PartDat, quameTo.PartDat)
            moPartGrp = DatabaseSupport.ResolvePartGrp(moDatabase, .Ptgp)
        End With

        If DialogTitle = "" Then
            DialogTitle = moLanguage.Text("84|Part: ") + moLanguage.Text("2450|Select")
            If LockGroup Then DialogTitle &= " (" & moPartGrp.Name & ")"
        End If
        moSelectionDialog.Text = DialogTitle

        If LockGroup Then menumFilter = FilterType.FilterByGroup

        moSelectionDialog.LockFilterItems(False, LockGroup)
        moSelectionDialog.lvwList.MultiSelect = AllowMultiSelect

        moSelectionDialog.ShowDialog()

        If moSelectionDialog.DialogResult = DialogResult.OK Then
            oTemp = New quameTo.PartDat
            ' Each Tag holds the part ID that Refresh passed to AddListItem.
            For Each oItem As ListViewItem In moSelectionDialog.lvwList.Items
                If oItem.Selected = True Then
                    oTemp.AddRec(DatabaseSupport.ResolvePartDat(moDatabase, CType(oItem.Tag, Integer)))
                End If
            Next
            PartDat = oTemp
            moSelectionDialog.Dispose()
            Return True
        End If

        moSelectionDialog.Dispose()
        Return False
    End Function

#End Region

#End Region

#Region "Methods (private)"

#Region "Show Properties Dialog"

    ''' <summary>
    ''' Fills the fields from the current PartDat, resolving the group name and the location text
    ''' from their IDs. Returns True only when the dialog closes with OK; Save runs inside this
    ''' modal call. The dialog is disposed in Finally, even on an exception.
    ''' </summary>
    Private Function ShowPropertiesDialog(ByVal Form As Form) As Boolean
        moPropertiesDialog = New dlgProperties2(Me, moLanguage)
        moPropertiesDialog.Text = DialogTitle
        ' With LockGroup set, the group button is disabled, so Save always writes the original
        ' group.
        moPropertiesDialog.bnGroup.Enabled = Not LockGroup

        With CType(PartDat, quameTo.PartDat)
            moPartGrp = DatabaseSupport.ResolvePartGrp(moDatabase, .Ptgp)
            moPropertiesDialog.txtGroup.Text = moPartGrp.Name

            moDivInf = DatabaseSupport.ResolveDivInf(moDatabase, .Div)
            moPropertiesDialog.txtLocation.Text = DatabaseSupport.ResolveLocationText(moDatabase, moDivInf)
            ' Puts the caret at the end so the tail of a long location path stays visible.
            moPropertiesDialog.txtLocation.SelectionStart = moPropertiesDialog.txtLocation.Text.Length

            moPropertiesDialog.txtName.Text = .Name
            moPropertiesDialog.txtDescription.Text = .Text
            moPropertiesDialog.txtAbbreviation.Text = .Abbr
            moPropertiesDialog.txtFactor.Text = .Fctr
        End With

        Try
            Return moPropertiesDialog.ShowDialog(Form) = DialogResult.OK
        Finally
            moPropertiesDialog.Dispose()
        End Try
    End Function

#End Region

#Region "Name Already Exists?"

    ''' <summary>
    ''' Looks for an exact name match in the part table and shows an error box when one is found.
    ''' The caller then abandons the save.
    ''' </summary>
    Private Function NameAlreadyExists(ByVal Name As String) As Boolean
        Dim oTemp As New quameTo.PartDat

        oTemp.Name = Name
        oTemp.NameFlag() = quameTo.SQLFlagConstants.WhereEqual

        If oTemp.Find(moDatabase) Then
            MsgBox(moLanguage.Text("6580|Name already exists: ") & Name, MsgBoxStyle.Critical, DialogTitle)
            Return True
        End If

        Return False
    End Function

#End Region

#Region "Save"

    ''' <summary>
    ''' Builds a new record from a copy of moPartDat with the edited fields. A factor that does not
    ''' parse falls back to 1: "abc" gives 1, "2.5" gives 2.5 under the current culture's number
    ''' format. PartDat is replaced only after the database call succeeds.
    ''' </summary>
    Friend Function Save() As Object Implements dlgProperties2_Callback.Save
        Dim dFctr As Double

        If Double.TryParse(moPropertiesDialog.txtFactor.Text, dFctr) = False Then dFctr = 1&

        Dim oPartDat As New quameTo.PartDat
        ' Copying the current record first carries Part and any fields the dialog does not edit
        ' into the record that gets saved.
        oPartDat.AddRec(moPartDat)

        oPartDat.Ptgp = moPartGrp.Ptgp
        oPartDat.Div = moDivInf.Div
        oPartDat.Name = moPropertiesDialog.txtName.Text
        oPartDat.Text = moPropertiesDialog.txtDescription.Text
        oPartDat.Abbr = moPropertiesDialog.txtAbbreviation.Text
        oPartDat.Fctr = dFctr

        ' A Part of 0 means a new record: reject a duplicate name, then insert it.
        If oPartDat.Part = 0 Then
            'This is a new Part...
            If NameAlreadyExists(oPartDat.Name) Then Return False
            If oPartDat.Add(moDatabase) = False Then Return False
            PartDat = oPartDat
        Else
            'This is an existing Part...
            If oPartDat.Name <> moPartDat.Name OrElse oPartDat.Text <> moPartDat.Text OrElse oPartDat.Abbr <> moPartDat.Abbr OrElse oPartDat.Fctr <> moPartDat.Fctr Then
                ' The duplicate check runs only when the name changes ignoring case. Renaming
                ' "bolt" to "Bolt" skips it, while "Bolt" to "Nut" queries for "Nut".
                If String.Compare(oPartDat.Name, moPartDat.Name, True) <> 0 Then
                    If NameAlreadyExists(oPartDat.Name) Then Return False
                End If
            End If
            ' The WhereEqual flag on Part makes Edit update the row with this record's key.
            oPartDat.PartFlag = quameTo.SQLFlagConstants.WhereEqual
            If oPartDat.Edit(moDatabase) Then
                PartDat = oPartDat
            Else
                Return False
            End If
        End If

        Return True
    End Function

#End Region

#Region "Add"

    ''' <summary>
    ''' Opens a second PartDialog to add a part. It seeds group, division and factor from the
    ''' selected row's part, or, when nothing is selected and a group filter or lock is active, the
    ''' filter's group; the factor defaults to 1. On success, moPartDat becomes the new part so the
    ''' refreshed list marks it as selected.
    ''' </summary>
    Friend Sub Add(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.Add
        Dim oPartDialog As New PartDialog(moDatabase, moLanguage)
        Dim PartDatTemp As New quameTo.PartDat
        PartDatTemp.Fctr = 1

        If SelectedID > 0 Then
            Dim oTemp As quameTo.PartDat = DatabaseSupport.ResolvePartDat(moDatabase, SelectedID)
            PartDatTemp.Ptgp = oTemp.Ptgp
            PartDatTemp.Div = oTemp.Div
            PartDatTemp.Fctr = oTemp.Fctr
        ElseIf menumFilter = FilterType.FilterByGroup Or LockGroup Then
            PartDatTemp.Ptgp = moPartGrp.Ptgp
        End If

        oPartDialog.PartDat = PartDatTemp

        oPartDialog.LockGroup = LockGroup

        If oPartDialog.AddItem(moSelectionDialog) Then
            moPartDat.Clear()
            moPartDat.AddRec(CType(oPartDialog.PartDat, quameTo.PartDat))
            ' Clicking the list's refresh menu item reloads the rows after the change.
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

#End Region

#Region "Edit"

    ''' <summary>
    ''' A SelectedID of 0 reaches EditItem with a fresh record whose Part is 0, so it throws
    ''' InvalidItemException.
    ''' </summary>
    Friend Sub Edit(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.Edit
        Dim oPartDialog As New PartDialog(moDatabase, moLanguage)

        oPartDialog.LockGroup = LockGroup

        If oPartDialog.EditItem(moSelectionDialog, SelectedID) Then
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

#End Region

#Region "Refresh"

    ''' <summary>
    ''' Queries up to 10000 parts ordered by name, adding a WHERE clause on group or division to
    ''' match the filter. For the company filter, it loads up to 1000 of the company's divisions and
    ''' keeps only the parts whose Div is among them. Each kept part is added as a row, marked
    ''' selected when it is in moPartDat.
    ''' </summary>
    Friend Sub Refresh() Implements dlgListSelect1_Callback.Refresh
        moPartDatList = New quameTo.PartDat
        moPartDatList.Buffer = 10000
        moPartDatList.NameFlag = quameTo.SQLFlagConstants.OrderByAscending

        SetFilterText()

        If menumFilter = FilterType.FilterByGroup Or LockGroup Then
            moPartDatList.Ptgp = moPartGrp.Ptgp
            moPartDatList.PtgpFlag = quameTo.SQLFlagConstants.WhereEqual
        End If

        If menumFilter = FilterType.FilterByDivision Then
            moPartDatList.Div = moDivInf.Div
            moPartDatList.DivFlag = quameTo.SQLFlagConstants.WhereEqual
        End If

        Dim bFound As Boolean
        If moPartDatList.Find(moDatabase) Then
            Dim oDivInfList As New quameTo.DivInf

            If menumFilter = FilterType.FilterByCompany Then
                oDivInfList.Buffer = 1000
                oDivInfList.Co = moDivInf.Co
                oDivInfList.CoFlag = 17
                oDivInfList.Find(moDatabase)
            End If

            ' Do...Loop While handles the first record that Find positioned on before NextRec
            ' advances.
            Do
                If menumFilter = FilterType.FilterByCompany Then 'If ByCompany, verify that list part belongs to a Div. in current company.
                    bFound = False
                    ' The division list is rescanned from the start for each part, so the cost is
                    ' parts times divisions.
                    oDivInfList.FirstRec()
                    Do
                        If moPartDatList.Div = oDivInfList.Div Then
                            bFound = True
                            Exit Do
                        End If
                    Loop While oDivInfList.NextRec
                    ' Jumps to the loop condition, so a part outside the company gets no row.
                    If bFound = False Then GoTo Skip
                End If

                moSelectionDialog.AddListItem(moPartDatList.Part, moPartDatList.Name, moPartDatList.Text, moPartDatList.Abbr, IsSelected(moPartDatList.Part))
Skip:
            Loop While moPartDatList.NextRec()
        End If
    End Sub

    ''' <summary>
    ''' If resolving a name throws, the filter box is left empty and the list still refreshes.
    ''' </summary>
    Private Sub SetFilterText()
        Try
            If menumFilter = FilterType.FilterByGroup Then
                moSelectionDialog.txtFilter.Text = moLanguage.Text("4034|Family: ") & moPartGrp.Name
            ElseIf menumFilter = FilterType.FilterByDivision Then
                moSelectionDialog.txtFilter.Text = moLanguage.Text("3971|Division: ") & DatabaseSupport.ResolveLocationText(moDatabase, moDivInf)
            ElseIf menumFilter = FilterType.FilterByCompany Then
                moSelectionDialog.txtFilter.Text = moLanguage.Text("111|Company: ") & DatabaseSupport.ResolveCoInf(moDatabase, moDivInf.Co).Name
            Else
                moSelectionDialog.txtFilter.Text = moLanguage.Text("2602|<all items>")
            End If
        Catch ex As Exception
            moSelectionDialog.txtFilter.Text = ""
        End Try
    End Sub

#End Region

#Region "Filter By..."

    ''' <summary>
    ''' Opens the group picker on the selected part's group. Choosing a group switches to group
    ''' filtering.
    ''' </summary>
    Friend Sub FilterByGroup(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.FilterByGroup
        Dim oDlg As New PartGroupDialog(moDatabase, moLanguage)

        If oDlg.SelectItem(moSelectionDialog, (DatabaseSupport.ResolvePartDat(moDatabase, SelectedID)).Ptgp) Then
            menumFilter = FilterType.FilterByGroup
            moPartGrp = CType(oDlg.PartGrp, quameTo.PartGrp)
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' The picker starts on the current company when a company filter is active, otherwise on the
    ''' current division. A chosen company sets only moDivInf.Co, because Refresh's company filter
    ''' reads nothing else.
    ''' </summary>
    Friend Sub FilterByLocation(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.FilterByLocation
        Dim oDlg As New LocationDialog(moDatabase, moLanguage)
        Dim eLocType As LocationDialog.LocationTypes = LocationDialog.LocationTypes.Div
        Dim intID As Integer = moDivInf.Div

        If menumFilter = FilterType.FilterByCompany Then
            eLocType = LocationDialog.LocationTypes.Co
            intID = moDivInf.Co
        End If

        If oDlg.SelectAnyLocation(moSelectionDialog, LocationDialog.LocationTypes.Div, eLocType, intID) Then
            Select Case oDlg.LocationType
                Case LocationDialog.LocationTypes.Co
                    menumFilter = FilterType.FilterByCompany
                    moDivInf.Co = CType(oDlg.Location, quameTo.CoInf).Co
                Case LocationDialog.LocationTypes.Div
                    menumFilter = FilterType.FilterByDivision
                    moDivInf = CType(oDlg.Location, quameTo.DivInf)
            End Select

            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

#End Region

#Region "Filter By None"

    Friend Sub FilterByNone() Implements dlgListSelect1_Callback.FilterByNone

        ' With LockGroup set, clearing the filter falls back to the locked group, so the
        ' restriction is never dropped.
        menumFilter = CType(IIf(LockGroup, FilterType.FilterByGroup, FilterType.FilterNone), FilterType)
        moSelectionDialog.mnuRefresh.PerformClick()

    End Sub

#End Region

    ''' <summary>
    ''' The list dialog is always told that location filtering is available.
    ''' </summary>
    Friend ReadOnly Property AllowFilterByLocation As Boolean Implements dlgListSelect1_Callback.AllowFilterByLocation
        Get
            Return True
        End Get
    End Property


#Region "Select Group"

    ''' <summary>
    ''' The group chosen here stays in moPartGrp until Save writes its Ptgp into the record.
    ''' </summary>
    Friend Sub SelectGroup() Implements dlgProperties2_Callback.SelectGroup
        Dim oDlg As New PartGroupDialog(moDatabase, moLanguage)
        oDlg.PartGrp = moPartGrp
        If oDlg.SelectItem(moPropertiesDialog) Then
            moPartGrp = CType(oDlg.PartGrp, quameTo.PartGrp)
            moPropertiesDialog.txtGroup.Text = moPartGrp.Name
        End If
    End Sub

#End Region

#Region "Select Category"

    ''' <summary>
    ''' The picker is limited to divisions. The chosen division replaces moDivInf, whose Div is what
    ''' Save writes.
    ''' </summary>
    Friend Sub SelectCategory() Implements dlgProperties2_Callback.SelectCategory
        Dim oDlg As New LocationDialog(moDatabase, moLanguage)
        If oDlg.SelectCategory(moPropertiesDialog, LocationDialog.LocationTypes.Div, moDivInf.Div) Then
            moDivInf = CType(oDlg.Location, quameTo.DivInf)
            moPropertiesDialog.txtLocation.Text = DatabaseSupport.ResolveLocationText(moDatabase, moDivInf)
            moPropertiesDialog.txtLocation.SelectionStart = moPropertiesDialog.txtLocation.Text.Length
        End If
    End Sub

    ''' <summary>
    ''' Scans moPartDat's records linearly. When moPartDat is empty, FirstRec fails and the result
    ''' is False.
    ''' </summary>
    Private Function IsSelected(ByVal ID As Integer) As Boolean
        With moPartDat
            If .FirstRec() Then
                Do
                    If .Part = ID Then Return True
                Loop While .NextRec()
            End If
        End With

        Return False
    End Function

#End Region

#End Region

#Region "Delegates"

    ''' <summary>
    ''' Rebuilds moPartDat from the list's current selection, using records already in moPartDatList
    ''' rather than querying the database. A selected ID missing from that list is dropped.
    ''' </summary>
    Public Sub ItemSelectionChanged() Implements dlgListSelect1_Callback.ItemSelectionChanged
        With moPartDat
            .Clear()
            For Each oItem As ListViewItem In moSelectionDialog.lvwList.Items
                If oItem.Selected = True Then
                    If GoToListItem(CType(oItem.Tag, Integer)) Then .AddRec(moPartDatList)
                End If
            Next
        End With
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' On True, moPartDatList is left positioned on the matching record, which is the one AddRec
    ''' then copies. When no record matches, the function ends without a Return and yields False.
    ''' </summary>
    Private Function GoToListItem(ByVal ID As Integer) As Boolean
        If moPartDatList.FirstRec Then
            Do
                If ID = moPartDatList.Part Then Return True
            Loop While moPartDatList.NextRec
        End If
    End Function

#End Region

End Class
