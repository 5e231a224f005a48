<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEngineConfiguration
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
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEngineConfiguration))
      Me.cmdOk = New System.Windows.Forms.Button()
      Me.cmdCancel = New System.Windows.Forms.Button()
      Me.GroupBox1 = New System.Windows.Forms.GroupBox()
      Me.txtConfigurationName = New System.Windows.Forms.TextBox()
      Me.GroupBox2 = New System.Windows.Forms.GroupBox()
      Me.ChkReqSig = New System.Windows.Forms.CheckBox()
      Me.cmdDSN = New System.Windows.Forms.Button()
      Me.txtDSN = New System.Windows.Forms.TextBox()
      Me.CtlHeader1 = New BelviMex.Forms.Controls.Header()
      Me.GroupBox1.SuspendLayout()
      Me.GroupBox2.SuspendLayout()
      Me.SuspendLayout()
      '
      'cmdOk
      '
      Me.cmdOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmdOk.Location = New System.Drawing.Point(316, 251)
      Me.cmdOk.Name = "cmdOk"
      Me.cmdOk.Size = New System.Drawing.Size(75, 23)
      Me.cmdOk.TabIndex = 3
      Me.cmdOk.Text = "301|OK"
      Me.cmdOk.UseVisualStyleBackColor = True
      '
      'cmdCancel
      '
      Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.cmdCancel.Location = New System.Drawing.Point(397, 251)
      Me.cmdCancel.Name = "cmdCancel"
      Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
      Me.cmdCancel.TabIndex = 4
      Me.cmdCancel.Text = "302|Cancel"
      Me.cmdCancel.UseVisualStyleBackColor = True
      '
      'GroupBox1
      '
      Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.GroupBox1.Controls.Add(Me.txtConfigurationName)
      Me.GroupBox1.Location = New System.Drawing.Point(12, 83)
      Me.GroupBox1.Name = "GroupBox1"
      Me.GroupBox1.Size = New System.Drawing.Size(460, 50)
      Me.GroupBox1.TabIndex = 1
      Me.GroupBox1.TabStop = False
      Me.GroupBox1.Text = "3851|Configuration Name:"
      '
      'txtConfigurationName
      '
      Me.txtConfigurationName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtConfigurationName.Enabled = True
      Me.txtConfigurationName.Location = New System.Drawing.Point(6, 19)
      Me.txtConfigurationName.Name = "txtConfigurationName"
      Me.txtConfigurationName.ReadOnly = True
      Me.txtConfigurationName.Size = New System.Drawing.Size(448, 20)
      Me.txtConfigurationName.TabIndex = 0
      '
      'GroupBox2
      '
      Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.GroupBox2.Controls.Add(Me.ChkReqSig)
      Me.GroupBox2.Controls.Add(Me.cmdDSN)
      Me.GroupBox2.Controls.Add(Me.txtDSN)
      Me.GroupBox2.Location = New System.Drawing.Point(12, 139)
      Me.GroupBox2.Name = "GroupBox2"
      Me.GroupBox2.Size = New System.Drawing.Size(460, 106)
      Me.GroupBox2.TabIndex = 2
      Me.GroupBox2.TabStop = False
      Me.GroupBox2.Text = "5782|&A: Destination:"
      '
      'ChkReqSig
      '
      Me.ChkReqSig.AutoSize = True
      Me.ChkReqSig.Location = New System.Drawing.Point(6, 45)
      Me.ChkReqSig.Name = "ChkReqSig"
      Me.ChkReqSig.Size = New System.Drawing.Size(116, 17)
      Me.ChkReqSig.TabIndex = 5
      Me.ChkReqSig.Text = "Require Signatures"
      Me.ChkReqSig.UseVisualStyleBackColor = True
      Me.ChkReqSig.Visible = False
      '
      'cmdDSN
      '
      Me.cmdDSN.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.cmdDSN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.cmdDSN.Location = New System.Drawing.Point(425, 19)
      Me.cmdDSN.Name = "cmdDSN"
      Me.cmdDSN.Size = New System.Drawing.Size(29, 23)
      Me.cmdDSN.TabIndex = 1
      Me.cmdDSN.Text = "..."
      Me.cmdDSN.UseVisualStyleBackColor = True
      '
      'txtDSN
      '
      Me.txtDSN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.txtDSN.Location = New System.Drawing.Point(6, 19)
      Me.txtDSN.Name = "txtDSN"
      Me.txtDSN.ReadOnly = True
      Me.txtDSN.Size = New System.Drawing.Size(413, 20)
      Me.txtDSN.TabIndex = 0
      '
      'CtlHeader1
      '
      Me.CtlHeader1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                  Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.CtlHeader1.BackColor = System.Drawing.Color.White
      Me.CtlHeader1.Header = ""
      Me.CtlHeader1.Location = New System.Drawing.Point(0, 0)
      Me.CtlHeader1.Name = "CtlHeader1"
      Me.CtlHeader1.Size = New System.Drawing.Size(484, 75)
      Me.CtlHeader1.SubHeader = ""
      Me.CtlHeader1.TabIndex = 0
      Me.CtlHeader1.TabStop = False
      '
      'frmEngineConfiguration
      '
      Me.AcceptButton = Me.cmdOk
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.CancelButton = Me.cmdCancel
      Me.ClientSize = New System.Drawing.Size(484, 282)
      Me.Controls.Add(Me.CtlHeader1)
      Me.Controls.Add(Me.GroupBox2)
      Me.Controls.Add(Me.GroupBox1)
      Me.Controls.Add(Me.cmdCancel)
      Me.Controls.Add(Me.cmdOk)
      Me.HelpButton = True
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.KeyPreview = True
      Me.MaximizeBox = False
      Me.MaximumSize = New System.Drawing.Size(500, 320)
      Me.MinimizeBox = False
      Me.MinimumSize = New System.Drawing.Size(500, 320)
      Me.Name = "frmEngineConfiguration"
      Me.ShowInTaskbar = False
      Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
      Me.Text = "7019|Writer"
      Me.GroupBox1.ResumeLayout(False)
      Me.GroupBox1.PerformLayout()
      Me.GroupBox2.ResumeLayout(False)
      Me.GroupBox2.PerformLayout()
      Me.ResumeLayout(False)

   End Sub
   Friend WithEvents cmdOk As System.Windows.Forms.Button
   Friend WithEvents cmdCancel As System.Windows.Forms.Button
   Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
   Friend WithEvents txtConfigurationName As System.Windows.Forms.TextBox
   Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
   Friend WithEvents txtDSN As System.Windows.Forms.TextBox
   Friend WithEvents cmdDSN As System.Windows.Forms.Button
   Friend WithEvents CtlHeader1 As BelviMex.Forms.Controls.Header
   Friend WithEvents ChkReqSig As System.Windows.Forms.CheckBox
End Class
