' Shows a three-column list whose rows come entirely from the callback object: on load and on
' Refresh the list is cleared and the callback's Refresh is called, and rows are added through
' AddListItem. Add, edit and filter commands from the context and filter menus are passed to the
' callback with the integer ID held in the first selected row's Tag, or 0 when nothing is
' selected. Lock flags set by LockAddEdit and LockFilterItems disable or hide the matching menu
' entries and also stop the handlers themselves. The OK button is enabled only while a row is
' selected, and a double-click acts as OK.
Imports System.Windows.Forms
Imports BelviMex.ProFicient.PF4Dialogs.DialogSupport

Friend Class dlgListSelect1
    Private mboolRefreshing As Boolean
    ''' <summary>
    ''' Each lock flag is checked again at the top of its handler, so a command reached through the
    ''' other menu still does nothing once locked.
    ''' </summary>
    Private mboolLockGroup As Boolean = False
    Private mboolLockLocation As Boolean = False
    Private mboolLockAdd As Boolean = False
    Private mboolLockEdit As Boolean = False
    Private moCallback As dlgListSelect1_Callback
    ''' <summary>
    ''' Both start at zero (column 0, SortOrder.None), so the first click on any column goes through
    ''' the reset branch and sorts ascending.
    ''' </summary>
    Private mSortColumn As Integer
    Private mSortOrder As SortOrder
    Private moLanguage As BelviMex.Globalization.Language
    Public Sub LockAddEdit()
        mboolLockAdd = True
        mboolLockEdit = True
        mnuAdd.Enabled = False
        mnuEdit.Enabled = False
    End Sub
    ''' <summary>
    ''' Locking both disables the filter menu and button outright. Locking one hides that filter's
    ''' entries in both menus. The location entries are re-evaluated each time a menu opens, and the
    ''' lock flag is part of that test.
    ''' </summary>
    Public Sub LockFilterItems(ByVal Location As Boolean, ByVal Group As Boolean)
        mboolLockGroup = Group
        mboolLockLocation = Location
        If mboolLockGroup And mboolLockLocation Then
            mnuListFilter.Enabled = False
            bnFilter.Enabled = False
        ElseIf (mboolLockGroup) Then
            mnuFilterGroup.Visible = False
            mnuSelectGroup.Visible = False
        ElseIf (mboolLockLocation) Then
            mnuFilterLocation.Visible = False
            mnuSelectLocation.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Every handler calls through moCallback, so Callback must be set before the form loads.
    ''' </summary>
    Public Sub New(ByVal Callback As dlgListSelect1_Callback, ByVal Language As BelviMex.Globalization.Language)
        InitializeComponent()
        moCallback = Callback
        moLanguage = Language
    End Sub
    ''' <summary>
    ''' Columns are created before the first refresh, so rows added by the callback fit the
    ''' three-column layout.
    ''' </summary>
    Private Sub ItemSelectDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        InitializeColumns()
        DialogSupport.ProcessLanguageForm(Me, moLanguage)
        RefreshList()
    End Sub
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Public Sub ClearList()
        lvwList.Items.Clear()
    End Sub
    ''' <summary>
    ''' ID goes into Tag, and the menu handlers read it back with CType to Integer. Text and Abbr
    ''' become subitems 1 and 2 to match InitializeColumns.
    ''' </summary>
    Public Sub AddListItem(ByVal ID As Integer, ByVal Name As String, ByVal Text As String, ByVal Abbr As String, ByVal SelectItem As Boolean)
        Dim listItem As New System.Windows.Forms.ListViewItem(Name)
        listItem.Tag = ID
        listItem.SubItems.Add(Text)
        listItem.SubItems.Add(Abbr)
        lvwList.Items.Add(listItem)
        If (SelectItem) Then
            listItem.Selected = True
            listItem.EnsureVisible()
        End If
    End Sub
    Private Sub InitializeColumns()
        lvwList.Columns.Clear()
        lvwList.Columns.Add("Name", 150)
        lvwList.Columns.Add("Description", 300)
        lvwList.Columns.Add("Abbreviation", 50)
    End Sub
    ''' <summary>
    ''' Example: if column 0 is sorted ascending, clicking it again sorts descending. Clicking
    ''' column 2 next clears the arrow on column 0 and sorts column 2 ascending.
    ''' </summary>
    Private Sub lvwList_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwList.ColumnClick
        Dim support As New ListViewSupport
        If e.Column = mSortColumn AndAlso mSortOrder <> SortOrder.None Then
            ' The same sorted column toggles direction; the first click on Name starts ascending.
            mSortOrder = IIf(mSortOrder = SortOrder.Descending, SortOrder.Ascending, SortOrder.Descending)
        Else
            support.SetSortImage(sender, mSortColumn, SortOrder.None)
            mSortColumn = e.Column
            mSortOrder = SortOrder.Ascending
        End If
        support.Sort(sender, e.Column, mSortOrder)
        support.SetSortImage(sender, e.Column, mSortOrder)
    End Sub
    Private Sub lvwList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwList.DoubleClick
        OK_Button.PerformClick()
    End Sub
    ''' <summary>
    ''' Runs for both selection and deselection, so OK turns off when the last selected row is
    ''' deselected.
    ''' </summary>
    Private Sub lvwList_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvwList.ItemSelectionChanged
        If (Not mboolRefreshing) Then
            moCallback.ItemSelectionChanged()
            OK_Button.Enabled = lvwList.SelectedItems.Count > 0
        End If
    End Sub
    Private Sub mnuList_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuList.Opening
        mnuEdit.Enabled = lvwList.SelectedItems.Count > 0
        ' Location visibility is reassigned from the callback on every open, and stays hidden
        ' while LockFilterItems has locked the location filter.
        mnuFilterLocation.Visible = moCallback.AllowFilterByLocation And Not mboolLockLocation
    End Sub
    ''' <summary>
    ''' With no selection the callback receives 0, so 0 stands for "no row".
    ''' </summary>
    Private Sub mnuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdd.Click
        If (mboolLockAdd) Then Exit Sub
        If lvwList.SelectedItems.Count Then
            moCallback.Add(CType(lvwList.SelectedItems(0).Tag, Integer))
        Else
            moCallback.Add(0)
        End If
    End Sub
    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
        If (mboolLockEdit) Then
            Exit Sub
        End If
        ' Edit acts only when exactly one row is selected, while Add and the filters use the first
        ' row of any selection.
        If lvwList.SelectedItems.Count = 1 Then
            moCallback.Edit(CType(lvwList.SelectedItems(0).Tag, Integer))
        End If
    End Sub
    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        RefreshList()
    End Sub
    Private Sub bnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnFilter.Click
        ' The button's Location is taken in its parent's coordinates, so the menu opens at the
        ' button's corner when the button sits directly on the form.
        mnuFilter.Show(Me.PointToScreen(CType(sender, Button).Location))
    End Sub
    ''' <summary>
    ''' Bound to the filter menu's location entry and also called from the context menu's location
    ''' entry, so this lock check covers both paths.
    ''' </summary>
    Private Sub mnuSelectCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectLocation.Click
        If (mboolLockLocation) Then Exit Sub
        If lvwList.SelectedItems.Count Then
            moCallback.FilterByLocation(CType(lvwList.SelectedItems(0).Tag, Integer))
        Else
            moCallback.FilterByLocation(0)
        End If
    End Sub
    Private Sub mnuSelectGroup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectGroup.Click
        If (mboolLockGroup) Then Exit Sub
        If lvwList.SelectedItems.Count Then
            moCallback.FilterByGroup(CType(lvwList.SelectedItems(0).Tag, Integer))
        Else
            moCallback.FilterByGroup(0)
        End If
    End Sub
    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectAll.Click
        moCallback.FilterByNone()
    End Sub
    ''' <summary>
    ''' Applies the same visibility rule as mnuList_Opening, here for the filter menu's location
    ''' entry.
    ''' </summary>
    Private Sub mnuFilter_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuFilter.Opening
        mnuSelectLocation.Visible = moCallback.AllowFilterByLocation And Not mboolLockLocation
    End Sub
    Private Sub mnuFilterGroup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFilterGroup.Click
        mnuSelectGroup_Click(sender, e)
    End Sub
    Private Sub mnuFilterLocation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFilterLocation.Click
        mnuSelectCategory_Click(sender, e)
    End Sub
    Private Sub mnuFilterAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFilterAll.Click
        moCallback.FilterByNone()
    End Sub
    ''' <summary>
    ''' Optional text added to the count label. It is read after the callback's Refresh, so the
    ''' callback can set it during that call.
    ''' </summary>
    Public Details As String
    Private Sub RefreshList()
        Try
            ' The flag stays set while the callback refills the list, so items selected through
            ' AddListItem do not call back into ItemSelectionChanged during the reload. Finally
            ' clears it even when the refresh fails, and the error is shown.
            mboolRefreshing = True
            OK_Button.Enabled = False
            ClearList()
            moCallback.Refresh()
            OK_Button.Enabled = lvwList.SelectedItems.Count > 0
            ' Example: with 12 rows and Details set to "A", the label shows the translated count
            ' text, then 12, then " (A)".
            lblDetails.Text = moLanguage.Text("1899|Count: ") & lvwList.Items.Count
            If Not String.IsNullOrEmpty(Details) Then
                lblDetails.Text &= " (" & Details & ")"
            End If
        Catch ex As Exception
            ' An exception thrown by the callback ends the refresh here, so the line that
            ' re-enables OK is skipped and OK stays disabled.
            MessageBox.Show(ex.Message)
        Finally
            mboolRefreshing = False
        End Try
    End Sub
End Class
