<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.TrayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mnuPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStartStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuServiceStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuServiceStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConfiguration = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConfigurationAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddIDEFRouter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddTextFileRouter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConfigurationEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConfigurationDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEventViewer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboConfigurations = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtDocumentsProcessed = New System.Windows.Forms.TextBox()
        Me.txtTotalErrors = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.mnuPopup.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TrayIcon
        '
        Me.TrayIcon.Text = "IDEF Transporter"
        Me.TrayIcon.Visible = True
        '
        'mnuPopup
        '
        Me.mnuPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShow, Me.mnuStartStop, Me.mnuExit})
        Me.mnuPopup.Name = "ContextMenuStrip"
        Me.mnuPopup.Size = New System.Drawing.Size(123, 70)
        Me.mnuPopup.Text = "PopupMenu"
        '
        'mnuShow
        '
        Me.mnuShow.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuShow.DoubleClickEnabled = True
        Me.mnuShow.Name = "mnuShow"
        Me.mnuShow.Size = New System.Drawing.Size(122, 22)
        Me.mnuShow.Text = "Open..."
        '
        'mnuStartStop
        '
        Me.mnuStartStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuStartStop.Name = "mnuStartStop"
        Me.mnuStartStop.Size = New System.Drawing.Size(122, 22)
        Me.mnuStartStop.Text = "StartStop"
        '
        'mnuExit
        '
        Me.mnuExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuExit.Name = "mnuExit"
        Me.mnuExit.Size = New System.Drawing.Size(122, 22)
        Me.mnuExit.Text = "E&xit"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuConfiguration, Me.mnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(255, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuServiceStart, Me.mnuServiceStop, Me.mnuFileSep1, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuServiceStart
        '
        Me.mnuServiceStart.Name = "mnuServiceStart"
        Me.mnuServiceStart.Size = New System.Drawing.Size(98, 22)
        Me.mnuServiceStart.Text = "&Start"
        '
        'mnuServiceStop
        '
        Me.mnuServiceStop.Name = "mnuServiceStop"
        Me.mnuServiceStop.Size = New System.Drawing.Size(98, 22)
        Me.mnuServiceStop.Text = "S&top"
        '
        'mnuFileSep1
        '
        Me.mnuFileSep1.Name = "mnuFileSep1"
        Me.mnuFileSep1.Size = New System.Drawing.Size(95, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(98, 22)
        Me.mnuFileExit.Text = "E&xit"
        '
        'mnuConfiguration
        '
        Me.mnuConfiguration.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConfigurationAdd, Me.mnuConfigurationEdit, Me.mnuConfigurationDelete})
        Me.mnuConfiguration.Name = "mnuConfiguration"
        Me.mnuConfiguration.Size = New System.Drawing.Size(93, 20)
        Me.mnuConfiguration.Text = "&Configuration"
        '
        'mnuConfigurationAdd
        '
        Me.mnuConfigurationAdd.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAddIDEFRouter, Me.mnuAddTextFileRouter})
        Me.mnuConfigurationAdd.Name = "mnuConfigurationAdd"
        Me.mnuConfigurationAdd.Size = New System.Drawing.Size(152, 22)
        Me.mnuConfigurationAdd.Text = "&Add..."
        '
        'mnuAddIDEFRouter
        '
        Me.mnuAddIDEFRouter.Name = "mnuAddIDEFRouter"
        Me.mnuAddIDEFRouter.Size = New System.Drawing.Size(152, 22)
        Me.mnuAddIDEFRouter.Text = "IDEF File"
        '
        'mnuAddTextFileRouter
        '
        Me.mnuAddTextFileRouter.Name = "mnuAddTextFileRouter"
        Me.mnuAddTextFileRouter.Size = New System.Drawing.Size(152, 22)
        Me.mnuAddTextFileRouter.Text = "Text File"
        '
        'mnuConfigurationEdit
        '
        Me.mnuConfigurationEdit.Name = "mnuConfigurationEdit"
        Me.mnuConfigurationEdit.Size = New System.Drawing.Size(152, 22)
        Me.mnuConfigurationEdit.Text = "&Edit..."
        '
        'mnuConfigurationDelete
        '
        Me.mnuConfigurationDelete.Name = "mnuConfigurationDelete"
        Me.mnuConfigurationDelete.Size = New System.Drawing.Size(152, 22)
        Me.mnuConfigurationDelete.Text = "&Delete..."
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEventViewer, Me.mnuHelpContents, Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Help"
        '
        'mnuEventViewer
        '
        Me.mnuEventViewer.Name = "mnuEventViewer"
        Me.mnuEventViewer.Size = New System.Drawing.Size(141, 22)
        Me.mnuEventViewer.Text = "Event &Viewer"
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Name = "mnuHelpContents"
        Me.mnuHelpContents.Size = New System.Drawing.Size(141, 22)
        Me.mnuHelpContents.Text = "&Contents"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(141, 22)
        Me.mnuHelpAbout.Text = "&About"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "1072|Configuration:"
        '
        'cboConfigurations
        '
        Me.cboConfigurations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConfigurations.FormattingEnabled = True
        Me.cboConfigurations.Location = New System.Drawing.Point(15, 49)
        Me.cboConfigurations.Name = "cboConfigurations"
        Me.cboConfigurations.Size = New System.Drawing.Size(229, 21)
        Me.cboConfigurations.Sorted = True
        Me.cboConfigurations.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(33, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(86, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "6844|Processed:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(33, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "6957|Errors:"
        '
        'txtDocumentsProcessed
        '
        Me.txtDocumentsProcessed.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtDocumentsProcessed.Location = New System.Drawing.Point(158, 108)
        Me.txtDocumentsProcessed.Name = "txtDocumentsProcessed"
        Me.txtDocumentsProcessed.ReadOnly = True
        Me.txtDocumentsProcessed.Size = New System.Drawing.Size(58, 20)
        Me.txtDocumentsProcessed.TabIndex = 6
        Me.txtDocumentsProcessed.Text = "0"
        '
        'txtTotalErrors
        '
        Me.txtTotalErrors.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtTotalErrors.Location = New System.Drawing.Point(158, 136)
        Me.txtTotalErrors.Name = "txtTotalErrors"
        Me.txtTotalErrors.ReadOnly = True
        Me.txtTotalErrors.Size = New System.Drawing.Size(58, 20)
        Me.txtTotalErrors.TabIndex = 8
        Me.txtTotalErrors.Text = "0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(33, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "5896|Documents"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(155, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "252|Totals"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.ErrorImage = My.Resources.Resources.Bubble
        Me.PictureBox1.Image = My.Resources.Resources.Bubble
        Me.PictureBox1.InitialImage = My.Resources.Resources.Bubble
        Me.PictureBox1.Location = New System.Drawing.Point(222, 139)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Padding = New System.Windows.Forms.Padding(1)
        Me.PictureBox1.Size = New System.Drawing.Size(19, 17)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 11
        Me.PictureBox1.TabStop = False
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(255, 166)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtTotalErrors)
        Me.Controls.Add(Me.txtDocumentsProcessed)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboConfigurations)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.ShowInTaskbar = False
        Me.Text = "BelviMex IDEF Transporter"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.mnuPopup.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents mnuPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuServiceStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuServiceStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEventViewer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStartStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboConfigurations As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDocumentsProcessed As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalErrors As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents mnuConfiguration As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConfigurationAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConfigurationEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConfigurationDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents mnuAddIDEFRouter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddTextFileRouter As System.Windows.Forms.ToolStripMenuItem

End Class
