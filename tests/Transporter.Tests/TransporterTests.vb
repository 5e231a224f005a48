Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml
Imports BelviMex.IDEF.Transporter
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The Transporter's jobs T1-T7 through its main window, then the rules they rest on. Each test
''' has its own application-data folder (so its own IDEF folder); configurations it stores are
''' removed afterwards.
''' </summary>
Public Class TransporterTests
    Implements IDisposable

    ''' <summary>
    ''' Holds an escaped ampersand. The listener's bodies are compared with this exact text, so the
    ''' post must carry the file byte for byte.
    ''' </summary>
    Private Const Document As String = "<IDEF Version=""1.0"" Type=""MDI""><Part>A&amp;B</Part></IDEF>"
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own folder. Transporter
    ''' uses it as the application-data folder.
    ''' </summary>
    Private ReadOnly mstrTemp As String = Path.Combine(Path.GetTempPath(), "Transporter.Tests." & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Each name handed out by NewName goes here and is deleted in Dispose, whether or not the test
    ''' stored it.
    ''' </summary>
    Private ReadOnly moNames As New List(Of String)

    Public Sub New()
        Directory.CreateDirectory(mstrTemp)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each strName As String In moNames
            ' A Configuration is built for each name only so that DeleteProperties can remove what
            ' is stored under it.
            Call New Configuration(strName, ConfigurationType.IDEFFile).DeleteProperties()
        Next
        Try
            ' A file still held open would make the delete throw; swallowing that keeps cleanup
            ' from failing a test that passed.
            Directory.Delete(mstrTemp, True)
        Catch ex As Exception
        End Try
    End Sub

    Private Function NewName() As String
        ' "T" plus 10 hex characters, with no dot. File names such as "1.<name>.IDEF.xml"
        ' therefore yield this name as the segment before IDEF.
        NewName = "T" & Guid.NewGuid.ToString("N").Substring(0, 10)
        moNames.Add(NewName)
    End Function

    Private Function Store(ByVal Type As ConfigurationType, ByVal Address As String, Optional ByVal Folder As String = "") As Configuration
        Dim oConfiguration As New Configuration(NewName(), Type)
        oConfiguration.Address = Address
        oConfiguration.Folder = Folder
        ' SetProperties stores the configuration at once, so a window created afterwards finds it
        ' when it loads.
        oConfiguration.SetProperties()
        Return oConfiguration
    End Function

    Private ReadOnly Property IDEFFolder() As String
        Get
            ' The IDEF folder the program prepares under the application-data folder handed to
            ' Transporter; T1 checks that it exists after start-up.
            Return Path.Combine(mstrTemp, "BelviMex", "IDEF")
        End Get
    End Property

    Private Shared Function Find(Of T As Control)(ByVal Parent As Control, ByVal Name As String) As T
        ' Looks through nested containers. If the name is missing, indexing element 0 throws and
        ' the test fails right here.
        Return CType(Parent.Controls.Find(Name, True)(0), T)
    End Function

#Region "Jobs"

    <Fact>
    Public Sub T1_StartPreparesTheFolderAndItsTimerRunsThePasses()
        Using oListener As New Listener
            ' The configuration is stored before the window is created, so the list filled at
            ' start-up already holds it.
            Dim strGood As String = Store(ConfigurationType.IDEFFile, oListener.Address).Name
            Using oApp As New Transporter(mstrTemp)
                ' The window, shown at once, lists the stored configurations.
                Assert.Contains(strGood, oApp.Control(Of ComboBox)("cboConfigurations").Items.Cast(Of String)())
                Assert.True(Directory.Exists(IDEFFolder))
                Assert.True(CType(oApp.Value("moFileWatcher"), FileSystemWatcher).EnableRaisingEvents)
                Assert.Equal("Exit", CType(oApp.Value("mnuFileExit"), ToolStripMenuItem).Text)
                ' The segment before IDEF in this file name is the stored configuration's name, so
                ' the pass sends the file to the listener.
                File.WriteAllText(Path.Combine(IDEFFolder, "1." & strGood & ".IDEF.xml"), Document)

                ' The action timer applies the queued start; the background timer then runs a pass.
                oApp.Tick()
                ' The menu reads Stop once the tick has applied the queued start.
                Assert.Equal("Stop", CType(oApp.Value("mnuStartStop"), ToolStripMenuItem).Text)
                ' The background timer runs the pass on its own schedule, so the test polls for up
                ' to 15 seconds for the folder to empty.
                Dim datUntil As Date = Now.AddSeconds(15)
                Do Until Directory.GetFiles(IDEFFolder).Length = 0 OrElse Now > datUntil
                    Threading.Thread.Sleep(100)
                Loop
                ' Exactly one body arrived, and it equals the file's text.
                Assert.Equal(New String() {Document}, oListener.Bodies.ToArray)
                Assert.Empty(Directory.GetFiles(IDEFFolder))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub T2_IDEFFilesArePostedAndDeletedWhileFailuresStay()
        Using oListener As New Listener, oApp As New Transporter(mstrTemp)
            Dim strGood As String = Store(ConfigurationType.IDEFFile, oListener.Address).Name
            Dim strNoAddress As String = Store(ConfigurationType.IDEFFile, "").Name
            ' FreePort releases the port it found, so nothing listens there and sending to this
            ' address fails.
            Dim strUnreachable As String = Store(ConfigurationType.IDEFFile, "http://127.0.0.1:" & Listener.FreePort() & "/eis/").Name
            ' Stopping the background timer first keeps the files written next from being taken
            ' before the explicit pass.
            oApp.Started()
            File.WriteAllText(Path.Combine(IDEFFolder, "1." & strGood & ".IDEF.xml"), Document)
            ' The segment before IDEF is "Unknown" plus the good name, which matches no stored
            ' configuration.
            File.WriteAllText(Path.Combine(IDEFFolder, "2.Unknown" & strGood & ".IDEF.xml"), Document)
            File.WriteAllText(Path.Combine(IDEFFolder, "3." & strNoAddress & ".IDEF.xml"), Document)
            ' This XML is cut off, so the document cannot be read.
            File.WriteAllText(Path.Combine(IDEFFolder, "4." & strGood & ".IDEF.xml"), "<IDEF><Part>")
            File.WriteAllText(Path.Combine(IDEFFolder, "5." & strUnreachable & ".IDEF.xml"), Document)

            ' Exactly one pass runs, started by the test.
            oApp.Invoke("ProcessIDEFFiles")

            Assert.Equal(New String() {Document}, oListener.Bodies.ToArray)
            ' Only the files whose first character is 2 to 5 stay for a later pass. They are
            ' sorted because GetFiles gives no set order.
            Assert.Equal(New String() {"2", "3", "4", "5"}, _
                Directory.GetFiles(IDEFFolder).Select(Function(s) Path.GetFileName(s).Substring(0, 1)).OrderBy(Function(s) s).ToArray)
            Dim strErrors As String = String.Join(vbLf, oApp.Errors())
            ' Each error reads "code|configuration|file". A file with no configuration leaves the
            ' middle field empty.
            Assert.Contains("Error_NoConfiguration|", strErrors)
            Assert.Contains("Error_GetDestAddr|" & strNoAddress & "|", strErrors)
            ' The file field begins with "4.", which names the broken document.
            Assert.Contains("Error_GetIDEFDocument|" & strGood & "|4.", strErrors)
            Assert.Contains("Error_SendData|" & strUnreachable, strErrors)
        End Using
    End Sub

    <Fact>
    Public Sub T3_TextFilesAreWrappedPostedAndDeleted()
        Dim strSource As String = Path.Combine(mstrTemp, "text")
        Directory.CreateDirectory(strSource)
        ' csv is one of the dialog's default types and exe is not, so only a.csv should be taken.
        File.WriteAllText(Path.Combine(strSource, "a.csv"), "1,2,3")
        File.WriteAllText(Path.Combine(strSource, "b.exe"), "x")
        ' The name comes from NewName so that Dispose deletes the configuration the dialog stores.
        Dim strName As String = NewName()
        Using oListener As New Listener, oApp As New Transporter(mstrTemp)
            oApp.Started()
            ' Add > Text File... with the dialog's default file type (txt, dat, csv).
            Transporter.WithDialog( _
                Sub(oDialog)
                    ' The dialog's fields are found by control name and filled before OK is
                    ' pressed.
                    Find(Of TextBox)(oDialog, "txtConfigurationName").Text = strName
                    Find(Of TextBox)(oDialog, "txtFolder").Text = strSource
                    Find(Of TextBox)(oDialog, "txtConfigurationAddress").Text = oListener.Address
                    Transporter.Press(oDialog, DialogResult.OK)
                End Sub, Sub() oApp.Invoke("mnuAddTextFileRouter_Click", Nothing, EventArgs.Empty))

            ' One pass over the text folders, run by the test since the background timer is
            ' stopped.
            oApp.Invoke("ProcessTextFiles")

            Assert.Single(oListener.Bodies)
            Dim oDocument As New XmlDocument
            oDocument.LoadXml(oListener.Bodies(0))
            ' The posted body wraps the text file in an IDEF document of type TextFile that
            ' carries its name and content.
            Assert.Equal("TextFile", oDocument.DocumentElement.GetAttribute("Type"))
            Assert.Equal("a.csv", oDocument.SelectSingleNode("/IDEF/Filename").InnerText)
            Assert.Equal("1,2,3", oDocument.SelectSingleNode("/IDEF/Data").InnerText)
            ' The source and the saved IDEF copy are gone; what the configuration does not take stays.
            Assert.Equal(New String() {"b.exe"}, Directory.GetFiles(strSource).Select(Function(s) Path.GetFileName(s)).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub T4_ConfigurationsAreAddedEditedAndDeletedThroughTheMenus()
        Dim strName As String = NewName()
        Using oApp As New Transporter(mstrTemp)
            oApp.Started()
            ' The same combo box is checked after each menu action.
            Dim cboConfigurations As ComboBox = oApp.Control(Of ComboBox)("cboConfigurations")

            Transporter.WithDialog( _
                Sub(oDialog)
                    Find(Of TextBox)(oDialog, "txtConfigurationName").Text = strName
                    Find(Of TextBox)(oDialog, "txtConfigurationAddress").Text = "http://127.0.0.1:8080/a"
                    Transporter.Press(oDialog, DialogResult.OK)
                End Sub, Sub() oApp.Invoke("mnuAddIDEFRouter_Click", Nothing, EventArgs.Empty))
            ' After Add, the new configuration is the selected one.
            Assert.Equal(strName, CStr(cboConfigurations.SelectedItem))

            Transporter.WithDialog( _
                Sub(oDialog)
                    ' Edit opens on the selected configuration, showing the address it has stored.
                    Assert.Equal("http://127.0.0.1:8080/a", Find(Of TextBox)(oDialog, "txtConfigurationAddress").Text)
                    Find(Of TextBox)(oDialog, "txtConfigurationAddress").Text = "http://127.0.0.1:8080/b"
                    Transporter.Press(oDialog, DialogResult.OK)
                End Sub, Sub() oApp.Invoke("mnuConfigurationEdit_Click", Nothing, EventArgs.Empty))
            ' Stored: a restarted program lists it with the new address.
            Using oRestarted As New Transporter(mstrTemp)
                ' A second window on the same application-data folder reads the stored
                ' configurations; asking for the name selects it.
                oRestarted.Invoke("LoadConfigurations", strName)
                Assert.Equal(strName, CStr(oRestarted.Control(Of ComboBox)("cboConfigurations").SelectedItem))
            End Using
            ' The stored type wins over the one asked for.
            Dim oRead As New Configuration(strName, ConfigurationType.TextFile)
            ' The configuration was asked for as TextFile but reads back as IDEFFile, the type it
            ' was stored with.
            Assert.Equal(ConfigurationType.IDEFFile, oRead.Type)
            Assert.Equal("http://127.0.0.1:8080/b", oRead.Address)

            ' Delete asks first, and the answer is Yes.
            Transporter.WithDialog(Sub(oBox) Transporter.Press(oBox, DialogResult.Yes), _
                Sub() oApp.Invoke("mnuConfigurationDelete_Click", Nothing, EventArgs.Empty))
            Assert.DoesNotContain(strName, cboConfigurations.Items.Cast(Of String)())
            oRead = New Configuration(strName, ConfigurationType.TextFile)
            ' With nothing stored under the name, the reader keeps the type asked for and an empty
            ' address.
            Assert.Equal(ConfigurationType.TextFile, oRead.Type)
            Assert.Equal("", oRead.Address)
        End Using
    End Sub

    <Fact>
    Public Sub T5_WindowShowsCountsStartStopAndExitAsks()
        Using oListener As New Listener, oApp As New Transporter(mstrTemp)
            Dim strGood As String = Store(ConfigurationType.IDEFFile, oListener.Address).Name
            Dim strNoAddress As String = Store(ConfigurationType.IDEFFile, "").Name
            oApp.Started()
            File.WriteAllText(Path.Combine(IDEFFolder, "1." & strGood & ".IDEF.xml"), Document)
            ' One file goes to a working configuration and one to a configuration with no address,
            ' which fails.
            File.WriteAllText(Path.Combine(IDEFFolder, "2." & strNoAddress & ".IDEF.xml"), Document)

            ' The pass runs on a pool thread, as the background timer runs it. Its last balloon shows on
            ' the window's thread and closes after its time, which Mono makes ten seconds at least.
            Dim oBefore As New List(Of Form)(Application.OpenForms.Cast(Of Form))
            ' Only balloons opened after the snapshot are counted, found by their type name.
            Dim oBalloons As Func(Of List(Of Form)) = Function() Application.OpenForms.Cast(Of Form) _
                .Where(Function(f) f.GetType.Name = "BalloonWindow" AndAlso Not oBefore.Contains(f)).ToList
            ' Wait blocks this thread, so the balloon the pass sends to the window's thread
            ' appears only once DoEvents pumps messages.
            Task.Run(Sub() oApp.Invoke("ProcessIDEFFiles")).Wait()
            Application.DoEvents()
            ' Both documents are counted, including the one that failed.
            Assert.Equal("Processed: 2 Documents", oBalloons().Single.Text)
            Dim datUntil As Date = Now.AddSeconds(15)
            ' The loop pumps messages for up to 15 seconds, past Mono's ten, until the balloon
            ' closes. The later balloon lookup then cannot pick up this one.
            Do While oBalloons().Count > 0 AndAlso Now < datUntil
                Application.DoEvents()
            Loop
            Assert.Empty(oBalloons())

            ' Open... runs no second start-up: the same folder watcher, timer and logged errors.
            Dim oWatcher As Object = oApp.Value("moFileWatcher"), oTimer As Object = oApp.Value("moSystemTimer")
            Dim strErrors() As String = oApp.Errors().ToArray
            ' Open is run again once the window has started, which is what the three checks below
            ' compare against.
            oApp.Invoke("mnuShow_Click", Nothing, EventArgs.Empty)
            Assert.True(oApp.Form.Visible)
            Assert.Same(oWatcher, oApp.Value("moFileWatcher"))
            Assert.Same(oTimer, oApp.Value("moSystemTimer"))
            Assert.Equal(strErrors, oApp.Errors().ToArray)
            oApp.Control(Of ComboBox)("cboConfigurations").SelectedItem = strGood
            ' Selecting a configuration shows its own counters: one document sent and no errors.
            Assert.Equal("1", oApp.Control(Of TextBox)("txtDocumentsProcessed").Text)
            Assert.Equal("0", oApp.Control(Of TextBox)("txtTotalErrors").Text)

            ' The address-less configuration counts its error; its error icon's balloon names it once.
            oApp.Control(Of ComboBox)("cboConfigurations").SelectedItem = strNoAddress
            ' The address-less configuration shows the single error it logged.
            Assert.Equal("1", oApp.Control(Of TextBox)("txtTotalErrors").Text)
            oApp.Invoke("PictureBox1_Click", Nothing, EventArgs.Empty)
            ' Last picks the newest balloon, which is the one the error icon just opened.
            Assert.Equal("Error: 4 - Getting Address" & vbNewLine & "Configuration: " & strNoAddress & vbNewLine & _
                "Details: Invalid Address!", Application.OpenForms.Cast(Of Form).Last(Function(f) f.GetType.Name = "BalloonWindow").Text)

            Dim mnuStartStop As ToolStripMenuItem = CType(oApp.Value("mnuStartStop"), ToolStripMenuItem)
            ' The click only queues the change; the Tick after it applies it, so the text is
            ' checked after the Tick.
            oApp.Invoke("mnuStartStop_Click", Nothing, EventArgs.Empty)
            oApp.Tick()
            Assert.Equal("Start", mnuStartStop.Text)
            ' While stopped, the tray icon's text says so.
            Assert.Contains("Stopped", CType(oApp.Value("TrayIcon"), NotifyIcon).Text)
            oApp.Invoke("mnuStartStop_Click", Nothing, EventArgs.Empty)
            oApp.Tick()
            Assert.Equal("Stop", mnuStartStop.Text)

            ' Exit asks first; the window closes on the next tick.
            Transporter.WithDialog(Sub(oBox) Transporter.Press(oBox, DialogResult.Yes), _
                Sub() oApp.Invoke("mnuFileExit_Click", Nothing, EventArgs.Empty))
            oApp.Tick()
            ' Either a closed or a hidden window is accepted after the Tick.
            Assert.True(oApp.Form.IsDisposed OrElse Not oApp.Form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub T6_EventViewerShowsTheLoggedErrors()
        ' The GUID makes the message unique, so a match can only come from the call below.
        Dim strMessage As String = "Sending failed " & Guid.NewGuid.ToString("N")
        Dim boolFound As Boolean
        Using oApp As New Transporter(mstrTemp)
            oApp.Started()
            ' The error code is the window's nested enum value, parsed from its name; the
            ' configuration and file are left empty.
            oApp.Invoke("LogError", oApp.ErrorCode("Error_SendData"), "", "", New Exception(strMessage))

            Transporter.WithDialog( _
                Sub(oViewer)
                    ' The viewer keeps its rows in a private field, read here by reflection.
                    ' Description is read late-bound on each item.
                    Dim oItems As IEnumerable = CType(oViewer.GetType.GetField("moItemsCache", _
                        BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oViewer), IEnumerable)
                    boolFound = oItems.Cast(Of Object).Any(Function(o) CStr(o.Description).Contains(strMessage))
                    ' Closing the viewer lets the menu handler return.
                    oViewer.Close()
                End Sub, Sub() oApp.Invoke("mnuEventViewer_Click", Nothing, EventArgs.Empty))
        End Using
        ' The flag is set inside the dialog step and asserted only after the window is disposed.
        Assert.True(boolFound)
    End Sub

    <Fact>
    Public Sub T7_HelpOpensTheHelpViewerAndAbout()
        ' The help viewer is started by its name, iiHelp; here a script of that name records how.
        Dim strBin As String = Path.Combine(mstrTemp, "bin")
        Directory.CreateDirectory(strBin)
        ' The script writes the arguments it was started with to a file named args next to it.
        File.WriteAllText(Path.Combine(strBin, "iiHelp"), "#!/bin/sh" & vbLf & "echo ""$@"" > """ & strBin & "/args""" & vbLf)
        ' chmod marks the script as executable so the program can start it.
        Process.Start("chmod", "+x """ & Path.Combine(strBin, "iiHelp") & """").WaitForExit()
        ' It is looked up in the current folder first, where this script stands in for the viewer.
        Dim strFolder As String = Environment.CurrentDirectory
        ' The current folder is process-wide, so the Finally below puts it back for the other
        ' tests.
        Environment.CurrentDirectory = strBin
        Try
            Using oApp As New Transporter(mstrTemp)
                ' The viewer starts as a separate process, so the args file is polled for up to 10
                ' seconds.
                oApp.Invoke("mnuHelpContents_Click", Nothing, EventArgs.Empty)
                Dim strArgs As String = Path.Combine(strBin, "args")
                Dim datUntil As Date = Now.AddSeconds(10)
                Do Until File.Exists(strArgs) OrElse Now > datUntil
                    Threading.Thread.Sleep(100)
                Loop
                ' Only the start of the arguments is checked; the rest names the help file.
                Assert.StartsWith("APP=DMS&File=", File.ReadAllText(strArgs))

                ' The About window only has to open; the step closes it so the menu handler
                ' returns.
                Transporter.WithDialog(Sub(oAbout) oAbout.Close(), _
                    Sub() oApp.Invoke("mnuHelpAbout_Click", Nothing, EventArgs.Empty))
            End Using
        Finally
            Environment.CurrentDirectory = strFolder
        End Try
    End Sub

#End Region

#Region "Rules"

    <Fact>
    Public Sub ConfigurationNameIsTheSegmentBeforeTheLastIDEF()
        Using oApp As New Transporter(mstrTemp)
            ' The background timer is stopped, so the error list below holds only what these calls
            ' log.
            oApp.Started()
            ' The segments are a, b, IDEF, c, IDEF, xml; the last IDEF is the fifth, so the name
            ' is "c", the segment before it.
            Assert.Equal("c", oApp.Invoke("GetConfigurationName", "a.b.IDEF.c.IDEF.xml"))
            Assert.Equal("LineA", oApp.Invoke("GetConfigurationName", "LineA.IDEF.xml"))
            ' "idef" in lower case and a txt extension still count.
            Assert.Equal("Line1", oApp.Invoke("GetConfigurationName", "doc.Line1.idef.txt"))
            ' IDEF is the first segment, so nothing stands before it; the result is empty and an
            ' error is logged.
            Assert.Equal("", oApp.Invoke("GetConfigurationName", "IDEF.xml"))
            Assert.Equal("", oApp.Invoke("GetConfigurationName", "plain.xml"))
            ' Only the two failed lookups log errors, both with an empty configuration field.
            Assert.Equal(New String() {"Error_GetDestName||IDEF.xml", "Error_GetDestName||plain.xml"}, oApp.Errors().ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub AnErrorIsLoggedAndCountedOnce()
        Using oApp As New Transporter(mstrTemp)
            oApp.Started()
            Dim strName As String = NewName()
            Dim oCode As Object = oApp.ErrorCode("Error_WaitResponse")
            ' The first error for this code, configuration and file is logged and returns True.
            Assert.True(CBool(oApp.Invoke("LogError", oCode, strName, "a.xml", New Exception("refused"))))
            ' The same code, configuration and file again returns False and is neither logged nor
            ' counted.
            Assert.False(CBool(oApp.Invoke("LogError", oCode, strName, "a.xml", New Exception("refused"))))
            ' The same error for another file counts again, which makes 2 in both the log and the
            ' configuration's total.
            Assert.True(CBool(oApp.Invoke("LogError", oCode, strName, "b.xml", New Exception("refused"))))
            Assert.Equal(2, oApp.Errors().Count)
            Assert.Equal(2, CType(oApp.Invoke("GetConfiguration", strName), Configuration).TotalErrors)
        End Using
    End Sub

    <Fact>
    Public Sub TextFileIsWrappedAsIDEFAndReadBack()
        ' A semicolon, newlines, < and & and a non-ASCII letter check both the XML escaping and
        ' the round trip.
        Dim strContent As String = "id;name" & vbLf & "1;<A & B> é" & vbLf
        File.WriteAllText(Path.Combine(mstrTemp, "a.TXT"), strContent)
        ' The configuration is only used for its checks and is never stored.
        Dim oConfiguration As New Configuration("unused", ConfigurationType.TextFile)
        oConfiguration.Folder = mstrTemp
        ' Supported extensions are taken without case; protected ones never.
        Assert.True(oConfiguration.ValidateTextFile("a.TXT"))
        Assert.False(oConfiguration.ValidateTextFile("a.exe"))
        Assert.False(oConfiguration.ValidateTextFile("noextension"))
        oConfiguration.SupportedExtensions = "txt,exe"
        ' Even listed among the supported extensions, exe is still refused.
        Assert.False(oConfiguration.ValidateTextFile("a.exe"))

        Dim oText As New BelviMex.IDEF.Toolkit.TextFile.TextFile
        oText.LoadTextFile(mstrTemp, "a.TXT")
        Dim oDocument As New XmlDocument
        ' The wrapped text has to parse as XML with version 1.0 and the original file name.
        oDocument.LoadXml(oText.GetXMLString)
        Assert.Equal("1.0", oDocument.DocumentElement.GetAttribute("Version"))
        Assert.Equal("a.TXT", oDocument.SelectSingleNode("/IDEF/Filename").InnerText)

        Dim strSaved As String = Path.Combine(mstrTemp, "a.IDEF.TextFile")
        oText.SaveXMLFile(strSaved)
        Dim oRead As New BelviMex.IDEF.Toolkit.TextFile.TextFile
        ' Reading the saved file back gives the same name and the exact content, trailing newline
        ' included.
        oRead.LoadXMLFile(strSaved)
        Assert.Equal("a.TXT", oRead.Filename)
        Assert.Equal(strContent, oRead.Content)
    End Sub

#End Region

End Class
