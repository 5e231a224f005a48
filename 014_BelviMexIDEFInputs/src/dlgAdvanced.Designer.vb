<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgAdvanced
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CtlHeader1 = New BelviMex.Forms.Controls.Header()
        Me.lblTempFolder = New System.Windows.Forms.Label()
        Me.txtTempFolder = New System.Windows.Forms.TextBox()
        Me.chkArchive = New System.Windows.Forms.CheckBox()
        Me.txtArchiveFolder = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CtlHeader1
        '
        Me.CtlHeader1.BackColor = System.Drawing.Color.White
        Me.CtlHeader1.Header = "0000|Advanced"
        Me.CtlHeader1.Location = New System.Drawing.Point(0, 0)
        Me.CtlHeader1.Name = "CtlHeader1"
        Me.CtlHeader1.Size = New System.Drawing.Size(360, 70)
        Me.CtlHeader1.SubHeader = "0000|Document store and archive"
        Me.CtlHeader1.TabIndex = 0
        Me.CtlHeader1.TabStop = False
        '
        'lblTempFolder
        '
        Me.lblTempFolder.AutoSize = True
        Me.lblTempFolder.Location = New System.Drawing.Point(12, 80)
        Me.lblTempFolder.Name = "lblTempFolder"
        Me.lblTempFolder.TabIndex = 1
        Me.lblTempFolder.Text = "0000|Temporary folder"
        '
        'txtTempFolder
        '
        Me.txtTempFolder.Location = New System.Drawing.Point(12, 98)
        Me.txtTempFolder.Name = "txtTempFolder"
        Me.txtTempFolder.Size = New System.Drawing.Size(336, 20)
        Me.txtTempFolder.TabIndex = 2
        '
        'chkArchive
        '
        Me.chkArchive.AutoSize = True
        Me.chkArchive.Location = New System.Drawing.Point(12, 128)
        Me.chkArchive.Name = "chkArchive"
        Me.chkArchive.TabIndex = 3
        Me.chkArchive.Text = "0000|Archive processed documents"
        '
        'txtArchiveFolder
        '
        Me.txtArchiveFolder.Location = New System.Drawing.Point(12, 151)
        Me.txtArchiveFolder.Name = "txtArchiveFolder"
        Me.txtArchiveFolder.Size = New System.Drawing.Size(336, 20)
        Me.txtArchiveFolder.TabIndex = 4
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(192, 184)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "301|OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(273, 184)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "302|Cancel"
        '
        'dlgAdvanced
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(360, 219)
        Me.Controls.Add(Me.CtlHeader1)
        Me.Controls.Add(Me.lblTempFolder)
        Me.Controls.Add(Me.txtTempFolder)
        Me.Controls.Add(Me.chkArchive)
        Me.Controls.Add(Me.txtArchiveFolder)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgAdvanced"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "0000|Advanced"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CtlHeader1 As BelviMex.Forms.Controls.Header
    Friend WithEvents lblTempFolder As System.Windows.Forms.Label
    Friend WithEvents txtTempFolder As System.Windows.Forms.TextBox
    Friend WithEvents chkArchive As System.Windows.Forms.CheckBox
    Friend WithEvents txtArchiveFolder As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
