<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SimplePromptingPropertiesControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.gbOptions = New System.Windows.Forms.GroupBox
        Me.chkKeepOnTop = New System.Windows.Forms.CheckBox
        Me.chkDisableKeyboardEntry = New System.Windows.Forms.CheckBox
        Me.chkShowInformational = New System.Windows.Forms.CheckBox
        Me.btnRestoreDefaults = New System.Windows.Forms.Button
        Me.gbLocation = New System.Windows.Forms.GroupBox
        Me.ctlPositioner = New BelviMex.ProFicient.PF4Dialogs.Positioner
        Me.chkFixedPosition = New System.Windows.Forms.CheckBox
        Me.chkAnchorRight = New System.Windows.Forms.CheckBox
        Me.chkAnchorLeft = New System.Windows.Forms.CheckBox
        Me.chkAnchorBottom = New System.Windows.Forms.CheckBox
        Me.chkAnchorTop = New System.Windows.Forms.CheckBox
        Me.gbOptions.SuspendLayout()
        Me.gbLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbOptions
        '
        Me.gbOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbOptions.Controls.Add(Me.chkKeepOnTop)
        Me.gbOptions.Controls.Add(Me.chkDisableKeyboardEntry)
        Me.gbOptions.Controls.Add(Me.chkShowInformational)
        Me.gbOptions.Location = New System.Drawing.Point(0, 3)
        Me.gbOptions.Name = "gbOptions"
        Me.gbOptions.Size = New System.Drawing.Size(285, 80)
        Me.gbOptions.TabIndex = 0
        Me.gbOptions.TabStop = False
        Me.gbOptions.Text = "408|Options"
        '
        'chkKeepOnTop
        '
        Me.chkKeepOnTop.AutoSize = True
        Me.chkKeepOnTop.Location = New System.Drawing.Point(5, 53)
        Me.chkKeepOnTop.Name = "chkKeepOnTop"
        Me.chkKeepOnTop.Size = New System.Drawing.Size(250, 17)
        Me.chkKeepOnTop.TabIndex = 2
        Me.chkKeepOnTop.Text = "0000|&C. Keep dialog(s) in front of other windows"
        Me.chkKeepOnTop.UseVisualStyleBackColor = True
        '
        'chkDisableKeyboardEntry
        '
        Me.chkDisableKeyboardEntry.AutoSize = True
        Me.chkDisableKeyboardEntry.Location = New System.Drawing.Point(5, 36)
        Me.chkDisableKeyboardEntry.Name = "chkDisableKeyboardEntry"
        Me.chkDisableKeyboardEntry.Size = New System.Drawing.Size(175, 17)
        Me.chkDisableKeyboardEntry.TabIndex = 1
        Me.chkDisableKeyboardEntry.Text = "3063|&B. Disable Keyboard Entry"
        Me.chkDisableKeyboardEntry.UseVisualStyleBackColor = True
        '
        'chkShowInformational
        '
        Me.chkShowInformational.AutoSize = True
        Me.chkShowInformational.Location = New System.Drawing.Point(5, 19)
        Me.chkShowInformational.Name = "chkShowInformational"
        Me.chkShowInformational.Size = New System.Drawing.Size(181, 17)
        Me.chkShowInformational.TabIndex = 0
        Me.chkShowInformational.Text = "0000|&A. Show Informational Data"
        Me.chkShowInformational.UseVisualStyleBackColor = True
        '
        'btnRestoreDefaults
        '
        Me.btnRestoreDefaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRestoreDefaults.Location = New System.Drawing.Point(0, 221)
        Me.btnRestoreDefaults.Name = "btnRestoreDefaults"
        Me.btnRestoreDefaults.Size = New System.Drawing.Size(115, 23)
        Me.btnRestoreDefaults.TabIndex = 3
        Me.btnRestoreDefaults.Text = "0000|Restore Defaults"
        Me.btnRestoreDefaults.UseVisualStyleBackColor = True
        '
        'gbLocation
        '
        Me.gbLocation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbLocation.Controls.Add(Me.ctlPositioner)
        Me.gbLocation.Controls.Add(Me.chkFixedPosition)
        Me.gbLocation.Controls.Add(Me.chkAnchorRight)
        Me.gbLocation.Controls.Add(Me.chkAnchorLeft)
        Me.gbLocation.Controls.Add(Me.chkAnchorBottom)
        Me.gbLocation.Controls.Add(Me.chkAnchorTop)
        Me.gbLocation.Location = New System.Drawing.Point(0, 89)
        Me.gbLocation.Name = "gbLocation"
        Me.gbLocation.Size = New System.Drawing.Size(285, 126)
        Me.gbLocation.TabIndex = 1
        Me.gbLocation.TabStop = False
        Me.gbLocation.Text = "3725|Location"
        '
        'ctlPositioner
        '
        Me.ctlPositioner.Alignment = Prompter.Alignments.None
        Me.ctlPositioner.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlPositioner.Location = New System.Drawing.Point(203, 48)
        Me.ctlPositioner.Name = "ctlPositioner"
        Me.ctlPositioner.Size = New System.Drawing.Size(68, 63)
        Me.ctlPositioner.TabIndex = 5
        '
        'chkFixedPosition
        '
        Me.chkFixedPosition.AutoSize = True
        Me.chkFixedPosition.Location = New System.Drawing.Point(5, 19)
        Me.chkFixedPosition.Name = "chkFixedPosition"
        Me.chkFixedPosition.Size = New System.Drawing.Size(131, 17)
        Me.chkFixedPosition.TabIndex = 0
        Me.chkFixedPosition.Text = "0000|&D. Fixed Position"
        Me.chkFixedPosition.UseVisualStyleBackColor = True
        '
        'chkAnchorRight
        '
        Me.chkAnchorRight.AutoSize = True
        Me.chkAnchorRight.Location = New System.Drawing.Point(5, 99)
        Me.chkAnchorRight.Name = "chkAnchorRight"
        Me.chkAnchorRight.Size = New System.Drawing.Size(165, 17)
        Me.chkAnchorRight.TabIndex = 4
        Me.chkAnchorRight.Text = "0000|&H. Right edge of screen"
        Me.chkAnchorRight.UseVisualStyleBackColor = True
        '
        'chkAnchorLeft
        '
        Me.chkAnchorLeft.AutoSize = True
        Me.chkAnchorLeft.Location = New System.Drawing.Point(5, 82)
        Me.chkAnchorLeft.Name = "chkAnchorLeft"
        Me.chkAnchorLeft.Size = New System.Drawing.Size(158, 17)
        Me.chkAnchorLeft.TabIndex = 3
        Me.chkAnchorLeft.Text = "0000|&G. Left edge of screen"
        Me.chkAnchorLeft.UseVisualStyleBackColor = True
        '
        'chkAnchorBottom
        '
        Me.chkAnchorBottom.AutoSize = True
        Me.chkAnchorBottom.Location = New System.Drawing.Point(5, 65)
        Me.chkAnchorBottom.Name = "chkAnchorBottom"
        Me.chkAnchorBottom.Size = New System.Drawing.Size(171, 17)
        Me.chkAnchorBottom.TabIndex = 2
        Me.chkAnchorBottom.Text = "0000|&F. Bottom edge of screen"
        Me.chkAnchorBottom.UseVisualStyleBackColor = True
        '
        'chkAnchorTop
        '
        Me.chkAnchorTop.AutoSize = True
        Me.chkAnchorTop.Location = New System.Drawing.Point(5, 48)
        Me.chkAnchorTop.Name = "chkAnchorTop"
        Me.chkAnchorTop.Size = New System.Drawing.Size(158, 17)
        Me.chkAnchorTop.TabIndex = 1
        Me.chkAnchorTop.Text = "0000|&E. Top edge of screen"
        Me.chkAnchorTop.UseVisualStyleBackColor = True
        '
        'SimplePromptingPropertiesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btnRestoreDefaults)
        Me.Controls.Add(Me.gbOptions)
        Me.Controls.Add(Me.gbLocation)
        Me.MinimumSize = New System.Drawing.Size(285, 244)
        Me.Name = "SimplePromptingPropertiesControl"
        Me.Size = New System.Drawing.Size(285, 244)
        Me.gbOptions.ResumeLayout(False)
        Me.gbOptions.PerformLayout()
        Me.gbLocation.ResumeLayout(False)
        Me.gbLocation.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbOptions As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowInformational As System.Windows.Forms.CheckBox
    Friend WithEvents gbLocation As System.Windows.Forms.GroupBox
    Friend WithEvents chkFixedPosition As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnchorRight As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnchorLeft As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnchorBottom As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnchorTop As System.Windows.Forms.CheckBox
    Friend WithEvents chkDisableKeyboardEntry As System.Windows.Forms.CheckBox
    Friend WithEvents chkKeepOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents ctlPositioner As Positioner
    Friend WithEvents btnRestoreDefaults As System.Windows.Forms.Button

End Class
