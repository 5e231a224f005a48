<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrompterControl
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
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.txtResponse = New System.Windows.Forms.TextBox()
        Me.btnSelectFromDatabase = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblPrompt
        '
        Me.lblPrompt.AutoSize = True
        Me.lblPrompt.Location = New System.Drawing.Point(-3, 0)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(39, 13)
        Me.lblPrompt.TabIndex = 2
        Me.lblPrompt.Text = "Label1"
        '
        'txtResponse
        '
        Me.txtResponse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtResponse.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtResponse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResponse.Location = New System.Drawing.Point(0, 16)
        Me.txtResponse.Name = "txtResponse"
        Me.txtResponse.Size = New System.Drawing.Size(502, 20)
        Me.txtResponse.TabIndex = 0
        '
        'btnSelectFromDatabase
        '
        Me.btnSelectFromDatabase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectFromDatabase.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnSelectFromDatabase.Location = New System.Drawing.Point(508, 16)
        Me.btnSelectFromDatabase.Name = "btnSelectFromDatabase"
        Me.btnSelectFromDatabase.Size = New System.Drawing.Size(24, 20)
        Me.btnSelectFromDatabase.TabIndex = 1
        Me.btnSelectFromDatabase.Text = "..."
        Me.btnSelectFromDatabase.UseVisualStyleBackColor = True
        Me.btnSelectFromDatabase.Visible = False
        '
        'PrompterControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoValidate = System.Windows.Forms.AutoValidate.EnableAllowFocusChange
        Me.Controls.Add(Me.btnSelectFromDatabase)
        Me.Controls.Add(Me.txtResponse)
        Me.Controls.Add(Me.lblPrompt)
        Me.DoubleBuffered = True
        Me.Name = "PrompterControl"
        Me.Size = New System.Drawing.Size(532, 38)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents txtResponse As System.Windows.Forms.TextBox
    Friend WithEvents btnSelectFromDatabase As System.Windows.Forms.Button

End Class
