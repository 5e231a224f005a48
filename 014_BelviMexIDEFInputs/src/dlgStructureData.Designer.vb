<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class dlgStructureData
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
        Me.chkReadEntireDatabase = New System.Windows.Forms.CheckBox()
        Me.chkRouteByID = New System.Windows.Forms.CheckBox()
        Me.lstTables = New System.Windows.Forms.CheckedListBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CtlHeader1
        '
        Me.CtlHeader1.BackColor = System.Drawing.Color.White
        Me.CtlHeader1.Header = "0000|Structure Data"
        Me.CtlHeader1.Location = New System.Drawing.Point(0, 0)
        Me.CtlHeader1.Name = "CtlHeader1"
        Me.CtlHeader1.Size = New System.Drawing.Size(320, 70)
        Me.CtlHeader1.SubHeader = "0000|Universal data (UDI) tables"
        Me.CtlHeader1.TabIndex = 0
        Me.CtlHeader1.TabStop = False
        '
        'chkReadEntireDatabase
        '
        Me.chkReadEntireDatabase.AutoSize = True
        Me.chkReadEntireDatabase.Location = New System.Drawing.Point(12, 78)
        Me.chkReadEntireDatabase.Name = "chkReadEntireDatabase"
        Me.chkReadEntireDatabase.TabIndex = 1
        Me.chkReadEntireDatabase.Text = "2866|Include Entire Database"
        '
        'chkRouteByID
        '
        Me.chkRouteByID.AutoSize = True
        Me.chkRouteByID.Location = New System.Drawing.Point(12, 101)
        Me.chkRouteByID.Name = "chkRouteByID"
        Me.chkRouteByID.TabIndex = 2
        Me.chkRouteByID.Text = "0000|Route by ID"
        '
        'lstTables
        '
        Me.lstTables.CheckOnClick = True
        Me.lstTables.Location = New System.Drawing.Point(12, 126)
        Me.lstTables.Name = "lstTables"
        Me.lstTables.Size = New System.Drawing.Size(296, 184)
        Me.lstTables.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(152, 320)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "301|OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(233, 320)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "302|Cancel"
        '
        'dlgStructureData
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(320, 355)
        Me.Controls.Add(Me.CtlHeader1)
        Me.Controls.Add(Me.chkReadEntireDatabase)
        Me.Controls.Add(Me.chkRouteByID)
        Me.Controls.Add(Me.lstTables)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgStructureData"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "0000|Structure Data"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CtlHeader1 As BelviMex.Forms.Controls.Header
    Friend WithEvents chkReadEntireDatabase As System.Windows.Forms.CheckBox
    Friend WithEvents chkRouteByID As System.Windows.Forms.CheckBox
    Friend WithEvents lstTables As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
