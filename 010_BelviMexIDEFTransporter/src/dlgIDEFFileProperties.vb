' Shows a dialog for creating or editing an IDEF file configuration made up of a name and an
' address. The caller passes a language object for translated text and, when editing, the existing
' configuration, which the load handler copies into the text boxes. OK checks that both fields are
' filled, then AddConfiguration builds and saves a new Configuration; only when that returns an
' object is it kept, the result set to OK and the dialog closed. Callers read the saved object
' back through the Configuration property. Failures are shown in a message box, and load or save
' exceptions also go to the event log.
Imports BelviMex
Imports BelviMex.Forms

Public Class dlgIDEFFileProperties

    Private moLanguage As Globalization.Language
    Private moConfiguration As Configuration

#Region "Public Interface"

    ''' <summary>
    ''' Passing Nothing for Configuration opens the dialog for a new entry; passing one opens it for
    ''' editing, and AddConfiguration then compares the typed name with that entry's name.
    ''' </summary>
    Public Sub New(ByVal Language As Globalization.Language, Optional ByVal Configuration As Configuration = Nothing)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        moLanguage = Language
        moConfiguration = Configuration

    End Sub

    ''' <summary>
    ''' Before OK succeeds this is the object given to the constructor, or Nothing; after OK it is
    ''' the newly saved object.
    ''' </summary>
    Public ReadOnly Property Configuration() As Configuration
        Get
            Configuration = moConfiguration
        End Get
    End Property

#End Region

#Region "Private Methods"

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        Dim oConfiguration As Configuration

        If Len(txtConfigurationName.Text) = 0 Then
            WriteError(moLanguage.Text("3568|Invalid Name!"))
        ElseIf Len(txtConfigurationAddress.Text) = 0 Then
            WriteError(moLanguage.Text("6956|Invalid Address!"))
        Else
            'add the configuration
            oConfiguration = AddConfiguration()
            ' Nothing means the name was rejected or not saved, so the dialog stays open for
            ' another try.
            If oConfiguration IsNot Nothing Then
                moConfiguration = oConfiguration
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub dlgConfigurationProperties_HelpButtonClicked(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked

        Dialogs.Help.ShowHelp(Dialogs.Help.Product.GPS, "XPORT_Configuration")
        ' Cancelling the event stops the form's built-in context-help mode, so only the help page
        ' opens.
        e.Cancel = True

    End Sub

    Private Sub dlgConfigurationProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Falls back to the system language when the caller gave Nothing, so every later Text call
        ' has an object to use.
        If moLanguage Is Nothing Then
            moLanguage = New Globalization.Language
            moLanguage.Import(moLanguage.GetSystemLanguagePath)
        End If
        'set control text
        Try
            Text = moLanguage.Text("3845|Configuration Properties: ") & moLanguage.Text("7072|IDEF File")
            SetControlLanguage(Controls)
        Catch Up As Exception
            LogError("Loading Language Resources", Up)
        End Try
        'set the summary
        If moConfiguration IsNot Nothing Then
            txtConfigurationName.Text = moConfiguration.Name
            txtConfigurationAddress.Text = moConfiguration.Address
        End If

    End Sub

    Private Sub SetControlLanguage(ByVal Controls As Windows.Forms.Control.ControlCollection)

        Dim oControl As Windows.Forms.Control

        For Each oControl In Controls
            'set the text
            oControl.Text = moLanguage.Text(oControl.Text)
            'recursively handle children
            SetControlLanguage(oControl.Controls)
        Next oControl

    End Sub

    Private Sub LogError(ByVal Description As String, ByVal Exception As Exception)

        Dim oEventLogger As Diagnostics.EventLogger = Nothing

        Try
            'log the event
            oEventLogger = New Diagnostics.EventLogger
            oEventLogger.ComponentName = "EIS\XPORT"
            ' Both the description and the full exception text go to the log, while the message
            ' box shows only the exception message.
            oEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, Description & vbCrLf & Exception.ToString, False)
            oEventLogger.Dispose()
            ' Clearing the variable stops the Finally block from disposing the logger a second
            ' time.
            oEventLogger = Nothing
            'write the error
            WriteError(Description & vbCrLf & vbCrLf & Exception.Message)
        Catch Up As Exception
            ' A failure while logging is still reported to the user and never rethrown.
            WriteError("Access Denied: Logging Errors" & vbCrLf & vbCrLf & Up.Message)
        Finally
            If oEventLogger IsNot Nothing Then oEventLogger.Dispose()
        End Try

    End Sub

    Private Sub WriteError(ByVal Description As String)

        MsgBox(Description, MsgBoxStyle.Critical)

    End Sub

    Private Sub EnableOK()

        OK_Button.Enabled = (Len(txtConfigurationName.Text) > 0) And (Len(txtConfigurationAddress.Text) > 0)

    End Sub

    Private Function AddConfiguration() As Configuration

        Dim oConfiguration As Configuration
        Dim bCheck As Boolean

        'initialize
        oConfiguration = New Configuration(txtConfigurationName.Text, ConfigurationType.IDEFFile)
        'check the configuration
        If moConfiguration Is Nothing Then
            bCheck = True
        Else
            ' The comparison ignores case, so renaming "Plant A" to "plant a" gives 0, skips the
            ' duplicate check and keeps the same entry.
            bCheck = StrComp(oConfiguration.Name, moConfiguration.Name, CompareMethod.Text) <> 0
        End If
        If bCheck Then
            ' A non-empty Address on the freshly built object is read as the name already being in
            ' use, and the save is abandoned.
            If Len(oConfiguration.Address) Then
                WriteError(moLanguage.Text("6580|Name already exists: ") & oConfiguration.Name)
                Return Nothing
            Else
                ' On a real rename, the old entry's stored properties are deleted before the entry
                ' under the new name is saved.
                If moConfiguration IsNot Nothing Then moConfiguration.DeleteProperties()
            End If
        End If
        oConfiguration.Address = txtConfigurationAddress.Text
        oConfiguration.Folder = ""
        Try
            oConfiguration.SetProperties()
        Catch ex As Exception
            LogError("Saving Configuration", ex)
            ' Nothing tells OK_Button_Click to keep the dialog open.
            Return Nothing
        End Try
        'return the configuration
        Return oConfiguration

    End Function

    Private Sub txtConfigurationName_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfigurationName.GotFocus
        Try
            ' Selecting all the text on focus lets typing replace the whole value; any error from
            ' the selection is ignored.
            txtConfigurationName.Select(0, Len(txtConfigurationName.Text))
        Catch ex As Exception
            'ignore
        End Try
    End Sub


    Private Sub txtConfigurationAddress_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtConfigurationAddress.GotFocus
        Try
            txtConfigurationAddress.Select(0, Len(txtConfigurationAddress.Text))
        Catch ex As Exception
            'ignore
        End Try

    End Sub

#End Region

End Class
