<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgLocationSelect
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.gbxMain = New System.Windows.Forms.GroupBox()
        Me.tvwList = New System.Windows.Forms.TreeView()
        Me.mnuPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddCompany = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddDivision = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddSite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddDepartment = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddArea = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddProcessUnit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbxMain.SuspendLayout()
        Me.mnuPopup.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(273, 240)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 3
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 4
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 5
        Me.Cancel_Button.Text = "Cancel"
        '
        'gbxMain
        '
        Me.gbxMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbxMain.Controls.Add(Me.tvwList)
        Me.gbxMain.Location = New System.Drawing.Point(13, 13)
        Me.gbxMain.Name = "gbxMain"
        Me.gbxMain.Size = New System.Drawing.Size(403, 221)
        Me.gbxMain.TabIndex = 0
        Me.gbxMain.TabStop = False
        '
        'tvwList
        '
        Me.tvwList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvwList.CausesValidation = False
        Me.tvwList.ContextMenuStrip = Me.mnuPopup
        Me.tvwList.FullRowSelect = True
        Me.tvwList.HideSelection = False
        Me.tvwList.Location = New System.Drawing.Point(15, 22)
        Me.tvwList.Name = "tvwList"
        Me.tvwList.Size = New System.Drawing.Size(371, 184)
        Me.tvwList.TabIndex = 1
        '
        'mnuPopup
        '
        Me.mnuPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAdd, Me.mnuEdit, Me.ToolStripMenuItem1, Me.mnuRefresh})
        Me.mnuPopup.Name = "mnuPopup"
        Me.mnuPopup.Size = New System.Drawing.Size(153, 98)
        '
        'mnuAdd
        '
        Me.mnuAdd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddCompany, Me.mnuAddDivision, Me.mnuAddSite, Me.mnuAddDepartment, Me.mnuAddArea, Me.mnuAddProcessUnit})
        Me.mnuAdd.Name = "mnuAdd"
        Me.mnuAdd.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuAdd.ShowShortcutKeys = False
        Me.mnuAdd.Size = New System.Drawing.Size(152, 22)
        Me.mnuAdd.Text = "391|Add"
        '
        'mnuAddCompany
        '
        Me.mnuAddCompany.Name = "mnuAddCompany"
        Me.mnuAddCompany.ShowShortcutKeys = False
        Me.mnuAddCompany.Size = New System.Drawing.Size(168, 22)
        Me.mnuAddCompany.Text = "111|Company..."
        '
        'mnuAddDivision
        '
        Me.mnuAddDivision.Name = "mnuAddDivision"
        Me.mnuAddDivision.ShowShortcutKeys = False
        Me.mnuAddDivision.Size = New System.Drawing.Size(168, 22)
        Me.mnuAddDivision.Text = "3971|Division..."
        '
        'mnuAddSite
        '
        Me.mnuAddSite.Name = "mnuAddSite"
        Me.mnuAddSite.ShowShortcutKeys = False
        Me.mnuAddSite.Size = New System.Drawing.Size(168, 22)
        Me.mnuAddSite.Text = "3972|Site..."
        '
        'mnuAddDepartment
        '
        Me.mnuAddDepartment.Name = "mnuAddDepartment"
        Me.mnuAddDepartment.ShowShortcutKeys = False
        Me.mnuAddDepartment.Size = New System.Drawing.Size(168, 22)
        Me.mnuAddDepartment.Text = "114|Department..."
        '
        'mnuAddArea
        '
        Me.mnuAddArea.Name = "mnuAddArea"
        Me.mnuAddArea.ShowShortcutKeys = False
        Me.mnuAddArea.Size = New System.Drawing.Size(168, 22)
        Me.mnuAddArea.Text = "116|Area..."
        '
        'mnuAddProcessUnit
        '
        Me.mnuAddProcessUnit.Name = "mnuAddProcessUnit"
        Me.mnuAddProcessUnit.ShowShortcutKeys = False
        Me.mnuAddProcessUnit.Size = New System.Drawing.Size(168, 22)
        Me.mnuAddProcessUnit.Text = "3973|Process Unit..."
        '
        'mnuEdit
        '
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.mnuEdit.ShowShortcutKeys = False
        Me.mnuEdit.Size = New System.Drawing.Size(152, 22)
        Me.mnuEdit.Text = "339|Edit..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(149, 6)
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuRefresh.ShowShortcutKeys = False
        Me.mnuRefresh.Size = New System.Drawing.Size(152, 22)
        Me.mnuRefresh.Text = "161|Refresh"
        '
        'dlgLocationSelect
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(431, 281)
        Me.Controls.Add(Me.gbxMain)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(405, 239)
        Me.Name = "dlgLocationSelect"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "CorporateSelectionDialog"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gbxMain.ResumeLayout(False)
        Me.mnuPopup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents gbxMain As System.Windows.Forms.GroupBox
    Friend WithEvents tvwList As System.Windows.Forms.TreeView
    Friend WithEvents mnuPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddCompany As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddDivision As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddSite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddDepartment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddArea As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddProcessUnit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
End Class
