<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PromptingPropertiesControl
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
        Me.gbAppearance = New System.Windows.Forms.GroupBox()
        Me.chkShowInformational = New System.Windows.Forms.CheckBox()
        Me.chkLastSize = New System.Windows.Forms.CheckBox()
        Me.chkAllowResize = New System.Windows.Forms.CheckBox()
        Me.nudFontSize = New System.Windows.Forms.NumericUpDown()
        Me.chkAutoSize = New System.Windows.Forms.CheckBox()
        Me.chkLargeFont = New System.Windows.Forms.CheckBox()
        Me.gbLocation = New System.Windows.Forms.GroupBox()
        Me.ctlPositioner = New BelviMex.ProFicient.PF4Dialogs.Positioner()
        Me.chkAllowReposition = New System.Windows.Forms.CheckBox()
        Me.chkAnchorCenter = New System.Windows.Forms.CheckBox()
        Me.chkRestorePosition = New System.Windows.Forms.CheckBox()
        Me.chkAnchorRight = New System.Windows.Forms.CheckBox()
        Me.chkAnchorLeft = New System.Windows.Forms.CheckBox()
        Me.chkAnchorBottom = New System.Windows.Forms.CheckBox()
        Me.chkAnchorTop = New System.Windows.Forms.CheckBox()
        Me.gbBehavior = New System.Windows.Forms.GroupBox()
        Me.chkSingleton = New System.Windows.Forms.CheckBox()
        Me.chkLockTextOnDBTables = New System.Windows.Forms.CheckBox()
        Me.chkRememberLast = New System.Windows.Forms.CheckBox()
        Me.chkKeepOnTop = New System.Windows.Forms.CheckBox()
        Me.chkFullEntry = New System.Windows.Forms.CheckBox()
        Me.chkUseDefaults = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.gbAppearance.SuspendLayout()
        CType(Me.nudFontSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbLocation.SuspendLayout()
        Me.gbBehavior.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbAppearance
        '
        Me.gbAppearance.Controls.Add(Me.chkShowInformational)
        Me.gbAppearance.Controls.Add(Me.chkLastSize)
        Me.gbAppearance.Controls.Add(Me.chkAllowResize)
        Me.gbAppearance.Controls.Add(Me.nudFontSize)
        Me.gbAppearance.Controls.Add(Me.chkAutoSize)
        Me.gbAppearance.Controls.Add(Me.chkLargeFont)
        Me.gbAppearance.Location = New System.Drawing.Point(0, 53)
        Me.gbAppearance.Name = "gbAppearance"
        Me.gbAppearance.Size = New System.Drawing.Size(179, 167)
        Me.gbAppearance.TabIndex = 1
        Me.gbAppearance.TabStop = False
        Me.gbAppearance.Text = "Appearance"
        '
        'chkShowInformational
        '
        Me.chkShowInformational.AutoSize = True
        Me.chkShowInformational.Location = New System.Drawing.Point(7, 21)
        Me.chkShowInformational.Name = "chkShowInformational"
        Me.chkShowInformational.Size = New System.Drawing.Size(142, 17)
        Me.chkShowInformational.TabIndex = 0
        Me.chkShowInformational.Text = "Show Informational Data"
        Me.chkShowInformational.UseVisualStyleBackColor = True
        '
        'chkLastSize
        '
        Me.chkLastSize.AutoSize = True
        Me.chkLastSize.Location = New System.Drawing.Point(7, 84)
        Me.chkLastSize.Name = "chkLastSize"
        Me.chkLastSize.Size = New System.Drawing.Size(158, 17)
        Me.chkLastSize.TabIndex = 3
        Me.chkLastSize.Text = "Restore previous dialog size"
        Me.chkLastSize.UseVisualStyleBackColor = True
        '
        'chkAllowResize
        '
        Me.chkAllowResize.AutoSize = True
        Me.chkAllowResize.Location = New System.Drawing.Point(7, 50)
        Me.chkAllowResize.Name = "chkAllowResize"
        Me.chkAllowResize.Size = New System.Drawing.Size(112, 17)
        Me.chkAllowResize.TabIndex = 1
        Me.chkAllowResize.Text = "Allow user resizing"
        Me.chkAllowResize.UseVisualStyleBackColor = True
        '
        'nudFontSize
        '
        Me.nudFontSize.Enabled = False
        Me.nudFontSize.Location = New System.Drawing.Point(26, 134)
        Me.nudFontSize.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.nudFontSize.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudFontSize.Name = "nudFontSize"
        Me.nudFontSize.Size = New System.Drawing.Size(89, 20)
        Me.nudFontSize.TabIndex = 5
        Me.nudFontSize.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'chkAutoSize
        '
        Me.chkAutoSize.AutoSize = True
        Me.chkAutoSize.Location = New System.Drawing.Point(7, 67)
        Me.chkAutoSize.Name = "chkAutoSize"
        Me.chkAutoSize.Size = New System.Drawing.Size(104, 17)
        Me.chkAutoSize.TabIndex = 2
        Me.chkAutoSize.Text = "Auto-Size Dialog"
        Me.chkAutoSize.UseVisualStyleBackColor = True
        '
        'chkLargeFont
        '
        Me.chkLargeFont.AutoSize = True
        Me.chkLargeFont.Location = New System.Drawing.Point(7, 113)
        Me.chkLargeFont.Name = "chkLargeFont"
        Me.chkLargeFont.Size = New System.Drawing.Size(108, 17)
        Me.chkLargeFont.TabIndex = 4
        Me.chkLargeFont.Text = "Custom Font Size"
        Me.chkLargeFont.UseVisualStyleBackColor = True
        '
        'gbLocation
        '
        Me.gbLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbLocation.Controls.Add(Me.ctlPositioner)
        Me.gbLocation.Controls.Add(Me.chkAllowReposition)
        Me.gbLocation.Controls.Add(Me.chkAnchorCenter)
        Me.gbLocation.Controls.Add(Me.chkRestorePosition)
        Me.gbLocation.Controls.Add(Me.chkAnchorRight)
        Me.gbLocation.Controls.Add(Me.chkAnchorLeft)
        Me.gbLocation.Controls.Add(Me.chkAnchorBottom)
        Me.gbLocation.Controls.Add(Me.chkAnchorTop)
        Me.gbLocation.Location = New System.Drawing.Point(185, 53)
        Me.gbLocation.Name = "gbLocation"
        Me.gbLocation.Size = New System.Drawing.Size(223, 167)
        Me.gbLocation.TabIndex = 2
        Me.gbLocation.TabStop = False
        Me.gbLocation.Text = "Location"
        '
        'ctlPositioner
        '
        Me.ctlPositioner.Alignment = BelviMex.ProFicient.PF4Dialogs.Prompter.Alignments.None
        Me.ctlPositioner.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ctlPositioner.Location = New System.Drawing.Point(144, 75)
        Me.ctlPositioner.Name = "ctlPositioner"
        Me.ctlPositioner.Size = New System.Drawing.Size(68, 63)
        Me.ctlPositioner.TabIndex = 7
        '
        'chkAllowReposition
        '
        Me.chkAllowReposition.AutoSize = True
        Me.chkAllowReposition.Location = New System.Drawing.Point(5, 19)
        Me.chkAllowReposition.Name = "chkAllowReposition"
        Me.chkAllowReposition.Size = New System.Drawing.Size(136, 17)
        Me.chkAllowReposition.TabIndex = 0
        Me.chkAllowReposition.Text = "Allow user repositioning"
        Me.chkAllowReposition.UseVisualStyleBackColor = True
        '
        'chkAnchorCenter
        '
        Me.chkAnchorCenter.AutoSize = True
        Me.chkAnchorCenter.Location = New System.Drawing.Point(5, 133)
        Me.chkAnchorCenter.Name = "chkAnchorCenter"
        Me.chkAnchorCenter.Size = New System.Drawing.Size(104, 17)
        Me.chkAnchorCenter.TabIndex = 6
        Me.chkAnchorCenter.Text = "Center of screen"
        Me.chkAnchorCenter.UseVisualStyleBackColor = True
        '
        'chkRestorePosition
        '
        Me.chkRestorePosition.AutoSize = True
        Me.chkRestorePosition.Location = New System.Drawing.Point(5, 36)
        Me.chkRestorePosition.Name = "chkRestorePosition"
        Me.chkRestorePosition.Size = New System.Drawing.Size(176, 17)
        Me.chkRestorePosition.TabIndex = 1
        Me.chkRestorePosition.Text = "Restore previous dialog position"
        Me.chkRestorePosition.UseVisualStyleBackColor = True
        '
        'chkAnchorRight
        '
        Me.chkAnchorRight.AutoSize = True
        Me.chkAnchorRight.Location = New System.Drawing.Point(5, 116)
        Me.chkAnchorRight.Name = "chkAnchorRight"
        Me.chkAnchorRight.Size = New System.Drawing.Size(125, 17)
        Me.chkAnchorRight.TabIndex = 5
        Me.chkAnchorRight.Text = "Right edge of screen"
        Me.chkAnchorRight.UseVisualStyleBackColor = True
        '
        'chkAnchorLeft
        '
        Me.chkAnchorLeft.AutoSize = True
        Me.chkAnchorLeft.Location = New System.Drawing.Point(5, 99)
        Me.chkAnchorLeft.Name = "chkAnchorLeft"
        Me.chkAnchorLeft.Size = New System.Drawing.Size(118, 17)
        Me.chkAnchorLeft.TabIndex = 4
        Me.chkAnchorLeft.Text = "Left edge of screen"
        Me.chkAnchorLeft.UseVisualStyleBackColor = True
        '
        'chkAnchorBottom
        '
        Me.chkAnchorBottom.AutoSize = True
        Me.chkAnchorBottom.Location = New System.Drawing.Point(5, 82)
        Me.chkAnchorBottom.Name = "chkAnchorBottom"
        Me.chkAnchorBottom.Size = New System.Drawing.Size(133, 17)
        Me.chkAnchorBottom.TabIndex = 3
        Me.chkAnchorBottom.Text = "Bottom edge of screen"
        Me.chkAnchorBottom.UseVisualStyleBackColor = True
        '
        'chkAnchorTop
        '
        Me.chkAnchorTop.AutoSize = True
        Me.chkAnchorTop.Location = New System.Drawing.Point(5, 65)
        Me.chkAnchorTop.Name = "chkAnchorTop"
        Me.chkAnchorTop.Size = New System.Drawing.Size(119, 17)
        Me.chkAnchorTop.TabIndex = 2
        Me.chkAnchorTop.Text = "Top edge of screen"
        Me.chkAnchorTop.UseVisualStyleBackColor = True
        '
        'gbBehavior
        '
        Me.gbBehavior.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbBehavior.Controls.Add(Me.chkSingleton)
        Me.gbBehavior.Controls.Add(Me.chkLockTextOnDBTables)
        Me.gbBehavior.Controls.Add(Me.chkRememberLast)
        Me.gbBehavior.Controls.Add(Me.chkKeepOnTop)
        Me.gbBehavior.Controls.Add(Me.chkFullEntry)
        Me.gbBehavior.Location = New System.Drawing.Point(0, 226)
        Me.gbBehavior.Name = "gbBehavior"
        Me.gbBehavior.Size = New System.Drawing.Size(408, 125)
        Me.gbBehavior.TabIndex = 3
        Me.gbBehavior.TabStop = False
        Me.gbBehavior.Text = "Behavior"
        '
        'chkSingleton
        '
        Me.chkSingleton.AutoSize = True
        Me.chkSingleton.Location = New System.Drawing.Point(7, 101)
        Me.chkSingleton.Name = "chkSingleton"
        Me.chkSingleton.Size = New System.Drawing.Size(253, 17)
        Me.chkSingleton.TabIndex = 4
        Me.chkSingleton.Text = "Allow only one prompt dialog on screen at a time"
        Me.chkSingleton.UseVisualStyleBackColor = True
        '
        'chkLockTextOnDBTables
        '
        Me.chkLockTextOnDBTables.AutoSize = True
        Me.chkLockTextOnDBTables.Location = New System.Drawing.Point(7, 55)
        Me.chkLockTextOnDBTables.Name = "chkLockTextOnDBTables"
        Me.chkLockTextOnDBTables.Size = New System.Drawing.Size(251, 17)
        Me.chkLockTextOnDBTables.TabIndex = 2
        Me.chkLockTextOnDBTables.Text = "Allow typed values when DB lookup is available"
        Me.chkLockTextOnDBTables.UseVisualStyleBackColor = True
        '
        'chkRememberLast
        '
        Me.chkRememberLast.AutoSize = True
        Me.chkRememberLast.Location = New System.Drawing.Point(7, 38)
        Me.chkRememberLast.Name = "chkRememberLast"
        Me.chkRememberLast.Size = New System.Drawing.Size(243, 17)
        Me.chkRememberLast.TabIndex = 1
        Me.chkRememberLast.Text = "Use previous entry as default if none specified"
        Me.chkRememberLast.UseVisualStyleBackColor = True
        '
        'chkKeepOnTop
        '
        Me.chkKeepOnTop.AutoSize = True
        Me.chkKeepOnTop.Location = New System.Drawing.Point(7, 72)
        Me.chkKeepOnTop.Name = "chkKeepOnTop"
        Me.chkKeepOnTop.Size = New System.Drawing.Size(211, 17)
        Me.chkKeepOnTop.TabIndex = 3
        Me.chkKeepOnTop.Text = "Keep dialog(s) in front of other windows"
        Me.chkKeepOnTop.UseVisualStyleBackColor = True
        '
        'chkFullEntry
        '
        Me.chkFullEntry.AutoSize = True
        Me.chkFullEntry.Location = New System.Drawing.Point(7, 21)
        Me.chkFullEntry.Name = "chkFullEntry"
        Me.chkFullEntry.Size = New System.Drawing.Size(157, 17)
        Me.chkFullEntry.TabIndex = 0
        Me.chkFullEntry.Text = "Require entry on all prompts"
        Me.chkFullEntry.UseVisualStyleBackColor = True
        '
        'chkUseDefaults
        '
        Me.chkUseDefaults.AutoSize = True
        Me.chkUseDefaults.Location = New System.Drawing.Point(6, 19)
        Me.chkUseDefaults.Name = "chkUseDefaults"
        Me.chkUseDefaults.Size = New System.Drawing.Size(200, 17)
        Me.chkUseDefaults.TabIndex = 0
        Me.chkUseDefaults.Text = "Custom Settings for this configuration"
        Me.chkUseDefaults.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkUseDefaults)
        Me.GroupBox1.Location = New System.Drawing.Point(0, -5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 52)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'PromptingPropertiesControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.gbAppearance)
        Me.Controls.Add(Me.gbBehavior)
        Me.Controls.Add(Me.gbLocation)
        Me.MinimumSize = New System.Drawing.Size(408, 351)
        Me.Name = "PromptingPropertiesControl"
        Me.Size = New System.Drawing.Size(408, 351)
        Me.gbAppearance.ResumeLayout(False)
        Me.gbAppearance.PerformLayout()
        CType(Me.nudFontSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbLocation.ResumeLayout(False)
        Me.gbLocation.PerformLayout()
        Me.gbBehavior.ResumeLayout(False)
        Me.gbBehavior.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbAppearance As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowInformational As System.Windows.Forms.CheckBox
    Friend WithEvents chkLastSize As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowResize As System.Windows.Forms.CheckBox
    Friend WithEvents nudFontSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkAutoSize As System.Windows.Forms.CheckBox
    Friend WithEvents chkLargeFont As System.Windows.Forms.CheckBox
    Friend WithEvents gbLocation As System.Windows.Forms.GroupBox
    Friend WithEvents chkRestorePosition As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowReposition As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnchorCenter As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnchorRight As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnchorLeft As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnchorBottom As System.Windows.Forms.CheckBox
    Friend WithEvents chkAnchorTop As System.Windows.Forms.CheckBox
    Friend WithEvents gbBehavior As System.Windows.Forms.GroupBox
    Friend WithEvents chkLockTextOnDBTables As System.Windows.Forms.CheckBox
    Friend WithEvents chkRememberLast As System.Windows.Forms.CheckBox
    Friend WithEvents chkKeepOnTop As System.Windows.Forms.CheckBox
    Friend WithEvents chkFullEntry As System.Windows.Forms.CheckBox
    Friend WithEvents chkSingleton As System.Windows.Forms.CheckBox
    Friend WithEvents ctlPositioner As BelviMex.ProFicient.PF4Dialogs.Positioner
    Friend WithEvents chkUseDefaults As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

End Class
