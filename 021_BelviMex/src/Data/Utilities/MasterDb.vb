Imports System.Configuration
Imports BelviMex.Enumerations
Imports BelviMex.Globalization

Namespace Data.Utilities

    ''' <summary>
    ''' How the data-source picker may be used. ConnectDialog shows it with None.
    ''' </summary>
    Public Enum MasterDbManagerEditType
        None
        AllowRead
        AllowEdit
    End Enum

    ''' <summary>
    ''' A saved data source: the company name it is known by, its ADO.NET provider (invariant
    ''' name) and its connection string.
    ''' </summary>
    Public Class ConnectionInfo
        Public Sub New(ByVal companyName As String, ByVal providerName As String, ByVal connectionString As String)
            Me.CompanyName = companyName
            Me.ProviderName = providerName
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property CompanyName As String
        Public ReadOnly Property ProviderName As String
        Public ReadOnly Property ConnectionString As String
    End Class

    ''' <summary>
    ''' The picker of the saved data sources. They are the connectionStrings entries of the
    ''' program's configuration file (name = company name, providerName, connectionString), the
    ''' machine-wide ones left out; both database scopes see the same list.
    ''' </summary>
    Public Class MasterDb
        Inherits Form

        Private ReadOnly lstDataSources As New ListBox
        Private ReadOnly btnOK As New Button
        Private ReadOnly btnCancel As New Button

        Public Sub New()
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MinimizeBox = False
            Me.MaximizeBox = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(400, 260)
            lstDataSources.SetBounds(12, 12, 376, 200)
            btnOK.SetBounds(232, 224, 75, 25)
            btnOK.Text = "OK"
            btnOK.DialogResult = DialogResult.OK
            btnCancel.SetBounds(313, 224, 75, 25)
            btnCancel.Text = "Cancel"
            btnCancel.DialogResult = DialogResult.Cancel
            Me.AcceptButton = btnOK
            Me.CancelButton = btnCancel
            Me.Controls.AddRange(New Control() {lstDataSources, btnOK, btnCancel})
            AddHandler lstDataSources.DoubleClick, Sub() If lstDataSources.SelectedItem IsNot Nothing Then Me.DialogResult = DialogResult.OK
            AddHandler lstDataSources.SelectedIndexChanged, Sub() btnOK.Enabled = lstDataSources.SelectedItem IsNot Nothing
        End Sub

        Public Property SelectedDatabaseScope As DatabaseScope
        Public Property SelectedCompanyName As String
        Public Property SelectedConnectionInfo As ConnectionInfo

        ''' <summary>
        ''' Lists the saved data sources with SelectedCompanyName preselected; OK selects the
        ''' highlighted one.
        ''' </summary>
        Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal lng As Language, ByVal editType As MasterDbManagerEditType) As DialogResult
            Me.Text = lng.Text("2479|Select BelviMex Data Source")
            lstDataSources.DisplayMember = "CompanyName"
            Dim saved As List(Of ConnectionInfo) = SavedConnections()
            lstDataSources.DataSource = saved
            Dim index As Integer = saved.FindIndex(Function(c) String.Equals(c.CompanyName, SelectedCompanyName, StringComparison.OrdinalIgnoreCase))
            If index >= 0 Then lstDataSources.SelectedIndex = index
            btnOK.Enabled = lstDataSources.SelectedItem IsNot Nothing
            Dim result As DialogResult = If(owner Is Nothing, MyBase.ShowDialog(), MyBase.ShowDialog(owner))
            If result = DialogResult.OK Then
                SelectedConnectionInfo = CType(lstDataSources.SelectedItem, ConnectionInfo)
                SelectedCompanyName = SelectedConnectionInfo.CompanyName
            End If
            Return result
        End Function

        ''' <summary>
        ''' The saved data source of that name, or Nothing.
        ''' </summary>
        Public Function Find(ByVal scope As DatabaseScope, ByVal companyName As String) As ConnectionInfo
            Return FindSaved(scope, companyName)
        End Function

        Friend Shared Function FindSaved(ByVal scope As DatabaseScope, ByVal companyName As String) As ConnectionInfo
            Return SavedConnections().FirstOrDefault(Function(c) String.Equals(c.CompanyName, companyName, StringComparison.OrdinalIgnoreCase))
        End Function

        Friend Shared Function SavedConnections() As List(Of ConnectionInfo)
            Dim machine As ConnectionStringSettingsCollection = ConfigurationManager.OpenMachineConfiguration().ConnectionStrings.ConnectionStrings
            Dim saved As New List(Of ConnectionInfo)
            For Each setting As ConnectionStringSettings In ConfigurationManager.ConnectionStrings
                Dim machineSetting As ConnectionStringSettings = machine(setting.Name)
                If machineSetting IsNot Nothing AndAlso machineSetting.ConnectionString = setting.ConnectionString Then Continue For
                saved.Add(New ConnectionInfo(setting.Name, setting.ProviderName, setting.ConnectionString))
            Next
            Return saved
        End Function

    End Class

End Namespace
