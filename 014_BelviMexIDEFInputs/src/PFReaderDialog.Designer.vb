<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PFReaderDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PFReaderDialog))
        Me.CtlHeader1 = New BelviMex.Forms.Controls.Header()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtConfigurationName = New System.Windows.Forms.TextBox()
        Me.readint = New System.Windows.Forms.GroupBox()
        Me.nudFrequencyInterval = New System.Windows.Forms.NumericUpDown()
        Me.ChkSyncDate = New System.Windows.Forms.CheckBox()
        Me.RefTime = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboFrequencyUnit = New System.Windows.Forms.ComboBox()
        Me.RefDate = New System.Windows.Forms.DateTimePicker()
        Me.btnDatabase = New System.Windows.Forms.Button()
        Me.Database = New System.Windows.Forms.GroupBox()
        Me.txtDSN = New System.Windows.Forms.TextBox()
        Me.ChkMDI = New System.Windows.Forms.CheckBox()
        Me.chkUDI = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnEmplSec = New System.Windows.Forms.Button()
        Me.chkEmplSec = New System.Windows.Forms.CheckBox()
        Me.chkSampleRequest = New System.Windows.Forms.CheckBox()
        Me.ChkEDI = New System.Windows.Forms.CheckBox()
        Me.btnAdvanced = New System.Windows.Forms.Button()
        Me.btnStructureData = New System.Windows.Forms.Button()
        Me.btnMeasurementData = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.readint.SuspendLayout()
        CType(Me.nudFrequencyInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Database.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'CtlHeader1
        '
        Me.CtlHeader1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CtlHeader1.BackColor = System.Drawing.Color.White
        Me.CtlHeader1.Header = "ProFicient Database Reader"
        Me.CtlHeader1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.CtlHeader1.Location = New System.Drawing.Point(0, 0)
        Me.CtlHeader1.Name = "CtlHeader1"
        Me.CtlHeader1.Size = New System.Drawing.Size(391, 70)
        Me.CtlHeader1.SubHeader = "ProFicient Database Reader"
        Me.CtlHeader1.TabIndex = 0
        Me.CtlHeader1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtConfigurationName)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 76)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(385, 53)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "3851|Configuration Name:"
        '
        'txtConfigurationName
        '
        Me.txtConfigurationName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConfigurationName.Location = New System.Drawing.Point(9, 20)
        Me.txtConfigurationName.Name = "txtConfigurationName"
        Me.txtConfigurationName.ReadOnly = True
        Me.txtConfigurationName.Size = New System.Drawing.Size(367, 20)
        Me.txtConfigurationName.TabIndex = 0
        Me.txtConfigurationName.TabStop = False
        '
        'readint
        '
        Me.readint.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.readint.Controls.Add(Me.nudFrequencyInterval)
        Me.readint.Controls.Add(Me.ChkSyncDate)
        Me.readint.Controls.Add(Me.RefTime)
        Me.readint.Controls.Add(Me.Label4)
        Me.readint.Controls.Add(Me.Label3)
        Me.readint.Controls.Add(Me.Label1)
        Me.readint.Controls.Add(Me.Label2)
        Me.readint.Controls.Add(Me.cboFrequencyUnit)
        Me.readint.Controls.Add(Me.RefDate)
        Me.readint.Location = New System.Drawing.Point(3, 191)
        Me.readint.Name = "readint"
        Me.readint.Size = New System.Drawing.Size(385, 127)
        Me.readint.TabIndex = 3
        Me.readint.TabStop = False
        Me.readint.Text = "Acquisition:"
        '
        'nudFrequencyInterval
        '
        Me.nudFrequencyInterval.Location = New System.Drawing.Point(9, 32)
        Me.nudFrequencyInterval.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.nudFrequencyInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFrequencyInterval.Name = "nudFrequencyInterval"
        Me.nudFrequencyInterval.Size = New System.Drawing.Size(243, 20)
        Me.nudFrequencyInterval.TabIndex = 1
        Me.nudFrequencyInterval.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'ChkSyncDate
        '
        Me.ChkSyncDate.AutoSize = True
        Me.ChkSyncDate.Location = New System.Drawing.Point(9, 58)
        Me.ChkSyncDate.Name = "ChkSyncDate"
        Me.ChkSyncDate.Size = New System.Drawing.Size(116, 17)
        Me.ChkSyncDate.TabIndex = 4
        Me.ChkSyncDate.Text = "336|&D. Reference: "
        Me.ChkSyncDate.UseVisualStyleBackColor = True
        '
        'RefTime
        '
        Me.RefTime.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RefTime.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RefTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.RefTime.Location = New System.Drawing.Point(264, 94)
        Me.RefTime.MaxDate = New Date(2200, 1, 1, 0, 0, 0, 0)
        Me.RefTime.MinDate = New Date(1970, 1, 1, 0, 0, 0, 0)
        Me.RefTime.Name = "RefTime"
        Me.RefTime.ShowUpDown = True
        Me.RefTime.Size = New System.Drawing.Size(112, 20)
        Me.RefTime.TabIndex = 8
        Me.RefTime.Value = New Date(1970, 1, 1, 0, 0, 0, 0)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(261, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "608|&C. Unit:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "841|&B. Interval:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Label1.Location = New System.Drawing.Point(6, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "23|&E. Date:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(261, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "24|&F. Time:"
        '
        'cboFrequencyUnit
        '
        Me.cboFrequencyUnit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFrequencyUnit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cboFrequencyUnit.FormattingEnabled = True
        Me.cboFrequencyUnit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cboFrequencyUnit.ItemHeight = 13
        Me.cboFrequencyUnit.Items.AddRange(New Object() {"Seconds", "Minutes", "Hours", "Days", "Weeks", "Months", "Quarters", "Years"})
        Me.cboFrequencyUnit.Location = New System.Drawing.Point(264, 32)
        Me.cboFrequencyUnit.Name = "cboFrequencyUnit"
        Me.cboFrequencyUnit.Size = New System.Drawing.Size(112, 21)
        Me.cboFrequencyUnit.TabIndex = 3
        '
        'RefDate
        '
        Me.RefDate.AllowDrop = True
        Me.RefDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RefDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.RefDate.Location = New System.Drawing.Point(9, 94)
        Me.RefDate.MinDate = New Date(1800, 1, 1, 0, 0, 0, 0)
        Me.RefDate.Name = "RefDate"
        Me.RefDate.Size = New System.Drawing.Size(243, 20)
        Me.RefDate.TabIndex = 6
        Me.RefDate.Value = New Date(2012, 8, 14, 12, 57, 21, 0)
        '
        'btnDatabase
        '
        Me.btnDatabase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDatabase.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnDatabase.Location = New System.Drawing.Point(351, 20)
        Me.btnDatabase.Name = "btnDatabase"
        Me.btnDatabase.Size = New System.Drawing.Size(25, 20)
        Me.btnDatabase.TabIndex = 1
        Me.btnDatabase.Text = "..."
        Me.btnDatabase.UseVisualStyleBackColor = True
        '
        'Database
        '
        Me.Database.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Database.Controls.Add(Me.txtDSN)
        Me.Database.Controls.Add(Me.btnDatabase)
        Me.Database.Location = New System.Drawing.Point(3, 135)
        Me.Database.Name = "Database"
        Me.Database.Size = New System.Drawing.Size(385, 50)
        Me.Database.TabIndex = 2
        Me.Database.TabStop = False
        Me.Database.Text = "402|&A. Database:"
        '
        'txtDSN
        '
        Me.txtDSN.AcceptsTab = True
        Me.txtDSN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDSN.Location = New System.Drawing.Point(9, 20)
        Me.txtDSN.Name = "txtDSN"
        Me.txtDSN.ReadOnly = True
        Me.txtDSN.Size = New System.Drawing.Size(336, 20)
        Me.txtDSN.TabIndex = 0
        Me.txtDSN.TabStop = False
        '
        'ChkMDI
        '
        Me.ChkMDI.AutoSize = True
        Me.ChkMDI.Location = New System.Drawing.Point(9, 48)
        Me.ChkMDI.Name = "ChkMDI"
        Me.ChkMDI.Size = New System.Drawing.Size(159, 17)
        Me.ChkMDI.TabIndex = 2
        Me.ChkMDI.Text = "7192|&H. Measurement Data:"
        Me.ChkMDI.UseVisualStyleBackColor = True
        '
        'chkUDI
        '
        Me.chkUDI.AutoSize = True
        Me.chkUDI.Location = New System.Drawing.Point(9, 25)
        Me.chkUDI.Name = "chkUDI"
        Me.chkUDI.Size = New System.Drawing.Size(138, 17)
        Me.chkUDI.TabIndex = 0
        Me.chkUDI.Text = "7193|&G. Structure Data:"
        Me.chkUDI.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.btnEmplSec)
        Me.GroupBox4.Controls.Add(Me.chkEmplSec)
        Me.GroupBox4.Controls.Add(Me.chkSampleRequest)
        Me.GroupBox4.Controls.Add(Me.ChkEDI)
        Me.GroupBox4.Controls.Add(Me.btnAdvanced)
        Me.GroupBox4.Controls.Add(Me.btnStructureData)
        Me.GroupBox4.Controls.Add(Me.btnMeasurementData)
        Me.GroupBox4.Controls.Add(Me.ChkMDI)
        Me.GroupBox4.Controls.Add(Me.chkUDI)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 324)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(385, 174)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "1501|Processing Options:"
        '
        'btnEmplSec
        '
        Me.btnEmplSec.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnEmplSec.Location = New System.Drawing.Point(227, 116)
        Me.btnEmplSec.Name = "btnEmplSec"
        Me.btnEmplSec.Size = New System.Drawing.Size(25, 20)
        Me.btnEmplSec.TabIndex = 7
        Me.btnEmplSec.Text = "..."
        Me.btnEmplSec.UseVisualStyleBackColor = True
        '
        'chkEmplSec
        '
        Me.chkEmplSec.AutoSize = True
        Me.chkEmplSec.Location = New System.Drawing.Point(9, 119)
        Me.chkEmplSec.Name = "chkEmplSec"
        Me.chkEmplSec.Size = New System.Drawing.Size(139, 17)
        Me.chkEmplSec.TabIndex = 6
        Me.chkEmplSec.Text = "0000|Employee Security"
        Me.chkEmplSec.UseVisualStyleBackColor = True
        '
        'chkSampleRequest
        '
        Me.chkSampleRequest.AutoSize = True
        Me.chkSampleRequest.Location = New System.Drawing.Point(9, 95)
        Me.chkSampleRequest.Name = "chkSampleRequest"
        Me.chkSampleRequest.Size = New System.Drawing.Size(158, 17)
        Me.chkSampleRequest.TabIndex = 5
        Me.chkSampleRequest.Text = "6641|Sampling Requirement"
        Me.chkSampleRequest.UseVisualStyleBackColor = True
        '
        'ChkEDI
        '
        Me.ChkEDI.AutoSize = True
        Me.ChkEDI.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkEDI.Location = New System.Drawing.Point(9, 71)
        Me.ChkEDI.Name = "ChkEDI"
        Me.ChkEDI.Size = New System.Drawing.Size(120, 17)
        Me.ChkEDI.TabIndex = 4
        Me.ChkEDI.Text = "241|Process Events"
        Me.ChkEDI.UseVisualStyleBackColor = True
        '
        'btnAdvanced
        '
        Me.btnAdvanced.Location = New System.Drawing.Point(9, 142)
        Me.btnAdvanced.Name = "btnAdvanced"
        Me.btnAdvanced.Size = New System.Drawing.Size(103, 23)
        Me.btnAdvanced.TabIndex = 8
        Me.btnAdvanced.Text = "2899|&I. Advanced:"
        Me.btnAdvanced.UseVisualStyleBackColor = True
        '
        'btnStructureData
        '
        Me.btnStructureData.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnStructureData.Location = New System.Drawing.Point(227, 22)
        Me.btnStructureData.Name = "btnStructureData"
        Me.btnStructureData.Size = New System.Drawing.Size(25, 20)
        Me.btnStructureData.TabIndex = 1
        Me.btnStructureData.Text = "..."
        Me.btnStructureData.UseVisualStyleBackColor = True
        '
        'btnMeasurementData
        '
        Me.btnMeasurementData.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMeasurementData.Location = New System.Drawing.Point(227, 45)
        Me.btnMeasurementData.Name = "btnMeasurementData"
        Me.btnMeasurementData.Size = New System.Drawing.Size(25, 20)
        Me.btnMeasurementData.TabIndex = 3
        Me.btnMeasurementData.Text = "..."
        Me.btnMeasurementData.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Cursor = System.Windows.Forms.Cursors.PanSouth
        Me.CheckBox1.Location = New System.Drawing.Point(9, 78)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(83, 17)
        Me.CheckBox1.TabIndex = 5
        Me.CheckBox1.Text = "Event Data:"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(313, 504)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "302|Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(232, 504)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "301|OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'PFReaderDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(391, 539)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CtlHeader1)
        Me.Controls.Add(Me.readint)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Database)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(999, 999)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(407, 577)
        Me.Name = "PFReaderDialog"
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Tag = "1.5"
        Me.Text = "ProFicient Database Reader"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.readint.ResumeLayout(False)
        Me.readint.PerformLayout()
        CType(Me.nudFrequencyInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Database.ResumeLayout(False)
        Me.Database.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CtlHeader1 As BelviMex.Forms.Controls.Header
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtConfigurationName As System.Windows.Forms.TextBox
    Friend WithEvents readint As System.Windows.Forms.GroupBox
    Friend WithEvents Database As System.Windows.Forms.GroupBox
    Friend WithEvents txtDSN As System.Windows.Forms.TextBox
    Friend WithEvents btnDatabase As System.Windows.Forms.Button
    Friend WithEvents ChkMDI As System.Windows.Forms.CheckBox
    Friend WithEvents chkUDI As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnStructureData As System.Windows.Forms.Button
    Friend WithEvents btnMeasurementData As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnAdvanced As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboFrequencyUnit As System.Windows.Forms.ComboBox
    Friend WithEvents ChkSyncDate As System.Windows.Forms.CheckBox
    Friend WithEvents RefTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents RefDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents ChkEDI As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents nudFrequencyInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkSampleRequest As System.Windows.Forms.CheckBox
    Friend WithEvents btnEmplSec As System.Windows.Forms.Button
    Friend WithEvents chkEmplSec As System.Windows.Forms.CheckBox

End Class
