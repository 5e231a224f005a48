Imports BelviMex
Imports BelviMex.Globalization
Imports BelviMex.Interop

''' <summary>
''' Callback target for both the list-selection and properties dialogs. It keeps the chosen
''' descriptor record or records in moDescDat and the active family in moDescGrp.
''' </summary>
Public Class DescriptorDialog
    Implements dlgListSelect1_Callback
    Implements dlgProperties1_Callback

    Private Enum FilterType
        FilterNone
        FilterByGroup
    End Enum

    Private menumFilter As FilterType = FilterType.FilterNone
    Private moSelectionDialog As dlgListSelect1
    Private moPropertiesDialog As dlgProperties1
    Private moDatabase As quameTo.Database
    Private moDescDat As quameTo.DescDat
    Private moDescDatList As quameTo.DescDat
    Private moDescGrp As New quameTo.DescGrp
    ''' <summary>
    ''' The title is built only when this is empty. A reused instance therefore keeps the first
    ''' title it was given.
    ''' </summary>
    Public DialogTitle As String 'Override for dialog title (both selection and properties)
    Private moLanguage As Language

    Private mintGroupID As Integer = 0
    Public AllowMultiSelect As Boolean = False 'Enables multi-selection (list box must be expanded style)
    Public LockGroup As Boolean = True 'Default group and forces filter by group

    Public Sub New(ByVal Database As Object, ByVal Language As Language)

        'Resolve database object
        moDatabase = DatabaseSupport.ResolveDatabase(Database)

        'Set language reference
        moLanguage = Language
        If moLanguage Is Nothing Then moLanguage = New Language(True)
    End Sub

    ''' <summary>
    ''' The getter never returns Nothing. It creates an empty record with factor 1 on first use, so
    ''' the add path always has a record to fill.
    ''' </summary>
    Public Property DescDat() As Object
        Get
            If moDescDat Is Nothing Then
                'Create new descriptor object
                moDescDat = New quameTo.DescDat
                moDescDat.Fctr = 1
            End If
            Return moDescDat
        End Get
        Set(ByVal Value As Object)
            'Clone descriptor record
            moDescDat = DatabaseSupport.CloneTableObject(Value)
        End Set
    End Property

    ''' <summary>
    ''' Desc = 0 marks the record as new, and Save uses that to choose Add over Edit.
    ''' </summary>
    Public Function AddItem(ByVal Form As System.Windows.Forms.Form) As Boolean

        'Resolve database
        DatabaseSupport.ResolveDatabase(moDatabase)

        'Specify add descriptor ID
        CType(DescDat, quameTo.DescDat).Desc = 0

        'Create dialog title
        If DialogTitle = "" Then DialogTitle = moLanguage.Text("95|Descriptor: ") & _
                    moLanguage.Text("391|Add")

        'Show properties dialog
        Return ShowPropertiesDialog(Form)
    End Function

    ''' <summary>
    ''' With Desc = 0 the record already assigned to DescDat is edited, and it must itself carry a
    ''' nonzero ID.
    ''' </summary>
    Public Function EditItem(ByVal Form As System.Windows.Forms.Form, ByVal Desc As Integer) As Boolean

        'Resolve database
        DatabaseSupport.ResolveDatabase(moDatabase)

        'Resolve descriptor if necessary
        If Desc <> 0 Then DescDat = DatabaseSupport.ResolveDescDat(moDatabase, Desc)

        'Validate descriptor ID
        If CType(DescDat, quameTo.DescDat).Desc = 0 Then Throw New PF4DialogExceptions.InvalidItemException

        'Create dialog title
        If DialogTitle = "" Then DialogTitle = moLanguage.Text("95|Descriptor: ") & _
                moLanguage.Text("339|Edit") & " (" & CType(DescDat, quameTo.DescDat).Name & ")"

        'Show properties dialog
        Return ShowPropertiesDialog(Form)
    End Function

    Public Function SelectItem(ByVal Form As Form, ByVal Desc As Integer) As Boolean

        'Resolve descriptor record
        moDescDat = DatabaseSupport.ResolveDescDat(moDatabase, Desc)

        'Show selection dialog
        Return SelectItem(Form)
    End Function

    Public Function SelectItem(ByVal Form As System.Windows.Forms.Form) As Boolean

        'Resolve category record
        moSelectionDialog = New dlgListSelect1(Me, moLanguage)
        With CType(DescDat, quameTo.DescDat)
            ' The family is taken from the current record's Dsgp and is used for the title and the
            ' filter.
            moDescGrp = DatabaseSupport.ResolveDescGrp(moDatabase, .Dsgp)
        End With

        'Create dialog title
        If DialogTitle = "" Then
            DialogTitle = moLanguage.Text("95|Descriptor: ") & moLanguage.Text("2450|Select")
            ' The family name is shown in the title only when the group is locked.
            If LockGroup Then DialogTitle &= " (" & moDescGrp.Name & ")"
        End If
        moSelectionDialog.Text = DialogTitle

        'Specify filter type
        If LockGroup Then menumFilter = FilterType.FilterByGroup

        'Lock location filter type if null object
        moSelectionDialog.LockFilterItems(True, LockGroup)

        'Set multi-select property
        moSelectionDialog.lvwList.MultiSelect = AllowMultiSelect

        'Show selection dialog
        moSelectionDialog.ShowDialog()

        'Return ok if specified
        If moSelectionDialog.DialogResult = DialogResult.OK Then
            'Buffer selection
            Dim aSelection As New quameTo.DescDat
            With aSelection
                Dim aItem As ListViewItem
                For Each aItem In moSelectionDialog.lvwList.Items
                    'exclude unselected items
                    If aItem.Selected Then
                        ' Tag holds the descriptor ID, and each selected row is read back from the
                        ' database rather than from the list text.
                        .AddRec(DatabaseSupport.ResolveDescDat(moDatabase, CInt(aItem.Tag)))
                    End If
                Next
            End With
            ' Replaces the previous selection only when OK was pressed. Cancel leaves DescDat
            ' untouched.
            DescDat = aSelection
            moSelectionDialog.Dispose()
            Return True
        End If
        moSelectionDialog.Dispose()
        Return False
    End Function

    Private Function ShowPropertiesDialog(ByVal Form As System.Windows.Forms.Form) As Boolean

        'Launch properties dialog
        moPropertiesDialog = New dlgProperties1(Me, moLanguage)
        moPropertiesDialog.CateogryType = dlgProperties1.CategoryTypes.Group
        moPropertiesDialog.Text = DialogTitle

        'Disable category button if locked
        moPropertiesDialog.bnCategory.Enabled = Not LockGroup

        'Set member data viewing objects
        With CType(DescDat, quameTo.DescDat)
            moDescGrp = DatabaseSupport.ResolveDescGrp(moDatabase, .Dsgp)
            moPropertiesDialog.txtCategory.Text = moDescGrp.Name
            ' Puts the caret after the family name so its end stays visible.
            moPropertiesDialog.txtCategory.SelectionStart = moDescGrp.Name.Length
            moPropertiesDialog.txtName.Text = .Name
            moPropertiesDialog.txtDescription.Text = .Text
            moPropertiesDialog.txtAbbreviation.Text = .Abbr
            moPropertiesDialog.txtFactor.Text = .Fctr
        End With

        'Show dialog
        Try
            Return moPropertiesDialog.ShowDialog(Form) = DialogResult.OK
        Finally
            moPropertiesDialog.Dispose()
        End Try
    End Function

    Private Function NameAlreadyExists(ByVal Group As Integer, ByVal Name As String) As Boolean

        'Create record buffer
        Dim aDescDat As New quameTo.DescDat
        With aDescDat

            'Assign group name and group
            .Name = Name
            ' Both name and family must match, so the same name may exist in another family.
            .NameFlag = quameTo.SQLFlagConstants.WhereEqual
            .Dsgp = Group
            .DsgpFlag = quameTo.SQLFlagConstants.WhereEqual

            'Does group exist?
            If CType(aDescDat, quameTo._DescDat).Find(moDatabase, 0) Then
                ' The message is shown here, so callers only have to abort on True.
                MsgBox(moLanguage.Text("6580|Name already exists: ") & Name, MsgBoxStyle.Critical + _
                       MsgBoxStyle.OkOnly, DialogTitle)
                Return True
            End If
        End With
        Return False
    End Function

    Friend Function Save() As Object Implements dlgProperties1_Callback.Save

        'Specify default scalar factor
        Dim aFactor As Double
        ' An empty or non-numeric factor, such as "abc", is saved as 1 instead of failing.
        If Not Double.TryParse(moPropertiesDialog.txtFactor.Text, aFactor) Then aFactor = 1

        'Create database classes
        Dim aDescDat As New quameTo.DescDat
        With aDescDat
            ' Starts from the current record so its Desc survives. That ID decides below whether
            ' this is an add or an edit.
            .AddRec(moDescDat)

            'Set input
            .Dsgp = moDescGrp.Dsgp
            .Name = moPropertiesDialog.txtName.Text
            .Text = moPropertiesDialog.txtDescription.Text
            .Abbr = moPropertiesDialog.txtAbbreviation.Text
            .Fctr = aFactor

            'Adding or editing record?
            If .Desc = 0 Then
                'Add record
                If NameAlreadyExists(.Dsgp, .Name) Then Return False
                If Not CType(aDescDat, quameTo._DescDat).Add(moDatabase, 0) Then Return False

                'Assign added ID
                DescDat = aDescDat
            Else
                'Does name want to be changed?
                If Not (.Name = moDescDat.Name AndAlso
                        .Text = moDescDat.Text AndAlso
                        .Abbr = moDescDat.Abbr AndAlso
                        .Fctr = moDescDat.Fctr) _
                    AndAlso String.Compare(.Name, moDescDat.Name, True) <> 0 _
                    AndAlso NameAlreadyExists(.Dsgp, .Name) Then Return False


                'Edit record
                .DescFlag = quameTo.SQLFlagConstants.WhereEqual
                ' Reached when nothing changed, when the name changed only in letter case, or when
                ' the new name is free in the family. A case-only rename such as "scratch" to
                ' "Scratch" skips the lookup.
                If .Edit(moDatabase) Then
                    'Pass reference to current descriptor (clone it)
                    DescDat = aDescDat
                Else
                    ' Returning False leaves DescDat as it was before the save.
                    Return False
                End If
            End If
        End With
        Return True
    End Function

    Friend Sub Add(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.Add

        'launch new instance of this object to perform the add
        With New DescriptorDialog(moDatabase, moLanguage)

            'Pass currently selected object as template (if any selected)
            Dim aTemplate As New quameTo.DescDat
            aTemplate.Fctr = 1
            ' A selected row acts as a template for family and factor. Without one, the new record
            ' takes the family currently being filtered on.
            If SelectedID > 0 Then
                With DatabaseSupport.ResolveDescDat(moDatabase, SelectedID)
                    aTemplate.Dsgp = .Dsgp
                    aTemplate.Fctr = .Fctr
                End With
            ElseIf menumFilter = FilterType.FilterByGroup Or LockGroup Then
                'Specify currently selected category
                aTemplate.Dsgp = moDescGrp.Dsgp
            End If
            .DescDat = aTemplate

            'Pass lock group setting
            .LockGroup = LockGroup

            'Launch properties dialog
            If .AddItem(moSelectionDialog) Then
                ' Holding the new record lets IsSelected highlight it when the list is reloaded.
                moDescDat = .DescDat
                moSelectionDialog.mnuRefresh.PerformClick()
            End If
        End With

    End Sub

    Friend Sub Edit(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.Edit

        'launch new instance of this object to perform the edit
        With New DescriptorDialog(moDatabase, moLanguage)

            'Pass lock group setting
            .LockGroup = LockGroup

            'Launch properties dialog
            If .EditItem(moSelectionDialog, SelectedID) Then moSelectionDialog.mnuRefresh.PerformClick()

        End With
    End Sub

    Friend Sub Refresh() Implements dlgListSelect1_Callback.Refresh

        'Create new descriptor buffer
        moDescDatList = New quameTo.DescDat
        moDescDatList.Buffer = 10000

        'Specify ordering
        moDescDatList.NameFlag = quameTo.SQLFlagConstants.OrderByAscending

        'Specify filter text
        SetFilterText()

        'Add list filter properties
        If menumFilter = FilterType.FilterByGroup Or LockGroup Then
            ' A locked group forces this filter even when menumFilter is FilterNone.
            moDescDatList.Dsgp = moDescGrp.Dsgp
            moDescDatList.DsgpFlag = quameTo.SQLFlagConstants.WhereEqual
        End If

        'Load descriptor group list
        If CType(moDescDatList, quameTo._DescDat).Find(moDatabase, 0) Then
            ' Find has already loaded the first row, so the body runs before NextRec advances.
            Do
                ' IsSelected keeps earlier selections highlighted after each refresh.
                moSelectionDialog.AddListItem(moDescDatList.Desc, moDescDatList.Name, moDescDatList.Text, _
                                              moDescDatList.Abbr, IsSelected(moDescDatList.Desc))
            Loop While moDescDatList.NextRec()
        End If
    End Sub

    Private Sub SetFilterText()

        'Update filter name in textbox
        Try
            Select Case menumFilter
                Case FilterType.FilterByGroup
                    moSelectionDialog.txtFilter.Text = moLanguage.Text("4034|Family: ") & _
                        moDescGrp.Name

                Case Else
                    moSelectionDialog.txtFilter.Text = moLanguage.Text("2602|<all items>")
            End Select
        Catch ex As Exception
            moSelectionDialog.txtFilter.Text = ""
            'NOTE: On initial load of this text property, row 0 and column one of the first control in the
            'form that could get focus may not exist... resulting in an error. This exception catch will trap
            'this condition and prevent the textbox from getting focus before the form is actually loaded and
            'displayed. When it is finally set (after form has been displayed), no error will occur.
        End Try
        ' Keeps the end of the filter text in view. When the Catch branch runs, the text is empty
        ' and this becomes 0.
        moSelectionDialog.txtFilter.SelectionStart = moSelectionDialog.txtFilter.Text.Length

    End Sub

    Friend Sub FilterByGroup(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.FilterByGroup

        'Resolve category ID
        With New DescriptorGroupDialog(moDatabase, moLanguage)
            If .SelectItem(moSelectionDialog, DatabaseSupport. _
                ResolveDescDat(moDatabase, SelectedID).Dsgp) Then
                menumFilter = FilterType.FilterByGroup
                moDescGrp = .DescGrp
                moSelectionDialog.mnuRefresh.PerformClick()
            End If
        End With
    End Sub

    Friend Sub FilterByLocation(ByVal SelectedID As Integer) Implements dlgListSelect1_Callback.FilterByLocation
    End Sub

    Friend Sub FilterByNone() Implements dlgListSelect1_Callback.FilterByNone
        ' With LockGroup set, clearing the filter still leaves the family filter in place. IIf
        ' returns Object, hence the CInt.
        menumFilter = CInt(IIf(LockGroup, FilterType.FilterByGroup, FilterType.FilterNone))
        moSelectionDialog.mnuRefresh.PerformClick()
    End Sub

    ''' <summary>
    ''' Location filtering is never offered for descriptors.
    ''' </summary>
    Friend ReadOnly Property AllowFilterByLocation() As Boolean Implements dlgListSelect1_Callback.AllowFilterByLocation
        Get
            Return False
        End Get
    End Property

    Friend Sub SelectCategory() Implements dlgProperties1_Callback.SelectCategory

        'Create category selection dialog
        With New DescriptorGroupDialog(moDatabase, moLanguage)
            ' The group dialog starts from the current family. The family is replaced only if the
            ' user confirms a choice.
            .DescGrp = moDescGrp
            If .SelectItem(moPropertiesDialog) Then
                moDescGrp = .DescGrp
                moPropertiesDialog.txtCategory.Text = moDescGrp.Name
            End If
        End With
    End Sub

    Private Function IsSelected(ByVal ID As Integer) As Boolean

        'Search for currently selected ID
        With moDescDat
            ' Scans every record in moDescDat, so a multi-selection is matched as a whole.
            If .FirstRec Then
                Do
                    If .Desc = ID Then Return True
                Loop While .NextRec
            End If
        End With
        Return False
    End Function

    Public Sub ItemSelectionChanged() Implements dlgListSelect1_Callback.ItemSelectionChanged

        ' The selection is rebuilt from scratch on every change. Items whose ID is not in
        ' moDescDatList are dropped.
        With moDescDat
            'Clear current group recordset
            .Clear()

            'Lookup prior selected descendant record for each currently selected ListView item
            Dim aListItem As ListViewItem
            For Each aListItem In moSelectionDialog.lvwList.Items
                ' GoToListItem moves the moDescDatList cursor onto the matching row, and AddRec
                ' then copies that row. This call must come first.
                If aListItem.Selected AndAlso GoToListItem(CInt(aListItem.Tag)) Then
                    .AddRec(moDescDatList)
                End If
            Next
        End With
    End Sub

    Private Function GoToListItem(ByVal ID As Integer) As Boolean

        'Find associated item in list
        With moDescDatList
            If .FirstRec Then
                Do
                    If ID = .Desc Then Return True
                Loop While .NextRec
            End If
        End With
        Return False
    End Function

End Class
