' Provides a settings panel that edits one PrompterConfiguration object through check boxes, a
' font-size spinner and a position preview control. DisplayDialog copies every configuration value
' into the controls, and each control's change handler writes its value back to the configuration.
' The mblnInitialized flag is cleared around every DisplayDialog call so that the change events
' raised while the controls are filled do not write values back or recompute enabled states.
' Several check boxes show the inverse of their configuration value, such as "allow reposition"
' against LockDialogAnchors. Option Compare Text makes the StrComp checks in the name setters
' case-insensitive.
Option Compare Text

Public Class PromptingPropertiesControl
    ''' <summary>
    ''' The configuration being edited. Handlers change this object's properties directly rather
    ''' than working on a separate copy held by the control.
    ''' </summary>
    Private moPrompterConfiguration As New PrompterConfiguration("DCS", "Default")
    ''' <summary>
    ''' False while the controls are being filled programmatically, and before Load has finished.
    ''' Every handler exits early while it is False.
    ''' </summary>
    Private mblnInitialized As Boolean

    ''' <summary>
    ''' The flag stays False through the first DisplayDialog, so the initial Checked assignments
    ''' cannot write back into the configuration.
    ''' </summary>
    Private Sub PromptingPropertiesControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        mblnInitialized = False
        ' This covers the PrompterConfiguration property having been set to Nothing before the
        ' control loaded.
        If (moPrompterConfiguration Is Nothing) Then
            moPrompterConfiguration = New PrompterConfiguration("DCS", "")
        End If

        DisplayDialog()

        mblnInitialized = True
    End Sub

#Region " Public Properties "

    Public Property PrompterConfiguration() As PrompterConfiguration
        Get
            Return moPrompterConfiguration
        End Get
        Set(value As PrompterConfiguration)
            ' Before Load, only the reference is replaced, because Load itself calls
            ' DisplayDialog. After Load, the controls are refilled at once from the new object.
            moPrompterConfiguration = value
            If (mblnInitialized) Then
                mblnInitialized = False
                DisplayDialog()
                mblnInitialized = True
            End If
        End Set
    End Property

    Public Property ApplicationId() As String
        Get
            Return moPrompterConfiguration.ApplicationId
        End Get
        Set(value As String)
            ' With Option Compare Text, StrComp ignores case, so changing "abc" to "ABC" returns
            ' 0. That leaves the stored name and the display untouched.
            If StrComp(value, moPrompterConfiguration.ApplicationId) = 0 Then Exit Property

            moPrompterConfiguration.ApplicationId = value
            If (mblnInitialized) Then
                mblnInitialized = False
                DisplayDialog()
                mblnInitialized = True
            End If
        End Set
    End Property

    Public Property ConfigurationName() As String
        Get
            Return moPrompterConfiguration.ConfigurationName
        End Get
        Set(value As String)
            ' The rule is the same as for ApplicationId: a change that differs only by case is
            ' ignored, and no redisplay happens.
            If StrComp(value, moPrompterConfiguration.ConfigurationName) = 0 Then Exit Property

            moPrompterConfiguration.ConfigurationName = value
            If (mblnInitialized) Then
                mblnInitialized = False
                DisplayDialog()
                mblnInitialized = True
            End If
        End Set
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' This passes both names to the configuration in one call. It does not run DisplayDialog, so
    ''' the controls keep showing their current values.
    ''' </summary>
    Public Sub ChangeName(ByVal AppId As String, ByVal ConfigName As String)

        moPrompterConfiguration.ChangeName(AppId, ConfigName)

    End Sub

#End Region

#Region " Private Methods "

    Private Sub chkAnchorTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnchorTop.CheckedChanged
        'Every click changes this property 
        If (Not mblnInitialized) Then Exit Sub

        moPrompterConfiguration.AlignmentTop = chkAnchorTop.Checked
        ' The preview highlights the configured alignment only when both RestoreLastPosition and
        ' LockDialogAnchors are False. If either is True, the highlight is cleared to None,
        ' because the anchor setting would not decide where the dialog appears.
        If (Not moPrompterConfiguration.RestoreLastPosition And Not moPrompterConfiguration.LockDialogAnchors) Then ctlPositioner.Alignment = moPrompterConfiguration.Alignment Else ctlPositioner.Alignment = Prompter.Alignments.None

    End Sub

    Private Sub chkAnchorBottom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnchorBottom.CheckedChanged
        'Every click changes this property 
        If (Not mblnInitialized) Then Exit Sub

        moPrompterConfiguration.AlignmentBottom = chkAnchorBottom.Checked
        If (Not moPrompterConfiguration.RestoreLastPosition And Not moPrompterConfiguration.LockDialogAnchors) Then ctlPositioner.Alignment = moPrompterConfiguration.Alignment Else ctlPositioner.Alignment = Prompter.Alignments.None

    End Sub

    Private Sub chkAnchorLeft_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnchorLeft.CheckedChanged
        'Every click changes this property
        If (Not mblnInitialized) Then Exit Sub
        moPrompterConfiguration.AlignmentLeft = chkAnchorLeft.Checked
        If (Not moPrompterConfiguration.RestoreLastPosition And Not moPrompterConfiguration.LockDialogAnchors) Then ctlPositioner.Alignment = moPrompterConfiguration.Alignment Else ctlPositioner.Alignment = Prompter.Alignments.None

    End Sub

    Private Sub chkAnchorRight_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnchorRight.CheckedChanged
        'Every click changes this property
        If (Not mblnInitialized) Then Exit Sub
        moPrompterConfiguration.AlignmentRight = chkAnchorRight.Checked
        If (Not moPrompterConfiguration.RestoreLastPosition And Not moPrompterConfiguration.LockDialogAnchors) Then ctlPositioner.Alignment = moPrompterConfiguration.Alignment Else ctlPositioner.Alignment = Prompter.Alignments.None

    End Sub

    Private Sub chkAnchorCenter_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnchorCenter.CheckedChanged
        'Every click changes this property
        If (Not mblnInitialized) Then Exit Sub
        moPrompterConfiguration.AlignmentCenter = chkAnchorCenter.Checked
        If (Not moPrompterConfiguration.RestoreLastPosition And Not moPrompterConfiguration.LockDialogAnchors) Then ctlPositioner.Alignment = moPrompterConfiguration.Alignment Else ctlPositioner.Alignment = Prompter.Alignments.None

    End Sub

    Private Sub chkAllowReposition_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowReposition.CheckedChanged
        If (Not mblnInitialized) Then Exit Sub

        ' The check box means "allow reposition", so checked stores LockDialogAnchors = False.
        ' Restore position is then enabled only while repositioning is allowed.
        moPrompterConfiguration.LockDialogAnchors = Not chkAllowReposition.Checked
        chkRestorePosition.Enabled = Not moPrompterConfiguration.LockDialogAnchors


        ' This runs after the lock change, so the preview reflects the new lock state. For
        ' example, unchecking the box locks the anchors and clears the highlight to None.
        If (Not moPrompterConfiguration.RestoreLastPosition And Not moPrompterConfiguration.LockDialogAnchors) Then
            ctlPositioner.Alignment = moPrompterConfiguration.Alignment
        Else
            ctlPositioner.Alignment = Prompter.Alignments.None
        End If
    End Sub

    Private Sub chkRestorePosition_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRestorePosition.CheckedChanged
        'Every click changes this property
        If (Not mblnInitialized) Then Exit Sub

        ' Turning restore-last-position on clears the preview highlight. Turning it off restores
        ' the highlight, as long as the anchors are not locked.
        moPrompterConfiguration.RestoreLastPosition = chkRestorePosition.Checked
        If (Not moPrompterConfiguration.RestoreLastPosition And Not moPrompterConfiguration.LockDialogAnchors) Then
            ctlPositioner.Alignment = moPrompterConfiguration.Alignment
        Else
            ctlPositioner.Alignment = Prompter.Alignments.None
        End If

    End Sub

    Private Sub chkShowInformational_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowInformational.CheckedChanged
        'Every click changes this property
        If (Not mblnInitialized) Then Exit Sub

        moPrompterConfiguration.ShowInformational = chkShowInformational.Checked

    End Sub

    Private Sub chkAutoSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoSize.CheckedChanged
        If (Not mblnInitialized) Then Exit Sub
        moPrompterConfiguration.AutoSizeDialog = chkAutoSize.Checked
        ' Last size can be chosen only when the dialog is neither auto-sized nor locked in size.
        ' For example, AutoSizeDialog = True disables it no matter how the resize box is set.
        chkLastSize.Enabled = Not moPrompterConfiguration.AutoSizeDialog And Not moPrompterConfiguration.LockDialogSize
    End Sub

    Private Sub chkAllowResize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowResize.CheckedChanged
        If (Not mblnInitialized) Then Exit Sub
        ' Checked means resizing is allowed, so the stored lock is the inverse. The last-size
        ' availability uses the same rule as the auto-size handler.
        moPrompterConfiguration.LockDialogSize = Not chkAllowResize.Checked
        chkLastSize.Enabled = Not moPrompterConfiguration.AutoSizeDialog And Not moPrompterConfiguration.LockDialogSize
    End Sub

    Private Sub chkLastSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLastSize.CheckedChanged
        If (Not mblnInitialized) Then Exit Sub
        moPrompterConfiguration.RestoreLastSize = chkLastSize.Checked
    End Sub

    Private Sub chkLargeFont_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLargeFont.CheckedChanged
        If (Not mblnInitialized) Then Exit Sub
        moPrompterConfiguration.UseCustomFont = chkLargeFont.Checked
        ' The font size can be edited only while the custom font option is on.
        nudFontSize.Enabled = moPrompterConfiguration.UseCustomFont
    End Sub

    Private Sub nudFontSize_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudFontSize.ValueChanged
        If (Not mblnInitialized) Then Exit Sub
        ' The spinner's Decimal value is converted with CInt, which rounds any fraction to the
        ' nearest integer, with halves going to the even number.
        moPrompterConfiguration.CustomFontSize = CInt(nudFontSize.Value)
    End Sub

    Private Sub chkFullEntry_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFullEntry.CheckedChanged
        'Every click changes this property
        If (Not mblnInitialized) Then Exit Sub

        moPrompterConfiguration.EntryRequired = chkFullEntry.Checked

    End Sub

    Private Sub chkRememberLast_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRememberLast.CheckedChanged
        'Every click changes this property
        If (Not mblnInitialized) Then Exit Sub

        moPrompterConfiguration.UseLastEntryAsDefault = chkRememberLast.Checked

    End Sub

    Private Sub chkLockTextOnDBTables_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLockTextOnDBTables.CheckedChanged
        'Every click changes this property
        If (Not mblnInitialized) Then Exit Sub

        ' The stored value is inverted: checking the box sets LockTextOnDbLookup to False.
        moPrompterConfiguration.LockTextOnDbLookup = Not chkLockTextOnDBTables.Checked

    End Sub

    Private Sub chkKeepOnTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKeepOnTop.CheckedChanged
        'Every click changes this property
        If (Not mblnInitialized) Then Exit Sub

        moPrompterConfiguration.KeepOnTop = chkKeepOnTop.Checked

    End Sub

    Private Sub chkSingleton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSingleton.CheckedChanged
        'Every click changes this property
        If (Not mblnInitialized) Then Exit Sub

        moPrompterConfiguration.Singleton = chkSingleton.Checked
    End Sub
#End Region

    ''' <summary>
    ''' Switching defaults on or off changes which group boxes are enabled, so the whole panel is
    ''' rebuilt rather than one setting being updated.
    ''' </summary>
    Private Sub chkUseDefaults_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkUseDefaults.CheckedChanged
        If (Not mblnInitialized) Then Exit Sub

        'Reverse checked state to match the configuration's UseDefaults value
        moPrompterConfiguration.UseDefaults = Not chkUseDefaults.Checked

        ' The control is disabled and shows a wait cursor while it is refilled, which blocks input
        ' during the rebuild. The flag is cleared so the Checked assignments in DisplayDialog do
        ' not write back into the configuration.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        mblnInitialized = False
        DisplayDialog()
        mblnInitialized = True
        Me.Cursor = Cursors.Default
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Refreshes every control from the configuration. Callers must clear mblnInitialized first,
    ''' because assigning Checked or Value raises the change events whenever the value actually
    ''' changes.
    ''' </summary>
    Private Sub DisplayDialog()
        ctlPositioner.Alignment = moPrompterConfiguration.Alignment

        ' Several boxes are inverted here in the same way their handlers invert them. These are
        ' use-defaults, allow-reposition, allow-resize and lock-text.
        chkUseDefaults.Checked = Not moPrompterConfiguration.UseDefaults

        chkAllowReposition.Checked = Not moPrompterConfiguration.LockDialogAnchors
        chkRestorePosition.Checked = moPrompterConfiguration.RestoreLastPosition

        chkAnchorTop.Checked = moPrompterConfiguration.AlignmentTop
        chkAnchorBottom.Checked = moPrompterConfiguration.AlignmentBottom
        chkAnchorLeft.Checked = moPrompterConfiguration.AlignmentLeft
        chkAnchorRight.Checked = moPrompterConfiguration.AlignmentRight
        chkAnchorCenter.Checked = moPrompterConfiguration.AlignmentCenter

        chkShowInformational.Checked = moPrompterConfiguration.ShowInformational

        chkAllowResize.Checked = Not moPrompterConfiguration.LockDialogSize
        chkAutoSize.Checked = moPrompterConfiguration.AutoSizeDialog
        chkLastSize.Checked = moPrompterConfiguration.RestoreLastSize
        chkLargeFont.Checked = moPrompterConfiguration.UseCustomFont
        ' CustomFontSize must fall within the spinner's Minimum to Maximum range, or assigning
        ' Value throws ArgumentOutOfRangeException.
        nudFontSize.Value = CDec(moPrompterConfiguration.CustomFontSize)

        chkFullEntry.Checked = moPrompterConfiguration.EntryRequired
        chkRememberLast.Checked = moPrompterConfiguration.UseLastEntryAsDefault
        chkLockTextOnDBTables.Checked = Not moPrompterConfiguration.LockTextOnDbLookup
        chkKeepOnTop.Checked = moPrompterConfiguration.KeepOnTop
        chkSingleton.Checked = moPrompterConfiguration.Singleton

        ' Enabled states are set after all the values are loaded, because the handlers that
        ' normally set them are suppressed during the refill.
        chkRestorePosition.Enabled = Not moPrompterConfiguration.LockDialogAnchors
        If (Not moPrompterConfiguration.RestoreLastPosition And Not moPrompterConfiguration.LockDialogAnchors) Then
            ctlPositioner.Alignment = moPrompterConfiguration.Alignment
        Else
            'Turn off Positioner highlighting
            ctlPositioner.Alignment = Prompter.Alignments.None
        End If
        chkLastSize.Enabled = Not moPrompterConfiguration.AutoSizeDialog And Not moPrompterConfiguration.LockDialogSize
        nudFontSize.Enabled = moPrompterConfiguration.UseCustomFont

        ' When UseDefaults is True, all three setting groups are disabled. Their values are still
        ' shown but cannot be edited until the defaults box is checked.
        gbAppearance.Enabled = Not moPrompterConfiguration.UseDefaults
        gbLocation.Enabled = Not moPrompterConfiguration.UseDefaults
        gbBehavior.Enabled = Not moPrompterConfiguration.UseDefaults


    End Sub


End Class
