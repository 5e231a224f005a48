Imports BelviMex.Forms.Tools
Imports BelviMex.IDEF.UDItoolkit

''' <summary>
''' Structure data (UDI) settings of a reader configuration, opened by PFReaderDialog: read the
''' entire database on the next pass, route by ID, and which UDI tables are read. The table list
''' is edited on a copy, so Cancel leaves the caller's list as it was.
''' </summary>
Public Class dlgStructureData

    Private moLanguage As BelviMex.Globalization.Language
    ''' <summary>
    ''' A private working copy; until TableSuppressions is set it is an empty list, and the dialog
    ''' then shows no tables.
    ''' </summary>
    Private moTableSuppressions As New TableSuppressions

    Private Sub dlgStructureData_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FormHandler.FormSettingsSave(Me, False)
    End Sub

    Private Sub dlgStructureData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If moLanguage Is Nothing Then moLanguage = New BelviMex.Globalization.Language(True)
        FormHandler.SetLanguageAwareness(Me, moLanguage)
        FormHandler.FormSettingsLoad(Me, FormHandler.FormLoadSettings.All)
        ' Rebuilt from the working copy on every load, so list position i always matches entry i
        ' of the copy, which the OK handler relies on.
        lstTables.Items.Clear()
        For lintTable As Integer = 0 To moTableSuppressions.Count - 1
            Dim loTable As TableSuppression = moTableSuppressions.Item(lintTable)
            ' Each row reads "TableName - Description" and starts checked when that table is
            ' enabled.
            lstTables.Items.Add(loTable.TableName & " - " & loTable.Description, loTable.Enabled)
        Next
    End Sub

    Public Sub SetLanguage(ByVal Language As BelviMex.Globalization.Language)
        moLanguage = Language
    End Sub

    Public Property ReadEntireDatabase() As Boolean
        Get
            Return chkReadEntireDatabase.Checked
        End Get
        Set(ByVal value As Boolean)
            chkReadEntireDatabase.Checked = value
        End Set
    End Property

    Public Property RouteByID() As Boolean
        Get
            Return chkRouteByID.Checked
        End Get
        Set(ByVal value As Boolean)
            chkRouteByID.Checked = value
        End Set
    End Property

    Public Property TableSuppressions() As TableSuppressions
        Get
            ' Returns the working copy: after OK it holds the edited flags, after Cancel it is
            ' unchanged from what was set.
            Return moTableSuppressions
        End Get
        Set(ByVal value As TableSuppressions)
            ' Copies through the GetData/SetData text, so the caller's object is never changed by
            ' the dialog; Nothing gives an empty list.
            moTableSuppressions = New TableSuppressions
            If value IsNot Nothing Then moTableSuppressions.SetData(value.GetData())
        End Set
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Writes the check marks back to the copy by position, only on OK, so Cancel leaves the
        ' copy untouched.
        For lintTable As Integer = 0 To lstTables.Items.Count - 1
            moTableSuppressions.Item(lintTable).Enabled = lstTables.GetItemChecked(lintTable)
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
