<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLanguageAwareMessageBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLanguageAwareMessageBox))
        Me.picIconQuestion = New System.Windows.Forms.PictureBox
        Me.picIconExclamation = New System.Windows.Forms.PictureBox
        Me.picIconInformation = New System.Windows.Forms.PictureBox
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.picIconCritical = New System.Windows.Forms.PictureBox
        CType(Me.picIconQuestion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIconExclamation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIconInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIconCritical, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picIconQuestion
        '
        Me.picIconQuestion.Image = CType(resources.GetObject("picIconQuestion.Image"), System.Drawing.Image)
        Me.picIconQuestion.Location = New System.Drawing.Point(12, 126)
        Me.picIconQuestion.Name = "picIconQuestion"
        Me.picIconQuestion.Size = New System.Drawing.Size(32, 32)
        Me.picIconQuestion.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIconQuestion.TabIndex = 12
        Me.picIconQuestion.TabStop = False
        '
        'picIconExclamation
        '
        Me.picIconExclamation.Image = CType(resources.GetObject("picIconExclamation.Image"), System.Drawing.Image)
        Me.picIconExclamation.Location = New System.Drawing.Point(12, 88)
        Me.picIconExclamation.Name = "picIconExclamation"
        Me.picIconExclamation.Size = New System.Drawing.Size(32, 32)
        Me.picIconExclamation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIconExclamation.TabIndex = 11
        Me.picIconExclamation.TabStop = False
        '
        'picIconInformation
        '
        Me.picIconInformation.Image = CType(resources.GetObject("picIconInformation.Image"), System.Drawing.Image)
        Me.picIconInformation.Location = New System.Drawing.Point(12, 50)
        Me.picIconInformation.Name = "picIconInformation"
        Me.picIconInformation.Size = New System.Drawing.Size(32, 32)
        Me.picIconInformation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIconInformation.TabIndex = 10
        Me.picIconInformation.TabStop = False
        '
        'txtMessage
        '
        Me.txtMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessage.Location = New System.Drawing.Point(58, 12)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMessage.Size = New System.Drawing.Size(336, 303)
        Me.txtMessage.TabIndex = 9
        Me.txtMessage.TabStop = False
        '
        'picIconCritical
        '
        Me.picIconCritical.Image = CType(resources.GetObject("picIconCritical.Image"), System.Drawing.Image)
        Me.picIconCritical.Location = New System.Drawing.Point(12, 12)
        Me.picIconCritical.Name = "picIconCritical"
        Me.picIconCritical.Size = New System.Drawing.Size(32, 32)
        Me.picIconCritical.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picIconCritical.TabIndex = 8
        Me.picIconCritical.TabStop = False
        '
        'frmLanguageAwareMessageBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(406, 357)
        Me.ControlBox = False
        Me.Controls.Add(Me.picIconQuestion)
        Me.Controls.Add(Me.picIconExclamation)
        Me.Controls.Add(Me.picIconInformation)
        Me.Controls.Add(Me.txtMessage)
        Me.Controls.Add(Me.picIconCritical)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(225, 134)
        Me.Name = "frmLanguageAwareMessageBox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Language Aware Message Box"
        CType(Me.picIconQuestion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIconExclamation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIconInformation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIconCritical, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picIconQuestion As System.Windows.Forms.PictureBox
    Friend WithEvents picIconExclamation As System.Windows.Forms.PictureBox
    Friend WithEvents picIconInformation As System.Windows.Forms.PictureBox
    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents picIconCritical As System.Windows.Forms.PictureBox
End Class
