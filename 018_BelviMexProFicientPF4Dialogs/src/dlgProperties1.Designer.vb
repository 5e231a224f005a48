<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgProperties1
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
      Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
      Me.OK_Button = New System.Windows.Forms.Button
      Me.Cancel_Button = New System.Windows.Forms.Button
      Me.gbxReferences = New System.Windows.Forms.GroupBox
      Me.bnCategory = New System.Windows.Forms.Button
      Me.txtCategory = New System.Windows.Forms.TextBox
      Me.lblCategory = New System.Windows.Forms.Label
      Me.gbxMain = New System.Windows.Forms.GroupBox
      Me.txtFactor = New System.Windows.Forms.TextBox
      Me.txtDescription = New System.Windows.Forms.TextBox
      Me.lblDescription = New System.Windows.Forms.Label
      Me.txtAbbreviation = New System.Windows.Forms.TextBox
      Me.lblAbbreviation = New System.Windows.Forms.Label
      Me.lblFactor = New System.Windows.Forms.Label
      Me.txtName = New System.Windows.Forms.TextBox
      Me.lblName = New System.Windows.Forms.Label
      Me.TableLayoutPanel1.SuspendLayout()
      Me.gbxReferences.SuspendLayout()
      Me.gbxMain.SuspendLayout()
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
      Me.TableLayoutPanel1.Location = New System.Drawing.Point(282, 272)
      Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
      Me.TableLayoutPanel1.RowCount = 1
      Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
      Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
      Me.TableLayoutPanel1.TabIndex = 13
      '
      'OK_Button
      '
      Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
      Me.OK_Button.Enabled = False
      Me.OK_Button.Location = New System.Drawing.Point(3, 3)
      Me.OK_Button.Name = "OK_Button"
      Me.OK_Button.Size = New System.Drawing.Size(67, 23)
      Me.OK_Button.TabIndex = 14
      Me.OK_Button.Text = "OK"
      '
      'Cancel_Button
      '
      Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
      Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
      Me.Cancel_Button.Name = "Cancel_Button"
      Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
      Me.Cancel_Button.TabIndex = 15
      Me.Cancel_Button.Text = "Cancel"
      '
      'gbxReferences
      '
      Me.gbxReferences.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.gbxReferences.Controls.Add(Me.bnCategory)
      Me.gbxReferences.Controls.Add(Me.txtCategory)
      Me.gbxReferences.Controls.Add(Me.lblCategory)
      Me.gbxReferences.Location = New System.Drawing.Point(14, 1)
      Me.gbxReferences.Name = "gbxReferences"
      Me.gbxReferences.Size = New System.Drawing.Size(413, 68)
      Me.gbxReferences.TabIndex = 0
      Me.gbxReferences.TabStop = False
      '
      'bnCategory
      '
      Me.bnCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.bnCategory.Location = New System.Drawing.Point(375, 37)
      Me.bnCategory.Name = "bnCategory"
      Me.bnCategory.Size = New System.Drawing.Size(27, 20)
      Me.bnCategory.TabIndex = 3
      Me.bnCategory.Text = "..."
      Me.bnCategory.UseVisualStyleBackColor = True
      '
      'txtCategory
      '
      Me.txtCategory.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtCategory.Location = New System.Drawing.Point(10, 37)
      Me.txtCategory.Name = "txtCategory"
      Me.txtCategory.ReadOnly = True
      Me.txtCategory.Size = New System.Drawing.Size(363, 20)
      Me.txtCategory.TabIndex = 2
      '
      'lblCategory
      '
      Me.lblCategory.AutoSize = True
      Me.lblCategory.Location = New System.Drawing.Point(7, 21)
      Me.lblCategory.Name = "lblCategory"
      Me.lblCategory.Size = New System.Drawing.Size(84, 13)
      Me.lblCategory.TabIndex = 1
      Me.lblCategory.Text = "521|&A. Location:"
      '
      'gbxMain
      '
      Me.gbxMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                  Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.gbxMain.Controls.Add(Me.txtFactor)
      Me.gbxMain.Controls.Add(Me.txtDescription)
      Me.gbxMain.Controls.Add(Me.lblDescription)
      Me.gbxMain.Controls.Add(Me.txtAbbreviation)
      Me.gbxMain.Controls.Add(Me.lblAbbreviation)
      Me.gbxMain.Controls.Add(Me.lblFactor)
      Me.gbxMain.Controls.Add(Me.txtName)
      Me.gbxMain.Controls.Add(Me.lblName)
      Me.gbxMain.Location = New System.Drawing.Point(14, 75)
      Me.gbxMain.Name = "gbxMain"
      Me.gbxMain.Size = New System.Drawing.Size(411, 189)
      Me.gbxMain.TabIndex = 4
      Me.gbxMain.TabStop = False
      '
      'txtFactor
      '
      Me.txtFactor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.txtFactor.Location = New System.Drawing.Point(10, 154)
      Me.txtFactor.Name = "txtFactor"
      Me.txtFactor.Size = New System.Drawing.Size(100, 20)
      Me.txtFactor.TabIndex = 12
      '
      'txtDescription
      '
      Me.txtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                  Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtDescription.Location = New System.Drawing.Point(10, 84)
      Me.txtDescription.MaxLength = 255
      Me.txtDescription.Multiline = True
      Me.txtDescription.Name = "txtDescription"
      Me.txtDescription.Size = New System.Drawing.Size(388, 45)
      Me.txtDescription.TabIndex = 10
      '
      'lblDescription
      '
      Me.lblDescription.AutoSize = True
      Me.lblDescription.Location = New System.Drawing.Point(7, 68)
      Me.lblDescription.Name = "lblDescription"
      Me.lblDescription.Size = New System.Drawing.Size(97, 13)
      Me.lblDescription.TabIndex = 9
      Me.lblDescription.Text = "330|&D. Description:"
      '
      'txtAbbreviation
      '
      Me.txtAbbreviation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtAbbreviation.Location = New System.Drawing.Point(294, 36)
      Me.txtAbbreviation.MaxLength = 7
      Me.txtAbbreviation.Name = "txtAbbreviation"
      Me.txtAbbreviation.Size = New System.Drawing.Size(104, 20)
      Me.txtAbbreviation.TabIndex = 8
      '
      'lblAbbreviation
      '
      Me.lblAbbreviation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.lblAbbreviation.AutoSize = True
      Me.lblAbbreviation.Location = New System.Drawing.Point(291, 16)
      Me.lblAbbreviation.Name = "lblAbbreviation"
      Me.lblAbbreviation.Size = New System.Drawing.Size(108, 13)
      Me.lblAbbreviation.TabIndex = 7
      Me.lblAbbreviation.Text = "2368|&C. Abbreviation:"
      '
      'lblFactor
      '
      Me.lblFactor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.lblFactor.AutoSize = True
      Me.lblFactor.Location = New System.Drawing.Point(7, 137)
      Me.lblFactor.Name = "lblFactor"
      Me.lblFactor.Size = New System.Drawing.Size(79, 13)
      Me.lblFactor.TabIndex = 11
      Me.lblFactor.Text = "1900|&E. Factor:"
      '
      'txtName
      '
      Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtName.Location = New System.Drawing.Point(10, 36)
      Me.txtName.MaxLength = 31
      Me.txtName.Name = "txtName"
      Me.txtName.Size = New System.Drawing.Size(276, 20)
      Me.txtName.TabIndex = 6
      '
      'lblName
      '
      Me.lblName.AutoSize = True
      Me.lblName.Location = New System.Drawing.Point(7, 20)
      Me.lblName.Name = "lblName"
      Me.lblName.Size = New System.Drawing.Size(77, 13)
      Me.lblName.TabIndex = 5
      Me.lblName.Text = "1106|&B. Name:"
      '
      'dlgProperties1
      '
      Me.AcceptButton = Me.OK_Button
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.CancelButton = Me.Cancel_Button
      Me.ClientSize = New System.Drawing.Size(440, 313)
      Me.Controls.Add(Me.gbxReferences)
      Me.Controls.Add(Me.gbxMain)
      Me.Controls.Add(Me.TableLayoutPanel1)
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.MinimumSize = New System.Drawing.Size(446, 341)
      Me.Name = "dlgProperties1"
      Me.ShowIcon = False
      Me.ShowInTaskbar = False
      Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
      Me.Text = "LocationPropertiesDialog"
      Me.TableLayoutPanel1.ResumeLayout(False)
      Me.gbxReferences.ResumeLayout(False)
      Me.gbxReferences.PerformLayout()
      Me.gbxMain.ResumeLayout(False)
      Me.gbxMain.PerformLayout()
      Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents gbxReferences As System.Windows.Forms.GroupBox
    Friend WithEvents bnCategory As System.Windows.Forms.Button
    Friend WithEvents txtCategory As System.Windows.Forms.TextBox
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents gbxMain As System.Windows.Forms.GroupBox
    Friend WithEvents txtFactor As System.Windows.Forms.TextBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtAbbreviation As System.Windows.Forms.TextBox
    Friend WithEvents lblAbbreviation As System.Windows.Forms.Label
    Friend WithEvents lblFactor As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label

End Class
