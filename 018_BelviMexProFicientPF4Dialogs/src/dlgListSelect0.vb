' A selection dialog lists rows of name, description and abbreviation, but the rows come from a
' callback object rather than the dialog itself. On load it builds the columns, applies language
' text, then RefreshList clears the list and calls the callback's Refresh; outside code adds rows
' through AddListItem, which stores each row's ID in its Tag. Selection changes, Add and Edit are
' passed back to the callback as IDs. OK copies the first selected row's ID into SelectedID and
' closes with an OK result.
Imports BelviMex.Globalization

Friend Class dlgListSelect0

    ''' <summary>
    ''' True only while RefreshList runs, so selection events fired while rows are cleared and
    ''' re-added never reach the callback.
    ''' </summary>
    Private mboolRefreshing As Boolean

    Private moCallback As dlgListSelect0_Callback

    ''' <summary>
    ''' Starts at column 0 with SortOrder.None, so even the first click on column 0 takes the reset
    ''' branch and sorts ascending.
    ''' </summary>
    Private mSortColumn As Integer
    Private mSortOrder As SortOrder
    Private moLanguage As Language

    Public SelectedID As Integer
    Public Details As String

    Public Sub New(ByVal Callback As dlgListSelect0_Callback, ByVal Language As Language)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        moCallback = Callback
        moLanguage = Language

    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click

        ' OK is enabled only while a row is selected, so index 0 exists here.
        SelectedID = DirectCast(lvwList.SelectedItems(0).Tag, Integer)
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click

        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub GroupSelectDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        InitializeColumns()
        DialogSupport.ProcessLanguageForm(Me, moLanguage)

        RefreshList()

    End Sub

    Public Sub ClearList()

        lvwList.Items.Clear()

    End Sub

    Public Sub AddListItem(ByVal ID As Integer, ByVal Name As String, ByVal Text As String, ByVal Abbr As String, _
                            ByVal SelectItem As Boolean)

        Dim oItem As ListViewItem

        oItem = New ListViewItem(Name)
        oItem.Tag = ID
        oItem.SubItems.Add(Text)
        oItem.SubItems.Add(Abbr)

        lvwList.Items.Add(oItem)

        If SelectItem Then
            oItem.Selected = True
            oItem.EnsureVisible()
        End If

    End Sub

    Private Sub InitializeColumns()

        lvwList.Columns.Clear()

        lvwList.Columns.Add("Name", 150)
        lvwList.Columns.Add("Description", 300)
        lvwList.Columns.Add("Abbreviation", 50)

    End Sub

    Private Sub lvwList_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles lvwList.ColumnClick

        Dim objSupport As New DialogSupport.ListViewSupport

        ' Repeat clicks on one column flip the order: clicking column 1 three times gives
        ' Ascending, Descending, then Ascending. A new column first has the old column's arrow
        ' cleared.
        If e.Column = mSortColumn AndAlso mSortOrder <> SortOrder.None Then
            mSortOrder = CType(IIf(mSortOrder = SortOrder.Descending, SortOrder.Ascending, SortOrder.Descending), SortOrder)
        Else
            objSupport.SetSortImage(CType(sender, ListView), mSortColumn, SortOrder.None)
            ' Set the sort column and method starting in Ascending order
            mSortColumn = e.Column
            mSortOrder = SortOrder.Ascending
        End If

        objSupport.Sort(CType(sender, ListView), e.Column, mSortOrder)
        objSupport.SetSortImage(CType(sender, ListView), e.Column, mSortOrder)

    End Sub

    Private Sub lvwList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvwList.DoubleClick

        ' Routed through the button so the same ID capture and OK result apply.
        OK_Button.PerformClick()

    End Sub

    Private Sub lvwList_ItemSelectionChanged(ByVal sender As Object, ByVal e As ListViewItemSelectionChangedEventArgs) Handles lvwList.ItemSelectionChanged

        If Not mboolRefreshing Then
            ' SelectedID changes before the callback runs, so it sees the new value.
            SelectedID = CInt(e.Item.Tag)
            moCallback.ItemSelectionChanged()
        End If

    End Sub

    Private Sub lvwList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvwList.SelectedIndexChanged

        OK_Button.Enabled = (lvwList.SelectedItems.Count > 0)

    End Sub

    Private Sub mnuPopup_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuPopup.Opening

        mnuEdit.Enabled = (lvwList.SelectedItems.Count > 0)

    End Sub

    Private Sub mnuAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAdd.Click

        ' SelectedID can still be 0 here if no row has been selected yet.
        moCallback.Add(SelectedID)

    End Sub

    Private Sub mnuEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEdit.Click

        ' An ID of 0 is treated as no selection.
        If SelectedID = 0 Then Exit Sub

        moCallback.Edit(SelectedID)

    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRefresh.Click

        RefreshList()

    End Sub

    Private Sub RefreshList()

        Try

            ' Set before ClearList so the deselection events from clearing are ignored too.
            mboolRefreshing = True
            ClearList()

            moCallback.Refresh()

            ' With 3 rows and Details set to "active", the label ends in "3 (active)".
            lblDetails.Text = moLanguage.Text("1899|Count: ") & lvwList.Items.Count
            If Not String.IsNullOrEmpty(Details) Then
                lblDetails.Text &= " (" & Details & ")"
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' Reset in Finally so a failing callback does not leave selection events suppressed
            ' for good.
            mboolRefreshing = False
        End Try

    End Sub

End Class
