Imports System.IO
Imports System.Reflection
Imports BelviMex.Forms.Dialogs
Imports BelviMex.Utility.INI
Imports Xunit

''' <summary>007: the help viewer, started as Help.ShowHelp starts it.</summary>
Public Class HelpViewerTests

    ''' <summary>
    ''' Maps the topic ViewerTest to transporter.htm in the IDEFHELP settings, starts the viewer
    ''' through ShowHelp, and waits for the viewer to record the arguments it received.
    ''' </summary>
    <Fact>
    Public Sub ShowHelpStartsTheViewerWhichRecordsTheTopicForItsSession()
        ' Help.ShowHelp starts "iiHelp" from the program's folder.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        ' The relative path resolves against the current directory set just above.
        Assert.True(File.Exists("iiHelp"))
        IniFile.SetValue(HiveConstants.LocalMachine, "IDEFHELP", "ViewerTest", "transporter.htm")
        ' The viewer's CurrentUserApplicationData: company, product and version of its start.
        Dim lastTopic As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
                                               "BelviMex", "My", "0.0.0.0", "LastTopic.txt")
        ' The old file is deleted so the poll below can only see what this run writes.
        If File.Exists(lastTopic) Then File.Delete(lastTopic)

        Help.ShowHelp("IDEF", "ViewerTest")

        Dim recorded As String = ""
        Dim until As DateTime = DateTime.Now.AddSeconds(30)
        ' Polls every 250 ms for up to 30 seconds; an IOException means the file is missing or
        ' still being written, so the loop tries again.
        While DateTime.Now < until AndAlso recorded = ""
            Threading.Thread.Sleep(250)
            Try
                recorded = File.ReadAllText(lastTopic)
            Catch ex As IOException
            End Try
        End While
        ' The viewers are stopped before the assertion, so a failed assertion does not leave them
        ' running.
        StopViewers()
        Assert.Equal("APP=IDEF&File=transporter.htm", recorded)
    End Sub

    <Fact>
    Public Sub ViewerArgumentsAreParsed()
        ' Arguments is a private nested type, so it is reached by reflection; its constructor
        ' takes the command string.
        Dim argumentsType As Type = GetType(BelviMex.Help.HelpWindow).GetNestedType("Arguments", BindingFlags.NonPublic)
        Dim parse = Function(command As String) As String
                        Dim parsed As Object = Activator.CreateInstance(argumentsType, command)
                        Return argumentsType.GetField("Application").GetValue(parsed) & "|" & argumentsType.GetField("HelpFile").GetValue(parsed)
                    End Function
        Assert.Equal("IDEF|topic.htm", parse("APP=IDEF&File=topic.htm"))
        ' Keys match regardless of case, and a later App overrides an earlier one.
        Assert.Equal("Y|a.htm", parse("file=a.htm&app=X&App=Y"))
        ' From "File=a=b" only "a" is kept; "APP" has no "=" and so sets nothing, and the unknown
        ' key Other is ignored.
        Assert.Equal("|a", parse("File=a=b&APP&Other=1"))
        Assert.Equal("|", parse(""))
        ' Both an empty command and Nothing leave both fields empty.
        Assert.Equal("|", parse(Nothing))
    End Sub

    ''' <summary>Ends the viewers this test run started from its folder (by process id).</summary>
    Private Shared Sub StopViewers()
        Dim viewer As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "BelviMex.Help.exe")
        For Each p As Process In Process.GetProcesses()
            Dim commandLine As String = ""
            Try
                ' /proc exists only on Linux; where the read fails, commandLine stays empty and
                ' the process is left alone.
                commandLine = File.ReadAllText("/proc/" & p.Id & "/cmdline")
            Catch ex As Exception
            End Try
            ' Processes are matched by the viewer's full path, so only viewers started from this
            ' test folder are stopped.
            If commandLine.Contains(viewer) Then p.Kill()
        Next
    End Sub

End Class
