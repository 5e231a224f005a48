Namespace Dialogs

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class ConnectDialog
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
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConnectDialog))
            Me.btnOK = New System.Windows.Forms.Button()
            Me.btnCancel = New System.Windows.Forms.Button()
            Me.flpButtons = New System.Windows.Forms.FlowLayoutPanel()
            Me.pnlHeader = New System.Windows.Forms.Panel()
            Me.lblSignIn = New System.Windows.Forms.Label()
            Me.btnBrowse = New System.Windows.Forms.Button()
            Me.txtSignInName = New System.Windows.Forms.TextBox()
            Me.txtDataSource = New System.Windows.Forms.TextBox()
            Me.lblPassword = New System.Windows.Forms.Label()
            Me.lblDataSource = New System.Windows.Forms.Label()
            Me.txtPassword = New System.Windows.Forms.TextBox()
            Me.lblEmployeeNameLabel = New System.Windows.Forms.Label()
            Me.lblEmployeeName = New System.Windows.Forms.Label()
            Me.btnChangePassword = New System.Windows.Forms.Button()
            Me.flpButtons.SuspendLayout()
            Me.SuspendLayout()
            '
            'btnOK
            '
            Me.btnOK.Enabled = False
            Me.btnOK.Location = New System.Drawing.Point(3, 3)
            Me.btnOK.Name = "btnOK"
            Me.btnOK.Size = New System.Drawing.Size(75, 23)
            Me.btnOK.TabIndex = 6
            Me.btnOK.Text = "301|OK"
            Me.btnOK.UseVisualStyleBackColor = True
            '
            'btnCancel
            '
            Me.btnCancel.Location = New System.Drawing.Point(84, 3)
            Me.btnCancel.Name = "btnCancel"
            Me.btnCancel.Size = New System.Drawing.Size(75, 23)
            Me.btnCancel.TabIndex = 7
            Me.btnCancel.Text = "302|Cancel"
            Me.btnCancel.UseVisualStyleBackColor = True
            '
            'flpButtons
            '
            Me.flpButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.flpButtons.Controls.Add(Me.btnOK)
            Me.flpButtons.Controls.Add(Me.btnCancel)
            Me.flpButtons.Location = New System.Drawing.Point(523, 307)
            Me.flpButtons.Name = "flpButtons"
            Me.flpButtons.Size = New System.Drawing.Size(162, 29)
            Me.flpButtons.TabIndex = 5
            '
            'pnlHeader
            '
            Me.pnlHeader.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.pnlHeader.BackgroundImage = CType(resources.GetObject("pnlHeader.BackgroundImage"), System.Drawing.Image)
            Me.pnlHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.pnlHeader.Location = New System.Drawing.Point(6, 8)
            Me.pnlHeader.Name = "pnlHeader"
            Me.pnlHeader.Size = New System.Drawing.Size(680, 134)
            Me.pnlHeader.TabIndex = 8
            '
            'lblSignIn
            '
            Me.lblSignIn.AutoSize = True
            Me.lblSignIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblSignIn.Location = New System.Drawing.Point(29, 199)
            Me.lblSignIn.Name = "lblSignIn"
            Me.lblSignIn.Size = New System.Drawing.Size(114, 13)
            Me.lblSignIn.TabIndex = 1
            Me.lblSignIn.Text = "2397|Sign In Name"
            '
            'btnBrowse
            '
            Me.btnBrowse.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.btnBrowse.Location = New System.Drawing.Point(634, 169)
            Me.btnBrowse.Name = "btnBrowse"
            Me.btnBrowse.Size = New System.Drawing.Size(26, 24)
            Me.btnBrowse.TabIndex = 0
            Me.btnBrowse.Text = "..."
            Me.btnBrowse.UseVisualStyleBackColor = True
            '
            'txtSignInName
            '
            Me.txtSignInName.Location = New System.Drawing.Point(32, 215)
            Me.txtSignInName.Name = "txtSignInName"
            Me.txtSignInName.Size = New System.Drawing.Size(628, 20)
            Me.txtSignInName.TabIndex = 2
            '
            'txtDataSource
            '
            Me.txtDataSource.Location = New System.Drawing.Point(32, 172)
            Me.txtDataSource.Name = "txtDataSource"
            Me.txtDataSource.ReadOnly = True
            Me.txtDataSource.Size = New System.Drawing.Size(596, 20)
            Me.txtDataSource.TabIndex = 10
            '
            'lblPassword
            '
            Me.lblPassword.AutoSize = True
            Me.lblPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblPassword.Location = New System.Drawing.Point(29, 242)
            Me.lblPassword.Name = "lblPassword"
            Me.lblPassword.Size = New System.Drawing.Size(92, 13)
            Me.lblPassword.TabIndex = 3
            Me.lblPassword.Text = "1379|Password"
            '
            'lblDataSource
            '
            Me.lblDataSource.AutoSize = True
            Me.lblDataSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblDataSource.Location = New System.Drawing.Point(29, 156)
            Me.lblDataSource.Name = "lblDataSource"
            Me.lblDataSource.Size = New System.Drawing.Size(109, 13)
            Me.lblDataSource.TabIndex = 9
            Me.lblDataSource.Text = "1357|Data Source"
            '
            'txtPassword
            '
            Me.txtPassword.Location = New System.Drawing.Point(32, 258)
            Me.txtPassword.Name = "txtPassword"
            Me.txtPassword.Size = New System.Drawing.Size(628, 20)
            Me.txtPassword.TabIndex = 4
            Me.txtPassword.UseSystemPasswordChar = True
            '
            'lblEmployeeNameLabel
            '
            Me.lblEmployeeNameLabel.AutoSize = True
            Me.lblEmployeeNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblEmployeeNameLabel.Location = New System.Drawing.Point(29, 281)
            Me.lblEmployeeNameLabel.Name = "lblEmployeeNameLabel"
            Me.lblEmployeeNameLabel.Size = New System.Drawing.Size(128, 13)
            Me.lblEmployeeNameLabel.TabIndex = 11
            Me.lblEmployeeNameLabel.Text = "5844|Employee Name"
            Me.lblEmployeeNameLabel.Visible = False
            '
            'lblEmployeeName
            '
            Me.lblEmployeeName.AutoSize = True
            Me.lblEmployeeName.Location = New System.Drawing.Point(29, 300)
            Me.lblEmployeeName.Name = "lblEmployeeName"
            Me.lblEmployeeName.Size = New System.Drawing.Size(93, 13)
            Me.lblEmployeeName.TabIndex = 12
            Me.lblEmployeeName.Text = "<employee name>"
            Me.lblEmployeeName.Visible = False
            '
            'btnChangePassword
            '
            Me.btnChangePassword.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            Me.btnChangePassword.Enabled = False
            Me.btnChangePassword.Location = New System.Drawing.Point(32, 310)
            Me.btnChangePassword.Name = "btnChangePassword"
            Me.btnChangePassword.Size = New System.Drawing.Size(131, 23)
            Me.btnChangePassword.TabIndex = 13
            Me.btnChangePassword.Text = "Change Password"
            Me.btnChangePassword.UseVisualStyleBackColor = True
            '
            'ConnectDialog
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(692, 342)
            Me.ControlBox = False
            Me.Controls.Add(Me.btnChangePassword)
            Me.Controls.Add(Me.lblEmployeeName)
            Me.Controls.Add(Me.lblEmployeeNameLabel)
            Me.Controls.Add(Me.txtPassword)
            Me.Controls.Add(Me.lblDataSource)
            Me.Controls.Add(Me.lblPassword)
            Me.Controls.Add(Me.pnlHeader)
            Me.Controls.Add(Me.txtDataSource)
            Me.Controls.Add(Me.flpButtons)
            Me.Controls.Add(Me.txtSignInName)
            Me.Controls.Add(Me.lblSignIn)
            Me.Controls.Add(Me.btnBrowse)
            Me.KeyPreview = True
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "ConnectDialog"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "6043|Connect"
            Me.flpButtons.ResumeLayout(False)
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub
        Private WithEvents btnOK As System.Windows.Forms.Button
        Private WithEvents btnCancel As System.Windows.Forms.Button
        Private WithEvents flpButtons As System.Windows.Forms.FlowLayoutPanel
        Private WithEvents pnlHeader As System.Windows.Forms.Panel
        Private WithEvents lblSignIn As System.Windows.Forms.Label
        Private WithEvents btnBrowse As System.Windows.Forms.Button
        Private WithEvents txtSignInName As System.Windows.Forms.TextBox
        Private WithEvents txtDataSource As System.Windows.Forms.TextBox
        Private WithEvents lblPassword As System.Windows.Forms.Label
        Private WithEvents lblDataSource As System.Windows.Forms.Label
        Private WithEvents txtPassword As System.Windows.Forms.TextBox
        Friend WithEvents lblEmployeeNameLabel As System.Windows.Forms.Label
        Friend WithEvents lblEmployeeName As System.Windows.Forms.Label
        Friend WithEvents btnChangePassword As System.Windows.Forms.Button
    End Class


End Namespace
