<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EventViewerDetail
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EventViewerDetail))
        Me.lblTimeStamp = New System.Windows.Forms.Label
        Me.lblDateTime = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.imlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.lblCategory = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.lblSource = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtEventMessage = New System.Windows.Forms.TextBox
        Me.lblAllowsYou = New System.Windows.Forms.Label
        Me.lblEventLog = New System.Windows.Forms.Label
        Me.picHeader = New System.Windows.Forms.PictureBox
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdPrevious = New System.Windows.Forms.Button
        Me.picSeverity = New System.Windows.Forms.PictureBox
        CType(Me.picHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSeverity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTimeStamp
        '
        Me.lblTimeStamp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTimeStamp.AutoSize = True
        Me.lblTimeStamp.Location = New System.Drawing.Point(189, 92)
        Me.lblTimeStamp.Name = "lblTimeStamp"
        Me.lblTimeStamp.Size = New System.Drawing.Size(89, 13)
        Me.lblTimeStamp.TabIndex = 0
        Me.lblTimeStamp.Text = "3906|Time Stamp"
        '
        'lblDateTime
        '
        Me.lblDateTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDateTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDateTime.Location = New System.Drawing.Point(286, 91)
        Me.lblDateTime.Name = "lblDateTime"
        Me.lblDateTime.Size = New System.Drawing.Size(217, 17)
        Me.lblDateTime.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(189, 132)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "247|Category"
        '
        'imlImageList
        '
        Me.imlImageList.ImageStream = CType(resources.GetObject("imlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.imlImageList.Images.SetKeyName(0, "Info")
        Me.imlImageList.Images.SetKeyName(1, "Warning")
        Me.imlImageList.Images.SetKeyName(2, "Error")
        Me.imlImageList.Images.SetKeyName(3, "Question")
        '
        'lblCategory
        '
        Me.lblCategory.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCategory.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCategory.Location = New System.Drawing.Point(286, 131)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(217, 17)
        Me.lblCategory.TabIndex = 4
        '
        'lblType
        '
        Me.lblType.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblType.ForeColor = System.Drawing.Color.Red
        Me.lblType.Location = New System.Drawing.Point(37, 92)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(122, 50)
        Me.lblType.TabIndex = 5
        Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSource
        '
        Me.lblSource.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSource.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSource.Location = New System.Drawing.Point(286, 111)
        Me.lblSource.Name = "lblSource"
        Me.lblSource.Size = New System.Drawing.Size(217, 17)
        Me.lblSource.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(189, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "1978|Source"
        '
        'txtEventMessage
        '
        Me.txtEventMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEventMessage.BackColor = System.Drawing.SystemColors.Control
        Me.txtEventMessage.Location = New System.Drawing.Point(14, 154)
        Me.txtEventMessage.Multiline = True
        Me.txtEventMessage.Name = "txtEventMessage"
        Me.txtEventMessage.ReadOnly = True
        Me.txtEventMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEventMessage.Size = New System.Drawing.Size(489, 213)
        Me.txtEventMessage.TabIndex = 8
        '
        'lblAllowsYou
        '
        Me.lblAllowsYou.BackColor = System.Drawing.Color.White
        Me.lblAllowsYou.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAllowsYou.Location = New System.Drawing.Point(34, 32)
        Me.lblAllowsYou.Name = "lblAllowsYou"
        Me.lblAllowsYou.Size = New System.Drawing.Size(315, 35)
        Me.lblAllowsYou.TabIndex = 14
        Me.lblAllowsYou.Text = "6543|Provides a detailed view into events"
        '
        'lblEventLog
        '
        Me.lblEventLog.AutoSize = True
        Me.lblEventLog.BackColor = System.Drawing.Color.White
        Me.lblEventLog.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEventLog.Location = New System.Drawing.Point(10, 9)
        Me.lblEventLog.Name = "lblEventLog"
        Me.lblEventLog.Size = New System.Drawing.Size(230, 19)
        Me.lblEventLog.TabIndex = 13
        Me.lblEventLog.Text = "6542|Event Log Detail Viewer"
        '
        'picHeader
        '
        Me.picHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picHeader.BackColor = System.Drawing.Color.White
        Me.picHeader.Location = New System.Drawing.Point(-1, -1)
        Me.picHeader.Name = "picHeader"
        Me.picHeader.Size = New System.Drawing.Size(517, 81)
        Me.picHeader.TabIndex = 12
        Me.picHeader.TabStop = False
        '
        'cmdNext
        '
        Me.cmdNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdNext.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdNext.Image = CType(resources.GetObject("cmdNext.Image"), System.Drawing.Image)
        Me.cmdNext.Location = New System.Drawing.Point(40, 369)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(24, 24)
        Me.cmdNext.TabIndex = 11
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdPrevious
        '
        Me.cmdPrevious.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdPrevious.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdPrevious.Image = CType(resources.GetObject("cmdPrevious.Image"), System.Drawing.Image)
        Me.cmdPrevious.Location = New System.Drawing.Point(14, 369)
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(24, 24)
        Me.cmdPrevious.TabIndex = 10
        Me.cmdPrevious.UseVisualStyleBackColor = True
        '
        'picSeverity
        '
        Me.picSeverity.Image = CType(resources.GetObject("picSeverity.Image"), System.Drawing.Image)
        Me.picSeverity.Location = New System.Drawing.Point(3, 92)
        Me.picSeverity.Name = "picSeverity"
        Me.picSeverity.Size = New System.Drawing.Size(28, 33)
        Me.picSeverity.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picSeverity.TabIndex = 3
        Me.picSeverity.TabStop = False
        '
        'dlgEventDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 396)
        Me.Controls.Add(Me.lblAllowsYou)
        Me.Controls.Add(Me.lblEventLog)
        Me.Controls.Add(Me.picHeader)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdPrevious)
        Me.Controls.Add(Me.txtEventMessage)
        Me.Controls.Add(Me.lblSource)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.picSeverity)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblDateTime)
        Me.Controls.Add(Me.lblTimeStamp)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(522, 325)
        Me.Name = "dlgEventDetail"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "6542|Event Log Detail Viewer"
        CType(Me.picHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSeverity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTimeStamp As System.Windows.Forms.Label
    Friend WithEvents lblDateTime As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents picSeverity As System.Windows.Forms.PictureBox
    Friend WithEvents imlImageList As System.Windows.Forms.ImageList
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblSource As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtEventMessage As System.Windows.Forms.TextBox
    Friend WithEvents cmdPrevious As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents picHeader As System.Windows.Forms.PictureBox
    Friend WithEvents lblAllowsYou As System.Windows.Forms.Label
    Friend WithEvents lblEventLog As System.Windows.Forms.Label

End Class
