Namespace Diagnostics.Dialogs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EventViewer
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EventViewer))
        Me.imlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuMenu = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSep0 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileClose = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewClearLog = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewSep0 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuViewRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.lblEventLog = New System.Windows.Forms.Label
        Me.lblAllowsYou = New System.Windows.Forms.Label
        Me.dlgFileOpen = New System.Windows.Forms.OpenFileDialog
        Me.stbMain = New System.Windows.Forms.StatusStrip
        Me.stbprgLoadProgress = New System.Windows.Forms.ToolStripProgressBar
        Me.stbpnllbStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.stbpnllblItemCount = New System.Windows.Forms.ToolStripStatusLabel
        Me.stbpnltxtItemCount = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblProcessing = New System.Windows.Forms.Label
        Me.picHeader = New System.Windows.Forms.PictureBox
        Me.tmrLoad = New System.Windows.Forms.Timer(Me.components)
        Me.btnLoad = New System.Windows.Forms.Button
        Me.trkTrackBar1 = New System.Windows.Forms.TrackBar
        Me.lblDateRange = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lvwEventLog = New System.Windows.Forms.ListView
        Me.colDateTime = New System.Windows.Forms.ColumnHeader
        Me.colType = New System.Windows.Forms.ColumnHeader
        Me.colSource = New System.Windows.Forms.ColumnHeader
        Me.colCategory = New System.Windows.Forms.ColumnHeader
        Me.colDescription = New System.Windows.Forms.ColumnHeader
        Me.mnuMenu.SuspendLayout()
        Me.stbMain.SuspendLayout()
        CType(Me.picHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trkTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imlImageList
        '
        Me.imlImageList.ImageStream = CType(resources.GetObject("imlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.imlImageList.Images.SetKeyName(0, "W95MBX03.ICO")
        Me.imlImageList.Images.SetKeyName(1, "W95MBX04.ICO")
        Me.imlImageList.Images.SetKeyName(2, "W95MBX01.ICO")
        Me.imlImageList.Images.SetKeyName(3, "Exclamation")
        Me.imlImageList.Images.SetKeyName(4, "Info")
        Me.imlImageList.Images.SetKeyName(5, "Error")
        Me.imlImageList.Images.SetKeyName(6, "Ascending")
        Me.imlImageList.Images.SetKeyName(7, "Descending")
        '
        'mnuMenu
        '
        Me.mnuMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView})
        Me.mnuMenu.Location = New System.Drawing.Point(0, 0)
        Me.mnuMenu.Name = "mnuMenu"
        Me.mnuMenu.Size = New System.Drawing.Size(607, 24)
        Me.mnuMenu.TabIndex = 2
        Me.mnuMenu.Text = "Menu"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileOpen, Me.mnuFileSep0, Me.mnuFileClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuFile.Size = New System.Drawing.Size(52, 20)
        Me.mnuFile.Text = "46|File"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFileOpen.Size = New System.Drawing.Size(163, 22)
        Me.mnuFileOpen.Text = "403|Open"
        '
        'mnuFileSep0
        '
        Me.mnuFileSep0.Name = "mnuFileSep0"
        Me.mnuFileSep0.Size = New System.Drawing.Size(160, 6)
        '
        'mnuFileClose
        '
        Me.mnuFileClose.Name = "mnuFileClose"
        Me.mnuFileClose.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuFileClose.Size = New System.Drawing.Size(163, 22)
        Me.mnuFileClose.Text = "285|Close"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewClearLog, Me.mnuViewSep0, Me.mnuViewRefresh})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuView.Size = New System.Drawing.Size(65, 20)
        Me.mnuView.Text = "160|View"
        '
        'mnuViewClearLog
        '
        Me.mnuViewClearLog.Name = "mnuViewClearLog"
        Me.mnuViewClearLog.Size = New System.Drawing.Size(153, 22)
        Me.mnuViewClearLog.Text = "6529|Clear Log"
        '
        'mnuViewSep0
        '
        Me.mnuViewSep0.Name = "mnuViewSep0"
        Me.mnuViewSep0.Size = New System.Drawing.Size(150, 6)
        '
        'mnuViewRefresh
        '
        Me.mnuViewRefresh.Name = "mnuViewRefresh"
        Me.mnuViewRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuViewRefresh.Size = New System.Drawing.Size(153, 22)
        Me.mnuViewRefresh.Text = "161|Refresh"
        '
        'lblEventLog
        '
        Me.lblEventLog.AutoSize = True
        Me.lblEventLog.BackColor = System.Drawing.Color.White
        Me.lblEventLog.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEventLog.Location = New System.Drawing.Point(22, 33)
        Me.lblEventLog.Name = "lblEventLog"
        Me.lblEventLog.Size = New System.Drawing.Size(149, 19)
        Me.lblEventLog.TabIndex = 4
        Me.lblEventLog.Text = "6531|Event Viewer"
        '
        'lblAllowsYou
        '
        Me.lblAllowsYou.BackColor = System.Drawing.Color.White
        Me.lblAllowsYou.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAllowsYou.Location = New System.Drawing.Point(46, 56)
        Me.lblAllowsYou.Name = "lblAllowsYou"
        Me.lblAllowsYou.Size = New System.Drawing.Size(560, 35)
        Me.lblAllowsYou.TabIndex = 5
        Me.lblAllowsYou.Text = "6532|Allows you to view log of events"
        '
        'dlgFileOpen
        '
        Me.dlgFileOpen.DefaultExt = "log"
        Me.dlgFileOpen.Filter = "All Logs (*.log)|*.log|All Files (*.*)|*.*"
        Me.dlgFileOpen.RestoreDirectory = True
        Me.dlgFileOpen.SupportMultiDottedExtensions = True
        '
        'stbMain
        '
        Me.stbMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stbprgLoadProgress, Me.stbpnllbStatus, Me.stbpnllblItemCount, Me.stbpnltxtItemCount})
        Me.stbMain.Location = New System.Drawing.Point(0, 308)
        Me.stbMain.Name = "stbMain"
        Me.stbMain.Size = New System.Drawing.Size(607, 22)
        Me.stbMain.TabIndex = 6
        '
        'stbprgLoadProgress
        '
        Me.stbprgLoadProgress.Name = "stbprgLoadProgress"
        Me.stbprgLoadProgress.Size = New System.Drawing.Size(150, 16)
        Me.stbprgLoadProgress.Visible = False
        '
        'stbpnllbStatus
        '
        Me.stbpnllbStatus.Name = "stbpnllbStatus"
        Me.stbpnllbStatus.Size = New System.Drawing.Size(0, 17)
        '
        'stbpnllblItemCount
        '
        Me.stbpnllblItemCount.Name = "stbpnllblItemCount"
        Me.stbpnllblItemCount.Size = New System.Drawing.Size(579, 17)
        Me.stbpnllblItemCount.Spring = True
        Me.stbpnllblItemCount.Text = "4585|Event Count:"
        Me.stbpnllblItemCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'stbpnltxtItemCount
        '
        Me.stbpnltxtItemCount.Name = "stbpnltxtItemCount"
        Me.stbpnltxtItemCount.Size = New System.Drawing.Size(13, 17)
        Me.stbpnltxtItemCount.Text = "0"
        '
        'lblProcessing
        '
        Me.lblProcessing.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblProcessing.BackColor = System.Drawing.Color.Firebrick
        Me.lblProcessing.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcessing.Location = New System.Drawing.Point(142, 136)
        Me.lblProcessing.Name = "lblProcessing"
        Me.lblProcessing.Size = New System.Drawing.Size(315, 87)
        Me.lblProcessing.TabIndex = 7
        Me.lblProcessing.Text = "249|Processing..."
        Me.lblProcessing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblProcessing.Visible = False
        '
        'picHeader
        '
        Me.picHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picHeader.BackColor = System.Drawing.Color.White
        Me.picHeader.Location = New System.Drawing.Point(0, 24)
        Me.picHeader.Name = "picHeader"
        Me.picHeader.Size = New System.Drawing.Size(607, 81)
        Me.picHeader.TabIndex = 3
        Me.picHeader.TabStop = False
        '
        'tmrLoad
        '
        Me.tmrLoad.Interval = 2000
        '
        'btnLoad
        '
        Me.btnLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoad.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnLoad.Image = My.Resources.Resources.EXPLORER
        Me.btnLoad.Location = New System.Drawing.Point(587, 126)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(19, 18)
        Me.btnLoad.TabIndex = 19
        Me.btnLoad.UseVisualStyleBackColor = True
        Me.btnLoad.Visible = False
        '
        'trkTrackBar1
        '
        Me.trkTrackBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trkTrackBar1.AutoSize = False
        Me.trkTrackBar1.LargeChange = 1
        Me.trkTrackBar1.Location = New System.Drawing.Point(585, 143)
        Me.trkTrackBar1.Name = "trkTrackBar1"
        Me.trkTrackBar1.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.trkTrackBar1.Size = New System.Drawing.Size(22, 162)
        Me.trkTrackBar1.TabIndex = 18
        Me.trkTrackBar1.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.trkTrackBar1.Visible = False
        '
        'lblDateRange
        '
        Me.lblDateRange.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDateRange.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.lblDateRange.Location = New System.Drawing.Point(341, 105)
        Me.lblDateRange.Name = "lblDateRange"
        Me.lblDateRange.Size = New System.Drawing.Size(265, 18)
        Me.lblDateRange.TabIndex = 17
        Me.lblDateRange.Text = "DateRange"
        Me.lblDateRange.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.BackColor = System.Drawing.Color.Firebrick
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(142, 133)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(315, 87)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "249|Processing..."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Visible = False
        '
        'lvwEventLog
        '
        Me.lvwEventLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvwEventLog.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDateTime, Me.colType, Me.colSource, Me.colCategory, Me.colDescription})
        Me.lvwEventLog.FullRowSelect = True
        Me.lvwEventLog.HideSelection = False
        Me.lvwEventLog.LargeImageList = Me.imlImageList
        Me.lvwEventLog.Location = New System.Drawing.Point(0, 126)
        Me.lvwEventLog.MultiSelect = False
        Me.lvwEventLog.Name = "lvwEventLog"
        Me.lvwEventLog.ShowGroups = False
        Me.lvwEventLog.Size = New System.Drawing.Size(607, 179)
        Me.lvwEventLog.SmallImageList = Me.imlImageList
        Me.lvwEventLog.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvwEventLog.TabIndex = 15
        Me.lvwEventLog.UseCompatibleStateImageBehavior = False
        Me.lvwEventLog.View = System.Windows.Forms.View.Details
        Me.lvwEventLog.VirtualMode = True
        '
        'colDateTime
        '
        Me.colDateTime.Text = "3906|Time Stamp"
        Me.colDateTime.Width = 128
        '
        'colType
        '
        Me.colType.Text = "63|Type"
        '
        'colSource
        '
        Me.colSource.Text = "1978|Source"
        Me.colSource.Width = 163
        '
        'colCategory
        '
        Me.colCategory.Text = "247|Category"
        Me.colCategory.Width = 102
        '
        'colDescription
        '
        Me.colDescription.Text = "330|Description"
        Me.colDescription.Width = 189
        '
        'EventViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(607, 330)
        Me.Controls.Add(Me.lvwEventLog)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.trkTrackBar1)
        Me.Controls.Add(Me.lblDateRange)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblProcessing)
        Me.Controls.Add(Me.stbMain)
        Me.Controls.Add(Me.lblAllowsYou)
        Me.Controls.Add(Me.lblEventLog)
        Me.Controls.Add(Me.picHeader)
        Me.Controls.Add(Me.mnuMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnuMenu
        Me.MinimumSize = New System.Drawing.Size(623, 368)
        Me.Name = "EventViewer"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "6530|Event Log"
        Me.mnuMenu.ResumeLayout(False)
        Me.mnuMenu.PerformLayout()
        Me.stbMain.ResumeLayout(False)
        Me.stbMain.PerformLayout()
        CType(Me.picHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trkTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents imlImageList As System.Windows.Forms.ImageList
    Friend WithEvents mnuMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picHeader As System.Windows.Forms.PictureBox
    Friend WithEvents lblEventLog As System.Windows.Forms.Label
    Friend WithEvents lblAllowsYou As System.Windows.Forms.Label
    Friend WithEvents mnuFileOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgFileOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSep0 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewClearLog As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSep0 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents stbMain As System.Windows.Forms.StatusStrip
    Friend WithEvents stbpnllblItemCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stbpnltxtItemCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents stbprgLoadProgress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents stbpnllbStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblProcessing As System.Windows.Forms.Label
    Friend WithEvents tmrLoad As System.Windows.Forms.Timer
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents trkTrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents lblDateRange As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lvwEventLog As System.Windows.Forms.ListView
    Friend WithEvents colDateTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSource As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCategory As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDescription As System.Windows.Forms.ColumnHeader
End Class
End Namespace
