<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgEquationEditor
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents lstSpecial As System.Windows.Forms.ListBox
	Public WithEvents lstFunctions As System.Windows.Forms.ListBox
	Public WithEvents cboFunctionTypes As System.Windows.Forms.ComboBox
	Public WithEvents txtEquation As System.Windows.Forms.TextBox
	Public WithEvents lblDescription As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents CancelButton_Renamed As System.Windows.Forms.Button
	Public WithEvents OKButton As System.Windows.Forms.Button
	Public WithEvents Header1 As BelviMex.Forms.Controls.Header
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.lstSpecial = New System.Windows.Forms.ListBox
        Me.lstFunctions = New System.Windows.Forms.ListBox
        Me.cboFunctionTypes = New System.Windows.Forms.ComboBox
        Me.txtEquation = New System.Windows.Forms.TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.CancelButton_Renamed = New System.Windows.Forms.Button
        Me.OKButton = New System.Windows.Forms.Button
        Me.Header1 = New BelviMex.Forms.Controls.Header
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.lstSpecial)
        Me.Frame1.Controls.Add(Me.lstFunctions)
        Me.Frame1.Controls.Add(Me.cboFunctionTypes)
        Me.Frame1.Controls.Add(Me.txtEquation)
        Me.Frame1.Controls.Add(Me.lblDescription)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(6, 78)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(437, 301)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "2948|&A. Equation:"
        '
        'lstSpecial
        '
        Me.lstSpecial.BackColor = System.Drawing.SystemColors.Window
        Me.lstSpecial.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSpecial.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSpecial.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSpecial.ItemHeight = 14
        Me.lstSpecial.Location = New System.Drawing.Point(8, 210)
        Me.lstSpecial.Name = "lstSpecial"
        Me.lstSpecial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSpecial.Size = New System.Drawing.Size(423, 74)
        Me.lstSpecial.Sorted = True
        Me.lstSpecial.TabIndex = 27
        '
        'lstFunctions
        '
        Me.lstFunctions.BackColor = System.Drawing.SystemColors.Window
        Me.lstFunctions.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFunctions.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFunctions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstFunctions.ItemHeight = 14
        Me.lstFunctions.Location = New System.Drawing.Point(8, 72)
        Me.lstFunctions.Name = "lstFunctions"
        Me.lstFunctions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstFunctions.Size = New System.Drawing.Size(197, 88)
        Me.lstFunctions.Sorted = True
        Me.lstFunctions.TabIndex = 3
        '
        'cboFunctionTypes
        '
        Me.cboFunctionTypes.BackColor = System.Drawing.SystemColors.Window
        Me.cboFunctionTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboFunctionTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFunctionTypes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFunctionTypes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboFunctionTypes.Location = New System.Drawing.Point(8, 44)
        Me.cboFunctionTypes.Name = "cboFunctionTypes"
        Me.cboFunctionTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboFunctionTypes.Size = New System.Drawing.Size(197, 22)
        Me.cboFunctionTypes.Sorted = True
        Me.cboFunctionTypes.TabIndex = 2
        '
        'txtEquation
        '
        Me.txtEquation.AcceptsReturn = True
        Me.txtEquation.BackColor = System.Drawing.SystemColors.Window
        Me.txtEquation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEquation.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEquation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEquation.Location = New System.Drawing.Point(8, 18)
        Me.txtEquation.MaxLength = 0
        Me.txtEquation.Name = "txtEquation"
        Me.txtEquation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEquation.Size = New System.Drawing.Size(423, 20)
        Me.txtEquation.TabIndex = 1
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(6, 174)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(373, 31)
        Me.lblDescription.TabIndex = 26
        '
        'CancelButton_Renamed
        '
        Me.CancelButton_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton_Renamed.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CancelButton_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton_Renamed.Location = New System.Drawing.Point(362, 385)
        Me.CancelButton_Renamed.Name = "CancelButton_Renamed"
        Me.CancelButton_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton_Renamed.Size = New System.Drawing.Size(81, 25)
        Me.CancelButton_Renamed.TabIndex = 29
        Me.CancelButton_Renamed.Text = "302|Cancel"
        Me.CancelButton_Renamed.UseVisualStyleBackColor = False
        '
        'OKButton
        '
        Me.OKButton.BackColor = System.Drawing.SystemColors.Control
        Me.OKButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.OKButton.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OKButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OKButton.Location = New System.Drawing.Point(275, 385)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OKButton.Size = New System.Drawing.Size(81, 25)
        Me.OKButton.TabIndex = 28
        Me.OKButton.Text = "301|OK"
        Me.OKButton.UseVisualStyleBackColor = False
        '
        'Header1
        '
        Me.Header1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Header1.BackColor = System.Drawing.Color.White
        Me.Header1.Header = "2252|Equation Editor"
        Me.Header1.Location = New System.Drawing.Point(0, 0)
        Me.Header1.Name = "Header1"
        Me.Header1.Size = New System.Drawing.Size(450, 70)
        Me.Header1.SubHeader = Nothing
        Me.Header1.TabIndex = 30
        Me.Header1.TabStop = False
        '
        'dlgEquationEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(450, 416)
        Me.ControlBox = False
        Me.Controls.Add(Me.Header1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.CancelButton_Renamed)
        Me.Controls.Add(Me.OKButton)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(184, 250)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgEquationEditor"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "5019|Equation Properties"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
