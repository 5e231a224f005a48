Namespace Dialogs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangePassword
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
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.lblPwCurrent = New System.Windows.Forms.Label()
        Me.lblPwNew = New System.Windows.Forms.Label()
        Me.lblPwConfirm = New System.Windows.Forms.Label()
        Me.txtPasswordCurrent = New System.Windows.Forms.TextBox()
        Me.txtPasswordNew = New System.Windows.Forms.TextBox()
        Me.txtPasswordNewConfirm = New System.Windows.Forms.TextBox()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblSignInName = New System.Windows.Forms.Label()
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(244, 218)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "302|Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(163, 218)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "301|OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lblHeader
        '
        Me.lblHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(3, 6)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(315, 24)
        Me.lblHeader.TabIndex = 8
        Me.lblHeader.Text = "2404|Change Password"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPwCurrent
        '
        Me.lblPwCurrent.AutoSize = True
        Me.lblPwCurrent.Location = New System.Drawing.Point(31, 70)
        Me.lblPwCurrent.Name = "lblPwCurrent"
        Me.lblPwCurrent.Size = New System.Drawing.Size(132, 13)
        Me.lblPwCurrent.TabIndex = 0
        Me.lblPwCurrent.Text = "5412|A. Current Password:"
        '
        'lblPwNew
        '
        Me.lblPwNew.AutoSize = True
        Me.lblPwNew.Location = New System.Drawing.Point(31, 115)
        Me.lblPwNew.Name = "lblPwNew"
        Me.lblPwNew.Size = New System.Drawing.Size(120, 13)
        Me.lblPwNew.TabIndex = 2
        Me.lblPwNew.Text = "5411|B. New Password:"
        '
        'lblPwConfirm
        '
        Me.lblPwConfirm.AutoSize = True
        Me.lblPwConfirm.Location = New System.Drawing.Point(31, 160)
        Me.lblPwConfirm.Name = "lblPwConfirm"
        Me.lblPwConfirm.Size = New System.Drawing.Size(164, 13)
        Me.lblPwConfirm.TabIndex = 4
        Me.lblPwConfirm.Text = "3535|C. Re-enter New Password:"
        '
        'txtPasswordCurrent
        '
        Me.txtPasswordCurrent.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPasswordCurrent.Location = New System.Drawing.Point(34, 88)
        Me.txtPasswordCurrent.Name = "txtPasswordCurrent"
        Me.txtPasswordCurrent.Size = New System.Drawing.Size(257, 20)
        Me.txtPasswordCurrent.TabIndex = 1
        Me.txtPasswordCurrent.UseSystemPasswordChar = True
        '
        'txtPasswordNew
        '
        Me.txtPasswordNew.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPasswordNew.Location = New System.Drawing.Point(34, 133)
        Me.txtPasswordNew.Name = "txtPasswordNew"
        Me.txtPasswordNew.Size = New System.Drawing.Size(257, 20)
        Me.txtPasswordNew.TabIndex = 3
        Me.txtPasswordNew.UseSystemPasswordChar = True
        '
        'txtPasswordNewConfirm
        '
        Me.txtPasswordNewConfirm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPasswordNewConfirm.Location = New System.Drawing.Point(34, 178)
        Me.txtPasswordNewConfirm.Name = "txtPasswordNewConfirm"
        Me.txtPasswordNewConfirm.Size = New System.Drawing.Size(257, 20)
        Me.txtPasswordNewConfirm.TabIndex = 5
        Me.txtPasswordNewConfirm.UseSystemPasswordChar = True
        '
        'pnlHeader
        '
        Me.pnlHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHeader.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlHeader.Controls.Add(Me.lblSignInName)
        Me.pnlHeader.Controls.Add(Me.lblHeader)
        Me.pnlHeader.Location = New System.Drawing.Point(3, 4)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(325, 53)
        Me.pnlHeader.TabIndex = 9
        '
        'lblSignInName
        '
        Me.lblSignInName.Location = New System.Drawing.Point(3, 32)
        Me.lblSignInName.Name = "lblSignInName"
        Me.lblSignInName.Size = New System.Drawing.Size(315, 15)
        Me.lblSignInName.TabIndex = 9
        Me.lblSignInName.Text = "2397|Sign In Name: "
        Me.lblSignInName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChangePassword
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(331, 253)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.txtPasswordNewConfirm)
        Me.Controls.Add(Me.txtPasswordNew)
        Me.Controls.Add(Me.txtPasswordCurrent)
        Me.Controls.Add(Me.lblPwConfirm)
        Me.Controls.Add(Me.lblPwNew)
        Me.Controls.Add(Me.lblPwCurrent)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ChangePassword"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "2404|Change Password"
        Me.pnlHeader.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblPwCurrent As System.Windows.Forms.Label
    Friend WithEvents lblPwNew As System.Windows.Forms.Label
    Friend WithEvents lblPwConfirm As System.Windows.Forms.Label
    Friend WithEvents txtPasswordCurrent As System.Windows.Forms.TextBox
    Friend WithEvents txtPasswordNew As System.Windows.Forms.TextBox
    Friend WithEvents txtPasswordNewConfirm As System.Windows.Forms.TextBox
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents lblSignInName As System.Windows.Forms.Label
End Class
End Namespace
