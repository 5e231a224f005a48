' Lets a user edit a configuration object's name, DSN and signature requirement. A host may pass a
' language and a configuration through the IIDEFRouterDialog members before showing the form. Load
' copies the configuration into the controls and then sets mblnInitialized, after which each
' change handler writes edits straight back into that same object. The DSN button calls Connect,
' which can show a data-source dialog, keeps the connected Database in moDatabase and makes sure
' the service employee record exists. Closing disposes the logger, releases the database and saves
' the form placement, and the host reads Result.
Imports System.ComponentModel
Imports BelviMex.Interop.quameTo
Imports BelviMex.Forms
Imports BelviMex.Forms.Dialogs
Imports BelviMex.ProFicient.PF4Dialogs.Subgroups
Imports BelviMex.IDEF.Toolkit

Public Class frmEngineConfiguration
   Implements IIDEFRouterDialog

#Region "Fields"

   Private moLanguage As Globalization.Language

   ''' <summary>
   ''' Starts with a fresh Configuration so SetLanguage works before a host assigns one; the
   ''' Configuration setter replaces it.
   ''' </summary>
   Private moConfiguration As Configuration = New Configuration

   Private moEventLogger As Diagnostics.EventLogger

   Private moDatabase As Database

   ''' <summary>
   ''' False until Load has filled the controls, so that the change events raised by those
   ''' assignments are not copied back into moConfiguration.
   ''' </summary>
   Private mblnInitialized As Boolean

#End Region

#Region "Public methods"

   ''' <summary>
   ''' Provides a generic way of calling a Show Dialog method from FriarTuck
   ''' </summary>
   ''' <param name="Parent">Parent form.</param>
   ''' <param name="LanguageObject">Language object.</param>
   ''' <remarks></remarks>
   Public Overloads Sub ShowDialog(ByVal Parent As Form, LanguageObject As Globalization.Language) _
      Implements IIDEFRouterDialog.ShowDialog

      ' LanguageObject is not used here; the language comes from SetLanguage or from the default
      ' built in Load.
      ShowDialog(Parent)

   End Sub

#End Region

#Region "Event handlers"

   Private Sub frmEngineConfiguration_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) _
      Handles Me.FormClosing

      If Not (moEventLogger Is Nothing) Then

         moEventLogger.Dispose()
         moEventLogger = Nothing

      End If

      ' ReleaseDatabase returns at once on Nothing, so closing without ever connecting skips this
      ' step.
      ReleaseDatabase(moDatabase)
      moDatabase = Nothing

      Tools.FormHandler.FormSettingsSave(Me, False)

   End Sub

   Private Sub frmEngineConfiguration_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

      ' A language set through SetLanguage is kept; otherwise a default one is built here.
      If moLanguage Is Nothing Then

         moLanguage = New Globalization.Language(True)

      End If

      ' Covers a host that assigned Nothing through the Configuration setter.
      If moConfiguration Is Nothing Then

         moConfiguration = New Configuration

      End If

      moConfiguration.SetLanguage(moLanguage)

      ' Create a logger and set the context and the configuration.

      moEventLogger = New Diagnostics.EventLogger("EIS\Engines\PFWriter")

      moEventLogger.ConfigurationName = moConfiguration.ConfigurationName
      moEventLogger.ConfigurationType = moConfiguration.IDEFConfigurationType
      moEventLogger.ConfigurationDescription = moConfiguration.Description

      Tools.FormHandler.SetLanguageAwareness(Me, moLanguage)

      'Restore the form location and size.
      Tools.FormHandler.FormSettingsLoad(Me, Tools.FormHandler.FormLoadSettings.All)

      Me.Text = moLanguage.Text("0000|BelviMex EIS Writer")

      CtlHeader1.Header = moConfiguration.Title
      CtlHeader1.SubHeader = moConfiguration.Description

      txtConfigurationName.Text = moConfiguration.ConfigurationName
      txtConfigurationName.ReadOnly = (moConfiguration.ConfigurationName.Trim.Length > 0)

      txtDSN.Text = moConfiguration.DSN

      ChkReqSig.Checked = moConfiguration.RequireSignatures
      ' Set last, so the TextChanged and CheckedChanged events raised by the assignments above are
      ' ignored.
      mblnInitialized = True

   End Sub

   Private Sub txtDSN_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDSN.TextChanged
      If Not mblnInitialized Then Return
      moConfiguration.DSN = txtDSN.Text


   End Sub

   Private Sub txtConfigurationName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
         txtConfigurationName.TextChanged

      If Not mblnInitialized Then Return
      moConfiguration.ConfigurationName = txtConfigurationName.Text

   End Sub

   Private Sub cmdDSN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDSN.Click
      If Not mblnInitialized Then Return
      ' True adds the dialog flag so the user can choose a data source; the Boolean result is not
      ' used, and the outcome shows in txtDSN.
      Connect(True)


   End Sub

   Private Sub ChkReqSig_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
         ChkReqSig.CheckedChanged

      If Not mblnInitialized Then Return
      moConfiguration.RequireSignatures = ChkReqSig.Checked

   End Sub

   Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOk.Click
      Me.DialogResult = Windows.Forms.DialogResult.OK
      ' Close raises FormClosing, which releases the logger and database whichever button was
      ' pressed.
      Me.Close()

   End Sub

   Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
      Me.Close()

   End Sub

   Private Sub frmEngineConfiguration_HelpButtonClicked(ByVal sender As Object, ByVal e As CancelEventArgs) _
      Handles Me.HelpButtonClicked

      ShowHelp()
      ' Cancelling stops the form from entering the standard help-cursor mode after running the
      ' help call.
      e.Cancel = True

   End Sub

   Private Sub frmEngineConfiguration_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

      If (e.KeyCode = Keys.F1) Then

         ShowHelp()
         ' Handled keeps F1 from being processed further once help has been requested.
         e.Handled = True

      End If

   End Sub

   ''' <summary>
   ''' Call helpware help for this form
   ''' </summary>
   ''' <remarks></remarks>
   Private Sub ShowHelp()

      Try

         ' Every exception from the help call is swallowed, so a missing help topic cannot break
         ' the dialog.
         Help.ShowHelp(Help.Product.ProFicient, moConfiguration.Title)

      Catch ex As Exception ' Do nothing

      End Try

   End Sub

   ''' <summary>
   ''' Connects to a DataBase
   ''' </summary>
   ''' <returns>True if successfull.</returns>
   ''' <remarks></remarks>
   Private Function Connect(ByVal SelectDataBase As Boolean) As Boolean

      Dim oConnection As ConnectionTypes
      Dim oDatabase As New Database

      Try

         ' Passes the whole minutes from the DateSerial base to now as an Int32. For example,
         ' exactly one day after the base gives 1440.
         oDatabase.Authenticate(CInt(DateDiff(DateInterval.Minute, DateSerial(1980, 1, 1), Now)))

         oDatabase.DSN = moConfiguration.DSN
         oDatabase.PostErrors(DatabaseAccessErrorConstants.LogErrorsOnly)

         oConnection = ConnectionTypes.DBConnect_SystemUser
         ' SystemUser is always set; the ShowDialog flag is OR-ed in only when SelectDataBase is
         ' True, so Connect(False) uses the stored DSN without it.
         If SelectDataBase Then oConnection = oConnection Or ConnectionTypes.DBConnect_ShowDialog

         If oDatabase.Connect(oConnection, 0) Then

            ' Runs only after a successful connect, so the service employee row goes into the
            ' database just chosen.
            AddServiceCredentials(oDatabase)

            ' The DSN may have changed in the dialog, so both the text box and the configuration
            ' take the connected value.
            txtDSN.Text = oDatabase.DSN
            moConfiguration.DSN = oDatabase.DSN

            ' The previous connection is released before the new one is stored, so moDatabase
            ' holds at most one Database.
            ReleaseDatabase(moDatabase)
            moDatabase = oDatabase

         End If

         ' Reports the new object's state; when an exception is caught, the function returns the
         ' default False.
         Connect = oDatabase.IsConnected

      Catch ex As Exception

         LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, "Exception in connecting to DSN" & moConfiguration.DSN & _
            ": " & ex.ToString)

      Finally

         ' Releases the local unless it became moDatabase, which keeps the connected instance.
         If Not oDatabase Is moDatabase Then ReleaseDatabase(oDatabase)
         oDatabase = Nothing

      End Try

   End Function

   ''' <summary>
   ''' Adds the Service epid and name to the DataBase's ServiceCredentials table.
   ''' </summary>
   ''' <param name="DataBase"></param>
   ''' <remarks></remarks>
   Private Sub AddServiceCredentials(ByVal DataBase As Database)

      Dim oEmployee As EmplInf
      ' Find fills Empl, and 0 is read as no matching record, so the service employee is added
      ' only when absent.
      If (ResolveEmplInfName(DataBase).Empl = 0) Then

         oEmployee = New EmplInf
         oEmployee.Epid = "IDEF"
         oEmployee.Name = "IDEF"

         oEmployee.Add(DataBase, 0)

      End If


   End Sub

   ''' <summary>
   ''' Looks up the service employee record in the database.
   ''' </summary>
   ''' <param name="Database">The SPC database in which to look up the employee.</param>
   ''' <returns>The employee record found for the service epid.</returns>
   ''' <remarks></remarks>
   Public Function ResolveEmplInfName(ByVal Database As Database) As EmplInf

      Dim oEmplInf As New EmplInf

      oEmplInf.Epid = "IDEF"
      oEmplInf.EpidFlag = SQLFlagConstants.WhereEqual

      ' WhereEqual makes Find match on Epid alone. The object is returned even when nothing
      ' matched, leaving the Empl check to the caller.
      oEmplInf.Find(Database, 0)

      Return oEmplInf

   End Function

   ''' <summary>
   ''' Gets the value indicating the DialogResult.
   ''' </summary>
   ''' <value>The DialogResult.</value>
   ''' <remarks></remarks>
   Public ReadOnly Property Result() As DialogResult Implements IIDEFRouterDialog.Result

      Get

         Return Me.DialogResult

      End Get

   End Property

   Public Sub SetLanguage(ByVal LanguageObject As Globalization.Language) Implements IIDEFRouterDialog.SetLanguage

      ' May be called before Load; Load then keeps this language instead of building a default.
      moLanguage = LanguageObject
      moConfiguration.SetLanguage(moLanguage)

   End Sub

   Public Property Configuration() As IIDEFRouterConfig Implements IIDEFRouterDialog.Configuration

      Get
         Return moConfiguration
      End Get

      Set(ByVal value As IIDEFRouterConfig)

         ' DirectCast throws InvalidCastException for any other IIDEFRouterConfig implementation;
         ' Nothing passes and is replaced in Load.
         moConfiguration = DirectCast(value, [Configuration])

      End Set

   End Property

#End Region

#Region "Support methods"

   Private Sub LogEvent(ByVal Severity As Diagnostics.EventLogger.EventSeverity, ByVal Message As String, Optional ByVal ForceWrite As Boolean = False)

      ' Before Load and after closing, the logger is Nothing, so messages are dropped.
      If (moEventLogger Is Nothing) Then Return

      ' Attempt to record the issue to the event log.

      moEventLogger.LogEvent(Severity, Message, ForceWrite)

   End Sub

   Private Sub ReleaseDatabase(ByVal DataBase As Database)

      If DataBase Is Nothing Then Return

      ' Disconnects first, then frees the COM wrapper if there is one. After ReleaseComObject the
      ' reference must not be used again, which is why callers set their variable to Nothing.
      If DataBase.IsConnected Then DataBase.Disconnect()

      If System.Runtime.InteropServices.Marshal.IsComObject(DataBase) Then
         System.Runtime.InteropServices.Marshal.ReleaseComObject(DataBase)
      End If

   End Sub

#End Region

End Class
