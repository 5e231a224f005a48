' A Windows Forms dialog that shows a component's event log file in a virtual-mode list view,
' sorted by a shared comparer. The log files form a numbered family: the base ".log" file and
' siblings named "(1).log", "(2).log" and so on. The dialog can step through them with a track
' bar, the Up and Down keys, or Refresh. Each load reads every parseable line into an in-memory
' cache and sorts it. The list view then pulls rows from that cache by index, so re-sorting only
' needs a refresh. Window size, position, state, column widths and sort choices go to the
' current-user registry under one key. A single detail window is reused to show the selected
' entry.
Option Explicit On
Option Infer Off
Option Strict On


Imports System
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Imports BelviMex.Diagnostics
Imports BelviMex.Globalization
Imports BelviMex.Globalization.LanguageAwareMessageBox
Imports BelviMex.Forms.Tools
Imports BelviMex.Utility
Imports BelviMex.Utility.FileUtilities
Imports BelviMex.ProductivityCS.CDI

Namespace Diagnostics.Dialogs
''' <summary>
''' The designer-created controls referenced here (list view, track bar, timer, status strip, file
''' dialog) must exist on the form. Most UI handlers lock on the list view before touching it or the
''' item cache.
''' </summary>
Public Class EventViewer
    Inherits System.Windows.Forms.Form

    ' Local object
    Private moItemsCache As System.Collections.Generic.List(Of EventItem)
    ''' <summary>
    ''' One comparer instance is kept across loads and column clicks; GetNewSorter and LoadLogFile
    ''' change its order and field in place rather than replacing it.
    ''' </summary>
    Private moSorter As EventItemSorter
    ''' <summary>
    ''' Created once in the Load handler and reused for every detail request; closing this form also
    ''' closes it.
    ''' </summary>
    Private moEventDetail As EventViewerDetail
    ''' <summary>
    ''' Supplies translated text for the "number|text" keys used throughout; if none is given, the
    ''' Load handler creates a default one.
    ''' </summary>
    Private moLanguage As BelviMex.Globalization.Language
    ''' <summary>
    ''' An explicit log file path; while empty, every path lookup falls back to the EventLogger
    ''' default path for mstrComponent.
    ''' </summary>
    Private mstrFilePath As String = ""
    ''' <summary>
    ''' Passed to EventLogger to obtain the default log path whenever no explicit file path has been
    ''' set.
    ''' </summary>
    Private mstrComponent As String = "PFDCS"
    ' Local variables
    Private mintSelectedItemIndex As Integer
    ''' <summary>
    ''' Column last clicked. A click on this same column flips the sort order, while a click on any
    ''' other column keeps the current order. It starts at 1 although the initial sort is on column
    ''' 0, so the first click on column 0 keeps the current order.
    ''' </summary>
    Private mintCurrentSortColumn As Integer = 1
    ''' <summary>
    ''' Numeric suffix of the log file being shown: 0 means the unsuffixed base file, and 2 means
    ''' the "(2).log" sibling. It is also the track bar position.
    ''' </summary>
    Private mintCurrentNavigateIndex As Integer = 0
    ''' <summary>
    ''' Holds one "start - end" date range text per numbered file, indexed like the track bar,
    ''' filled by FillScrollInfo.
    ''' </summary>
    Private moFileEntries() As String
    ''' <summary>
    ''' Guard flag for the track bar handlers. Code clears it while it sets track bar values itself,
    ''' so those changes do not start a timed reload.
    ''' </summary>
    Private mblnInitialized As Boolean
    ' Constants
    ' Constants: Registry values
    Const REG_ROOT As String = "Common\EventLogViewer"
    ''' <summary>
    ''' Registry value names under REG_ROOT. The column widths name is prefixed with the list view's
    ''' Name when stored.
    ''' </summary>
    Const VAL_Size As String = "FormSize"
    Const VAL_Location As String = "FormLocation"
    Const VAL_State As String = "FormWindowState"
    Const VAL_ColWidths As String = "ColWidths"
    ''' <summary>
    ''' Tells GetLogFileFullPath which member of the numbered file family to pick, relative to
    ''' mintCurrentNavigateIndex.
    ''' </summary>
    Private Enum Navigate
        Current
        First
        Last
        [Next]
        Previous
    End Enum
    ''' <summary>
    ''' Accepts either a bare component name or a full path to a ".log" file.
    ''' </summary>
    Public Property ComponentName() As String
        Get
            Return Me.mstrComponent
        End Get
        Set(ByVal value As String)
            Me.mstrComponent = value
            ' For a path such as "Logs\ABC_1.log", the full path is kept as the explicit file and
            ' the component becomes "ABC". That is the file name with the folder removed, cut at
            ' its first underscore.
            If mstrComponent.ToLower.EndsWith(".log") Then
                Me.mstrFilePath = mstrComponent
                ' The last element after splitting on backslash is the bare file name; UBound
                ' gives its index.
                Dim istrInfo() As String = Split(mstrComponent, "\")
                mstrComponent = istrInfo(UBound(istrInfo))
                ' Without an underscore, element 0 is the whole file name, extension included.
                Dim istrInfo2() As String = Split(mstrComponent, "_")
                mstrComponent = istrInfo2(0)
            End If
        End Set
    End Property
    ''' <summary>
    ''' Stores the language object before the modal show, so the Load handler uses it instead of
    ''' creating a default. Exceptions from the dialog are swallowed.
    ''' </summary>
    Overloads Sub ShowDialog(ByVal Parent As Form, ByVal LanguageObject As BelviMex.Globalization.Language)
        Try
            Me.moLanguage = LanguageObject
            MyBase.ShowDialog(Parent)
            Return
        Catch ex As Exception
        End Try
    End Sub
#Region "Form-level Event Processing Routines"
    'Form Event handlers

    Private Sub dlgEventLog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The dialog can also be shown through the base ShowDialog without a language, so a
            ' default one is built here.
            If Me.moLanguage Is Nothing Then
                Me.moLanguage = New BelviMex.Globalization.Language(True)
            End If
            FormHandler.SetLanguageAwareness(Me, Me.moLanguage)

            ' Window settings are applied before the list is filled, so the first load already
            ' uses the saved column widths.
            WindowSettingsLoad()
            Me.stbpnllblItemCount.Text = Me.moLanguage.Text("1655|Events")
            ' The detail window is created before any load, because selection handlers may call
            ' ShowSelectedItemDetailsForm and dereference it.
            Me.moEventDetail = New EventViewerDetail
            Me.moEventDetail.SetParentForm(Me, moLanguage)
            ' Runs while mblnInitialized is still False, so setting track bar values here does not
            ' trigger the reload timer.
            FillScrollInfo()
            ' Opens the highest-numbered existing sibling of the log file.
            LoadLogFile(Navigate.Last)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Escape only hides the form, and Hide does not raise FormClosing, so settings are not saved
    ''' on that path.
    ''' </summary>
    Private Sub dlgEventLog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                Me.Hide()
            ' F5 reloads the same numbered file without changing the track bar position.
            Case Keys.F5
                LoadLogFile(Navigate.Current)
            Case Keys.Return, Keys.Space
                ShowSelectedItemDetailsForm()
            ' Marking the key handled keeps the list view from also moving the selection.
            ' FindEntryPrevious and FindEntryNext can cross into the adjacent log file at the
            ' list's ends.
            Case Keys.Up
                FindEntryPrevious()
                e.Handled = True
            Case Keys.Down
                FindEntryNext()
                e.Handled = True
        End Select
    End Sub
    Private Sub dlgEventLog_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeBegin
    End Sub
    ''' <summary>
    ''' Saves once the user finishes dragging rather than on every intermediate size.
    ''' </summary>
    Private Sub dlgEventLog_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        WindowSettingsSave()
    End Sub
    ''' <summary>
    ''' In virtual mode the visible rows are redrawn from the cache after a size change.
    ''' </summary>
    Private Sub dlgEventLog_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        SyncLock (Me.lvwEventLog)
            Me.lvwEventLog.Refresh()
        End SyncLock
    End Sub
    Private Sub dlgEventLog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        WindowSettingsSave()
        ' Cleanup
        moEventDetail.ParentClosing = True
        ' The flag is set on the detail window before it is closed.
        moEventDetail.Close()
    End Sub
    ' Form window settings load/save
    Private Sub WindowSettingsLoad()
        ' Hides the form while the saved size, location and state are applied. The Finally block
        ' shows it again even when a registry read fails.
        Dim intState As FormWindowState    ' Form window state
        Dim oSize As System.Drawing.Size
        Dim oPos As System.Drawing.Point
        Try
            Me.Visible = False
            ' Defaults used when the registry holds no values: a 626 x 368 window at 300,300 in
            ' the normal state.
            oSize = New System.Drawing.Size(626, 368)
            oPos = New System.Drawing.Point(300, 300)
            intState = FormWindowState.Normal
            Me.Size = Registry.GetValue(Of System.Drawing.Size)(Registry.HiveConstants.CurrentUser, REG_ROOT, VAL_Size, oSize)
            Me.Location = Registry.GetValue(Of System.Drawing.Point)(Registry.HiveConstants.CurrentUser, REG_ROOT, VAL_Location, oPos)
            intState = Registry.GetValue(Of FormWindowState)(Registry.HiveConstants.CurrentUser, REG_ROOT, VAL_State, intState)
            ' A saved minimized state is never restored, so the dialog cannot open minimized.
            If Not intState = FormWindowState.Minimized Then Me.WindowState = intState
            SyncLock (Me.lvwEventLog)
                ' The default string holds six widths; column i takes entry i.
                ListViewColumnSettingsLoad(Me.lvwEventLog, "36,80,60,163,114,189")
            End SyncLock
        Catch ex As Exception
        Finally
            Me.Visible = True
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors WindowSettingsLoad. The state is saved unless minimized, and size and location are
    ''' saved only in the normal state, so maximized bounds never replace the restored bounds.
    ''' </summary>
    Private Sub WindowSettingsSave()
        Dim intState As FormWindowState    ' Form window state
        ' Save window state
        intState = Me.WindowState
        If Not intState = FormWindowState.Minimized Then Registry.SetValue(Registry.HiveConstants.CurrentUser, REG_ROOT, VAL_State, intState)
        If intState = FormWindowState.Normal Then
            Registry.SetValue(Registry.HiveConstants.CurrentUser, REG_ROOT, VAL_Size, Me.Size)
            Registry.SetValue(Registry.HiveConstants.CurrentUser, REG_ROOT, VAL_Location, Me.Location)
        End If
        ' Column widths are saved in every window state.
        SyncLock (Me.lvwEventLog)
            ListViewColumnSettingsSave(Me.lvwEventLog)
        End SyncLock
    End Sub
    ''' <summary>
    ''' Applies a comma-separated width list read from the registry, or DefaultValue when absent.
    ''' </summary>
    Private Sub ListViewColumnSettingsLoad(ByVal List As ListView, ByVal DefaultValue As String)
        Dim sRegValue As String
        Dim sValueName As String
        Dim sInfo() As String
        Dim oCol As ColumnHeader
        Try
            sValueName = List.Name & VAL_ColWidths
            ' The value name is the list view's Name followed by "ColWidths", which matches the
            ' name ListViewColumnSettingsSave writes.
            sRegValue = Registry.GetValue(Of String)(Registry.HiveConstants.CurrentUser, REG_ROOT, sValueName, DefaultValue)
            sInfo = sRegValue.Split(CType(",", Char()))
            ' If the list holds fewer entries than there are columns, or an entry is not numeric,
            ' the exception is swallowed. Columns already set keep their new widths and the rest
            ' keep their current ones.
            For Each oCol In List.Columns
                oCol.Width = CInt(sInfo(oCol.Index))
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Builds a default of 80 pixels per column and delegates; three columns give "80,80,80".
    ''' </summary>
    Private Sub ListViewColumnSettingsLoad(ByVal List As ListView)
        Dim sInfo As String = ""
        ' The comma is skipped after the last column, so no trailing separator is produced.
        For i As Integer = 0 To List.Columns.Count - 1
            sInfo &= "80"
            If i = List.Columns.Count - 1 Then Exit For
            sInfo &= ","
        Next
        ListViewColumnSettingsLoad(List, sInfo)
    End Sub
    ''' <summary>
    ''' Writes the widths in column order as "w0,w1,...", the same format ListViewColumnSettingsLoad
    ''' parses.
    ''' </summary>
    Private Sub ListViewColumnSettingsSave(ByVal List As ListView)
        Dim oSaveData As List(Of String)
        Dim sSaveValue As String
        Dim sValueName As String
        Dim oCol As ColumnHeader
        Try
            oSaveData = New List(Of String)
            For Each oCol In List.Columns
                oSaveData.Add(oCol.Width.ToString)
            Next
            sSaveValue = String.Join(",", oSaveData.ToArray)
            sValueName = List.Name & VAL_ColWidths
            Registry.SetValue(Registry.HiveConstants.CurrentUser, REG_ROOT, sValueName, sSaveValue)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reads or applies column widths in the same comma-separated format as the registry value,
    ''' without touching the registry. Getting returns an empty string on error; setting silently
    ''' stops at the first bad entry.
    ''' </summary>
    Private Property ListViewColumnWidths(ByVal List As ListView) As String
        Get
            Dim strReturn As String
            Dim lstInfo As List(Of String)
            Dim oCol As ColumnHeader

            Try
                lstInfo = New List(Of String)
                For Each oCol In List.Columns
                    lstInfo.Add(oCol.Width.ToString)
                Next
                strReturn = Join(lstInfo.ToArray, ",")
            Catch ex As Exception
                Return String.Empty
            End Try
            Return strReturn
        End Get
        Set(ByVal value As String)
            Dim istrInfo() As String
            Dim strInfo As String
            Dim oColumn As ColumnHeader
            Try
                ' Retrieve width list
                strInfo = value
                istrInfo = strInfo.Split(CType(",", Char()))
                For Each oColumn In List.Columns
                    oColumn.Width = CType(istrInfo(oColumn.Index), Int32)
                Next
            Catch ex As Exception
            End Try
        End Set
    End Property
#End Region
#Region "Menu Event Processing Routines"
    ' Menu event processing routines

    Private Sub mnuFileOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileOpen.Click
        ' File menu entries either open another log file or close the dialog; Close raises
        ' FormClosing, which saves settings.
        FileOpen()
    End Sub
    Private Sub mnuFileClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFileClose.Click
        Me.Close()
    End Sub
    Private Sub mnuViewClearLog_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewClearLog.Click
        ' Asks for confirmation, deletes the whole numbered log family, then reloads.
        ClearLogView()
    End Sub
    Private Sub mnuViewRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuViewRefresh.Click
        RefreshView()
    End Sub
#End Region
#Region "ListView Event Processing Routines"
    ' Main detail listview

    Private Sub lvwEventLog_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwEventLog.ColumnClick
        ' Sorting runs under the list view lock, so RetrieveVirtualItem cannot read the cache
        ' mid-sort.
        SyncLock (Me.lvwEventLog)
            ProcessListViewColumnClick(e)
        End SyncLock
    End Sub
    Private Sub lvwEventLog_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvwEventLog.MouseDoubleClick
        SyncLock (Me.lvwEventLog)
            Me.ShowSelectedItemDetailsForm()
        End SyncLock
    End Sub
    ''' <summary>
    ''' Keeps the selected row scrolled into view and updates an already-open detail window to
    ''' follow the selection.
    ''' </summary>
    Private Sub lvwEventLog_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwEventLog.SelectedIndexChanged
        SyncLock (Me.lvwEventLog)
            ' Empty or missing cache means no rows exist yet, so nothing is done.
            If Me.moItemsCache Is Nothing Then Exit Sub
            If Me.moItemsCache.Count = 0 Then Exit Sub
            ' Multi-selection or no selection leaves the detail window unchanged.
            If lvwEventLog.SelectedIndices.Count <> 1 Then Exit Sub

            Try
                Dim intIndex As Integer
                Dim oItem As EventItem
                Dim oViewItem As ListViewItem
                intIndex = lvwEventLog.SelectedIndices(0)
                oItem = Me.moItemsCache.Item(intIndex)
                oViewItem = lvwEventLog.Items(intIndex)
                oViewItem.EnsureVisible()
                ' The detail window is only refreshed when already visible; selection alone never
                ' opens it.
                If Not Me.moEventDetail Is Nothing AndAlso Me.moEventDetail.Visible Then Me.ShowSelectedItemDetailsForm()
            Catch ex As Exception

            End Try
        End SyncLock
    End Sub
    ''' <summary>
    ''' Virtual mode asks for each displayed row by index. The row is built from the cache entry at
    ''' that index, so the cache order is the display order.
    ''' </summary>
    Private Sub lvwEventLog_RetrieveVirtualItem(ByVal sender As Object, ByVal e As System.Windows.Forms.RetrieveVirtualItemEventArgs) Handles lvwEventLog.RetrieveVirtualItem
        Try
            SyncLock (Me.lvwEventLog)
                ' An item already supplied is left as is.
                If Not e.Item Is Nothing Then Exit Sub
                If Me.moItemsCache Is Nothing Then Exit Sub
                If Me.moItemsCache.Count = 0 Then Exit Sub

                Dim intIndex As Integer
                Dim oItem As EventItem
                Dim oListItem As ListViewItem

                ' An index past the cache end throws; the Catch leaves e.Item unset.
                intIndex = e.ItemIndex
                oItem = Me.moItemsCache.Item(intIndex)
                oListItem = Nothing
                BuildListViewItemFromEventItem(oItem, oListItem)
                If Not oListItem Is Nothing Then e.Item = oListItem
            End SyncLock
        Catch ex As Exception

        End Try
    End Sub
    ' Main detail listview functions
    Private Sub ProcessListViewColumnClick(ByVal e As System.Windows.Forms.ColumnClickEventArgs)
        ' Shows a wait cursor and processing label while the cache is re-sorted for the clicked
        ' column. The Finally block restores both even on the early exits below.
        Dim dtStart As DateTime = DateTime.Now
        Dim tssElapsed As TimeSpan
        Try
            ' Show progress
            Me.Cursor = Cursors.WaitCursor
            Me.lblProcessing.Visible = True
            Me.lblProcessing.Refresh()
            ' With nothing loaded there is nothing to sort, though the Finally block still hides
            ' the label.
            If Me.moItemsCache Is Nothing Then Exit Sub
            If Me.moItemsCache.Count = 0 Then Exit Sub

            ' Updates the shared sorter's field and order and the header arrow images before
            ' sorting.
            GetNewSorter(e)

            ' Only the cache order changes; the refresh makes the list view request every visible
            ' row again through RetrieveVirtualItem.
            Me.moItemsCache.Sort(Me.moSorter)
            SyncLock (Me.lvwEventLog)
                Me.lvwEventLog.Refresh()
            End SyncLock
            ' Persists the clicked column and the sorter's order and field under the dialog's
            ' registry key.
            Registry.SetValue(Registry.HiveConstants.CurrentUser, REG_ROOT, "ColumnIndexSorted", e.Column)
            Registry.SetValue(Registry.HiveConstants.CurrentUser, REG_ROOT, "SortOrder", Me.moSorter.SortOrder)
            Registry.SetValue(Registry.HiveConstants.CurrentUser, REG_ROOT, "SortColumn", Me.moSorter.SortColumn)
        Catch ex As Exception
            Throw ex
        Finally
            Me.lblProcessing.Visible = False
            Me.Cursor = Cursors.Default
            tssElapsed = DateTime.Now - dtStart
        End Try
    End Sub
    ''' <summary>
    ''' Decides the new sort field and order from the clicked column and stores them in moSorter.
    ''' For example, with a descending sort on column 1, clicking column 1 again gives ascending,
    ''' while clicking column 3 keeps descending and records 3 as the current column. Returns False
    ''' only for a null argument.
    ''' </summary>
    Private Function GetNewSorter(ByVal e As System.Windows.Forms.ColumnClickEventArgs) As Boolean
        Dim iColumn As Integer
        Dim eSortOrder As SortOrder
        Dim eSortColumn As EventItemSorter.EventItemFields
        Dim ohColumn As ColumnHeader
        ' The field comes straight from the column index; the order starts from the sorter's
        ' current order, or descending when no sorter exists.
        If e Is Nothing Then Return False
        ' Get sort column
        iColumn = e.Column
        eSortOrder = SortOrder.None
        eSortColumn = GetSortColumn(iColumn)
        ' Get sort order
        If Not Me.moSorter Is Nothing Then
            eSortOrder = Me.moSorter.SortOrder
        Else
            eSortOrder = SortOrder.Descending
        End If
        ' A different column only records the new column; the order flips only on a repeat click
        ' of the same column.
        If Not iColumn = Me.mintCurrentSortColumn Then
            ' Changed sort order to match column changed
            Me.mintCurrentSortColumn = iColumn
        Else
            If Me.moSorter.SortOrder = SortOrder.Descending Then
                eSortOrder = SortOrder.Ascending
            Else
                eSortOrder = SortOrder.Descending
            End If
        End If
        ' Get sorter
        If Me.moSorter Is Nothing Then
            ' The sorter is created here only if no load has created one yet.
            Me.moSorter = New EventItemSorter(eSortOrder, eSortColumn)
        Else
            Me.moSorter.SortOrder = eSortOrder
            Me.moSorter.SortColumn = eSortColumn
        End If
        ' Set image for current column
        SyncLock (Me.lvwEventLog)
            ' Clears every header image, then marks the header whose index equals the sorter's
            ' field value with the arrow for the current order.
            For Each ohColumn In Me.lvwEventLog.Columns
                ohColumn.ImageKey = ""
                If ohColumn.Index = Me.moSorter.SortColumn Then
                    ' Set image
                    Select Case Me.moSorter.SortOrder
                        Case SortOrder.Ascending
                            ohColumn.ImageKey = "Ascending"
                        Case SortOrder.Descending
                            ohColumn.ImageKey = "Descending"
                        Case SortOrder.None
                            ' No sort order: show no image
                            ohColumn.ImageKey = ""
                        Case Else
                            ' Do nothing
                    End Select
                End If
            Next
        End SyncLock
        Return True
    End Function
    ''' <summary>
    ''' Maps the five list columns to sorter fields; any other index, including a sixth column,
    ''' sorts by time stamp.
    ''' </summary>
    Private Function GetSortColumn(ByVal ColumnIndex As Int32) As EventItemSorter.EventItemFields
        Select Case ColumnIndex
            Case 0
                Return EventItemSorter.EventItemFields.TimeStamp
            Case 1
                Return EventItemSorter.EventItemFields.Type
            Case 2
                Return EventItemSorter.EventItemFields.Source
            Case 3
                Return EventItemSorter.EventItemFields.Category
            Case 4
                Return EventItemSorter.EventItemFields.Description
            ' Fallback for any column index outside 0 through 4.
            Case Else
                Return EventItemSorter.EventItemFields.TimeStamp
        End Select
    End Function
    ''' <summary>
    ''' Reverse mapping from sorter field to column index. An unrecognised field maps to column 1,
    ''' not to the time stamp column.
    ''' </summary>
    Private Function GetSortColumn(ByVal Column As EventItemSorter.EventItemFields) As Int32
        Select Case Column
            Case EventItemSorter.EventItemFields.TimeStamp
                Return 0
            Case EventItemSorter.EventItemFields.Type
                Return 1
            Case EventItemSorter.EventItemFields.Source
                Return 2
            Case EventItemSorter.EventItemFields.Category
                Return 3
            Case EventItemSorter.EventItemFields.Description
                Return 4
            Case Else
                Return 1
        End Select
    End Function
#End Region
#Region "Clear Log View Routine"
    ' Clear log view routine
    Private Sub ClearLogView()
        ' Resolves the file to delete the same way loading does: the EventLogger default path for
        ' the component, unless an explicit path is set.
        Dim oLogger As EventLogger
        Dim sFile As String
        Dim oMessage As LanguageAwareMessageBox
        oLogger = New EventLogger(Me.mstrComponent)
        sFile = oLogger.EventLogPath
        If Not String.IsNullOrEmpty(Me.mstrFilePath) Then sFile = Me.mstrFilePath
        oLogger.Dispose()
        oMessage = New LanguageAwareMessageBox(moLanguage)
        ' Only an explicit No cancels; any other result proceeds to delete.
        If oMessage.ShowMessageBox("6529|Clear Log?", "387|DELETED ITEMS CANNOT BE RECOVERED!", LanguageAwareMessageBoxIconStyle.Question, LanguageAwareMessageBoxButtons.YesNoButtons) = Windows.Forms.DialogResult.No Then Exit Sub
        ' Cleanup
        Try
            ' The virtual list is emptied before any file is touched. The size is set to 0 before
            ' virtual mode is turned off and the items are cleared.
            SyncLock (Me.lvwEventLog)
                Me.lvwEventLog.VirtualListSize = 0
                Me.lvwEventLog.VirtualMode = False
                Me.lvwEventLog.Items.Clear()
                If Not Me.moItemsCache Is Nothing Then moItemsCache.Clear()
                ' Cleared while the track bar is reset, so its ValueChanged handler does not start
                ' a timed reload; set again once the controls are hidden.
                mblnInitialized = False
                Try
                    ' Minimum, value and maximum all go to 0, and the track bar, Load button and
                    ' date label are hidden. The list view then takes the full width.
                    trkTrackBar1.Minimum = 0
                    trkTrackBar1.Value = 0
                    trkTrackBar1.Maximum = 0
                    trkTrackBar1.Visible = False
                    btnLoad.Visible = False
                    lblDateRange.Visible = False
                    lvwEventLog.Width = Me.DisplayRectangle.Width
                Catch ex As Exception
                End Try
            End SyncLock

            mblnInitialized = True
            Try
                Dim oFile As FilePath
                Dim sFileName As String
                Dim sBaseFileName As String
                Dim sFolder As String
                Dim sFileDeleteName As String
                Dim astrFileNames() As String
                ' Derives the family's base name from the file name. "EVENTS(2).LOG" becomes
                ' "EVENTS" after the text from "(" is cut, and a plain "EVENTS.LOG" loses its
                ' extension.
                oFile = New FilePath
                oFile.FullPath = sFile
                sFolder = oFile.FilePath
                ' Upper-casing lets the ".LOG" check below work whatever the file's case.
                sFileName = oFile.FileName.ToUpper
                If sFileName.Contains("(") Then sFileName = Split(sFileName, "(")(0)
                If sFileName.EndsWith(".LOG") Then sFileName = sFileName.Substring(0, sFileName.Length - 4)
                Try
                    ' The pattern base name followed by "*.LOG" matches the base file and every
                    ' numbered sibling. It also matches any other .LOG file in the folder whose
                    ' name starts with the same text.
                    astrFileNames = System.IO.Directory.GetFiles(sFolder, sFileName & "*.LOG")
                    For Each sFileDeleteName In astrFileNames
                        Try
                            ' Each delete failure is ignored on its own, so one locked file does
                            ' not stop the rest.
                            IO.File.Delete(sFileDeleteName)
                        Catch ex As Exception
                            ' Do nothing
                        End Try
                    Next
                Catch ex As Exception
                    ' Do nothing
                End Try
            Catch ex As Exception
                ' Do nothing...nothing more we can do.
            End Try
        Catch ex As Exception
            ' Do nothing
        End Try
        ' Reloads the highest-numbered remaining file, or shows an empty list if none remain.
        LoadLogFile(Navigate.Last)
    End Sub
#End Region
#Region "File Open Routine"
    ' File open routines
    Private Sub FileOpen()
        ' The dialog starts in the EventLogs subfolder of the diagnostics special directory; the
        ' trailing backslash is added first so the subfolder name joins correctly.
        Dim sDir As String
        sDir = ""
        GetSpecialDirectory(SpecialDirectoryConstant.sdc_BelviMex_Diagnostics, sDir)
        If Not sDir.EndsWith("\") Then sDir &= "\"
        sDir &= "EventLogs\"

        Try
            If IO.File.Exists(sDir) Then dlgFileOpen.FileName = sDir
        Catch ex As Exception
        End Try

        Try
            dlgFileOpen.InitialDirectory = sDir
        Catch ex As Exception
        End Try

        ' The chosen file becomes the explicit path, so later path lookups ignore the component's
        ' default log.
        If dlgFileOpen.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.mstrFilePath = Me.dlgFileOpen.FileName
            SyncLock (Me.lvwEventLog)
                lvwEventLog.SelectedIndices.Clear()
            End SyncLock
            ' Process selected file here
            LoadLogFile(Navigate.Last)
        End If
    End Sub
#End Region
#Region "Load Log File Routines"
    ' Load log file routines
    Private Function GetLogFileFullPath(ByRef LogFileFullPath As String, ByVal NavigateOptions As Navigate) As Boolean
        ' Resolves which numbered file to show and updates mintCurrentNavigateIndex, the track bar
        ' and the window title. Returns True with the path when that file exists. Otherwise it
        ' empties the list and returns False.
        Dim iIndex As Integer
        Dim iCurrent As Integer
        Dim oLogger As EventLogger
        Dim sFileNameBase As String
        Dim sFilePath As String
        Dim oInfo As System.IO.FileInfo
        Dim sFileOnly As String
        ' Starts from the component's default log path unless an explicit file is set.
        oLogger = New EventLogger(Me.mstrComponent)
        sFilePath = oLogger.EventLogPath
        If Not String.IsNullOrEmpty(Me.mstrFilePath) Then sFilePath = Me.mstrFilePath
        oLogger.Dispose()
        ' Text from the first "(" onward is dropped, so a path to "X(3).log" yields the family
        ' base "X".
        sFilePath = Split(sFilePath, "(")(0)
        ' Guarantees a ".log" ending so the last four characters can be stripped to get the base
        ' name.
        If Not sFilePath.ToUpper.EndsWith(".LOG") Then sFilePath &= ".log"
        sFileNameBase = sFilePath.Substring(0, sFilePath.Length - 4)
        iCurrent = Me.mintCurrentNavigateIndex
        iIndex = 0
        Select Case NavigateOptions
            ' Probes base.log, base(1).log, base(2).log and so on until one is missing, then steps
            ' back one. With base.log, base(1).log and base(2).log present, the probe of index 3
            ' fails and index 2 is chosen. If base.log itself is missing, index 0 is kept.
            Case Navigate.Last
                Do While True
                    If iIndex = 0 Then
                        sFilePath = sFileNameBase & ".log"
                    Else
                        sFilePath = sFileNameBase & "(" & iIndex.ToString & ").log"
                    End If
                    If Not IO.File.Exists(sFilePath) Then
                        iIndex -= 1
                        If iIndex <= 0 Then
                            sFilePath = sFileNameBase & ".log"
                            Me.mintCurrentNavigateIndex = 0
                        Else
                            sFilePath = sFileNameBase & "(" & iIndex.ToString & ").log"
                            Me.mintCurrentNavigateIndex = iIndex
                        End If
                        Exit Do
                    End If
                    iIndex += 1
                Loop
            ' Reloads the current index. If that file has gone, it walks down to the nearest lower
            ' index that exists, ending at 0.
            Case Navigate.Current
                If Me.mintCurrentNavigateIndex = 0 Then
                    sFilePath = sFileNameBase & ".log"
                Else
                    sFilePath = sFileNameBase & "(" & Me.mintCurrentNavigateIndex.ToString & ").log"

                End If
                If Not IO.File.Exists(sFilePath) Then
                    iIndex = Me.mintCurrentNavigateIndex
                    Do While iIndex >= 0
                        If iIndex = 0 Then
                            sFilePath = sFileNameBase & ".log"
                            Me.mintCurrentNavigateIndex = iIndex
                        Else
                            sFilePath = sFileNameBase & "(" & iIndex.ToString & ").log"
                            Me.mintCurrentNavigateIndex = iIndex
                        End If
                        If IO.File.Exists(sFilePath) Then Exit Do
                        iIndex -= 1
                    Loop
                End If
            ' Tries the next higher index. If it does not exist, it walks down from there to the
            ' nearest existing file, which is normally the current one.
            Case Navigate.Next
                iIndex = Me.mintCurrentNavigateIndex + 1
                sFilePath = sFileNameBase & "(" & iIndex.ToString & ").log"
                Me.mintCurrentNavigateIndex = iIndex
                If Not IO.File.Exists(sFilePath) Then
                    iIndex = Me.mintCurrentNavigateIndex
                    Do While iIndex >= 0
                        If iIndex = 0 Then
                            sFilePath = sFileNameBase & ".log"
                            Me.mintCurrentNavigateIndex = iIndex
                        Else
                            sFilePath = sFileNameBase & "(" & iIndex.ToString & ").log"
                            Me.mintCurrentNavigateIndex = iIndex
                        End If
                        If IO.File.Exists(sFilePath) Then Exit Do
                        iIndex -= 1
                    Loop
                End If
            ' Tries one index lower, never below 0, with the same downward fallback when that file
            ' is missing.
            Case Navigate.Previous
                iIndex = Me.mintCurrentNavigateIndex - 1
                If iIndex < 0 Then iIndex = 0
                If iIndex = 0 Then
                    sFilePath = sFileNameBase & ".log"
                Else
                    sFilePath = sFileNameBase & "(" & iIndex.ToString & ").log"
                End If
                Me.mintCurrentNavigateIndex = iIndex
                If Not IO.File.Exists(sFilePath) Then
                    iIndex = Me.mintCurrentNavigateIndex
                    Do While iIndex >= 0
                        If iIndex = 0 Then
                            sFilePath = sFileNameBase & ".log"
                            Me.mintCurrentNavigateIndex = iIndex
                        Else
                            sFilePath = sFileNameBase & "(" & iIndex.ToString & ").log"
                            Me.mintCurrentNavigateIndex = iIndex
                        End If
                        If IO.File.Exists(sFilePath) Then Exit Do
                        iIndex -= 1
                    Loop
                End If
            ' Always the unsuffixed base file, existing or not.
            Case Navigate.First
                sFilePath = sFileNameBase & ".log"
                Me.mintCurrentNavigateIndex = 0
        End Select
        ' Rebuilding the track bar's range resets its value, so the guard flag is cleared while
        ' the value is set back to the chosen index. This keeps the ValueChanged handler from
        ' starting another timed load.
        Me.mblnInitialized = False
        FillScrollInfo()
        If Me.trkTrackBar1.Visible Then Me.trkTrackBar1.Value = Me.mintCurrentNavigateIndex
        Me.mblnInitialized = True

        ' The title shows only the file name even when the file is missing.
        oInfo = New FileInfo(sFilePath)
        sFileOnly = oInfo.Name

        Text = moLanguage.Text("6530|Event Log") & " [" & sFileOnly & "]"
        If IO.File.Exists(sFilePath) Then
            LogFileFullPath = sFilePath
            Return True
        Else
            ' A missing target leaves an empty list.
            SyncLock (Me.lvwEventLog)
                lvwEventLog.Items.Clear()
            End SyncLock
            Return False
        End If
    End Function
    ''' <summary>
    ''' Loads the chosen numbered file into a new cache, then sorts it, then turns virtual mode back
    ''' on. Errors are swallowed, and the Finally block always ends the list update and restores the
    ''' cursor.
    ''' </summary>
    Private Sub LoadLogFile(ByVal NavigateOptions As Navigate)
        Dim sSortOrder As SortOrder
        Dim eSortColumn As EventItemSorter.EventItemFields
        Dim sLogPath As String
        Dim clColumn As ColumnHeader
        Try
            ' Show progress
            Me.Cursor = Cursors.WaitCursor
            Me.lblProcessing.Visible = True
            Me.lblProcessing.Refresh()

            SyncLock (Me.lvwEventLog)

                ' Virtual mode is turned off and the items cleared before the cache is replaced,
                ' so no row request can reach the old or the half-filled cache.
                Me.lvwEventLog.SelectedIndices.Clear()
                Me.lvwEventLog.VirtualMode = False
                Me.lvwEventLog.Items.Clear()
                ' Header arrow images are cleared because the sort is reset below.
                For Each clColumn In Me.lvwEventLog.Columns
                    clColumn.ImageKey = ""
                    clColumn.ImageIndex = -1
                Next
                Me.moItemsCache = New System.Collections.Generic.List(Of EventItem)
                ' Paired with EndUpdate in the Finally block, so the list view is always
                ' re-enabled even after an exception or early exit.
                Me.lvwEventLog.BeginUpdate()
                Me.lblEventLog.Refresh()
                Me.lblAllowsYou.Refresh()
                Me.picHeader.Refresh()
                ' Retrieve file to open
                sLogPath = String.Empty
                ' If the file is missing, loading stops with an empty, non-virtual list.
                If Not GetLogFileFullPath(sLogPath, NavigateOptions) Then
                    Me.lvwEventLog.Items.Clear()
                    Me.lvwEventLog.VirtualMode = False
                    Exit Sub
                End If
                Me.stbpnllbStatus.Text = moLanguage.Text("6411|Loading...")
                Me.stbMain.Refresh()
                ' Load log file
                LoadLogFileIntoCache(sLogPath)
                ' LoadLogFileIntoCache sets the virtual size to the raw line count. Here it is set
                ' again to the number of cached entries, which is smaller whenever some lines did
                ' not parse.
                If Me.moItemsCache Is Nothing Then Exit Sub
                If Not Me.lvwEventLog.VirtualListSize = Me.moItemsCache.Count Then
                    Me.lvwEventLog.VirtualListSize = Me.moItemsCache.Count
                End If
                ' Sort data
                sSortOrder = SortOrder.Descending
                ' Both new and existing sorters end up sorting by time stamp, descending, so every
                ' reload resets the sort.
                eSortColumn = EventItemSorter.EventItemFields.TimeStamp
                If Me.moSorter Is Nothing Then
                    sSortOrder = Registry.GetValue(Of SortOrder)(Registry.HiveConstants.CurrentUser, REG_ROOT, "SortOrder", SortOrder.Descending)
                    If sSortOrder = SortOrder.None Then sSortOrder = SortOrder.Descending
                    eSortColumn = Registry.GetValue(Of EventItemSorter.EventItemFields)(Registry.HiveConstants.CurrentUser, REG_ROOT, "SortColumn", EventItemSorter.EventItemFields.TimeStamp)
                    sSortOrder = SortOrder.Descending
                    eSortColumn = EventItemSorter.EventItemFields.TimeStamp
                    Me.moSorter = New EventItemSorter(sSortOrder, eSortColumn)
                Else
                    If moSorter.SortColumn = eSortColumn And moSorter.SortOrder = sSortOrder Then
                        ' No change in sort order
                    Else
                        Me.moSorter.SortColumn = eSortColumn
                        Me.moSorter.SortOrder = sSortOrder
                    End If
                End If
                ' Sorting happens before virtual mode is re-enabled, so the first row requests
                ' already see the final order.
                Me.moItemsCache.Sort(Me.moSorter)
                Me.stbpnllbStatus.Text = ""
                Me.stbMain.Refresh()
                Me.lvwEventLog.VirtualMode = True
            End SyncLock
        Catch ex As Exception
            ' No action: virtual mode maybe already set
        Finally
            Me.lblProcessing.Visible = False
            Me.lvwEventLog.EndUpdate()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Opens the file read-only while letting other processes keep reading and writing it. A failed
    ''' open is retried in a loop until one minute has passed since the first attempt, then False is
    ''' returned. On success the stream is handed back through Stream.
    ''' </summary>
    Private Function OpenLogFileForRead(ByVal LogFileFullPath As String, ByRef Stream As FileStream) As Boolean
        Dim oStream As FileStream = Nothing      ' Output stream
        Dim dtStart As DateTime
        Dim dtCheck As DateTime
        Dim tsMinutes As TimeSpan
        Dim dtTimeout As Date
        dtStart = Now
        tsMinutes = New TimeSpan(0, 1, 0)
        dtTimeout = dtStart + tsMinutes
        Do While True
            Try
                oStream = New FileStream(LogFileFullPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Exit Do     ' Exit the do-while loop: can read the log file w/o error
            Catch ex As Exception
                ' Check to see if stream was create and dispose of it if not nothing
                If Not oStream Is Nothing Then
                    oStream.Close()
                    oStream.Dispose()
                    oStream = Nothing
                End If
            End Try
            ' Check if the current time is past the timeout value
            dtCheck = Date.Now
            ' The timeout is checked only after a failed attempt, so a successful open returns at
            ' once.
            If dtCheck > dtTimeout Then Return False
        Loop
        Stream = oStream
        Return True
    End Function
    ''' <summary>
    ''' Reads the log in two passes. The first counts raw lines for progress reporting; the second
    ''' reopens the file and parses each line into an EventItem. An open failure throws
    ''' InvalidOperationException, which LoadLogFile swallows.
    ''' </summary>
    Private Sub LoadLogFileIntoCache(ByVal LogFileFullPath As String)
        Dim fReset As Boolean               ' File reset flag
        Dim iIndexOld As Integer            ' Old (current/start) index
        Dim iIndex As Integer               ' Index
        Dim iCount As Integer               ' Total log lines
        Dim iStartAt As Integer             ' Position in file to start
        Dim oStream As FileStream           ' Output stream
        Dim oReader As StreamReader         ' Output stream reader
        Dim oItem As EventItem              ' Current item 
        Dim sLine As String                 ' File 
        Dim lstInfo As List(Of String)      ' List if array information
        Dim iFoundAt As Int32

        ' Check if different file from previous open
        fReset = False
        If Not String.Compare(Me.mstrFilePath, LogFileFullPath, True) = 0 Then
            ' Different file
            fReset = True
        End If
        iIndexOld = 0   ' Default: set to first array entry
        ' LoadLogFile always passes a fresh empty cache, so a new list is normally created here.
        If Not Me.moItemsCache Is Nothing AndAlso Me.moItemsCache.Count > 0 Then
            iIndexOld = Me.moItemsCache.Count
        Else
            Me.moItemsCache = New List(Of EventItem)
        End If
        ' Reset reader
        oStream = Nothing
        If Not OpenLogFileForRead(LogFileFullPath, oStream) Then
            ' Handle file open error
            Throw New InvalidOperationException("Unable to open log file for read operation")
        End If
        ' Loop to measure how many entries are in the log file
        oReader = New StreamReader(CType(oStream, Stream))
        ' The counting pass only advances through the lines; the reader is then closed and the
        ' file reopened for parsing.
        iCount = 0
        Do While Not oReader.EndOfStream
            oReader.ReadLine()
            iCount += 1
        Loop
        ' Reset reader
        CloseReader(oReader)
        CloseStream(oStream)
        If Not OpenLogFileForRead(LogFileFullPath, oStream) Then
            ' Handle file open error
            Throw New InvalidOperationException("Unable to open log file for read operation")
        End If
        oReader = New StreamReader(CType(oStream, Stream))
        ' Read into the list
        iIndex = 0
        ' The progress reset clears the remembered percentage left over from the previous load.
        Me.stbprgLoadProgress.Visible = True
        ReportProgress(True)
        Do While Not oReader.EndOfStream
            sLine = oReader.ReadLine()
            ' The index passed in counts accepted items only, so it equals the item's position in
            ' the cache before sorting.
            oItem = New EventItem(sLine, iIndex)
            ' Lines the EventItem cannot parse are dropped and do not advance the index.
            If oItem.Loaded Then
                Me.moItemsCache.Add(oItem)
                iIndex += 1
                ' Progress compares accepted items against all lines, so the bar stays below 100
                ' when lines are skipped.
                ReportProgress(iCount, iIndex)
            End If
        Loop
        Me.stbprgLoadProgress.Visible = False
        ' Close reader and stream
        CloseReader(oReader)
        CloseStream(oStream)
        SyncLock (Me.lvwEventLog)
            ' This raw line count is overwritten by LoadLogFile with the cached item count once
            ' this method returns.
            Me.lvwEventLog.VirtualListSize = iCount
        End SyncLock
    End Sub
    ''' <summary>
    ''' Starts a new progress run by zeroing the remembered percentage.
    ''' </summary>
    Private Sub ReportProgress(ByVal Reset As Boolean)
        ReportProgress(0, 0, True)
    End Sub
    Private Sub ReportProgress(ByVal TotalLineCount As Integer, ByVal CurrentLineIndex As Integer)
        ReportProgress(TotalLineCount, CurrentLineIndex, False)
    End Sub
    ''' <summary>
    ''' Updates the status count and progress bar only when the rounded percentage rises, so there
    ''' are at most about a hundred UI updates per load.
    ''' </summary>
    Private Sub ReportProgress(ByVal TotalLineCount As Integer, ByVal CurrentLineIndex As Integer, ByVal Reset As Boolean)
        Dim iPercent As Integer     ' Current percent utilized
        iPercent = 0
        ' Static, so the last reported percentage survives between calls until a reset.
        Static miPreviousPercent As Int32 = 0
        If Reset Then
            miPreviousPercent = 0
            Exit Sub
        End If
        Try
            ' CInt rounds half to even. With 2000 lines, item 10 gives 0.5 and rounds to 0, so
            ' nothing is shown; item 30 gives 1.5 and rounds to 2.
            iPercent = CInt(CurrentLineIndex / TotalLineCount * 100)
            ' Equal or lower percentages return early.
            If Not miPreviousPercent < iPercent Then Exit Sub
            miPreviousPercent = iPercent
            Me.stbpnltxtItemCount.Text = CurrentLineIndex.ToString
            Me.stbpnltxtItemCount.Invalidate()
            Me.stbprgLoadProgress.Value = iPercent
        Catch ex As Exception
            ' Ignore error
        End Try
    End Sub
    ''' <summary>
    ''' ByRef so the caller's variable is set to Nothing and can be reused for the next open.
    ''' </summary>
    Private Sub CloseReader(ByRef oReader As StreamReader)
        If oReader Is Nothing Then Exit Sub
        oReader.Close()
        oReader.Dispose()
        oReader = Nothing
    End Sub
    ''' <summary>
    ''' Same pattern as CloseReader; LoadLogFileIntoCache reuses the same stream variable for its
    ''' second open.
    ''' </summary>
    Private Sub CloseStream(ByRef oStream As FileStream)
        If oStream Is Nothing Then Exit Sub
        oStream.Close()
        oStream.Dispose()
        oStream = Nothing
    End Sub
#End Region
#Region "Refresh View Functions"
    ' Refresh view 
    Private Sub RefreshView()
        LoadLogFile(Navigate.Last)
    End Sub
#End Region
#Region "ListView Detail Report Functions"
    ' List view detail form functions
    Private Function BuildListViewItemFromEventItem(ByVal Item As EventItem, ByRef ListItem As ListViewItem) As Boolean
        ' Builds the five-column row for one cached entry. The EventItem is kept in Tag, so the
        ' detail window and the Up/Down navigation can read it back from the row. Returns False
        ' only for a null item.
        Dim oInfo As ListViewItem
        Dim sDescription As String
        Dim sImageKey As String
        If Item Is Nothing Then Return False
        ' Create information
        sImageKey = "Info"
        Select Case Item.Type
            Case EventLogger.EventSeverity.Caution
                sImageKey = "Exclamation"
            Case EventLogger.EventSeverity.Warning
                sImageKey = "Exclamation"
            Case EventLogger.EventSeverity.Failure
                sImageKey = "Error"
        End Select
        ' The time stamp is shown with a fixed month/day/year, 12-hour pattern rather than the
        ' current culture's format.
        oInfo = New ListViewItem(Item.TimeStamp.ToString("M/d/yyyy h:mm:ss tt"))
        oInfo.SubItems.Add(Item.Type.ToString)
        oInfo.SubItems.Add(Item.Source)
        oInfo.SubItems.Add(Item.Category)
        sDescription = Item.Description
        ' Only the text before the first "~" is shown in the list; "Disk full~more" displays as
        ' "Disk full".
        If sDescription.Contains("~") Then sDescription = sDescription.Substring(0, sDescription.IndexOf("~"))
        oInfo.SubItems.Add(sDescription)
        oInfo.Tag = Item
        ' Image 4 is for Information and image 5 for Failure; every other severity, including
        ' Caution and Warning, uses image 3.
        Select Case Item.Type
            Case EventLogger.EventSeverity.Information
                oInfo.ImageIndex = 4
            Case EventLogger.EventSeverity.Failure
                oInfo.ImageIndex = 5
            Case EventLogger.EventSeverity.Caution
                oInfo.ImageIndex = 3
            Case EventLogger.EventSeverity.Warning
                oInfo.ImageIndex = 3
            Case Else
                oInfo.ImageIndex = 3
        End Select

        ListItem = oInfo
        Return True
    End Function
    ''' <summary>
    ''' Shows the entry behind the single selected row in the shared detail window. It focuses the
    ''' window if already open, or otherwise shows it owned by this form.
    ''' </summary>
    Private Sub ShowSelectedItemDetailsForm()
        Dim intIndex As Integer
        Dim oItem As EventItem
        Dim oViewItem As ListViewItem
        SyncLock (Me.lvwEventLog)
            If Me.lvwEventLog.SelectedIndices.Count <> 1 Then Exit Sub
            intIndex = lvwEventLog.SelectedIndices(0)
            ' Reading Items at an index in virtual mode goes through RetrieveVirtualItem, which
            ' builds the row from the cache.
            oViewItem = lvwEventLog.Items(intIndex)
            oItem = Nothing
            ' The Tag set by BuildListViewItemFromEventItem carries the original EventItem.
            oItem = CType(oViewItem.Tag, EventItem)
            Me.moEventDetail.EventItem = oItem
            If Me.moEventDetail.Visible Then
                Me.moEventDetail.Focus()
            Else
                Me.moEventDetail.Show(Me)
            End If
        End SyncLock
    End Sub
#End Region
#Region "Find Entry Public Routines"
    ' Findentry routines
    Public Function FindEntryPrevious() As EventItem
        ' Moves the single selection one row up and returns the newly selected entry. Above the
        ' first row, the adjacent log file is loaded and its last row is selected. Returns Nothing
        ' when the list is empty or there is not exactly one selected row.
        Dim iLastEntryIndex As Integer
        Dim iNewSelectedIndex As Integer
        Dim oItem As EventItem
        Dim oViewItem As ListViewItem
        SyncLock (Me.lvwEventLog)
            If Me.lvwEventLog.Items.Count = 0 Then Return Nothing
            iLastEntryIndex = Me.lvwEventLog.Items.Count - 1
            iNewSelectedIndex = 0
            If GetCurrentSelectedIndex(iNewSelectedIndex) Then
                ' Determine new index
                iNewSelectedIndex -= 1
                If iNewSelectedIndex < 0 Then
                    ' With a time-descending sort, moving above the top loads the next
                    ' higher-numbered file; with any other sort it loads the lower-numbered one.
                    If Me.moSorter.SortColumn = EventItemSorter.EventItemFields.TimeStamp And Me.moSorter.SortOrder = SortOrder.Descending Then
                        LoadLogFile(Navigate.Next)
                    Else
                        LoadLogFile(Navigate.Previous)
                    End If
                    ' Loading clears the selection and resets the sort, so the last row of the new
                    ' list is taken.
                    iNewSelectedIndex = Me.lvwEventLog.Items.Count - 1
                End If
                If iNewSelectedIndex > Me.lvwEventLog.Items.Count - 1 Then iNewSelectedIndex = Me.lvwEventLog.Items.Count - 1
                ' Set selected
                oViewItem = Me.lvwEventLog.Items(iNewSelectedIndex)
                oItem = CType(oViewItem.Tag, EventItem)
                ' The selection is cleared first so only the new row stays selected.
                Me.lvwEventLog.SelectedIndices.Clear()
                oViewItem.Selected = True
                Me.lvwEventLog.SelectedIndices.Add(iNewSelectedIndex)
                Try
                    Me.lvwEventLog.Items(iNewSelectedIndex).Focused = True
                Catch ex As Exception
                End Try
                ' Gives the list focus so keyboard navigation continues from the new row.
                Me.lvwEventLog.Select()

                Return oItem
            Else
                Return Nothing
            End If
        End SyncLock
    End Function
    ''' <summary>
    ''' Mirror of FindEntryPrevious. Below the last row, the adjacent log file is loaded and row 0
    ''' of it is selected.
    ''' </summary>
    Public Function FindEntryNext() As EventItem
        Dim iLastEntryIndex As Integer
        Dim iNewSelectedIndex As Integer
        Dim oItem As EventItem
        Dim oViewItem As ListViewItem
        SyncLock (Me.lvwEventLog)
            If Me.lvwEventLog.Items.Count = 0 Then Return Nothing
            iLastEntryIndex = Me.lvwEventLog.Items.Count - 1
            iNewSelectedIndex = 0
            If GetCurrentSelectedIndex(iNewSelectedIndex) Then
                iNewSelectedIndex += 1
                ' Determine new index
                If iNewSelectedIndex > iLastEntryIndex Then
                    ' With a time-descending sort, moving past the bottom loads the lower-numbered
                    ' file; otherwise the higher-numbered one.
                    If Me.moSorter.SortColumn = EventItemSorter.EventItemFields.TimeStamp And Me.moSorter.SortOrder = SortOrder.Descending Then
                        LoadLogFile(Navigate.Previous)
                    Else
                        LoadLogFile(Navigate.Next)
                    End If
                    iNewSelectedIndex = 0
                End If
                ' Set selected
                oViewItem = Me.lvwEventLog.Items(iNewSelectedIndex)
                ' Reads the entry from the row's Tag, as in FindEntryPrevious.
                oItem = CType(oViewItem.Tag, EventItem)
                Me.lvwEventLog.SelectedIndices.Clear()
                Me.lvwEventLog.SelectedIndices.Add(iNewSelectedIndex)
                oViewItem.Selected = True
                Try
                    Me.lvwEventLog.Items(iNewSelectedIndex).Focused = True
                Catch ex As Exception
                End Try
                Me.lvwEventLog.Select()
                Return oItem
            Else
                Return Nothing
            End If
        End SyncLock
    End Function
    ''' <summary>
    ''' Returns False unless exactly one row is selected, so navigation never guesses a starting
    ''' row.
    ''' </summary>
    Private Function GetCurrentSelectedIndex(ByRef SelectedIndex As Integer) As Boolean
        SyncLock (Me.lvwEventLog)
            If Me.lvwEventLog.SelectedIndices.Count <> 1 Then Return False
            SelectedIndex = Me.lvwEventLog.SelectedIndices(0)
            Return True
        End SyncLock
    End Function
#End Region
#Region "Track  Bar Routines"
    ''' <summary>
    ''' Rebuilds the track bar and the per-file date ranges. It first finds the highest consecutive
    ''' index that exists in the file family, then reads the first and last entry of each file to
    ''' build its range text.
    ''' </summary>
    Private Sub FillScrollInfo()
        ' Range and value are zeroed first; callers that need the current position set it again
        ' afterwards.
        Me.trkTrackBar1.Value = 0
        Me.trkTrackBar1.Maximum = 0
        Me.trkTrackBar1.Minimum = 0
        Me.lblDateRange.Text = ""
        Dim fsStream As FileStream
        Dim srReader As StreamReader
        Dim sDateStart As String
        Dim sDateEnd As String
        Dim saEntries() As String

        Dim iCurrent As Integer
        Dim iIndex As Integer
        Dim oLogger As EventLogger
        Dim sFileNameBase As String
        Dim sFilePath As String
        ' Uses the same base-path rules as GetLogFileFullPath, so both agree on the file family.
        oLogger = New EventLogger(Me.mstrComponent)
        sFilePath = oLogger.EventLogPath
        If Not String.IsNullOrEmpty(Me.mstrFilePath) Then sFilePath = Me.mstrFilePath
        oLogger.Dispose()
        sFilePath = Split(sFilePath, "(")(0)
        If Not sFilePath.ToUpper.EndsWith(".LOG") Then sFilePath &= ".log"
        sFileNameBase = sFilePath.Substring(0, sFilePath.Length - 4)
        iCurrent = Me.mintCurrentNavigateIndex
        iIndex = 0
        ' Same probe as Navigate.Last: it stops at the first missing index and keeps the one
        ' before, or 0 when even the base file is missing.
        Do While True
            If iIndex = 0 Then
                sFilePath = sFileNameBase & ".log"
            Else
                sFilePath = sFileNameBase & "(" & iIndex.ToString & ").log"
            End If
            If Not IO.File.Exists(sFilePath) Then
                iIndex -= 1
                If iIndex <= 0 Then
                    sFilePath = sFileNameBase & ".log"
                    iIndex = 0
                Else
                    sFilePath = sFileNameBase & "(" & iIndex.ToString & ").log"
                End If
                Exit Do
            End If
            iIndex += 1
        Loop
        SyncLock (Me.lvwEventLog)
            ' The track bar, Load button and date label appear only when at least one numbered
            ' sibling exists. The list is then narrowed by 24 pixels to leave room for them.
            If iIndex > 0 Then
                trkTrackBar1.Visible = True
                trkTrackBar1.Maximum = iIndex
                btnLoad.Visible = True
                lblDateRange.Visible = True
                lvwEventLog.Width = Me.DisplayRectangle.Width - 24
            Else
                trkTrackBar1.Visible = False
                btnLoad.Visible = False
                lblDateRange.Visible = False
                lvwEventLog.Width = Me.DisplayRectangle.Width
            End If
        End SyncLock
        ' One slot per index 0 through the highest found, matching the track bar's range, so its
        ' value always indexes this array.
        ReDim Me.moFileEntries(iIndex)
        For iIndex = 0 To UBound(Me.moFileEntries)
            If iIndex = 0 Then
                sFilePath = sFileNameBase & ".log"
            Else
                sFilePath = sFileNameBase & "(" & iIndex.ToString & ").log"
            End If
            If IO.File.Exists(sFilePath) Then
                ' Opened with read-write sharing like the main load, so a file still being written
                ' can be read.
                fsStream = New FileStream(sFilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                srReader = New StreamReader(CType(fsStream, Stream), System.Text.Encoding.UTF8)
                ' The whole file is split on CR LF; a file ending in a line break leaves an empty
                ' last element.
                saEntries = Split(srReader.ReadToEnd(), vbCrLf)
                srReader.Close()
                fsStream.Close()
                ' The time stamp is the text before the first tab of a line; the first line gives
                ' the start of the range.
                sDateStart = GetDate(Split(saEntries(0), vbTab)(0)).ToString
                ' UBound minus one skips the empty element after the final line break; Max keeps
                ' the index at 0 for a one-line file.
                sDateEnd = GetDate(Split(saEntries(Math.Max(UBound(saEntries) - 1, 0)), vbTab)(0)).ToString
                Me.moFileEntries(iIndex) = sDateStart & " - " & sDateEnd
            Else
                Me.moFileEntries(iIndex) = ""
            End If
        Next
    End Sub
    ''' <summary>
    ''' Parses a "date time" text by reading the date with CDate and adding hours, minutes and
    ''' seconds separately. For a time part "13:05:09" it adds 13 hours, 5 minutes and 9 seconds.
    ''' Any failure, such as a missing time part, returns the fixed DateSerial fallback.
    ''' </summary>
    Private Function GetDate(ByVal DateString As String) As Date
        Try
            Dim dtOutput As Date
            Dim asTimeInfo() As String
            asTimeInfo = Split(DateString, " ")
            dtOutput = CDate(asTimeInfo(0))
            asTimeInfo = Split(asTimeInfo(1), ":")
            ' Val reads leading digits and yields 0 for non-numeric text, so odd time fields do
            ' not throw here.
            dtOutput = DateAdd(DateInterval.Hour, Val(asTimeInfo(0)), dtOutput)
            dtOutput = DateAdd(DateInterval.Minute, Val(asTimeInfo(1)), dtOutput)
            dtOutput = DateAdd(DateInterval.Second, Val(asTimeInfo(2)), dtOutput)
            Return dtOutput
        Catch ex As Exception
            Return DateSerial(1970, 1, 1)
        End Try
    End Function
    ''' <summary>
    ''' When the track bar loses focus to anything but the Load button, the pending timed load is
    ''' cancelled and the bar snaps back to the file actually shown.
    ''' </summary>
    Private Sub trkTrackBar1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkTrackBar1.LostFocus
        If Not Me.mblnInitialized Then Exit Sub
        Me.tmrLoad.Stop()
        If Not Me.btnLoad.Focused AndAlso Me.trkTrackBar1.Visible Then Me.trkTrackBar1.Value = Me.mintCurrentNavigateIndex
    End Sub
    ''' <summary>
    ''' Shows the date range of the file under the track bar, then restarts the 2-second timer.
    ''' Dragging keeps postponing the load until the bar rests.
    ''' </summary>
    Private Sub trkTrackBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles trkTrackBar1.ValueChanged
        If Not Me.mblnInitialized Then Exit Sub
        lblDateRange.Text = Me.moFileEntries(Me.trkTrackBar1.Value)
        Me.tmrLoad.Stop()
        Me.tmrLoad.Interval = 2000
        Me.tmrLoad.Start()
    End Sub
    ''' <summary>
    ''' Loads the file at the track bar position immediately, without waiting for the timer.
    ''' </summary>
    Private Sub btnLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        Me.mintCurrentNavigateIndex = Me.trkTrackBar1.Value
        LoadLogFile(Navigate.Current)
    End Sub
    ''' <summary>
    ''' Loads only if the track bar still has focus; leaving it first cancels the load through the
    ''' LostFocus handler. Focus moves to the list before loading.
    ''' </summary>
    Private Sub tmrLoad_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrLoad.Tick
        Me.tmrLoad.Stop()
        If Me.trkTrackBar1.Focused Then
            Me.mintCurrentNavigateIndex = Me.trkTrackBar1.Value
            SyncLock (Me.lvwEventLog)
                Me.lvwEventLog.Focus()
            End SyncLock
            LoadLogFile(Navigate.Current)
        End If
    End Sub
    ''' <summary>
    ''' Raised only when owner drawing is on. It asks for default header drawing, so the header
    ''' arrow images set by GetNewSorter still appear.
    ''' </summary>
    Private Sub lvwEventLog_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lvwEventLog.DrawColumnHeader
        e.DrawDefault = True
        e.DrawBackground()
        e.DrawText()
    End Sub
#End Region
End Class
End Namespace
