' A Windows Forms user control that shows a PrompterConfiguration's options as checkboxes and a
' positioner, and writes user changes back into that object. DisplayDialog copies the
' configuration into the controls. The mblnInitialized flag is cleared around every such refresh,
' so the CheckedChanged handlers ignore changes made by code and only user clicks reach the
' configuration. Each user edit turns UseDefaults off before storing its value. Replacing the
' configuration or its names after Load refreshes the controls at once; before Load, the refresh
' waits for the Load handler.
Imports BelviMex.Globalization

Public Class SimplePromptingPropertiesControl

    Dim moLanguage As Language
    ''' <summary>
    ''' The getter hands back this same object, so callers read the settings the checkboxes edited
    ''' in place.
    ''' </summary>
    Dim moPrompterConfiguration As PrompterConfiguration = New PrompterConfiguration("<Undefined>", "Default")
    ''' <summary>
    ''' Stays False until Load has shown the configuration once, and is False again during every
    ''' refresh. The handlers read it as "user input may be stored now".
    ''' </summary>
    Dim mblnInitialized As Boolean

    Private Sub SimlePromptingPropertiesControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only reached if Nothing was assigned through the property before Load; note this
        ' fallback passes an empty second argument, unlike the field initializer.
        If moPrompterConfiguration Is Nothing Then
            moPrompterConfiguration = New PrompterConfiguration("<Undefined>", "")
        End If
        mblnInitialized = False
        Call DisplayDialog()
        mblnInitialized = True
    End Sub

    ''' <summary>
    ''' Each caption's current text is the lookup key for its translation, so this expects the
    ''' designer captions to still be in place when it runs.
    ''' </summary>
    Public Sub SetLanguage(ByVal Language As Language)

        moLanguage = Language

        chkShowInformational.Text = moLanguage.Text(chkShowInformational.Text)
        chkDisableKeyboardEntry.Text = moLanguage.Text(chkDisableKeyboardEntry.Text)
        chkKeepOnTop.Text = moLanguage.Text(chkKeepOnTop.Text)
        chkFixedPosition.Text = moLanguage.Text(chkFixedPosition.Text)
        chkAnchorTop.Text = moLanguage.Text(chkAnchorTop.Text)
        chkAnchorBottom.Text = moLanguage.Text(chkAnchorBottom.Text)
        chkAnchorLeft.Text = moLanguage.Text(chkAnchorLeft.Text)
        chkAnchorRight.Text = moLanguage.Text(chkAnchorRight.Text)

        gbLocation.Text = moLanguage.Text(gbLocation.Text)
        gbOptions.Text = moLanguage.Text(gbOptions.Text)

        btnRestoreDefaults.Text = moLanguage.Text(btnRestoreDefaults.Text)

    End Sub

    ''' <summary>
    ''' Sets or gets the prompt configuration object to display and edit
    ''' </summary>
    Public Property PrompterConfiguration() As PrompterConfiguration
        Get
            Return moPrompterConfiguration
        End Get
        Set(ByVal Value As PrompterConfiguration)
            moPrompterConfiguration = Value
            ' Before Load only the reference is stored; the Load handler displays it later.
            If mblnInitialized Then
                mblnInitialized = False
                Call DisplayDialog()
                mblnInitialized = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' ApplicaitonId to store in the configuration file when saved
    ''' </summary>
    ''' <value>String value</value>
    Public Property ApplicationId() As String
        Get
            Return moPrompterConfiguration.ApplicationId
        End Get
        Set(ByVal Value As String)

            ' StrComp with vbTextCompare ignores case, so changing "app" to "APP" counts as equal,
            ' leaves the stored name unchanged and skips the refresh.
            If StrComp(Value, moPrompterConfiguration.ApplicationId, vbTextCompare) = 0 Then
                Exit Property
            End If

            moPrompterConfiguration.ApplicationId = Value

            If mblnInitialized Then
                mblnInitialized = False
                Call DisplayDialog()
                mblnInitialized = True
            End If

        End Set
    End Property

    ''' <summary>
    ''' Configuration name to store in the configuration file when saved
    ''' </summary>
    ''' <value>String value</value>
    Public Property ConfigurationName() As String
        Get
            Return moPrompterConfiguration.ConfigurationName
        End Get
        Set(ByVal Value As String)

            If StrComp(Value, moPrompterConfiguration.ConfigurationName, vbTextCompare) = 0 Then
                Exit Property
            End If

            moPrompterConfiguration.ConfigurationName = Value

            If mblnInitialized Then
                mblnInitialized = False
                Call DisplayDialog()
                mblnInitialized = True
            End If

        End Set
    End Property

    Public Sub ChangeName(ByVal AppId As String, ByVal ConfigName As String)
        moPrompterConfiguration.ChangeName(AppId, ConfigName)
        ' The previous flag is restored rather than forced to True, so calling this before Load
        ' does not mark the control as initialized early.
        Dim blnWasInitialized As Boolean = mblnInitialized
        mblnInitialized = False
        Call DisplayDialog()
        mblnInitialized = blnWasInitialized
    End Sub

    Private Sub chkShowInformational_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowInformational.CheckedChanged
        If Not mblnInitialized Then Exit Sub

        ' Any manual edit leaves defaults mode, so the configuration keeps the user's explicit
        ' choice.
        If moPrompterConfiguration.UseDefaults Then
            moPrompterConfiguration.UseDefaults = False
        End If

        moPrompterConfiguration.ShowInformational = chkShowInformational.Checked
    End Sub

    Private Sub chkDisableKeyboardEntry_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDisableKeyboardEntry.CheckedChanged
        If Not mblnInitialized Then Exit Sub

        If moPrompterConfiguration.UseDefaults Then
            moPrompterConfiguration.UseDefaults = False
        End If

        moPrompterConfiguration.LockTextOnDbLookup = chkDisableKeyboardEntry.Checked
    End Sub

    Private Sub chkKeepOnTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepOnTop.CheckedChanged
        If Not mblnInitialized Then Exit Sub

        If moPrompterConfiguration.UseDefaults Then
            moPrompterConfiguration.UseDefaults = False
        End If

        moPrompterConfiguration.KeepOnTop = chkKeepOnTop.Checked
    End Sub

    Private Sub chkFixedPosition_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFixedPosition.CheckedChanged
        If Not mblnInitialized Then Exit Sub

        If moPrompterConfiguration.UseDefaults Then
            moPrompterConfiguration.UseDefaults = False
        End If

        ' One checkbox drives four settings: checked locks anchors and size and turns off
        ' restoring the last position and size; unchecked does the reverse.
        moPrompterConfiguration.LockDialogAnchors = chkFixedPosition.Checked
        moPrompterConfiguration.LockDialogSize = chkFixedPosition.Checked
        moPrompterConfiguration.RestoreLastPosition = Not moPrompterConfiguration.LockDialogAnchors
        moPrompterConfiguration.RestoreLastSize = Not moPrompterConfiguration.LockDialogSize
    End Sub

    Private Sub chkAnchorTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnchorTop.CheckedChanged
        If Not mblnInitialized Then Exit Sub

        If moPrompterConfiguration.UseDefaults Then
            moPrompterConfiguration.UseDefaults = False
        End If

        ' After one edge flag changes, the combined Alignment is read back from the configuration
        ' so the positioner preview matches all four checkboxes.
        moPrompterConfiguration.AlignmentTop = chkAnchorTop.Checked
        ctlPositioner.Alignment = moPrompterConfiguration.Alignment
    End Sub

    Private Sub chkAnchorBottom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnchorBottom.CheckedChanged
        If Not mblnInitialized Then Exit Sub

        If moPrompterConfiguration.UseDefaults Then
            moPrompterConfiguration.UseDefaults = False
        End If

        moPrompterConfiguration.AlignmentBottom = chkAnchorBottom.Checked
        ctlPositioner.Alignment = moPrompterConfiguration.Alignment
    End Sub

    Private Sub chkAnchorLeft_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnchorLeft.CheckedChanged
        If Not mblnInitialized Then Exit Sub

        If moPrompterConfiguration.UseDefaults Then
            moPrompterConfiguration.UseDefaults = False
        End If

        moPrompterConfiguration.AlignmentLeft = chkAnchorLeft.Checked
        ctlPositioner.Alignment = moPrompterConfiguration.Alignment
    End Sub

    Private Sub chkAnchorRight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnchorRight.CheckedChanged
        If Not mblnInitialized Then Exit Sub

        If moPrompterConfiguration.UseDefaults Then
            moPrompterConfiguration.UseDefaults = False
        End If

        moPrompterConfiguration.AlignmentRight = chkAnchorRight.Checked
        ctlPositioner.Alignment = moPrompterConfiguration.Alignment
    End Sub

    Private Sub btnRestoreDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreDefaults.Click
        If Not mblnInitialized Then Exit Sub

        ' UseDefaults is set before the refresh, and the flag is cleared during it, so the
        ' checkbox updates caused by the refresh do not switch UseDefaults back off.
        moPrompterConfiguration.UseDefaults = True
        mblnInitialized = False
        Call DisplayDialog()
        mblnInitialized = True
    End Sub

    Private Sub DisplayDialog()

        ' Falls back to a default Language when SetLanguage was not called before the first
        ' display, so the captions still go through translation.
        If moLanguage Is Nothing Then
            Call SetLanguage(New Language(True))
        End If

        ctlPositioner.Alignment = moPrompterConfiguration.Alignment
        chkShowInformational.Checked = moPrompterConfiguration.ShowInformational
        chkDisableKeyboardEntry.Checked = moPrompterConfiguration.LockTextOnDbLookup
        chkKeepOnTop.Checked = moPrompterConfiguration.KeepOnTop
        ' Only LockDialogAnchors is shown; the checkbox handler keeps LockDialogSize equal to it.
        chkFixedPosition.Checked = moPrompterConfiguration.LockDialogAnchors
        chkAnchorTop.Checked = moPrompterConfiguration.AlignmentTop
        chkAnchorBottom.Checked = moPrompterConfiguration.AlignmentBottom
        chkAnchorLeft.Checked = moPrompterConfiguration.AlignmentLeft
        chkAnchorRight.Checked = moPrompterConfiguration.AlignmentRight

        ' Set again after the checkboxes so that the positioner ends showing the configuration's
        ' combined alignment. Handlers stay muted by the cleared flag throughout.
        ctlPositioner.Alignment = moPrompterConfiguration.Alignment
    End Sub

End Class
