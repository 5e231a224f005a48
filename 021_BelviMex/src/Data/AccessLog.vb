Imports System.Reflection
Imports BelviMex.Diagnostics

Namespace Data

    Public Enum AccessLogFailureCode
        BadPassword
        LockedAccount
        RetryExceeded
        DeadAccount
        ConnectionFailed
    End Enum

    Public Enum AccessLogSuccessCode
        SignIn
    End Enum

    ''' <summary>
    ''' The audit of sign-ins the policy asks for (log of user access, log of access violations),
    ''' written to the event log for the account being checked.
    ''' </summary>
    Public Class AccessLog

        ''' <summary>
        ''' Private so the class is used only through its shared members.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Both switches default to False, so nothing is written until the policy code turns them
        ''' on.
        ''' </summary>
        Public Shared Property LogAccessEnabled As Boolean
        Public Shared Property LogFailureEnabled As Boolean
        Public Shared Property Database As DBSupport.IDatastoreDatabase
        ''' <summary>
        ''' SignInName and EmployeeID are shared by the whole process and appended to every message,
        ''' so they must be set to the account being checked before LogFailure or LogSuccess runs.
        ''' </summary>
        Public Shared Property SignInName As String
        Public Shared Property EmployeeID As Integer

        Public Shared Sub LogFailure(ByVal code As AccessLogFailureCode)
            If LogFailureEnabled Then
                Write(EventLogger.EventSeverity.Warning, "Sign-in failed (" & code.ToString() & ")")
            End If
        End Sub

        Public Shared Sub LogSuccess(ByVal code As AccessLogSuccessCode)
            If LogAccessEnabled Then
                Write(EventLogger.EventSeverity.Information, "Sign-in succeeded (" & code.ToString() & ")")
            End If
        End Sub

        Private Shared Sub Write(ByVal severity As EventLogger.EventSeverity, ByVal message As String)
            ' A logger named after the executing assembly is made for each entry and disposed
            ' right after writing it.
            Using logger As New EventLogger(Assembly.GetExecutingAssembly.GetName.Name)
                logger.LogEvent(severity, message & ": " & SignInName & " [" & EmployeeID & "]", True)
            End Using
        End Sub

    End Class

End Namespace
