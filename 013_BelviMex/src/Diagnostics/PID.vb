Imports System.Net
Imports System.Security.Principal

Namespace Diagnostics
    ''' <summary>
    ''' Process and user details of the running process, as the event log and the machine identity
    ''' record them.
    ''' </summary>
    Public Class PIDInfo
        Public Domain As String = ""
        Public User As String = ""
        Public Process As String = ""
        Public PID As Integer
        Public SID As String = ""
        Public MachineName As String = ""
        Public ClientName As String = ""
        Public ClientIPAddress As String = ""
    End Class

    ''' <summary>
    ''' Looks up the details of the current process. The client is the terminal-services client
    ''' when the process runs in such a session (CLIENTNAME), otherwise this machine.
    ''' </summary>
    Public Class PID
        Public Function GetCurrentPIDInfo() As PIDInfo
            Dim objInfo As New PIDInfo
            Dim objProcess As Process = Process.GetCurrentProcess()

            objInfo.PID = objProcess.Id
            objInfo.Process = objProcess.ProcessName
            objInfo.Domain = Environment.UserDomainName
            objInfo.User = Environment.UserName
            objInfo.MachineName = Environment.MachineName
            Try
                objInfo.SID = WindowsIdentity.GetCurrent().User.Value
            Catch ex As Exception
            End Try

            objInfo.ClientName = Environment.GetEnvironmentVariable("CLIENTNAME")
            If String.IsNullOrEmpty(objInfo.ClientName) OrElse objInfo.ClientName = "Console" Then objInfo.ClientName = objInfo.MachineName
            Try
                For Each objAddress As IPAddress In Dns.GetHostAddresses(objInfo.ClientName)
                    If objAddress.AddressFamily = Sockets.AddressFamily.InterNetwork Then
                        objInfo.ClientIPAddress = objAddress.ToString
                        Exit For
                    End If
                Next
            Catch ex As Exception
            End Try

            Return objInfo
        End Function
    End Class
End Namespace
