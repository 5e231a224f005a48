Namespace Dialogs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProfileProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.flpButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.lblUserProfile = New System.Windows.Forms.Label()
        Me.shapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.lineSep03b = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.lineSep03a = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.lineSep02a = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.lineSep02b = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.lineSep01b = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.lineSep01a = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.txtCompany = New System.Windows.Forms.TextBox()
        Me.txtDivision = New System.Windows.Forms.TextBox()
        Me.txtSite = New System.Windows.Forms.TextBox()
        Me.txtDepartment = New System.Windows.Forms.TextBox()
        Me.txtEmployeeID = New System.Windows.Forms.TextBox()
        Me.txtEmployeeName = New System.Windows.Forms.TextBox()
        Me.txtEmployeeEmail = New System.Windows.Forms.TextBox()
        Me.txtSignInName = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtPasswordConfirm = New System.Windows.Forms.TextBox()
        Me.lblPasswordConfirm = New System.Windows.Forms.Label()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblSignInName = New System.Windows.Forms.Label()
        Me.lblEmployeeEmail = New System.Windows.Forms.Label()
        Me.lblEmployeeName = New System.Windows.Forms.Label()
        Me.lblEmployeeID = New System.Windows.Forms.Label()
        Me.lblDepartment = New System.Windows.Forms.Label()
        Me.lblSite = New System.Windows.Forms.Label()
        Me.lblDivision = New System.Windows.Forms.Label()
        Me.flpButtons.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'flpButtons
        '
        Me.flpButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpButtons.Controls.Add(Me.btnOK)
        Me.flpButtons.Controls.Add(Me.btnCancel)
        Me.flpButtons.Location = New System.Drawing.Point(315, 414)
        Me.flpButtons.Name = "flpButtons"
        Me.flpButtons.Size = New System.Drawing.Size(162, 29)
        Me.flpButtons.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "301|OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(84, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "302|Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'pnlHeader
        '
        Me.pnlHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHeader.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlHeader.Controls.Add(Me.lblUserProfile)
        Me.pnlHeader.Location = New System.Drawing.Point(4, 4)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(482, 45)
        Me.pnlHeader.TabIndex = 1
        '
        'lblUserProfile
        '
        Me.lblUserProfile.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUserProfile.Font = New System.Drawing.Font("Arial", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUserProfile.Location = New System.Drawing.Point(11, 7)
        Me.lblUserProfile.Name = "lblUserProfile"
        Me.lblUserProfile.Size = New System.Drawing.Size(458, 25)
        Me.lblUserProfile.TabIndex = 0
        Me.lblUserProfile.Text = "3603|User Profile: "
        Me.lblUserProfile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'shapeContainer1
        '
        Me.shapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.shapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.shapeContainer1.Name = "shapeContainer1"
        Me.shapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.lineSep03b, Me.lineSep03a, Me.lineSep02a, Me.lineSep02b, Me.lineSep01b, Me.lineSep01a})
        Me.shapeContainer1.Size = New System.Drawing.Size(489, 450)
        Me.shapeContainer1.TabIndex = 2
        Me.shapeContainer1.TabStop = False
        '
        'lineSep03b
        '
        Me.lineSep03b.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lineSep03b.BorderColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lineSep03b.Name = "lineSep03b"
        Me.lineSep03b.X1 = 10
        Me.lineSep03b.X2 = 445
        Me.lineSep03b.Y1 = 395
        Me.lineSep03b.Y2 = 395
        '
        'lineSep03a
        '
        Me.lineSep03a.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lineSep03a.BorderColor = System.Drawing.SystemColors.ButtonShadow
        Me.lineSep03a.Name = "lineSep03a"
        Me.lineSep03a.X1 = 10
        Me.lineSep03a.X2 = 445
        Me.lineSep03a.Y1 = 394
        Me.lineSep03a.Y2 = 394
        '
        'lineSep02a
        '
        Me.lineSep02a.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lineSep02a.BorderColor = System.Drawing.SystemColors.ButtonShadow
        Me.lineSep02a.Name = "lineSep02a"
        Me.lineSep02a.X1 = 10
        Me.lineSep02a.X2 = 445
        Me.lineSep02a.Y1 = 283
        Me.lineSep02a.Y2 = 284
        '
        'lineSep02b
        '
        Me.lineSep02b.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lineSep02b.BorderColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lineSep02b.Name = "lineSep02b"
        Me.lineSep02b.X1 = 10
        Me.lineSep02b.X2 = 445
        Me.lineSep02b.Y1 = 284
        Me.lineSep02b.Y2 = 285
        '
        'lineSep01b
        '
        Me.lineSep01b.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lineSep01b.BorderColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lineSep01b.Name = "lineSep01b"
        Me.lineSep01b.X1 = 10
        Me.lineSep01b.X2 = 445
        Me.lineSep01b.Y1 = 185
        Me.lineSep01b.Y2 = 185
        '
        'lineSep01a
        '
        Me.lineSep01a.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lineSep01a.BorderColor = System.Drawing.SystemColors.ButtonShadow
        Me.lineSep01a.Name = "lineSep01a"
        Me.lineSep01a.X1 = 10
        Me.lineSep01a.X2 = 445
        Me.lineSep01a.Y1 = 184
        Me.lineSep01a.Y2 = 184
        '
        'lblCompany
        '
        Me.lblCompany.AutoSize = True
        Me.lblCompany.Location = New System.Drawing.Point(24, 76)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(87, 13)
        Me.lblCompany.TabIndex = 3
        Me.lblCompany.Text = "111|A. Company:"
        '
        'txtCompany
        '
        Me.txtCompany.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCompany.Location = New System.Drawing.Point(189, 73)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(268, 20)
        Me.txtCompany.TabIndex = 4
        '
        'txtDivision
        '
        Me.txtDivision.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDivision.Location = New System.Drawing.Point(189, 99)
        Me.txtDivision.Name = "txtDivision"
        Me.txtDivision.Size = New System.Drawing.Size(268, 20)
        Me.txtDivision.TabIndex = 5
        '
        'txtSite
        '
        Me.txtSite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSite.Location = New System.Drawing.Point(189, 125)
        Me.txtSite.Name = "txtSite"
        Me.txtSite.Size = New System.Drawing.Size(268, 20)
        Me.txtSite.TabIndex = 6
        '
        'txtDepartment
        '
        Me.txtDepartment.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDepartment.Location = New System.Drawing.Point(189, 151)
        Me.txtDepartment.Name = "txtDepartment"
        Me.txtDepartment.Size = New System.Drawing.Size(268, 20)
        Me.txtDepartment.TabIndex = 7
        '
        'txtEmployeeID
        '
        Me.txtEmployeeID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmployeeID.Location = New System.Drawing.Point(189, 199)
        Me.txtEmployeeID.Name = "txtEmployeeID"
        Me.txtEmployeeID.Size = New System.Drawing.Size(268, 20)
        Me.txtEmployeeID.TabIndex = 8
        '
        'txtEmployeeName
        '
        Me.txtEmployeeName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmployeeName.Location = New System.Drawing.Point(189, 225)
        Me.txtEmployeeName.Name = "txtEmployeeName"
        Me.txtEmployeeName.Size = New System.Drawing.Size(268, 20)
        Me.txtEmployeeName.TabIndex = 9
        '
        'txtEmployeeEmail
        '
        Me.txtEmployeeEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmployeeEmail.Location = New System.Drawing.Point(189, 251)
        Me.txtEmployeeEmail.Name = "txtEmployeeEmail"
        Me.txtEmployeeEmail.Size = New System.Drawing.Size(268, 20)
        Me.txtEmployeeEmail.TabIndex = 10
        '
        'txtSignInName
        '
        Me.txtSignInName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSignInName.Location = New System.Drawing.Point(189, 300)
        Me.txtSignInName.Name = "txtSignInName"
        Me.txtSignInName.Size = New System.Drawing.Size(268, 20)
        Me.txtSignInName.TabIndex = 11
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.Location = New System.Drawing.Point(189, 326)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(268, 20)
        Me.txtPassword.TabIndex = 12
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'txtPasswordConfirm
        '
        Me.txtPasswordConfirm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPasswordConfirm.Location = New System.Drawing.Point(189, 352)
        Me.txtPasswordConfirm.Name = "txtPasswordConfirm"
        Me.txtPasswordConfirm.Size = New System.Drawing.Size(268, 20)
        Me.txtPasswordConfirm.TabIndex = 13
        Me.txtPasswordConfirm.UseSystemPasswordChar = True
        '
        'lblPasswordConfirm
        '
        Me.lblPasswordConfirm.AutoSize = True
        Me.lblPasswordConfirm.Location = New System.Drawing.Point(24, 355)
        Me.lblPasswordConfirm.Name = "lblPasswordConfirm"
        Me.lblPasswordConfirm.Size = New System.Drawing.Size(131, 13)
        Me.lblPasswordConfirm.TabIndex = 14
        Me.lblPasswordConfirm.Text = "5413|J. Confirm Password:"
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(24, 329)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(91, 13)
        Me.lblPassword.TabIndex = 15
        Me.lblPassword.Text = "1379|I. Password:"
        '
        'lblSignInName
        '
        Me.lblSignInName.AutoSize = True
        Me.lblSignInName.Location = New System.Drawing.Point(24, 303)
        Me.lblSignInName.Name = "lblSignInName"
        Me.lblSignInName.Size = New System.Drawing.Size(114, 13)
        Me.lblSignInName.TabIndex = 16
        Me.lblSignInName.Text = "2397|H. Sign In Name:"
        '
        'lblEmployeeEmail
        '
        Me.lblEmployeeEmail.AutoSize = True
        Me.lblEmployeeEmail.Location = New System.Drawing.Point(24, 254)
        Me.lblEmployeeEmail.Name = "lblEmployeeEmail"
        Me.lblEmployeeEmail.Size = New System.Drawing.Size(124, 13)
        Me.lblEmployeeEmail.TabIndex = 17
        Me.lblEmployeeEmail.Text = "5118|G. Employee Email:"
        '
        'lblEmployeeName
        '
        Me.lblEmployeeName.AutoSize = True
        Me.lblEmployeeName.Location = New System.Drawing.Point(24, 228)
        Me.lblEmployeeName.Name = "lblEmployeeName"
        Me.lblEmployeeName.Size = New System.Drawing.Size(125, 13)
        Me.lblEmployeeName.TabIndex = 18
        Me.lblEmployeeName.Text = "5844|F. Employee Name:"
        '
        'lblEmployeeID
        '
        Me.lblEmployeeID.AutoSize = True
        Me.lblEmployeeID.Location = New System.Drawing.Point(24, 202)
        Me.lblEmployeeID.Name = "lblEmployeeID"
        Me.lblEmployeeID.Size = New System.Drawing.Size(109, 13)
        Me.lblEmployeeID.TabIndex = 19
        Me.lblEmployeeID.Text = "2373|E. Employee ID:"
        '
        'lblDepartment
        '
        Me.lblDepartment.AutoSize = True
        Me.lblDepartment.Location = New System.Drawing.Point(24, 154)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(99, 13)
        Me.lblDepartment.TabIndex = 20
        Me.lblDepartment.Text = "114|D. Department:"
        '
        'lblSite
        '
        Me.lblSite.AutoSize = True
        Me.lblSite.Location = New System.Drawing.Point(24, 128)
        Me.lblSite.Name = "lblSite"
        Me.lblSite.Size = New System.Drawing.Size(67, 13)
        Me.lblSite.TabIndex = 21
        Me.lblSite.Text = "3972|C. Site:"
        '
        'lblDivision
        '
        Me.lblDivision.AutoSize = True
        Me.lblDivision.Location = New System.Drawing.Point(24, 102)
        Me.lblDivision.Name = "lblDivision"
        Me.lblDivision.Size = New System.Drawing.Size(86, 13)
        Me.lblDivision.TabIndex = 22
        Me.lblDivision.Text = "3971|B. Division:"
        '
        'ProfileProperties
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(489, 450)
        Me.Controls.Add(Me.lblDivision)
        Me.Controls.Add(Me.lblSite)
        Me.Controls.Add(Me.lblDepartment)
        Me.Controls.Add(Me.lblEmployeeID)
        Me.Controls.Add(Me.lblEmployeeName)
        Me.Controls.Add(Me.lblEmployeeEmail)
        Me.Controls.Add(Me.lblSignInName)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.lblPasswordConfirm)
        Me.Controls.Add(Me.txtPasswordConfirm)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtSignInName)
        Me.Controls.Add(Me.txtEmployeeEmail)
        Me.Controls.Add(Me.txtEmployeeName)
        Me.Controls.Add(Me.txtEmployeeID)
        Me.Controls.Add(Me.txtDepartment)
        Me.Controls.Add(Me.txtSite)
        Me.Controls.Add(Me.txtDivision)
        Me.Controls.Add(Me.txtCompany)
        Me.Controls.Add(Me.lblCompany)
        Me.Controls.Add(Me.pnlHeader)
        Me.Controls.Add(Me.flpButtons)
        Me.Controls.Add(Me.shapeContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(420, 478)
        Me.Name = "ProfileProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "3603|User Profile"
        Me.flpButtons.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents flpButtons As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents pnlHeader As System.Windows.Forms.Panel
    Private WithEvents lblUserProfile As System.Windows.Forms.Label
    Private WithEvents shapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents lineSep03b As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents lineSep03a As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents lineSep02a As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents lineSep02b As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents lineSep01b As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents lineSep01a As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents lblCompany As System.Windows.Forms.Label
    Private WithEvents txtCompany As System.Windows.Forms.TextBox
    Private WithEvents txtDivision As System.Windows.Forms.TextBox
    Private WithEvents txtSite As System.Windows.Forms.TextBox
    Private WithEvents txtDepartment As System.Windows.Forms.TextBox
    Private WithEvents txtEmployeeID As System.Windows.Forms.TextBox
    Private WithEvents txtEmployeeName As System.Windows.Forms.TextBox
    Private WithEvents txtEmployeeEmail As System.Windows.Forms.TextBox
    Private WithEvents txtSignInName As System.Windows.Forms.TextBox
    Private WithEvents txtPassword As System.Windows.Forms.TextBox
    Private WithEvents txtPasswordConfirm As System.Windows.Forms.TextBox
    Private WithEvents lblPasswordConfirm As System.Windows.Forms.Label
    Private WithEvents lblPassword As System.Windows.Forms.Label
    Private WithEvents lblSignInName As System.Windows.Forms.Label
    Private WithEvents lblEmployeeEmail As System.Windows.Forms.Label
    Private WithEvents lblEmployeeName As System.Windows.Forms.Label
    Private WithEvents lblEmployeeID As System.Windows.Forms.Label
    Private WithEvents lblDepartment As System.Windows.Forms.Label
    Private WithEvents lblSite As System.Windows.Forms.Label
    Private WithEvents lblDivision As System.Windows.Forms.Label

End Class
End Namespace
