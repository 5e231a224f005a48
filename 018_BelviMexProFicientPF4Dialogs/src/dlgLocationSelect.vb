''' <summary>
''' Shows locations as a tree six levels deep and lets the user pick one node, or only nodes of one
''' level when SelectionType says so. The tree is built with ClearTree and AddLocation, parents
''' before children. Load and the Refresh menu item ask the callback to refresh and then reselect
''' the node named by SelectedType and SelectedID. Each selection change sets those two fields from
''' the node's depth and Tag. The popup menu sends Add and Edit requests to the callback, using the
''' current selection as context and SelectionLimit as the deepest level that can be added.
''' </summary>
Friend Class dlgLocationSelect

    ''' <summary>
    ''' Each value equals the tree depth of its nodes, Co at level 0 through Prut at level 5. This
    ''' is why AfterSelect can assign Node.Level directly and AddLocation finds a parent with
    ''' LocationType - 1. Any (-1) has no level, and GetKey gives it an empty key.
    ''' </summary>
    Public Enum LocationTypes
        Any = -1
        Co = 0
        Div = 1
        Site = 2
        Dept = 3
        Area = 4
        Prut = 5
    End Enum

    ''' <summary>
    ''' Only nodes at this level can be confirmed with OK or a double-click. Any allows every level.
    ''' </summary>
    Public SelectionType As LocationTypes
    ''' <summary>
    ''' When the selection is at this level, Add adds a sibling directly. Otherwise the Add submenu
    ''' offers child types no deeper than this.
    ''' </summary>
    Public SelectionLimit As LocationTypes

    ''' <summary>
    ''' Set this before showing the form to preselect a node on Load. It is overwritten on every
    ''' selection change.
    ''' </summary>
    Public SelectedType As LocationTypes
    Public SelectedID As Integer

    ''' <summary>
    ''' Receives the Refresh, Add and Edit requests raised by this form.
    ''' </summary>
    Private moCallback As dlgLocationSelect_Callback
    Private moLanguage As BelviMex.Globalization.Language

    Public Sub New(ByVal Callback As dlgLocationSelect_Callback, ByVal Language As BelviMex.Globalization.Language)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        moCallback = Callback
        moLanguage = Language

    End Sub

    Private Sub dlgLocationSelect_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Ctrl+A is marked handled here. The same combination is used as a menu shortcut in
        ' ConfigurePopupMenu.
        If e.Control And e.KeyCode = Keys.A Then
            e.Handled = True
        End If

    End Sub

#Region "selectcategory.frm"

    Private Sub ItemSelectDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Order matters: texts are translated, then the callback fills the tree, and only then can
        ' the preset node be found and selected.
        ProcessLanguageForm(Me, moLanguage)
        moCallback.Refresh()
        SelectCategory(SelectedType, SelectedID)

    End Sub

    Public Sub ClearTree()

        Me.tvwList.Nodes.Clear()

    End Sub

    Public Sub AddLocation(ByVal LocationType As LocationTypes, ByVal Name As String, ByVal ID As Integer, ByVal ParentID As Integer)

        Dim iNode As TreeNode
        Select Case LocationType
            Case LocationTypes.Co
                iNode = Me.tvwList.Nodes.Add(GetKey(LocationType, ID), Name)
            Case Else
                ' The parent must already be in the tree under the key one level up. For example,
                ' a Site with ParentID 7 goes under "DIV:7". Without that parent, iNode is Nothing
                ' when its Nodes are used.
                iNode = FindNode(Me.tvwList.Nodes, GetKey(LocationType - 1, ParentID))
                iNode = iNode.Nodes.Add(GetKey(LocationType, ID), Name)
        End Select
        ' AfterSelect reads the ID back from Tag as SelectedID.
        iNode.Tag = ID

    End Sub

    Public Sub SelectCategory(ByVal LocationType As LocationTypes, ByVal ID As Integer)

        ' Uses the same key format as AddLocation, so Dept 12 becomes "DEPT:12". If no node has
        ' that key, the current selection is left unchanged.
        Dim key As String = GetKey(LocationType, ID)
        Dim iNode As TreeNode = FindNode(Me.tvwList.Nodes, key)

        If Not iNode Is Nothing Then
            tvwList.SelectedNode = iNode
            iNode.EnsureVisible()
        End If

    End Sub

    ''' <summary>
    ''' First tries the collection's own key lookup, then searches each child's subtree depth-first
    ''' and returns the first match. Keys carry a type prefix, so equal IDs at different levels do
    ''' not collide.
    ''' </summary>
    Private Function FindNode(ByVal Nodes As TreeNodeCollection, ByVal Key As String) As TreeNode

        Dim iNode As TreeNode
        iNode = Nodes(Key)
        If iNode Is Nothing Then
            For Each iNode In Nodes
                iNode = FindNode(iNode.Nodes, Key)
                If Not iNode Is Nothing Then
                    Return iNode
                End If
            Next
            Return Nothing
        Else
            Return iNode
        End If

    End Function

    ''' <summary>
    ''' The result is always a String despite the Object return type.
    ''' </summary>
    Private Function GetKey(ByVal LocationType As LocationTypes, ByVal ID As Integer) As Object

        Select Case LocationType
            Case LocationTypes.Co
                Return "CO:" & ID.ToString
            Case LocationTypes.Div
                Return "DIV:" & ID.ToString
            Case LocationTypes.Site
                Return "SITE:" & ID.ToString
            Case LocationTypes.Dept
                Return "DEPT:" & ID.ToString
            Case LocationTypes.Area
                Return "AREA:" & ID.ToString
            Case LocationTypes.Prut
                Return "PRUT:" & ID.ToString
            Case Else
                Return ""
        End Select

    End Function

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub tvwList_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvwList.AfterSelect

        ' OK is enabled only for nodes IsSelectable accepts. The level becomes SelectedType
        ' because AddLocation places each type at its own depth.
        Dim iNode As TreeNode = CType(sender, TreeView).SelectedNode
        OK_Button.Enabled = IsSelectable(iNode)
        Me.SelectedID = CInt(iNode.Tag)
        Me.SelectedType = iNode.Level

        ConfigurePopupMenu()

    End Sub

    Private Sub tvwList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvwList.DoubleClick

        Dim iTreeView As TreeView = CType(sender, TreeView)
        Dim iNode As TreeNode = iTreeView.SelectedNode
        If iNode Is Nothing Then Exit Sub
        ' A node with children does not confirm the dialog, so double-clicking it only expands or
        ' collapses it.
        If iNode.Nodes.Count > 0 Then Exit Sub
        If IsSelectable(iNode) Then OK_Button.PerformClick()

    End Sub

    Private Function IsSelectable(ByVal Node As TreeNode) As Boolean

        ' For example, with SelectionType Site, a node at Level 2 passes and one at Level 3 fails.
        Return Not Node Is Nothing _
               AndAlso ((Me.SelectionType = LocationTypes.Any _
                         Or Node.Level = Me.SelectionType))

    End Function

    Private Sub mnuPopup_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuPopup.Opening

        ' The menu is rebuilt on each opening so it matches the current selection.
        ConfigurePopupMenu()

    End Sub

    Private Sub ConfigurePopupMenu()

        ' At the limit, Add becomes a direct command with Ctrl+A and its submenu items are hidden.
        ' mnuAdd_Click then adds a sibling.
        If Me.SelectedType = Me.SelectionLimit Then
            Me.mnuAdd.Text = moLanguage.Text("391|Add...")
            Me.mnuAdd.ShortcutKeys = CType(Keys.Control Or Keys.A, Keys)
            Dim iMenuItem As ToolStripItem
            For Each iMenuItem In Me.mnuAdd.DropDownItems
                iMenuItem.Visible = False
            Next
        Else
            Me.mnuAdd.Text = moLanguage.Text("391|Add")
            Me.mnuAdd.ShortcutKeys = Keys.None
            For t As LocationTypes = LocationTypes.Co To LocationTypes.Prut
                ' DropDownItems is indexed by enum value, so the submenu items must sit in order
                ' Co to Prut at indices 0 to 5.
                Dim iMenuItem As ToolStripMenuItem = CType(Me.mnuAdd.DropDownItems(t), ToolStripMenuItem)
                Select Case t
                    ' Example: with Div selected and the limit at Site, Add Division shows with
                    ' Ctrl+A, Add Site shows with Ctrl+Shift+A, and the rest are hidden. With
                    ' nothing selected (Any), only the Co item can match, through SelectedType +
                    ' 1.
                    Case Me.SelectedType
                        iMenuItem.Visible = True
                        iMenuItem.ShortcutKeys = CType(Keys.Control Or Keys.A, Keys)
                    Case Me.SelectedType + 1
                        iMenuItem.Visible = t <= Me.SelectionLimit
                        iMenuItem.ShortcutKeys = CType(Keys.Control Or Keys.Shift Or Keys.A, Keys)
                    Case Else
                        iMenuItem.Visible = False
                End Select
            Next
        End If

    End Sub

    Private Sub mnuAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdd.Click

        ' The selected type serves as both the new type and the context type, giving a sibling of
        ' the selection. Below the limit Add only opens its submenu.
        If Me.SelectedType = LocationTypes.Any OrElse Me.SelectedType <> Me.SelectionLimit Then Exit Sub
        moCallback.Add(Me.SelectedType, Me.SelectedType, Me.SelectedID)

    End Sub

    Private Sub mnuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit.Click

        ' Edits whatever node is currently selected.
        moCallback.Edit(Me.SelectedType, Me.SelectedID)

    End Sub

    Private Sub mnuAddCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddCompany.Click

        ' Each Add handler passes the new type, taken from LocationDialog.LocationTypes, plus the
        ' selected node's type and ID as context.
        moCallback.Add(LocationDialog.LocationTypes.Co, Me.SelectedType, Me.SelectedID)

    End Sub

    Private Sub mnuAddDivision_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddDivision.Click

        moCallback.Add(LocationDialog.LocationTypes.Div, Me.SelectedType, Me.SelectedID)

    End Sub

    Private Sub mnuAddSite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddSite.Click

        moCallback.Add(LocationDialog.LocationTypes.Site, Me.SelectedType, Me.SelectedID)

    End Sub

    Private Sub mnuAddDepartment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddDepartment.Click

        moCallback.Add(LocationDialog.LocationTypes.Dept, Me.SelectedType, Me.SelectedID)

    End Sub

    Private Sub mnuAddArea_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddArea.Click

        moCallback.Add(LocationDialog.LocationTypes.Area, Me.SelectedType, Me.SelectedID)

    End Sub

    Private Sub mnuAddProcessUnit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddProcessUnit.Click

        moCallback.Add(LocationDialog.LocationTypes.Prut, Me.SelectedType, Me.SelectedID)

    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click

        ' SelectedType/SelectedID survive the reload, so the previous selection is restored if it
        ' still exists. They are kept aside, as rebuilding the tree may select another node
        ' (Mono's TreeView selects the last node added after the selected one was cleared).
        Dim eSelectedType As LocationTypes = Me.SelectedType
        Dim intSelectedID As Integer = Me.SelectedID
        ' The reload starts from an empty tree instead of adding to the old nodes.
        Me.tvwList.Nodes.Clear()
        moCallback.Refresh()
        SelectCategory(eSelectedType, intSelectedID)

    End Sub

    Private Sub tvwList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvwList.MouseDown

        Try
            Dim iTreeView As TreeView = CType(sender, TreeView)
            ' Selecting the node under the pointer on any button press makes a right-click choose
            ' the node the popup menu then acts on.
            iTreeView.SelectedNode = iTreeView.HitTest(e.Location).Node
        Catch ex As Exception
            'Ignore problems selecting a node
        End Try

    End Sub

#End Region

End Class
