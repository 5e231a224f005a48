' Wraps two shared dialogs for shift records: a list selection dialog and a properties dialog, and
' acts as the callback for both. Callers create it with a database and a language, may set
' DialogTitle, AllowMultiSelect and LockGroup, then call AddItem, EditItem or SelectItem and read
' the outcome back through ShftDat. While the list is open it calls Refresh, Add, Edit, the filter
' methods and ItemSelectionChanged; while the properties dialog is open it calls Save and
' SelectCategory. moShftDat holds the current record or selected set, moShftDatList holds the rows
' from the last Refresh, and moShftGrp holds the group used both as filter and as the record's
' category.
Imports System.Windows.Forms

Public Class ShiftDialog
    Implements dlgListSelect1_Callback, dlgProperties1_Callback

    Private Enum FilterType
        FilterNone
        FilterByGroup
    End Enum
    ''' <summary>
    ''' Decides whether Refresh limits rows to moShftGrp's group; LockGroup forces that limit
    ''' whatever this holds.
    ''' </summary>
    Private menumFilter As FilterType = FilterType.FilterNone
    Private moSelectionDialog As dlgListSelect1 'main selection dialog
    Private moPropertiesDialog As dlgProperties1
    Private moDatabase As Interop.quameTo.Database
    Private moShftDat As Interop.quameTo.ShftDat 'current record
    ''' <summary>
    ''' Rows loaded by the latest Refresh; ItemSelectionChanged copies records out of it, so Refresh
    ''' must have run first.
    ''' </summary>
    Private moShftDatList As Interop.quameTo.ShftDat
    ''' <summary>
    ''' Resolved from the current record's Shgp in SelectItem and ShowPropertiesDialog, replaced by
    ''' FilterByGroup or SelectCategory, and written into the record by Save.
    ''' </summary>
    Private moShftGrp As New Interop.quameTo.ShftGrp
    Public DialogTitle As String
    Private moLanguage As Globalization.Language
    Private mintGroupID As Integer = 0
    Public AllowMultiSelect As Boolean = False
    ''' <summary>
    ''' When True, FilterByNone keeps the group filter, the category button is disabled and the
    ''' selection title shows the group name.
    ''' </summary>
    Public LockGroup As Boolean = False 'for view by group


    Public Sub New(ByVal Database As Object, ByVal Language As Globalization.Language)
        moDatabase = DatabaseSupport.ResolveDatabase(Database)
        moLanguage = Language
        ' Falls back to a new Language(True) when the caller passes none.
        If (moLanguage Is Nothing) Then
            moLanguage = New Globalization.Language(True)
        End If
    End Sub

    '=========================================
    'Public Interface
    '=========================================

    Public Property ShftDat() As Object
        Get
            ' Creates an empty record with a factor of 1 on first read, so the dialogs never see
            ' Nothing and new shifts default to factor 1.
            If moShftDat Is Nothing Then
                moShftDat = New Interop.quameTo.ShftDat
                moShftDat.Fctr = 1
            End If
            Return moShftDat
        End Get
        Set(ByVal Value As Object)
            moShftDat = DatabaseSupport.CloneTableObject(Value)
        End Set
    End Property

    Public Function AddItem(ByVal Form As Form) As Boolean
        Dim oDatabase As Interop.quameTo.Database
        oDatabase = DatabaseSupport.ResolveDatabase(moDatabase)

        ' A Shft of 0 marks the record as new, so Save takes the Add branch; fields preset by the
        ' caller, such as group and factor, are kept.
        CType(ShftDat, Interop.quameTo.ShftDat).Shft = 0
        If DialogTitle = "" Then
            DialogTitle = moLanguage.Text("93|Shift: ") & moLanguage.Text("391|Add")
        End If

        Return ShowPropertiesDialog(Form)
    End Function

    Public Overloads Function EditItem(ByVal Form As Form, ByVal Shft As Integer) As Boolean
        Dim oDatabase As Interop.quameTo.Database
        oDatabase = DatabaseSupport.ResolveDatabase(moDatabase)

        ' With Shft 0 the record already held in ShftDat is edited; if that record's Shft is 0, an
        ' InvalidItemException is thrown instead of opening the dialog.
        If Shft <> 0 Then
            ShftDat = DatabaseSupport.ResolveShftDat(moDatabase, Shft)
        End If
        If CType(ShftDat, Interop.quameTo.ShftDat).Shft = 0 Then
            Throw New PF4DialogExceptions.InvalidItemException
        End If

        If DialogTitle = "" Then
            DialogTitle = moLanguage.Text("93|Shift: ") & moLanguage.Text("339|Edit") & " (" & CType(ShftDat, Interop.quameTo.ShftDat).Name & ")"
        End If

        Return ShowPropertiesDialog(Form)
    End Function

    Public Overloads Function SelectItem(ByVal Form As Form, ByVal Shft As Integer) As Boolean
        ' Preloads the current record so IsSelected marks it when the list first fills, and so its
        ' group becomes the starting filter group.
        moShftDat = DatabaseSupport.ResolveShftDat(moDatabase, Shft)
        Return SelectItem(Form)
    End Function

    Public Overloads Function SelectItem(ByVal Form As Form) As Boolean
        moSelectionDialog = New dlgListSelect1(Me, moLanguage)
        With CType(ShftDat, Interop.quameTo.ShftDat)
            moShftGrp = DatabaseSupport.ResolveShftGrp(moDatabase, .Shgp)
        End With

        If DialogTitle = "" Then
            DialogTitle = moLanguage.Text("93|Shift: ") & moLanguage.Text("2450|Select")
            If LockGroup Then
                DialogTitle = DialogTitle & " (" & moShftGrp.Name & ")"
            End If
        End If

        moSelectionDialog.Text = DialogTitle

        If LockGroup Then
            menumFilter = FilterType.FilterByGroup
        End If
        moSelectionDialog.LockFilterItems(False, LockGroup)
        moSelectionDialog.lvwList.MultiSelect = AllowMultiSelect

        ' Blocks until closed; meanwhile the list dialog calls Refresh, Add, Edit and the filter
        ' methods on this instance.
        moSelectionDialog.ShowDialog()

        ' On OK each selected row is looked up again by the ID in its Tag and appended to one
        ' multi-record ShftDat, so with AllowMultiSelect the result holds several records; with no
        ' row selected it is an empty set and True is still returned.
        If moSelectionDialog.DialogResult = DialogResult.OK Then
            Dim oShftDat As New Interop.quameTo.ShftDat
            For Each oItem As ListViewItem In moSelectionDialog.lvwList.Items
                If oItem.Selected Then
                    oShftDat.AddRec(DatabaseSupport.ResolveShftDat(moDatabase, oItem.Tag))
                End If
            Next
            ShftDat = oShftDat
            moSelectionDialog.Dispose()
            Return True
        Else
            moSelectionDialog.Dispose()
            Return False
        End If
    End Function

    '=========================================
    'Private Helper Methods
    '=========================================

    Private Function ShowPropertiesDialog(ByVal Form As Form) As Boolean
        ' Fills the fields from the current record and its group; the dialog calls Save while
        ' open, and True is returned only when it closes with OK.
        moPropertiesDialog = New dlgProperties1(Me, moLanguage)
        With moPropertiesDialog
            .CateogryType = dlgProperties1.CategoryTypes.Group
            .Text = DialogTitle
            .bnCategory.Enabled = Not LockGroup
        End With

        With CType(ShftDat, Interop.quameTo.ShftDat)
            moShftGrp = DatabaseSupport.ResolveShftGrp(moDatabase, .Shgp)
            moPropertiesDialog.txtCategory.Text = moShftGrp.Name
            ' Puts the caret at the end of the group name.
            moPropertiesDialog.txtCategory.SelectionStart = moShftGrp.Name.Length
            moPropertiesDialog.txtName.Text = .Name
            moPropertiesDialog.txtDescription.Text = .Text
            moPropertiesDialog.txtAbbreviation.Text = .Abbr
            moPropertiesDialog.txtFactor.Text = .Fctr
        End With

        Try
            Return (moPropertiesDialog.ShowDialog(Form) = DialogResult.OK)
        Finally
            ' Disposed in Finally, so it is released even if ShowDialog throws.
            moPropertiesDialog.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Looks up a record with exactly this name; if found, shows an error box and returns True. The
    ''' local moShftDat hides the field, so the current record is left alone.
    ''' </summary>
    Private Function NameAlreadyExists(ByVal Name As String) As Boolean
        Dim moShftDat As New Interop.quameTo.ShftDat
        moShftDat.Name = Name
        moShftDat.NameFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        If moShftDat.Find(moDatabase) Then
            MsgBox(moLanguage.Text("6580|Name already exists: ") & Name, MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, DialogTitle)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Builds a new record from a copy of moShftDat plus the edited fields, adds or updates it, and
    ''' on success replaces ShftDat; each refusal returns False. A factor that will not parse
    ''' becomes 1, so "abc" gives 1 and "2.5" gives 2.5.
    ''' </summary>
    Friend Function Save() As Object Implements dlgProperties1_Callback.Save
        Dim dblFactor As Double

        If Not (Double.TryParse(moPropertiesDialog.txtFactor.Text, dblFactor)) Then
            dblFactor = 1
        End If

        Dim oShftDat As New Interop.quameTo.ShftDat

        With oShftDat
            ' Copying the current record carries over its Shft, which decides between Add and Edit
            ' below and is the key Edit matches on.
            .AddRec(moShftDat)
            .Shgp = moShftGrp.Shgp
            .Name = moPropertiesDialog.txtName.Text
            .Text = moPropertiesDialog.txtDescription.Text
            .Abbr = moPropertiesDialog.txtAbbreviation.Text
            .Fctr = dblFactor

            ' A new record is refused when its name already exists or the database Add fails.
            If .Shft = 0 Then
                If Not (NameAlreadyExists(.Name)) AndAlso .Add(moDatabase) Then
                    ShftDat = oShftDat
                Else
                    Return False
                End If
            Else
                ' The duplicate check runs only if a field changed and the name differs ignoring
                ' case, so renaming "Night" to "night" skips it; a change of group alone is not
                ' compared here but is still saved by Edit.
                If .Name <> Me.moShftDat.Name OrElse _
                  .Text <> Me.moShftDat.Text OrElse _
                  .Abbr <> Me.moShftDat.Abbr OrElse _
                  .Fctr <> Me.moShftDat.Fctr Then

                    'Just check for the name if something else changed and if it's
                    'not the same name incase they are saving without changes.
                    If String.Compare(.Name, Me.moShftDat.Name, True) <> 0 AndAlso NameAlreadyExists(.Name) Then
                        Return False
                    End If
                End If

                ' Makes Edit update the row whose Shft equals this record's.
                .ShftFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
                If .Edit(moDatabase) Then
                    ShftDat = oShftDat
                Else
                    Return False
                End If
            End If
        End With

        Return True

    End Function

    '=========================================
    'Private Events
    '=========================================

    Friend Sub Add(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.Add
        ' Opens a nested ShiftDialog; the new shift takes group and factor from the highlighted
        ' row if there is one, otherwise the filter group when filtering or locked, otherwise no
        ' group and factor 1.
        Dim dlgShift As New ShiftDialog(moDatabase, moLanguage)
        Dim oParentShftDat As New Interop.quameTo.ShftDat
        oParentShftDat.Fctr = 1
        If SelectedID > 0 Then
            With DatabaseSupport.ResolveShftDat(moDatabase, SelectedID)
                oParentShftDat.Shgp = .Shgp
                oParentShftDat.Fctr = .Fctr
            End With
        ElseIf menumFilter = FilterType.FilterByGroup Or LockGroup Then
            oParentShftDat.Shgp = moShftGrp.Shgp
        End If

        dlgShift.ShftDat = oParentShftDat
        dlgShift.LockGroup = LockGroup
        If dlgShift.AddItem(moSelectionDialog) Then
            ' The new shift becomes the selection, so the following Refresh highlights it through
            ' IsSelected.
            moShftDat = dlgShift.ShftDat 'set the selected shift 
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

    Friend Sub Edit(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.Edit
        Dim dlgShift As New ShiftDialog(moDatabase, moLanguage)
        dlgShift.LockGroup = LockGroup
        ' Only a successful save reloads the list; the selection is not changed.
        If dlgShift.EditItem(moSelectionDialog, SelectedID) Then
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

    Friend Sub Refresh() Implements dlgListSelect1_Callback.Refresh
        moShftDatList = New Interop.quameTo.ShftDat
        moShftDatList.Buffer = 10000
        ' Each Refresh builds a fresh query ordered by name ascending.
        moShftDatList.NameFlag = Interop.quameTo.SQLFlagConstants.OrderByAscending

        SetFilterText()

        Dim moSiteInf As Interop.quameTo.SiteInf = Nothing

        ' Limits rows to the filter group when filtering by group or when LockGroup is set.
        If menumFilter = FilterType.FilterByGroup Or LockGroup Then
            moShftDatList.Shgp = moShftGrp.Shgp
            moShftDatList.ShgpFlag = Interop.quameTo.SQLFlagConstants.WhereEqual
        End If

        If moShftDatList.Find(moDatabase) Then
            Do
                ' Each row gets its selected state from IsSelected; the rows stay in moShftDatList
                ' for GoToListItem.
                moSelectionDialog.AddListItem(moShftDatList.Shft, moShftDatList.Name, _
                                    moShftDatList.Text, moShftDatList.Abbr, IsSelected(moShftDatList.Shft))
            Loop While moShftDatList.NextRec

        End If
    End Sub

    Private Sub SetFilterText()
        Try
            Select Case menumFilter
                Case FilterType.FilterByGroup
                    moSelectionDialog.txtFilter.Text = moLanguage.Text("4034|Family: ") & moShftGrp.Name
                Case Else
                    moSelectionDialog.txtFilter.Text = moLanguage.Text("2602|<all items>")
            End Select
        Catch oex As Exception
            moSelectionDialog.txtFilter.Text = ""
        End Try
        moSelectionDialog.txtFilter.SelectionStart = moSelectionDialog.txtFilter.Text.Length
    End Sub

    Friend Sub FilterByGroup(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.FilterByGroup
        Dim dlgGroup As New ShiftGroupDialog(moDatabase, moLanguage)

        ' The group picker starts on the group of the highlighted shift; on OK the list switches
        ' to that group and reloads.
        If dlgGroup.SelectItem(moSelectionDialog, DatabaseSupport.ResolveShftDat(moDatabase, SelectedID).Shgp) Then
            menumFilter = FilterType.FilterByGroup
            moShftGrp = dlgGroup.ShftGrp
            moSelectionDialog.mnuRefresh.PerformClick()
        End If
    End Sub

    Friend Sub FilterByLocation(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.FilterByLocation
    End Sub

    Friend Sub FilterByNone() Implements dlgListSelect1_Callback.FilterByNone
        ' With LockGroup, clearing the filter falls back to the group filter.
        menumFilter = IIf(LockGroup, FilterType.FilterByGroup, FilterType.FilterNone)
        moSelectionDialog.mnuRefresh.PerformClick()
    End Sub

    Friend ReadOnly Property AllowFilterByLocation() As Boolean Implements dlgListSelect1_Callback.AllowFilterByLocation
        Get
            ' Reports location filtering as unavailable, matching the empty FilterByLocation.
            Return False
        End Get
    End Property

    Friend Sub SelectCategory() Implements dlgProperties1_Callback.SelectCategory
        Dim Group As New ShiftGroupDialog(moDatabase, moLanguage)
        Group.ShftGrp = moShftGrp
        ' The picker starts on the current group; a new choice is kept in moShftGrp for Save and
        ' shown in the category box.
        If Group.SelectItem(moPropertiesDialog) Then
            moShftGrp = Group.ShftGrp
            moPropertiesDialog.txtCategory.Text = moShftGrp.Name
        End If
    End Sub

    Private Function IsSelected(ByVal ID As Integer) As Boolean
        ' Walks every record of moShftDat with FirstRec/NextRec; an empty set returns False.
        With moShftDat
            If .FirstRec Then
                Do
                    If .Shft = ID Then Return True
                Loop While .NextRec
            End If
        End With
        Return False
    End Function

    Public Sub ItemSelectionChanged() Implements dlgListSelect1_Callback.ItemSelectionChanged
        With moShftDat
            ' Rebuilds the selection from the selected rows, copying each from moShftDatList
            ' without a database query; rows not found there are skipped.
            .Clear()
            For Each Item As ListViewItem In moSelectionDialog.lvwList.Items
                If Item.Selected AndAlso GoToListItem(Item.Tag) Then
                    .AddRec(moShftDatList)
                End If
            Next
        End With
    End Sub

    Private Function GoToListItem(ByVal ID As Integer) As Boolean
        ' Leaves the list cursor on the matching row so AddRec copies that record; returns False
        ' when no row has this ID.
        If moShftDatList.FirstRec Then
            Do
                If ID = moShftDatList.Shft Then Return True
            Loop While moShftDatList.NextRec()
        End If

        Return False
    End Function

End Class
