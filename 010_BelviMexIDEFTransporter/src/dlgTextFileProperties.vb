Public Class dlgTextFileProperties
    Private moLanguage As BelviMex.Globalization.Language
    Private moConfiguration As Configuration

    ''' <summary>
    ''' Passing a Configuration opens the dialog for editing; Nothing creates a new setup.
    ''' </summary>
    Public Sub New(ByVal Language As BelviMex.Globalization.Language, Optional ByVal Configuration As Configuration = Nothing)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        moLanguage = Language
        moConfiguration = Configuration
    End Sub

    ''' <summary>
    ''' Until OK succeeds this returns the object passed in, or Nothing for a new setup.
    ''' </summary>
    Public ReadOnly Property Configuration() As Configuration
        Get
            Return moConfiguration
        End Get
    End Property

    ''' <summary>
    ''' If AddConfiguration returns Nothing, the dialog stays open so the user can correct the
    ''' entry; moConfiguration is replaced only after SetProperties runs.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim oConfiguration As Configuration

        'Validate and add configuration
        oConfiguration = AddConfiguration()

        'Verify the configuration was successfully created
        If oConfiguration IsNot Nothing Then
            'Set the configuration properties
            Try
                oConfiguration.SetProperties()
            Catch ex As Exception
                LogError("Saving Configuration", ex)
                Exit Sub
            End Try

            'Set configuration
            moConfiguration = oConfiguration

            'Set as Dialog Result OK
            DialogResult = Windows.Forms.DialogResult.OK

            'Close the dialog
            Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        'Set as Dialog Result Cancel
        DialogResult = Windows.Forms.DialogResult.Cancel

        'Close the dialog
        Close()
    End Sub

    Private Sub dlgConfigurationProperties_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        BelviMex.Forms.Dialogs.Help.ShowHelp(BelviMex.Forms.Dialogs.Help.Product.IDEF, "XPORT_Configuration")
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' With no language passed in, the system default is loaded so Text calls below have an object.
    ''' </summary>
    Private Sub dlgConfigurationProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'Verify language
        If moLanguage Is Nothing Then
            'Init language
            moLanguage = New BelviMex.Globalization.Language()

            'Import default language
            moLanguage.Import(moLanguage.GetSystemLanguagePath())
        End If

        ' A language failure is logged and shown, but loading goes on, so the fields still fill.
        Try
            'Set UI language
            Me.Text = moLanguage.Text("3845|Configuration Properties: ") & moLanguage.Text("5779|Text File")
            SetControlLanguage(Me.Controls)
        Catch ex As Exception
            'Log error
            LogError("Loading Language Resources", ex)
        End Try

        'Load file type combo
        Me.ddlFileType.Items.Clear()

        'Add txt type
        Me.ddlFileType.Items.Add(GetFriendlyFileType("txt,dat,csv"))

        'Add dfd type
        Me.ddlFileType.Items.Add(GetFriendlyFileType("dfd,dfx,dfq"))

        'Is this an update?
        If moConfiguration IsNot Nothing Then
            With moConfiguration
                txtConfigurationName.Text = .Name
                txtConfigurationAddress.Text = .Address
                ' SupportedExtensions is stored without the combo's label; a known list is shown
                ' with its label, any other as stored.
                ddlFileType.Text = GetFriendlyFileType(.SupportedExtensions)
                txtFolder.Text = .Folder
            End With
        Else
            'Default to txt
            ddlFileType.Text = GetFriendlyFileType("txt,dat,csv")
        End If

    End Sub

    ''' <summary>
    ''' Designer texts hold "number|text" pairs; recursion reaches the controls nested in Frame1 and
    ''' TableLayoutPanel1.
    ''' </summary>
    Private Sub SetControlLanguage(ByVal Controls As Control.ControlCollection)
        'Loop thru controls
        For Each oControl As Control In Controls
            'Set control language
            oControl.Text = moLanguage.Text(oControl.Text)

            'Call recursively if children
            SetControlLanguage(oControl.Controls)
        Next
    End Sub

    Private Function GetFriendlyFileType(ByVal Extensions As String) As String
        Try
            'Check for txt
            If StrComp(Extensions, "txt,dat,csv", CompareMethod.Text) = 0 Then
                Return "txt,dat,csv" & " (" & moLanguage.Text("1260|Text Files") & ")"

                'Check for dfd
            ElseIf StrComp(Extensions, "dfd,dfx,dfq", CompareMethod.Text) = 0 Then
                Return "dfd,dfx,dfq" & " (AQDEF)"

            Else
                ' Any other list is shown as given, so an unknown type still appears in the combo.
                Return Extensions

            End If
        Catch ex As Exception
            ' If the label lookup throws, the bare list is shown.
            Return Extensions

        End Try
    End Function

    Private Sub LogError(ByVal Description As String, ByVal Exception As System.Exception)
        Dim oEventLogger As BelviMex.Diagnostics.EventLogger = Nothing
        Try
            'Log the error
            oEventLogger = New BelviMex.Diagnostics.EventLogger
            oEventLogger.ComponentName = "EIS\XPORT"
            oEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, Description & vbNewLine & Exception.ToString, False)
            oEventLogger.Dispose()
            oEventLogger = Nothing

            'Display the error
            WriteError(Description & vbNewLine & vbNewLine & Exception.Message)

        Catch ex As Exception
            ' If logging throws, only the logging failure is shown, not the original error.
            WriteError("Access Denied: Logging Errors" & vbNewLine & vbNewLine & ex.Message)

        Finally
            If oEventLogger IsNot Nothing Then oEventLogger.Dispose()
        End Try
    End Sub

    Private Sub WriteError(ByVal Description As String)
        MsgBox(Description, MsgBoxStyle.Critical, Nothing)
    End Sub

    Private Sub EnableOK()
        OK_Button.Enabled = (Len(txtConfigurationName.Text) > 0) And (Len(txtConfigurationAddress.Text) > 0)
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, showing one message and returning
    ''' Nothing; nothing is saved here.
    ''' </summary>
    Private Function AddConfiguration() As Configuration
        ' The name comparison ignores case, so changing only the case of a name is not a new name
        ' and skips both the duplicate check and the delete.
        Dim bIsNewName As Boolean
        ' The name is trimmed, so a name of only spaces becomes empty and is rejected below.
        Dim oConfiguration As New Configuration(Trim(txtConfigurationName.Text), ConfigurationType.TextFile)

        'Validate name
        If oConfiguration.Name.Length = 0 Then
            WriteError(moLanguage.Text("3568|Invalid Name!"))
            Return Nothing
        End If

        'Validate folder
        If Not oConfiguration.ValidateFolder(txtFolder.Text) Then
            WriteError(moLanguage.Text("7074|Invalid File Location: ") & txtFolder.Text)
            Return Nothing
        End If

        'Validate address
        If Not oConfiguration.ValidateAddress(txtConfigurationAddress.Text) Then
            WriteError(moLanguage.Text("6956|Invalid Address:") & txtConfigurationAddress.Text)
            Return Nothing
        End If

        'Validate extension
        If Not oConfiguration.ValidateSupportedExtensions(ddlFileType.Text) Then
            WriteError(moLanguage.Text("966|Invalid File Type!"))
            Return Nothing
        End If

        'Verify this is not an update of existing configuration
        If moConfiguration Is Nothing Then
            'This is a new name
            bIsNewName = True
        Else
            'Check if name was changed for update
            bIsNewName = (StrComp(oConfiguration.Name, moConfiguration.Name, CompareMethod.Text) <> 0)
        End If

        'Is this a new name
        If bIsNewName Then
            'Is this a duplicate name
            If Len(oConfiguration.Address) Then
                ' A non-empty Address on the freshly built object is taken to mean the name is
                ' already stored; any nonzero length counts as True.
                WriteError(moLanguage.Text("6580|Name already exists: ") & oConfiguration.Name)
                Return Nothing
            Else
                ' The old entry is deleted here, before SetProperties in OK_Button_Click saves the
                ' renamed one.
                If moConfiguration IsNot Nothing Then
                    'Name change, delete old name
                    moConfiguration.DeleteProperties()
                End If
            End If
        End If

        'Set address
        oConfiguration.Address = txtConfigurationAddress.Text

        'Set folder
        oConfiguration.Folder = txtFolder.Text

        'Set extension; the combo's label, such as " (Text Files)", is not part of the list
        oConfiguration.SupportedExtensions = Split(ddlFileType.Text, " (")(0)

        Return oConfiguration
    End Function

    Private Sub txtConfigurationName_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            txtConfigurationName.Select(0, Len(txtConfigurationName.Text))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtConfigurationAddress_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            txtConfigurationAddress.Select(0, Len(txtConfigurationAddress.Text))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub bnFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnFolder.Click
        Dim oFolderDialog As New Windows.Forms.FolderBrowserDialog

        'Set root
        oFolderDialog.RootFolder = Environment.SpecialFolder.MyComputer

        'Set selected path
        oFolderDialog.Description = moLanguage.Text("3970|Select Location")
        If FileIO.FileSystem.DirectoryExists(txtFolder.Text) Then
            oFolderDialog.SelectedPath = txtFolder.Text
        End If

        'Show dialog
        If oFolderDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtFolder.Text = oFolderDialog.SelectedPath
        End If
        oFolderDialog.Dispose()
    End Sub
End Class
