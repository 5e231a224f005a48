<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDetails
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDetails))
        Me.lblDomainValue = New System.Windows.Forms.Label
        Me.lblUserValue = New System.Windows.Forms.Label
        Me.lblComputer = New System.Windows.Forms.Label
        Me.lblUser = New System.Windows.Forms.Label
        Me.lblDomain = New System.Windows.Forms.Label
        Me.lblMachineValue = New System.Windows.Forms.Label
        Me.lblHeaderTitle = New System.Windows.Forms.Label
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.lblHeaderDescription = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.pnlHeader.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDomainValue
        '
        Me.lblDomainValue.BackColor = System.Drawing.SystemColors.Control
        Me.lblDomainValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDomainValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDomainValue.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDomainValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDomainValue.Location = New System.Drawing.Point(134, 121)
        Me.lblDomainValue.Name = "lblDomainValue"
        Me.lblDomainValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDomainValue.Size = New System.Drawing.Size(179, 20)
        Me.lblDomainValue.TabIndex = 16
        '
        'lblUserValue
        '
        Me.lblUserValue.BackColor = System.Drawing.SystemColors.Control
        Me.lblUserValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUserValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserValue.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserValue.Location = New System.Drawing.Point(134, 89)
        Me.lblUserValue.Name = "lblUserValue"
        Me.lblUserValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUserValue.Size = New System.Drawing.Size(179, 20)
        Me.lblUserValue.TabIndex = 15
        '
        'lblComputer
        '
        Me.lblComputer.BackColor = System.Drawing.SystemColors.Control
        Me.lblComputer.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblComputer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblComputer.ForeColor = System.Drawing.Color.Black
        Me.lblComputer.Location = New System.Drawing.Point(9, 154)
        Me.lblComputer.Name = "lblComputer"
        Me.lblComputer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblComputer.Size = New System.Drawing.Size(123, 18)
        Me.lblComputer.TabIndex = 11
        Me.lblComputer.Text = "Computer Name:"
        Me.lblComputer.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblUser
        '
        Me.lblUser.BackColor = System.Drawing.SystemColors.Control
        Me.lblUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUser.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser.ForeColor = System.Drawing.Color.Black
        Me.lblUser.Location = New System.Drawing.Point(9, 93)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUser.Size = New System.Drawing.Size(123, 14)
        Me.lblUser.TabIndex = 12
        Me.lblUser.Text = "User Name:"
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDomain
        '
        Me.lblDomain.BackColor = System.Drawing.SystemColors.Control
        Me.lblDomain.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDomain.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDomain.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDomain.Location = New System.Drawing.Point(9, 124)
        Me.lblDomain.Name = "lblDomain"
        Me.lblDomain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDomain.Size = New System.Drawing.Size(123, 15)
        Me.lblDomain.TabIndex = 13
        Me.lblDomain.Text = "Domain/WorkGroup:"
        Me.lblDomain.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblMachineValue
        '
        Me.lblMachineValue.BackColor = System.Drawing.SystemColors.Control
        Me.lblMachineValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMachineValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMachineValue.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMachineValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMachineValue.Location = New System.Drawing.Point(134, 151)
        Me.lblMachineValue.Name = "lblMachineValue"
        Me.lblMachineValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMachineValue.Size = New System.Drawing.Size(179, 20)
        Me.lblMachineValue.TabIndex = 17
        '
        'lblHeaderTitle
        '
        Me.lblHeaderTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderTitle.Location = New System.Drawing.Point(115, 7)
        Me.lblHeaderTitle.Name = "lblHeaderTitle"
        Me.lblHeaderTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderTitle.Size = New System.Drawing.Size(222, 17)
        Me.lblHeaderTitle.TabIndex = 6
        Me.lblHeaderTitle.Text = "Submission Details"
        '
        'pnlHeader
        '
        Me.pnlHeader.BackColor = System.Drawing.Color.White
        Me.pnlHeader.Controls.Add(Me.Image1)
        Me.pnlHeader.Controls.Add(Me.lblHeaderTitle)
        Me.pnlHeader.Controls.Add(Me.lblHeaderDescription)
        Me.pnlHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnlHeader.Size = New System.Drawing.Size(343, 75)
        Me.pnlHeader.TabIndex = 14
        Me.pnlHeader.TabStop = True
        '
        'lblHeaderDescription
        '
        Me.lblHeaderDescription.BackColor = System.Drawing.Color.Transparent
        Me.lblHeaderDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblHeaderDescription.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHeaderDescription.Location = New System.Drawing.Point(124, 23)
        Me.lblHeaderDescription.Name = "lblHeaderDescription"
        Me.lblHeaderDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblHeaderDescription.Size = New System.Drawing.Size(210, 45)
        Me.lblHeaderDescription.TabIndex = 5
        Me.lblHeaderDescription.Text = "The information below will be treated as confidential."
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(133, 186)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(79, 25)
        Me.cmdOK.TabIndex = 10
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(5, 5)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(108, 63)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Image1.TabIndex = 10
        Me.Image1.TabStop = False
        '
        'frmDetails
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdOK
        Me.ClientSize = New System.Drawing.Size(343, 226)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDomainValue)
        Me.Controls.Add(Me.lblUserValue)
        Me.Controls.Add(Me.lblComputer)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.lblDomain)
        Me.Controls.Add(Me.lblMachineValue)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Submission Details"
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Public WithEvents lblDomainValue As System.Windows.Forms.Label
	Public WithEvents lblUserValue As System.Windows.Forms.Label
	Public WithEvents lblComputer As System.Windows.Forms.Label
	Public WithEvents lblUser As System.Windows.Forms.Label
	Public WithEvents lblDomain As System.Windows.Forms.Label
	Public WithEvents lblMachineValue As System.Windows.Forms.Label
	Public WithEvents lblHeaderTitle As System.Windows.Forms.Label
	Public WithEvents pnlHeader As System.Windows.Forms.Panel
	Public WithEvents lblHeaderDescription As System.Windows.Forms.Label
	Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
#End Region

End Class
