Imports System.IO
Imports Microsoft.Win32

Public Class HelpWindow

    'this key is used to store the root path (if different from the default) and can be used in the future
    'to store custom settings
    Const REGISTRYKEY As String = "Software\BelviMex\Help"

    'the default root path in case the registry key is absent
    Const DEFAULTROOTPATH As String = "http://www.vendor.example/help"

    'the file name of the home page
    Const HOMEPAGE As String = "index.htm"

    'handles when a change on the file has been detected by our file watcher object
    Private FileChangeDelegate As ProcessFile

    'watches the file where the application command is stored
    Private WithEvents moFileWatcher As FileSystemWatcher

    'the path where the command file is stored
    Dim WatchPath As String = My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData

    'the name of the command file
    Dim WatchFile As String = "LastTopic.txt"

    'gets set to true whenever a change to the file is detected. It is used by the timer tick to signal
    'the main thread that the content of the file has changed and we need to navigate the browser
    'to the last requested page.
    Dim mboolUpdateBrowser As Boolean

    'Handles when one of this application is triggered
    Private Sub HelpWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            Dim currentProcess As Process = Process.GetCurrentProcess
            ' This is written before the instance check so that a running window in this session
            ' sees the new request through its watcher. The watcher is created further down, after
            ' this write, so the first window never reacts to its own request.
            Try
                SaveCommand(Command)
            Catch ex As Exception
                'the request could not be handed over through the file, carry on with this window
            End Try
            If ThisSessionHasInstance(currentProcess) Then
                ' A second process in the same session only hands its request over through the
                ' file and then ends right away, without showing its form.
                currentProcess.Kill()
            Else
                FileChangeDelegate = AddressOf FileChanged
                ProcessCommand(New Arguments(Command))
                moFileWatcher = New FileSystemWatcher(WatchPath, WatchFile)
                moFileWatcher.EnableRaisingEvents = True
            End If

        Catch ex As Exception

            'If an error occurs here it most like is because the application was triggered during setup, so ignore it,
            'we will have a chance to reinstall in a moment

        End Try

    End Sub

    'Checks if this session already has a Help Window opened
    Private Function ThisSessionHasInstance(ByVal CurrentProcess As Process) As Boolean

        Dim processes As Process() = Process.GetProcessesByName("BelviMex.Help")
        ' The current process is always in this list, so one entry means no other instance exists.
        If processes.Length > 1 Then
            For Each p As Process In processes
                ' Only a window in the same session counts, so each user session keeps its own
                ' help window.
                If (p.Id <> CurrentProcess.Id) And (p.SessionId = CurrentProcess.SessionId) Then
                    'same session but different process id
                    Return True
                End If
            Next
        End If
        Return False

    End Function

    'Gets the home page for this application and language
    Private Function GetHomePage() As String

        Try
            Return GetRootPath() + "/" + GetLanguageFolder() + "/" + HOMEPAGE
        Catch ex As Exception
            Return ""
        End Try

    End Function

    'Gets the help page given the applications and main window control ids
    Private Function GetHelpPage(ByVal Arguments As Arguments) As String

        Try
            Return GetRootPath() + "/" + GetLanguageFolder() + "/" + Arguments.Application + "/" + "index.htm?helpfile=" + Arguments.HelpFile
        Catch ex As Exception
            Return ""
        End Try

    End Function

    'The string that specifies the application and main window control used to show the help window is
    'stored in the current user application data folder, where a running help window picks it up
    Private Sub SaveCommand(ByVal CommandString As String)

        ' CreateText replaces the whole file, so only the latest request is kept.
        Dim oFileInfo As FileInfo = New FileInfo(WatchPath + "\" + WatchFile)
        Dim oStreamWriter As StreamWriter = oFileInfo.CreateText
        oStreamWriter.Write(CommandString)
        oStreamWriter.Close()

    End Sub

    'Reads the file on the application data path and extracts the application and main window id corresponding
    'to the last help requested by the user
    Private Function ReadCommand() As Arguments

        Dim oFileInfo As FileInfo = New FileInfo(WatchPath + "\" + WatchFile)
        Dim oStreamReader As StreamReader = oFileInfo.OpenText
        Dim result As Arguments
        ' Only the first line is read; an empty file yields empty arguments, which show the home
        ' page.
        If Not oStreamReader.EndOfStream Then
            result = New Arguments(oStreamReader.ReadLine)
        Else
            result = New Arguments("")
        End If
        oStreamReader.Close()
        Return result

    End Function

    'Displays the appropiate help page given the application and main window ids
    Private Sub ProcessCommand(ByVal Arguments As Arguments)

        Try
            Dim page As String
            If Arguments.Application = "" Then
                page = GetHomePage()
            Else
                page = GetHelpPage(Arguments)
            End If
            ' Web roots keep forward slashes, file roots get backslashes. For example
            ' "C:\Help/EN/index.htm" becomes "C:\Help\EN\index.htm".
            If page.StartsWith("http:", StringComparison.OrdinalIgnoreCase) OrElse page.StartsWith("https:", StringComparison.OrdinalIgnoreCase) Then
                page = page.Replace("\", "/")
            Else
                page = page.Replace("/", "\")
            End If
            Activate()
            ' Setting TopMost on and straight off raises the window above others without leaving
            ' it always on top.
            TopMost = True
            TopMost = False
            WebBrowser1.Navigate(page)
        Catch ex As Exception
        End Try

    End Sub

    'If the file has changed set the boolean flag to true so the UI part gets updated in the correct UI thread
    Private Sub moFileWatcher_Changed(ByVal sender As System.Object, ByVal e As System.IO.FileSystemEventArgs) Handles moFileWatcher.Changed

        ' One write can raise Changed several times; the flag folds them into a single navigation.
        mboolUpdateBrowser = True

    End Sub

    Private Sub FileChanged()

        ProcessCommand(ReadCommand)

    End Sub

    Private Sub OnBrowserNavigated(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserNavigatedEventArgs) Handles WebBrowser1.Navigated

        ' Buttons are only enabled here; the back and next handlers disable them again.
        If WebBrowser1.CanGoBack Then
            tsbPrevious.Enabled = True
        End If
        If WebBrowser1.CanGoForward Then
            tsbNext.Enabled = True
        End If

    End Sub

    Private Sub tsbNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNext.Click

        WebBrowser1.GoForward()
        If Not WebBrowser1.CanGoForward Then
            tsbNext.Enabled = False
        End If
        If Not tsbPrevious.Enabled Then
            tsbPrevious.Enabled = True
        End If

    End Sub

    Private Sub tsbPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrevious.Click

        WebBrowser1.GoBack()
        If Not WebBrowser1.CanGoBack Then
            tsbPrevious.Enabled = False
        End If
        If Not tsbNext.Enabled Then
            tsbNext.Enabled = True
        End If

    End Sub

    Private Sub WebBrowser1_NewWindow(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WebBrowser1.NewWindow

        ' Requests to open a new window are refused, so nothing opens outside this form.
        e.Cancel = True

    End Sub

    Private Sub tsbHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHome.Click

        Try
            WebBrowser1.Navigate(GetHomePage)
        Catch ex As Exception
            'this should never happen
        End Try

    End Sub

    'Reads the root path from the local machine registry, if absent it returns the default root path
    Private Function GetRootPath() As String

        Dim ROOTPATH As String = "RootPath"
        Try
            Using path As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(REGISTRYKEY)
                If path IsNot Nothing Then
                    ' A key without a RootPath value yields Nothing here, so ToString throws and the
                    ' default root is returned.
                    Return path.GetValue(ROOTPATH).ToString
                End If
            End Using
        Catch nullex As NullReferenceException
            'ignore... it means no root path key is present
        Catch ex As Exception
            'ignore... unexpected errors... return the default root path... unable to log and show errors
        End Try
        Return DEFAULTROOTPATH

    End Function

    'Gets the language folder for this machine... only english for now
    Private Function GetLanguageFolder() As String

        Return "EN"

    End Function

    'checks the flag to see if we need to update the browser UI
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If mboolUpdateBrowser Then
            'reset the flag first to avoid calling twice should the invocation delegate stalls for any reason
            mboolUpdateBrowser = False
            ' FileSystemWatcher raises Changed on a worker thread, while this tick runs on the UI
            ' thread. The browser is therefore only driven from here, up to one second
            ' (Timer1.Interval) after the write.
            Invoke(FileChangeDelegate)
        End If

    End Sub

    ''' <summary>
    ''' Parses a command string of the form "app=X&amp;file=Y"; any missing part stays "".
    ''' </summary>
    Private Class Arguments

        Public Application As String = ""
        Public HelpFile As String = ""
        Public Sub New(ByVal CommandString As String)

            If CommandString Is Nothing OrElse CommandString.Length = 0 Then
                Exit Sub
            End If
            ' Keys are matched without regard to case, and a repeated key keeps its last value.
            ' Only the text between the first and second '=' is kept, so a value containing '=' is
            ' cut short.
            For Each param As String In CommandString.Split("&"c)
                If param.Length > 0 Then
                    Dim data() As String = param.Split("="c)
                    If data.Length > 1 Then
                        Select Case data(0).ToUpper
                            Case "APP"
                                Application = data(1)
                            Case "FILE"
                                HelpFile = data(1)
                        End Select
                    End If
                End If
            Next

        End Sub

    End Class

    Private Delegate Sub ProcessFile()

End Class
