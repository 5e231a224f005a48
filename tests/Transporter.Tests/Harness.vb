Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Windows.Forms
Imports BelviMex.IDEF.Transporter

''' <summary>
''' Drives the program's main window through its own handlers and passes, the way its menus and
''' timers call them.
''' </summary>
Friend Class Transporter
    Implements IDisposable

    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Public ReadOnly Form As frmMain

    ''' <summary>Shows the window, as the program's start does under Mono, in an application-data folder of its own.</summary>
    Public Sub New(ByVal AppData As String)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", AppData)
        Form = New frmMain
        Form.Show()
    End Sub

    Public Function Invoke(ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Return GetType(frmMain).GetMethod(Name, Flags).Invoke(Form, Args)
    End Function

    Public Function Value(ByVal Name As String) As Object
        Dim oField As FieldInfo = GetType(frmMain).GetField(Name, Flags)
        If oField Is Nothing Then oField = GetType(frmMain).GetField("_" & Name, Flags)
        Return oField.GetValue(Form)
    End Function

    ''' <summary>One tick of the window's action timer, which applies the pending action.</summary>
    Public Sub Tick()
        Invoke("Timer1_Tick", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>Stops the background timer, so that the test runs the passes itself.</summary>
    Public Sub Started()
        ' A pass already under way restarts the timer as it ends; with this interval the timer
        ' does not come back, so the test's own calls are the only passes.
        CType(Value("moSystemTimer"), Timers.Timer).Interval = Integer.MaxValue
        CType(Value("moSystemTimer"), Timers.Timer).Stop()
        Tick()
    End Sub

    Public ReadOnly Property Folder() As String
        Get
            Return CStr(Value("mstrFolder"))
        End Get
    End Property

    Public Function ErrorCode(ByVal Name As String) As Object
        Return [Enum].Parse(GetType(frmMain).GetNestedType("ErrorCodes", Flags), Name)
    End Function

    ''' <summary>The logged errors as "code|configuration|file".</summary>
    Public Function Errors() As List(Of String)
        Dim oList As New List(Of String)
        For Each oError As Object In CType(Value("moErrors"), Microsoft.VisualBasic.Collection)
            Dim t As Type = oError.GetType
            oList.Add(t.GetProperty("ErrorCode").GetValue(oError).ToString & "|" & _
                CStr(t.GetProperty("ConfigurationName").GetValue(oError)) & "|" & _
                CStr(t.GetProperty("FileName").GetValue(oError)))
        Next
        Return oList
    End Function

    Public Function Control(Of T As Windows.Forms.Control)(ByVal Name As String) As T
        Return CType(Form.Controls.Find(Name, True)(0), T)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            CType(Value("moSystemTimer"), Timers.Timer).Interval = Integer.MaxValue
            CType(Value("moSystemTimer"), Timers.Timer).Stop()
            CType(Value("moFileWatcher"), FileSystemWatcher).EnableRaisingEvents = False
        Catch ex As Exception
        End Try
        Form.Dispose()
    End Sub

    ''' <summary>
    ''' Runs Body, which opens a modal window, and hands that window to Answer once it shows.
    ''' Answer's failures are raised after Body returns.
    ''' </summary>
    Public Shared Sub WithDialog(ByVal Answer As Action(Of Form), ByVal Body As Action)
        Dim oBefore As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim oTimer As New Windows.Forms.Timer With {.Interval = 300}
        Dim oShown As Form = Nothing
        Dim oFailure As Exception = Nothing

        AddHandler oTimer.Tick, _
            Sub()
                For Each oForm As Form In Application.OpenForms
                    If oBefore.Contains(oForm) OrElse Not oForm.Visible Then Continue For
                    oTimer.Stop()
                    oShown = oForm
                    Try
                        Answer(oForm)
                    Catch ex As Exception
                        oFailure = ex
                        oForm.Close()
                    End Try
                    Exit For
                Next
            End Sub
        oTimer.Start()
        Try
            Body()
        Finally
            oTimer.Stop()
            oTimer.Dispose()
        End Try
        If oFailure IsNot Nothing Then Throw New Exception("In " & oShown.Text & ": " & oFailure.Message, oFailure)
        If oShown Is Nothing Then Throw New Exception("No window opened.")
    End Sub

    ''' <summary>Presses the button of a message box or dialog that gives Result.</summary>
    Public Shared Sub Press(ByVal Window As Form, ByVal Result As DialogResult)
        For Each oButton As Button In Descendants(Window).OfType(Of Button)()
            If oButton.DialogResult = Result OrElse oButton.Text.Replace("&", "") = Result.ToString Then
                oButton.PerformClick()
                Return
            End If
        Next
        Throw New Exception("No " & Result.ToString & " button.")
    End Sub

    Public Shared Function Descendants(ByVal Parent As Windows.Forms.Control) As List(Of Windows.Forms.Control)
        Dim oList As New List(Of Windows.Forms.Control)
        For Each oChild As Windows.Forms.Control In Parent.Controls
            oList.Add(oChild)
            oList.AddRange(Descendants(oChild))
        Next
        Return oList
    End Function
End Class

''' <summary>An HTTP listener on 127.0.0.1 that keeps each POST body it receives.</summary>
Friend Class Listener
    Implements IDisposable

    ' A plain HTTP receiver on 127.0.0.1: it keeps each request body and answers 200.
    Public ReadOnly Address As String
    Public ReadOnly Bodies As New List(Of String)
    Private ReadOnly moListener As New Sockets.TcpListener(IPAddress.Loopback, 0)

    Public Sub New()
        moListener.Start()
        Address = "http://127.0.0.1:" & CType(moListener.LocalEndpoint, IPEndPoint).Port & "/eis/"
        Dim oThread As New Threading.Thread(AddressOf Receive) With {.IsBackground = True}
        oThread.Start()
    End Sub

    Public Shared Function FreePort() As Integer
        Dim oPort As New Sockets.TcpListener(IPAddress.Loopback, 0)
        oPort.Start()
        FreePort = CType(oPort.LocalEndpoint, IPEndPoint).Port
        oPort.Stop()
    End Function

    Private Sub Receive()
        Do
            Try
                Using oClient As Sockets.TcpClient = moListener.AcceptTcpClient(), oStream As Sockets.NetworkStream = oClient.GetStream()
                    Dim oHeader As New List(Of Byte)
                    Do Until oHeader.Count >= 4 AndAlso oHeader(oHeader.Count - 4) = 13 AndAlso oHeader(oHeader.Count - 3) = 10 _
                        AndAlso oHeader(oHeader.Count - 2) = 13 AndAlso oHeader(oHeader.Count - 1) = 10
                        oHeader.Add(CByte(oStream.ReadByte()))
                    Loop
                    Dim strHeader As String = Text.Encoding.ASCII.GetString(oHeader.ToArray)
                    Dim oLength As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(strHeader, "Content-Length:\s*(\d+)", Text.RegularExpressions.RegexOptions.IgnoreCase)
                    Dim bytBody(If(oLength.Success, CInt(oLength.Groups(1).Value), 0) - 1) As Byte
                    Dim intRead As Integer = 0
                    Do While intRead < bytBody.Length
                        intRead += oStream.Read(bytBody, intRead, bytBody.Length - intRead)
                    Loop
                    SyncLock Bodies
                        Bodies.Add(Text.Encoding.UTF8.GetString(bytBody))
                    End SyncLock
                    Dim bytAnswer() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: 0" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                    oStream.Write(bytAnswer, 0, bytAnswer.Length)
                End Using
            Catch ex As Exception
                Return
            End Try
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        moListener.Stop()
    End Sub
End Class
