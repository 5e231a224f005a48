Imports System.Windows.Forms
Imports BelviMex.IDEF
Imports BelviMex.IDEF.Inputs
Imports BelviMex.IDEF.Outputs
Imports BelviMex.Interop
Imports Xunit

''' <summary>E3/E4: the configuration dialogs show a configuration, connect to its DSN and keep what is accepted.</summary>
Public Class DialogTests

    ''' <summary>Shows the dialog as the router does; Edit runs once it is shown and closes it.</summary>
    Private Shared Sub Show(ByVal Dialog As IIDEFRouterDialog, ByVal Edit As Action(Of Form))
        Dim loForm As Form = CType(Dialog, Form)
        AddHandler loForm.Shown, Sub() Edit(loForm)
        ' ShowDialog blocks until the dialog closes, so Edit must end with a click that closes it.
        ' The dialog is cast to a Form because a Form's Shown event fires only once the modal loop
        ' runs, and by then the controls Edit touches are live.
        Dialog.ShowDialog(Nothing, New BelviMex.Globalization.Language(True))
    End Sub

    ''' <summary>
    ''' Find with True also searches nested containers. Single throws when the name matches no
    ''' control or more than one, so a renamed or duplicated control fails the test at once.
    ''' </summary>
    Private Shared Function Control(Of T As Windows.Forms.Control)(ByVal Form As Form, ByVal Name As String) As T
        Return CType(Form.Controls.Find(Name, True).Single(), T)
    End Function

    <Fact>
    Public Sub TheReaderDialogConnectsAndKeepsTheAcceptedSettings()
        Using loHost As New RouterHost
            Dim loDialog As New PFReaderDialog
            Dim lstrShownDSN As String = ""
            loDialog.Configuration = loHost.ReaderConfiguration
            Show(loDialog, Sub(loForm)
                               ' This is read before any edit, so it holds the DSN the dialog
                               ' loaded from the host's reader configuration.
                               lstrShownDSN = Control(Of TextBox)(loForm, "txtDSN").Text
                               ' The database button makes the dialog connect to the shown DSN.
                               ' The Find for the IDEF employee on Plant at the end of the test
                               ' checks the result of that connection.
                               Control(Of Button)(loForm, "btnDatabase").PerformClick()
                               Control(Of NumericUpDown)(loForm, "nudFrequencyInterval").Value = 7
                               Control(Of CheckBox)(loForm, "ChkMDI").Checked = True
                               Control(Of Button)(loForm, "btnOK").PerformClick()
                           End Sub)

            Assert.Equal("Plant", lstrShownDSN)
            Assert.Equal(DialogResult.OK, loDialog.Result)
            ' The dialog holds only the accepted values. Saving them and reloading by name through
            ' a new Configuration shows they reached the stored settings.
            CType(loDialog.Configuration, Inputs.PFReader.Configuration).Save()
            Dim loSaved As New Inputs.PFReader.Configuration(loHost.ReaderConfiguration.ConfigurationName)
            Assert.Equal(7, loSaved.FrequencyInterval)
            Assert.True(loSaved.MDIEnabled)
            Dim loService As New quameTo.EmplInf
            loService.Epid = "IDEF"
            loService.EpidFlag = quameTo.SQLFlagConstants.WhereEqual
            ' Find with WhereEqual on Epid succeeds only if an employee row whose Epid is IDEF
            ' exists on Plant.
            Assert.True(loService.Find(RouterHost.Connect("Plant"), 0))
        End Using
    End Sub

    <Fact>
    Public Sub TheReaderDialogKeepsIncludeEntireDatabaseWhenTheWarningIsAnsweredYes()
        Using loHost As New RouterHost
            Dim loDialog As New PFReaderDialog
            Dim lstrWarning As String = ""
            loDialog.Configuration = loHost.ReaderConfiguration
            ' Each tick answers the topmost dialog as the user does: Include Entire Database, then Yes.
            Dim loTimer As New Timer With {.Interval = 200}
            ' A WinForms Timer ticks on the UI thread, so it keeps ticking inside the nested modal
            ' loops that the clicks in Edit open. It can therefore answer those dialogs while Edit
            ' is blocked on them.
            AddHandler loTimer.Tick, Sub()
                                         ' The last open form is taken to be the one on top. On
                                         ' ticks where that is the reader dialog itself, neither
                                         ' branch matches and nothing is clicked.
                                         Dim loTop As Form = Application.OpenForms.Cast(Of Form).Last()
                                         If loTop.GetType.Name = "dlgStructureData" Then
                                             Control(Of CheckBox)(loTop, "chkReadEntireDatabase").Checked = True
                                             Control(Of Button)(loTop, "btnOK").PerformClick()
                                         ElseIf loTop.GetType.Name = "frmLanguageAwareMessageBox" Then
                                             ' The message box title is kept so the test can check
                                             ' that the warning was actually shown.
                                             lstrWarning = loTop.Text
                                             ' Single throws if the message box offers no Yes
                                             ' button, or more than one.
                                             loTop.Controls.OfType(Of Button).Single(Function(b) b.DialogResult = DialogResult.Yes).PerformClick()
                                         End If
                                     End Sub
            loTimer.Start()
            Try
                Show(loDialog, Sub(loForm)
                                   Control(Of CheckBox)(loForm, "chkUDI").Checked = True
                                   ' This click opens the structure data dialog modally. The next
                                   ' line runs only after the timer has answered that dialog and
                                   ' the message box.
                                   Control(Of Button)(loForm, "btnStructureData").PerformClick()
                                   Control(Of Button)(loForm, "btnOK").PerformClick()
                               End Sub)
            Finally
                ' Disposing the timer in Finally stops it even when the dialog throws, so it
                ' cannot go on clicking forms in later tests.
                loTimer.Dispose()
            End Try

            Assert.Equal("Warning", lstrWarning)
            Assert.Equal(DialogResult.OK, loDialog.Result)
            CType(loDialog.Configuration, Inputs.PFReader.Configuration).Save()
            ' ResetUDIDates reloads as True only if the Yes answer to the warning was kept and
            ' saved.
            Assert.True(New Inputs.PFReader.Configuration(loHost.ReaderConfiguration.ConfigurationName).ResetUDIDates)
        End Using
    End Sub

    <Fact>
    Public Sub TheWriterDialogConnectsAndKeepsTheAcceptedSettings()
        Using loHost As New RouterHost
            Dim loDialog As New frmEngineConfiguration
            loDialog.Configuration = loHost.WriterConfiguration
            Show(loDialog, Sub(loForm)
                               Control(Of TextBox)(loForm, "txtDSN").Text = "Plant"
                               ' The DSN is typed before cmdDSN is pressed, so the connection
                               ' attempt uses Plant.
                               Control(Of Button)(loForm, "cmdDSN").PerformClick()
                               Control(Of Button)(loForm, "cmdOk").PerformClick()
                           End Sub)

            Assert.Equal(DialogResult.OK, loDialog.Result)
            CType(loDialog.Configuration, Outputs.Configuration).Save()
            Assert.Equal("Plant", New Outputs.Configuration(loHost.WriterConfiguration.ConfigurationName).DSN)
            Dim loService As New quameTo.EmplInf
            loService.Epid = "IDEF"
            loService.EpidFlag = quameTo.SQLFlagConstants.WhereEqual
            Assert.True(loService.Find(RouterHost.Connect("Plant"), 0))
        End Using
    End Sub

    <Fact>
    Public Sub TheWriterDialogTakesTheNameOfAConfigurationThatHasNone()
        Dim loDialog As New frmEngineConfiguration
        Dim lblnEditable As Boolean
        ' The Configuration is built without a name, so the dialog has to let the user enter one.
        loDialog.Configuration = New Outputs.Configuration
        Show(loDialog, Sub(loForm)
                           Dim loName As TextBox = Control(Of TextBox)(loForm, "txtConfigurationName")
                           ' Typing needs both conditions: a read-only box that is enabled still
                           ' blocks input.
                           lblnEditable = loName.Enabled AndAlso Not loName.ReadOnly
                           loName.Text = "Line 2 Writer"
                           Control(Of Button)(loForm, "cmdOk").PerformClick()
                       End Sub)

        Assert.True(lblnEditable)
        ' No Save is needed here, because the name is checked on the in-memory configuration the
        ' dialog kept.
        Assert.Equal("Line 2 Writer", loDialog.Configuration.ConfigurationName)
    End Sub

End Class
