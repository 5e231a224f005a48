Imports System.IO
Imports System.Windows.Forms
Imports Help = BelviMex.Forms.Dialogs.Help
Imports BelviMex.Utility.INI
Imports Xunit

Public Class HelpTests
    <Fact>
    Public Sub ShowHelpStartsTheHelpViewerWithProductAndStoredLink()
        ' A stand-in iiHelp on the PATH records the arguments it is started with.
        Dim strBin As String = Path.Combine(Path.GetTempPath(), "BelviMexTestsBin")
        ' The folder is put first on PATH below, so ShowHelp starts the iiHelp script written
        ' here, and the script writes its arguments to args.txt.
        Directory.CreateDirectory(strBin)
        Dim strArgs As String = Path.Combine(strBin, "args.txt")
        ' A leftover args.txt from an earlier run would end the wait below at once.
        IO.File.Delete(strArgs)
        Dim strViewer As String = Path.Combine(strBin, "iiHelp")
        IO.File.WriteAllText(strViewer, "#!/bin/sh" & vbLf & "echo ""$@"" > '" & strArgs & "'" & vbLf)
        ' The script needs the execute bit to run; the ":" PATH separator used below is the Unix
        ' one.
        Process.Start("chmod", "+x '" & strViewer & "'").WaitForExit()
        Dim strPath As String = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", strBin & ":" & strPath)
        Try
            ' ShowHelp is expected to find the topic's link in the product's HELP section, here
            ' GPSHELP for Help.Product.GPS.
            IniFile.SetValue(Of String)(HiveConstants.LocalMachine, "GPSHELP", "XPORT_Configuration", "xport/configuration.htm")
            Help.ShowHelp(Help.Product.GPS, "XPORT_Configuration")
            ' The viewer runs as its own process and may write after ShowHelp returns, so the file
            ' is polled for up to ten seconds rather than read at once.
            Dim dtEnd As Date = Now.AddSeconds(10)
            Do Until IO.File.Exists(strArgs) AndAlso New FileInfo(strArgs).Length > 0 OrElse Now > dtEnd
                Threading.Thread.Sleep(100)
            Loop
            ' The product and the stored link are joined in one argument string, as
            ' APP=GPS&File=xport/configuration.htm.
            Assert.Equal("APP=GPS&File=xport/configuration.htm", IO.File.ReadAllText(strArgs).Trim())
        Finally
            ' Restoring PATH keeps the script out of later tests.
            Environment.SetEnvironmentVariable("PATH", strPath)
        End Try
    End Sub

    <Fact>
    Public Sub EditHelpFileDialogShowsAndStoresTheTopicLink()
        ' The dialog should show this stored link before it is edited.
        IniFile.SetValue(Of String)(HiveConstants.LocalMachine, "DMSHELP", "XPORT", "old.htm")
        ' The dialog Help.ShowHelp opens when Ctrl and Shift are held.
        Dim oDialog As Object = Activator.CreateInstance(GetType(Help).Assembly.GetType("BelviMex.dlgEditHelpFile"), True)
        oDialog.Product = "DMS"
        oDialog.Topic = "XPORT"
        Dim strShown As String = Nothing
        ' WhenEach is used instead of WhenShown because clicking OK closes the dialog itself. The
        ' handler runs from the timer inside the modal loop of ShowDialog.
        FormWatcher.WhenEach(New Dictionary(Of String, Action(Of Form)) From {{"dlgEditHelpFile", Sub(frm)
                                                                                                      Dim txt As Control = frm.Controls.Find("txtHelpTopicName", True)(0)
                                                                                                      strShown = txt.Text
                                                                                                      txt.Text = "xport/main.htm"
                                                                                                      CType(frm.Controls.Find("OK_Button", True)(0), Button).PerformClick()
                                                                                                  End Sub}}, Sub() oDialog.ShowDialog())
        Assert.Equal("old.htm", strShown)
        Assert.Equal(DialogResult.OK, CType(oDialog.DialogResult, DialogResult))
        ' OK is expected to write the edited text back under the same section and key.
        Assert.Equal("xport/main.htm", IniFile.GetValue(Of String)(HiveConstants.LocalMachine, "DMSHELP", "XPORT", ""))
    End Sub

    <Fact>
    Public Sub AboutDialogNamesProductAndVersion()
        Dim oDialog As New BelviMex.Utility.About.dlgHelpAbout
        Dim strTitle As String = Nothing, strProduct As String = Nothing, strVersion As String = Nothing
        ' WhenShown reads the labels and then closes the dialog, which lets ShowDialog return.
        FormWatcher.WhenShown("dlgHelpAbout", Sub(frm)
                                                  strTitle = frm.Text
                                                  strProduct = frm.Controls.Find("lblProduct", True)(0).Text
                                                  strVersion = frm.Controls.Find("lblVersion", True)(0).Text
                                              End Sub, Sub() oDialog.ShowDialog(Nothing, New BelviMex.Globalization.Language, "DMS", "2.0"))
        ' The title and the version label put "About " and "Version " before the values passed to
        ' ShowDialog.
        Assert.Equal("About DMS", strTitle)
        Assert.Equal("DMS", strProduct)
        Assert.Equal("Version 2.0", strVersion)
    End Sub
End Class
