' **********************************************************************
'  Class         : ServiceUtility.vb
'  Parent class  : system.object
'
'  Description   : This class will handle some utility and status for 
'                  BelviMex services doing Start, Stop and operations
' **********************************************************************
Imports System.ServiceProcess

Namespace Utility
''' <summary>
''' All calls on one instance share a single ServiceController and retarget it by setting
''' ServiceName, so calls on the same instance must not overlap.
''' </summary>
Public Class ServiceUtility

  ''' <summary>
  ''' NotInstalled is also returned whenever the status cannot be read, not only for services that
  ''' are absent.
  ''' </summary>
  Enum ServiceStatus
    NotInstalled
    ContinuePending
    Paused
    PausePending
    Running
    StartPending
    Stopped
    StopPending
  End Enum

  ''' <summary>
  ''' These members are IDs only; the names handed to the service controller come from
  ''' GetServiceName.
  ''' </summary>
  Enum Services
    BelviMex_DMSService
    BelviMex_MessagingService
    BelviMex_MailService
    BelviMex_DataCollection
    BelviMex_SAPImportService
    BelviMex_eSPC_DataCollection
    BelviMex_IDEFService
    BelviMex_CorporateLicenseService
    BelviMex_ProductActivationService
  End Enum

  Private Class ServiceItem
    Public ServiceName As String
    Public State As ServiceStatus
    Public Service As ServiceController
  End Class

  Private moServiceController As New ServiceController

  ''' <summary>
  ''' Get the service name
  ''' </summary>
  ''' <param name="ServiceID"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function GetServiceName(ByVal ServiceID As Services) As String
    ' The returned text is what the controller is pointed at, so it must match the installed
    ' service. An unlisted ID gives an empty string.
    Select Case ServiceID
      Case Services.BelviMex_DMSService
        Return "BelviMex DMS Service"
      Case Services.BelviMex_MessagingService
        Return "BelviMex Message Service"
      Case Services.BelviMex_MailService
        Return "BelviMex Mail Service"
      Case Services.BelviMex_DataCollection
        Return "BelviMex ProFicient Data Collection Service"
      Case Services.BelviMex_SAPImportService
        Return "BelviMex SAP Importer"
      Case Services.BelviMex_eSPC_DataCollection
        Return "BelviMex eSPC Subgroup Data Collection Service"
      Case Services.BelviMex_IDEFService
        Return "BelviMex Enterprise Integration Service"
      Case Services.BelviMex_CorporateLicenseService
        Return "BelviMex Corporate License Service"
      Case Services.BelviMex_ProductActivationService
        Return "BelviMex Product Activation Service"
      Case Else
        Return ""
    End Select
  End Function

  ''' <summary>
  ''' Start a service.
  ''' </summary>
  ''' <param name="ServiceID">The ID of the service to start</param>
  ''' <param name="Wait">Wait for service to start</param>
  ''' <returns>Successful</returns>
  ''' <remarks></remarks>
  Public Function StartService(ByVal ServiceID As Services, Optional ByVal Wait As Boolean = True) As Boolean
    Dim lsSvc As String = GetServiceName(ServiceID)
    Return StartService(lsSvc, Wait)
  End Function

  ''' <summary>
  '''  Start a service.
  ''' </summary>
  ''' <param name="ServiceName">The name of the service to start</param>
  ''' <param name="Wait">Wait for service to start</param>
  ''' <returns>Succesful</returns>
  ''' <remarks></remarks>
  Public Function StartService(ByVal ServiceName As String, Optional ByVal Wait As Boolean = True) As Boolean
    Dim ltWaitInterval As TimeSpan

    Try
      moServiceController.ServiceName = ServiceName
      ' Start throws when the service is already running or cannot be found, so both cases return
      ' False.
      moServiceController.Start()

      ' With Wait False the result is True as soon as Start
      ' succeeds.
      If Wait Then
        ' wait a maximum of 20 seconds for a start.
        ltWaitInterval = New TimeSpan(0, 0, 0, 20)

        ' After 20 seconds WaitForStatus throws a timeout exception, which the Catch turns into
        ' False.
        moServiceController.WaitForStatus(ServiceControllerStatus.Running, ltWaitInterval)

        ' Status is read again by name, so a service that reached Running and then changed state
        ' gives False.
        If ServiceState(ServiceName) = ServiceStatus.Running Then
          Return True
        Else
          ' timed out!
          Return False
        End If
      End If
      Return True
    Catch excp As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Stop a service
  ''' </summary>
  ''' <param name="ServiceID">The ID of the service to stop</param>
  ''' <param name="Wait">Wait for service to stop</param>
  ''' <returns>Successful</returns>
  ''' <remarks></remarks>
  Public Function StopService(ByVal ServiceID As Services, Optional ByVal Wait As Boolean = True) As Boolean
    Dim lsSvc As String = GetServiceName(ServiceID)
    Return StopService(lsSvc, Wait)
  End Function

  ''' <summary>
  '''  Stop the service.
  ''' </summary>
  ''' <param name="ServiceName">The name of the service to stop</param>
  ''' <param name="Wait">Wait for service to stop</param>
  ''' <returns>Succesful</returns>
  ''' <remarks></remarks>
  Public Function StopService(ByVal ServiceName As String, Optional ByVal Wait As Boolean = True) As Boolean
    Dim ltWaitInterval As TimeSpan

    Try
      moServiceController.ServiceName = ServiceName
      ' Stop throws when the service is not running or cannot be found, so both cases return
      ' False.
      moServiceController.Stop()

      If Wait Then
        ' wait a maximum of 20 seconds for a stop.
        ltWaitInterval = New TimeSpan(0, 0, 0, 20)

        moServiceController.WaitForStatus(ServiceControllerStatus.Stopped, ltWaitInterval)

        If ServiceState(ServiceName) = ServiceStatus.Stopped Then
          Return True
        Else
          ' timed out!
          Return False
        End If
      End If
      Return True

    Catch excp As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Get the current service status
  ''' </summary>
  ''' <param name="ServiceName"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function ServiceState(ByVal ServiceName As String) As ServiceStatus
    moServiceController.ServiceName = ServiceName

    Try
      ' Status is read at this moment for the service just assigned, and any exception maps to
      ' NotInstalled.
      Select Case moServiceController.Status
        Case ServiceControllerStatus.ContinuePending
          Return ServiceStatus.ContinuePending
        Case ServiceControllerStatus.Paused
          Return ServiceStatus.Paused
        Case ServiceControllerStatus.PausePending
          Return ServiceStatus.PausePending
        Case ServiceControllerStatus.Running
          Return ServiceStatus.Running
        Case ServiceControllerStatus.StartPending
          Return ServiceStatus.StartPending
        Case ServiceControllerStatus.Stopped
          Return ServiceStatus.Stopped
        Case ServiceControllerStatus.StopPending
          Return ServiceStatus.StopPending
        Case Else
          Return ServiceStatus.NotInstalled
      End Select
    Catch ex As Exception
      Return ServiceStatus.NotInstalled
    End Try
  End Function

  ''' <summary>
  ''' Get the current service status
  ''' </summary>
  ''' <param name="ServiceID"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function ServiceState(ByVal ServiceID As Services) As ServiceStatus
    Dim lsSvc As String = GetServiceName(ServiceID)
    Return ServiceState(lsSvc)
  End Function

  ''' <summary>
  ''' Helper function to test is running
  ''' </summary>
  ''' <param name="ServiceID"></param>
  ''' <returns>boolean Running</returns>
  ''' <remarks></remarks>
  Public Function IsRunning(ByVal ServiceID As Services) As Boolean
    Dim lsSvc As String = GetServiceName(ServiceID)
    If ServiceState(ServiceID) = ServiceStatus.Running Then
      Return True
    Else
      Return False
    End If
  End Function

  ''' <summary>
  ''' Helper function to test is running
  ''' </summary>
  ''' <param name="ServiceName"></param>
  ''' <returns>boolean Running</returns>
  ''' <remarks></remarks>
  Public Function IsRunning(ByVal ServiceName As String) As Boolean
    If ServiceState(ServiceName) = ServiceStatus.Running Then
      Return True
    Else
      Return False
    End If
  End Function

End Class
End Namespace
