' Provides the settings dialog for a reader engine's router configuration, held in the shared
' moConfiguration object. Load fills the controls from that object through DisplayDialog and only
' then sets mblnInitialized, so each change handler writes control edits back into the
' configuration only after the form has been populated. Buttons open child dialogs for structure,
' measurement, employee-security and advanced settings, and copy their values back unless the
' child is cancelled. Connect opens a database through the chosen DSN and makes sure a service
' employee record exists. OK checks the selected options and may ask for confirmation before it
' closes the form with DialogResult.OK.
Imports BelviMex
Imports BelviMex.Diagnostics
Imports BelviMex.Forms.Tools
Imports BelviMex.Globalization

Imports BelviMex.Interop.quameTo

Public Class PFReaderDialog
    Implements BelviMex.IDEF.IIDEFRouterDialog

    ''' <summary>
    ''' Stays Nothing until ShowDialog or SetLanguage supplies one; otherwise Load creates a default
    ''' language object.
    ''' </summary>
    Dim moLanguage As Globalization.Language
    ''' <summary>
    ''' Starts as a fresh Configuration, so Load's Nothing check only matters if the Configuration
    ''' setter was given Nothing.
    ''' </summary>
    Dim moConfiguration As Configuration = New Configuration
    Dim moParentDialog As Form = Nothing
    Dim moEventLogger As EventLogger
    ''' <summary>
    ''' False while the controls are being filled, so their change events do not write partly loaded
    ''' values back into moConfiguration.
    ''' </summary>
    Dim mblnInitialized As Boolean

    Private Sub PFReaderDialog_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        FormHandler.FormSettingsSave(Me, False)
    End Sub

    ''' <summary>
    ''' The language must be stored before the base ShowDialog call, because the form's Load event
    ''' runs inside that call and reads moLanguage.
    ''' </summary>
    Public Overloads Sub ShowDialog(ByVal ParentForm As System.Windows.Forms.Form, ByVal LanguageObject As BelviMex.Globalization.Language) Implements BelviMex.IDEF.IIDEFRouterDialog.ShowDialog
        moLanguage = LanguageObject
        MyBase.ShowDialog(ParentForm)
    End Sub

    Private Sub PF4MDIReaderDialog_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        If moLanguage Is Nothing Then moLanguage = New Language(True) 'If no language object has been passed then instantiate a default language object.
        If moConfiguration Is Nothing Then moConfiguration = New Configuration
        ' Until this runs, LogEvent does nothing, so failures before Load are not logged.
        If moEventLogger Is Nothing Then moEventLogger = New EventLogger("EIS\Engines\PFReader")
        ' Copies the configuration's identity into the logger once; a configuration assigned later
        ' does not update these fields.
        moEventLogger.ConfigurationName = moConfiguration.ConfigurationName
        moEventLogger.ConfigurationType = moConfiguration.IDEFConfigurationType
        moEventLogger.ConfigurationDescription = moConfiguration.Description
        FormHandler.SetLanguageAwareness(Me, moLanguage)
        Call FormHandler.FormSettingsLoad(Me)
        Call DisplayDialog()
        ' Set only after DisplayDialog, so the ValueChanged and CheckedChanged events raised while
        ' the controls are filled are ignored.
        mblnInitialized = True
    End Sub

    Public Sub SetLanguage(ByVal Language As BelviMex.Globalization.Language) Implements BelviMex.IDEF.IIDEFRouterDialog.SetLanguage
        moLanguage = Language
    End Sub

    Public Property Configuration() As IDEF.IIDEFRouterConfig Implements BelviMex.IDEF.IIDEFRouterDialog.Configuration
        Get
            Return moConfiguration
        End Get
        Set(ByVal value As IDEF.IIDEFRouterConfig)
            ' CType throws InvalidCastException if the value is a different IIDEFRouterConfig
            ' implementation, so callers must pass this project's Configuration.
            moConfiguration = CType(value, Configuration)
            ' After Load, the flag is cleared around DisplayDialog so that refilling the controls
            ' does not feed the new values straight back through the change handlers.
            If mblnInitialized Then
                mblnInitialized = False
                DisplayDialog()
                mblnInitialized = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds OK only after OK_Button_Click passes its checks; btnCancel and closing the form
    ''' another way leave it as Cancel or None.
    ''' </summary>
    Public ReadOnly Property Result() As System.Windows.Forms.DialogResult Implements BelviMex.IDEF.IIDEFRouterDialog.Result
        Get
            Return Me.DialogResult
        End Get
    End Property

    ''' <summary>
    ''' Returns the connection state; if any call throws, the exception is logged and the function
    ''' returns False, its default value.
    ''' </summary>
    Private Function Connect(ByVal SelectDataBase As Boolean) As Boolean
        Dim oDB As BelviMex.Interop.quameTo.Database = New BelviMex.Interop.quameTo.Database
        Dim Type As ConnectionTypes

        Try
            With oDB
                ' Passes the number of whole minutes from a fixed reference date to the current
                ' time, computed by DateDiff and narrowed with CInt.
                .Authenticate(CInt(DateDiff(DateInterval.Minute, DateSerial(1980, 1, 1), Now)))
                .DSN = moConfiguration.DSN
                .PostErrors(DatabaseAccessErrorConstants.LogErrorsOnly)

                ' Always connects as the system user; with SelectDataBase True the ShowDialog flag
                ' is OR-ed in, letting the user pick the data source interactively.
                Type = ConnectionTypes.DBConnect_SystemUser
                If SelectDataBase Then Type = Type Or ConnectionTypes.DBConnect_ShowDialog
                If .Connect(Type, 0) Then
                    ' On a successful connect, the DSN actually used (possibly changed in the
                    ' selection dialog) is copied to both the text box and the configuration.
                    AddServiceCredentials(oDB)
                    txtDSN.Text = .DSN
                    moConfiguration.DSN = .DSN
                End If

                Connect = .IsConnected

            End With
        Catch ex As Exception
            ' Includes the configuration's DSN and the full exception text; LogEvent adds the
            ' configuration name in brackets.
            LogEvent(EventLogger.EventSeverity.Failure, "Exception in connecting to DSN" & moConfiguration.DSN + ": " & ex.ToString)
        Finally
            oDB = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Runs only after a successful connect and, on that open database, creates the "IDEF" employee
    ''' record when ResolveEmplInfName finds none.
    ''' </summary>
    Private Sub AddServiceCredentials(DataBase As Database)
        'Verify that the service credentials are configured.  If not configured, then set the default service credentials.
        Dim oEmpl As EmplInf
        ' The code treats an Empl value of 0 after the lookup as "no record", and only then adds
        ' one with both Epid and Name set to "IDEF".
        If ResolveEmplInfName(DataBase).Empl = 0 Then
            oEmpl = New EmplInf
            oEmpl.Epid = "IDEF"
            oEmpl.Name = "IDEF"
            oEmpl.Add(DataBase, 0)
        End If
    End Sub

    ''' <summary>
    ''' Builds an EmplInf query on Epid "IDEF" with an equality condition and returns the object as
    ''' filled by Find, whether or not a match was found.
    ''' </summary>
    Function ResolveEmplInfName(Database As BelviMex.Interop.quameTo.Database) As EmplInf
        'Resolve the employee number of the service account - squawk if it is not added yet...
        Dim oEmpl As EmplInf
        oEmpl = New EmplInf
        oEmpl.Epid = "IDEF"
        oEmpl.EpidFlag = SQLFlagConstants.WhereEqual
        oEmpl.Find(Database, 0)
        Return oEmpl
    End Function

    Private Sub DisplayDialog()
        txtConfigurationName.Text = moConfiguration.ConfigurationName
        ' The name can be edited only when it is empty or whitespace; for example, "  " trims to
        ' length 0 and stays editable, while "Line1" locks the box.
        txtConfigurationName.ReadOnly = moConfiguration.ConfigurationName.Trim.Length > 0
        txtDSN.Text = moConfiguration.DSN

        ' NumericUpDown.Value and ComboBox.SelectedIndex throw if the stored value lies outside
        ' the control's range or item count, and neither assignment is guarded.
        nudFrequencyInterval.Value = moConfiguration.FrequencyInterval
        cboFrequencyUnit.SelectedIndex = moConfiguration.FrequencyUnit
        ChkSyncDate.Checked = moConfiguration.SyncDateEnabled
        ' A DateTimePicker rejects values outside its MinDate and MaxDate; the exception is
        ' swallowed, so the picker keeps its previous value.
        Try
            Me.RefDate.Value = moConfiguration.SyncDate
        Catch ex As Exception
            'Do nothing        
        End Try

        Try
            ' Both pickers get the same full SyncDate; StandardizeDate later takes only the date
            ' part from RefDate and only the time part from RefTime.
            Me.RefTime.Value = moConfiguration.SyncDate
        Catch ex As Exception
            'DO nothing
        End Try

        chkUDI.Checked = moConfiguration.UDIEnabled
        ChkMDI.Checked = moConfiguration.MDIEnabled
        ChkEDI.Checked = moConfiguration.ProcessEventEnabled
        chkSampleRequest.Checked = moConfiguration.SamplingRequirementEnabled
        chkEmplSec.Checked = moConfiguration.EmployeeSecurityEnabled


        ' The pickers are enabled only when date synchronization is on, matching what
        ' chkSyncDate_CheckedChanged does after load.
        RefDate.Enabled = moConfiguration.SyncDateEnabled
        RefTime.Enabled = moConfiguration.SyncDateEnabled

        btnStructureData.Enabled = moConfiguration.UDIEnabled
        btnMeasurementData.Enabled = moConfiguration.MDIEnabled
        btnEmplSec.Enabled = moConfiguration.EmployeeSecurityEnabled

        SetOKEnabled()
    End Sub

    ''' <summary>
    ''' Joins the day from RefDate with the clock time from RefTime; for example, any time on
    ''' RefDate plus a RefTime of 14:30:05 gives that day at 14:30:05, and milliseconds are dropped.
    ''' </summary>
    Private Function StandardizeDate() As Date
        Dim tmpDate As Date
        tmpDate = DateSerial(RefDate.Value.Year, RefDate.Value.Month, RefDate.Value.Day) 'This line creates a data containing just the year/month/day.  Then we add/subtract the time
        tmpDate = DateAdd(DateInterval.Hour, RefTime.Value.Hour, tmpDate)
        tmpDate = DateAdd(DateInterval.Minute, RefTime.Value.Minute, tmpDate)
        tmpDate = DateAdd(DateInterval.Second, RefTime.Value.Second, tmpDate)
        Return tmpDate
    End Function

    ''' <summary>
    ''' OK is enabled when at least one of the five processing checkboxes is checked;
    ''' OK_Button_Click repeats the same test on the configuration flags.
    ''' </summary>
    Private Sub SetOKEnabled()
        Dim blnEnabled As Boolean = False

        If ChkEDI.Checked Then blnEnabled = True
        If chkUDI.Checked Then blnEnabled = True
        If ChkMDI.Checked Then blnEnabled = True
        If chkSampleRequest.Checked Then blnEnabled = True
        If chkEmplSec.Checked Then blnEnabled = True

        btnOK.Enabled = blnEnabled
    End Sub

#Region "Control Event Handlers"

    Private Sub PF4MDIReaderDialog_HelpButtonClicked(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ShowHelp()
        ' Cancelling the event stops the form from entering its default help-cursor mode after
        ' showing help.
        e.Cancel = True
    End Sub

    Private Sub PF4MDIReaderDialog_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            ShowHelp()
            e.Handled = True
        End If
    End Sub

    Private Sub ShowHelp()
        Try
            ' The configuration's Title selects the help topic; any failure is only logged.
            Call BelviMex.Forms.Dialogs.Help.ShowHelp(BelviMex.Forms.Dialogs.Help.Product.IDEF, Me.moConfiguration.Title)
        Catch ex As Exception
            LogEvent(EventLogger.EventSeverity.Failure, "Accessing Help System FAILED!!!")
        End Try
    End Sub
    Private Sub txtConfigurationName_TextChanged(sender As Object, e As System.EventArgs) Handles txtConfigurationName.TextChanged
        ' Each handler in this region that has this guard ignores events raised while
        ' DisplayDialog is filling the controls.
        If mblnInitialized = False Then Exit Sub
        moConfiguration.ConfigurationName = txtConfigurationName.Text
    End Sub
    Private Sub txtDSN_TextChanged(sender As Object, e As EventArgs) Handles txtDSN.TextChanged
        If mblnInitialized = False Then Exit Sub
        moConfiguration.DSN = txtDSN.Text
    End Sub
    Private Sub btnDatabase_Click(sender As Object, e As EventArgs) Handles btnDatabase.Click
        Call Connect(True)
    End Sub
    Private Sub nudFrequencyInterval_ValueChanged(sender As Object, e As EventArgs) Handles nudFrequencyInterval.ValueChanged
        If mblnInitialized = False Then Exit Sub
        ' NumericUpDown gives a Decimal, and Convert.ToInt32 rounds it to the nearest integer
        ' before it is stored.
        moConfiguration.FrequencyInterval = System.Convert.ToInt32(nudFrequencyInterval.Value)
    End Sub
    Private Sub cboFrequencyUnit_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFrequencyUnit.SelectedIndexChanged
        If mblnInitialized = False Then Exit Sub
        moConfiguration.FrequencyUnit = Me.cboFrequencyUnit.SelectedIndex
    End Sub
    Private Sub chkSyncDate_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSyncDate.CheckedChanged
        If mblnInitialized = False Then Exit Sub
        moConfiguration.SyncDateEnabled = ChkSyncDate.Checked()
        RefDate.Enabled = moConfiguration.SyncDateEnabled
        RefTime.Enabled = moConfiguration.SyncDateEnabled
    End Sub
    Private Sub DateTimePicker1_ValueChanged(sender As Object, e As EventArgs) Handles RefDate.ValueChanged
        If mblnInitialized = False Then Exit Sub
        ' Either picker's change rebuilds SyncDate from both pickers, so the stored value always
        ' pairs RefDate's date with RefTime's time.
        moConfiguration.SyncDate = StandardizeDate()
    End Sub
    Private Sub RefTimePicker_ValueChanged(sender As Object, e As EventArgs) Handles RefTime.ValueChanged
        If mblnInitialized = False Then Exit Sub
        moConfiguration.SyncDate = StandardizeDate()
    End Sub
    Private Sub btnStructureData_Click(sender As Object, e As EventArgs) Handles btnStructureData.Click
        If mblnInitialized = False Then Exit Sub
        Dim frmSettingsStructureData As New dlgStructureData
        frmSettingsStructureData.SetLanguage(moLanguage)
        ' ResetUDIDates is shown as the child's ReadEntireDatabase option; OK_Button_Click asks
        ' for confirmation when it is set.
        frmSettingsStructureData.ReadEntireDatabase = moConfiguration.ResetUDIDates
        frmSettingsStructureData.RouteByID = moConfiguration.RouteByID
        frmSettingsStructureData.TableSuppressions = moConfiguration.TableSuppressions
        frmSettingsStructureData.ShowDialog(Me)
        ' Cancelling the child leaves the configuration unchanged; any other result copies all
        ' three values back.
        If frmSettingsStructureData.DialogResult = Windows.Forms.DialogResult.Cancel Then
            frmSettingsStructureData = Nothing
            Exit Sub
        End If
        moConfiguration.TableSuppressions = frmSettingsStructureData.TableSuppressions
        moConfiguration.ResetUDIDates = frmSettingsStructureData.ReadEntireDatabase
        moConfiguration.RouteByID = frmSettingsStructureData.RouteByID
        frmSettingsStructureData = Nothing 'Cleanup
    End Sub
    Private Sub btnMeasurementData_Click(sender As Object, e As EventArgs) Handles btnMeasurementData.Click
        If mblnInitialized = False Then Exit Sub
        Dim frmSettingsMeasurementData As New dlgMeasurementData
        frmSettingsMeasurementData.SetLanguage(moLanguage)
        ' The filter index and enabled flag are copied back only when the child is not cancelled.
        frmSettingsMeasurementData.Index = moConfiguration.FilterIndex
        frmSettingsMeasurementData.Filter = moConfiguration.FilterEnabled
        frmSettingsMeasurementData.ShowDialog(Me)
        If frmSettingsMeasurementData.DialogResult = Windows.Forms.DialogResult.Cancel Then
            frmSettingsMeasurementData = Nothing
            Exit Sub
        End If
        moConfiguration.FilterIndex = frmSettingsMeasurementData.Index
        moConfiguration.FilterEnabled = frmSettingsMeasurementData.Filter
        frmSettingsMeasurementData = Nothing 'Cleanup

    End Sub
    Private Sub ChkUDI_CheckedChanged(sender As Object, e As EventArgs) Handles chkUDI.CheckedChanged
        If mblnInitialized = False Then Exit Sub
        moConfiguration.UDIEnabled = chkUDI.Checked
        btnStructureData.Enabled = moConfiguration.UDIEnabled
        Call SetOKEnabled()
    End Sub
    Private Sub ChkMDI_CheckedChanged(sender As Object, e As EventArgs) Handles ChkMDI.CheckedChanged
        If mblnInitialized = False Then Exit Sub
        moConfiguration.MDIEnabled = ChkMDI.Checked
        btnMeasurementData.Enabled = moConfiguration.MDIEnabled
        Call SetOKEnabled()
    End Sub
    Private Sub chkEDI_CheckedChanged_1(sender As Object, e As EventArgs) Handles ChkEDI.CheckedChanged, CheckBox1.CheckedChanged
        If mblnInitialized = False Then Exit Sub
        moConfiguration.ProcessEventEnabled = ChkEDI.Checked
        Call SetOKEnabled()
    End Sub
    Private Sub chkSampleRequest_CheckedChanged(sender As Object, e As EventArgs) Handles chkSampleRequest.CheckedChanged
        If mblnInitialized = False Then Exit Sub
        moConfiguration.SamplingRequirementEnabled = chkSampleRequest.Checked()
        Call SetOKEnabled()
    End Sub
    ''' <summary>
    ''' Unlike the other child-dialog buttons, this one has no initialization guard; values are
    ''' copied back only when the child is not cancelled.
    ''' </summary>
    Private Sub btnAdvanced_Click(sender As Object, e As EventArgs) Handles btnAdvanced.Click
        Dim frmSettingsAdvanced As New dlgAdvanced
        Dim Settings As Settings = Nothing

        frmSettingsAdvanced.SetLanguage(moLanguage)
        frmSettingsAdvanced.Archive = moConfiguration.ArchiveEnabled
        frmSettingsAdvanced.ArchiveFolder = moConfiguration.ArchivePath
        frmSettingsAdvanced.TempFolder = moConfiguration.StorePath

        frmSettingsAdvanced.ShowDialog(Me)
        If frmSettingsAdvanced.DialogResult = Windows.Forms.DialogResult.Cancel Then
            frmSettingsAdvanced = Nothing
            Exit Sub
        End If

        moConfiguration.StorePath = frmSettingsAdvanced.TempFolder
        moConfiguration.ArchivePath = frmSettingsAdvanced.ArchiveFolder
        moConfiguration.ArchiveEnabled = frmSettingsAdvanced.Archive
        frmSettingsAdvanced = Nothing
    End Sub
    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Guards against a configuration with all five processing options off, even though
        ' SetOKEnabled normally keeps OK disabled in that case.
        If moConfiguration.MDIEnabled = False And moConfiguration.UDIEnabled = False And moConfiguration.ProcessEventEnabled = False And moConfiguration.SamplingRequirementEnabled = False And moConfiguration.EmployeeSecurityEnabled = False Then
            Dim lamb As New LanguageAwareMessageBox(moLanguage)
            lamb.ShowMessageBox("4462|Select the options to include in processing", "1501|Processing Options", LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.Exclamation, LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.OKOnlyButton)
            Exit Sub
        End If

        ' When the structure dialog asked for the whole database to be read, the user must answer
        ' Yes; any other answer keeps the dialog open with its result unchanged.
        If moConfiguration.ResetUDIDates Then
            Dim lamb As New LanguageAwareMessageBox(moLanguage)
            If lamb.ShowMessageBox("1354|WARNING: A COMPLETE synchornization of ALL DATA will be required and could take an extended amount of time.  Continue?", "908|Warning", LanguageAwareMessageBox.LanguageAwareMessageBoxIconStyle.Exclamation, LanguageAwareMessageBox.LanguageAwareMessageBoxButtons.YesNoButtons) <> DialogResult.Yes Then
                Exit Sub
            End If
        End If

        ' The Result property reports this value to the caller after the modal dialog returns.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region 'Control Event Handlers


    ''' <summary>
    ''' Does nothing until Load creates the logger; each message is prefixed with the configuration
    ''' name, for example "[Line1] Accessing Help System FAILED!!!".
    ''' </summary>
    Private Sub LogEvent(Severity As EventLogger.EventSeverity, Message As String, Optional ForceWrite As Boolean = False)
        If moEventLogger Is Nothing Then Exit Sub
        moEventLogger.LogEvent(Severity, "[" & moConfiguration.ConfigurationName & "] " & Message, ForceWrite)
    End Sub

    Private Sub btnEmplSec_Click(sender As Object, e As System.EventArgs) Handles btnEmplSec.Click
        If mblnInitialized = False Then Exit Sub
        Dim ReadEmplSecDataDialog As New dlgEmplSecData
        ReadEmplSecDataDialog.SetLanguage(moLanguage)
        ' Only the employee-security ReadEntireDatabase option is edited here, and it is written
        ' back unless the child is cancelled.
        ReadEmplSecDataDialog.ReadEntireDatabase = moConfiguration.ResetEmplSecDates
        ReadEmplSecDataDialog.ShowDialog(Me)

        If ReadEmplSecDataDialog.DialogResult = Windows.Forms.DialogResult.Cancel Then
            ReadEmplSecDataDialog = Nothing
            Exit Sub
        End If

        moConfiguration.ResetEmplSecDates = ReadEmplSecDataDialog.ReadEntireDatabase

        ReadEmplSecDataDialog = Nothing 'Cleanup
    End Sub

    Private Sub chkEmplSec_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkEmplSec.CheckedChanged
        If mblnInitialized = False Then Exit Sub
        moConfiguration.EmployeeSecurityEnabled = chkEmplSec.Checked
        ' The settings button follows the checkbox directly, matching the EmployeeSecurityEnabled
        ' value set in DisplayDialog.
        btnEmplSec.Enabled = chkEmplSec.Checked
        Call SetOKEnabled()
    End Sub

End Class
