<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Prompter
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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.PromptPanel = New System.Windows.Forms.Panel()
        Me.tmrCheckDataEntry = New System.Windows.Forms.Timer(Me.components)
        Me.lblInformationalData = New System.Windows.Forms.Label()
        Me.tmrFlashWindow = New System.Windows.Forms.Timer(Me.components)
        Me.tmrLauncher = New System.Windows.Forms.Timer(Me.components)
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.AutoSize = True
        Me.btnOK.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnOK.Location = New System.Drawing.Point(154, 157)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.btnOK.Size = New System.Drawing.Size(72, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "368|Save"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(232, 157)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.btnCancel.Size = New System.Drawing.Size(80, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "302|Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'PromptPanel
        '
        Me.PromptPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PromptPanel.AutoScroll = True
        Me.PromptPanel.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.PromptPanel.BackColor = System.Drawing.SystemColors.Control
        Me.PromptPanel.Location = New System.Drawing.Point(3, 66)
        Me.PromptPanel.Name = "PromptPanel"
        Me.PromptPanel.Size = New System.Drawing.Size(309, 81)
        Me.PromptPanel.TabIndex = 11
        '
        'tmrCheckDataEntry
        '
        Me.tmrCheckDataEntry.Interval = 500
        '
        'lblInformationalData
        '
        Me.lblInformationalData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblInformationalData.BackColor = System.Drawing.SystemColors.Info
        Me.lblInformationalData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInformationalData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblInformationalData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInformationalData.ForeColor = System.Drawing.SystemColors.GrayText
        Me.lblInformationalData.Location = New System.Drawing.Point(0, 37)
        Me.lblInformationalData.Name = "lblInformationalData"
        Me.lblInformationalData.Padding = New System.Windows.Forms.Padding(3)
        Me.lblInformationalData.Size = New System.Drawing.Size(315, 26)
        Me.lblInformationalData.TabIndex = 0
        Me.lblInformationalData.Text = "InformationalData"
        Me.lblInformationalData.Visible = False
        '
        'tmrFlashWindow
        '
        Me.tmrFlashWindow.Interval = 50
        '
        'tmrLauncher
        '
        Me.tmrLauncher.Interval = 500
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.White
        Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Padding = New System.Windows.Forms.Padding(10, 5, 10, 5)
        Me.lblHeader.Size = New System.Drawing.Size(315, 35)
        Me.lblHeader.TabIndex = 12
        Me.lblHeader.Text = "Label1"
        '
        'Prompter
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(315, 182)
        Me.Controls.Add(Me.lblHeader)
        Me.Controls.Add(Me.lblInformationalData)
        Me.Controls.Add(Me.PromptPanel)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(331, 216)
        Me.Name = "Prompter"
        Me.Opacity = 0R
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents PromptPanel As System.Windows.Forms.Panel
    Friend WithEvents tmrCheckDataEntry As System.Windows.Forms.Timer
    Friend WithEvents lblInformationalData As System.Windows.Forms.Label
    Friend WithEvents tmrFlashWindow As System.Windows.Forms.Timer
    Friend WithEvents tmrLauncher As System.Windows.Forms.Timer
    Friend WithEvents lblHeader As System.Windows.Forms.Label

End Class
