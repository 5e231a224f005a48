' Works out which hosted application is running from the name of the process's entry module.
' GetAppCode asks the runtime first and calls the native GetEntryAssembly helper only when that
' gives Nothing. When the name matches a known web host, it then checks ASP.NET application state.
' Any failure on that path ends in APP_UNDEFINED.
#Region " 'Options' and 'Imports' "

Option Explicit On
Option Strict Off

Imports System.IO
Imports System.Reflection
Imports System.Text

#End Region

Friend Class AppUtility

   ''' <summary>
   ''' Codes 1000 to 1016 run without gaps, 1030 to 1032 form a second range, and 9999 marks an
   ''' unrecognised host.
   ''' </summary>
   Friend Enum AppCode
      APP_IISPCSE = 1000
      APP_IISPCXE = 1001
      APP_IISPCEE = 1002
      APP_IISPCFE = 1003
      APP_IIGTSSE = 1004
      APP_IIMSASE = 1005
      APP_IIGSVR = 1006
      APP_IIDBM = 1007
      APP_IIIMP = 1008
      APP_IIMERGE = 1009
      APP_IINPMSE = 1010
      APP_IIOPCDC = 1011
      APP_IIRTIXX = 1012
      APP_IISYNSE = 1013
      APP_IILOCK = 1014
      APP_IIRESET = 1015
      APP_IISPCTRAN = 1016
      ' Start new range
      APP_PROVISION = 1030
      APP_PROFORMS = 1031
      APP_INSIGHT = 1032
      APP_UNDEFINED = 9999
   End Enum

   ''' <summary>
   ''' Only an ASP.NET host whose application state holds "TypedApplication" = "BelviMex.Web" yields
   ''' APP_INSIGHT. Every other host, and any exception, yields APP_UNDEFINED.
   ''' </summary>
   Friend Shared Function GetAppCode(ByRef AppName As String) As AppCode

      Try
         Dim currentAssembly As Assembly = System.Reflection.Assembly.GetEntryAssembly ' 2.0 (entry) or 4.0 (entry or current)
         Dim entryAssembly As String = String.Empty

         If currentAssembly IsNot Nothing Then ' 4.0 entry or 4.0 current or 2.0 current
            entryAssembly = currentAssembly.GetName().Name ' QEI, BelviMex.Web, DllHost, etc.
         Else ' 2.0 current or other
            entryAssembly = GetEntryAssembly() ' QEI = 4.0, QU = 2.0
            If String.IsNullOrEmpty(entryAssembly) Then
               Return AppCode.APP_UNDEFINED
            End If
         End If

         ' The labels carry the .exe extension, which is the form the native fallback builds from
         ' the module file name; GetName().Name gives a name without extension.
         Select Case entryAssembly
            ' WebDev.WebServer20.exe: misleading name when IIS Express is run via command line
            ' WebDev.WebServer40.exe: when IIS Express is run via command line
            Case "WebDev.WebServer20.exe", "WebDev.WebServer40.exe", "aspnet_wp.exe", "w3wp.exe"
               ' Outside a request HttpContext.Current is Nothing, so reading Application throws
               ' and the Catch below turns that into APP_UNDEFINED.
               Dim context As System.Web.HttpContext = System.Web.HttpContext.Current
               Dim app As System.Web.HttpApplicationState = context.Application

               If app.AllKeys.Contains("TypedApplication") Then
                  Dim typedApplication As String = app("TypedApplication")
                  If typedApplication = "BelviMex.Web" Then
                     Return AppCode.APP_INSIGHT
                  End If
               End If
         End Select

         Return AppCode.APP_UNDEFINED

      Catch ex As Exception
         Return AppCode.APP_UNDEFINED
      End Try

   End Function

#Region " Native Win32 API "

   ''' <summary>
   ''' Passing Nothing asks Windows for the handle of the executable that started the process.
   ''' </summary>
   Private Declare Function GetModuleHandle Lib "kernel32" Alias "GetModuleHandleW" (ByRef moduleName As String) As IntPtr

   ''' <summary>
   ''' Windows writes the path into the buffer and returns the count of characters copied, or 0 on
   ''' failure.
   ''' </summary>
   Private Declare Unicode Function GetModuleFileName Lib "kernel32" Alias "GetModuleFileNameW" (ByVal hModule As IntPtr, ByRef filename As String, ByVal size As Integer) As Integer

#End Region

   Private Shared Function GetEntryAssembly() As String
      Const filenameSize As Integer = 255

      ' Every early exit and the swallowed exception return this, which no Case label in
      ' GetAppCode matches.
      Dim entryAssembly As String = "Unknown"

      Try
         Dim hModuleEntry As IntPtr = GetModuleHandle(Nothing) ' Entry module is null
         If hModuleEntry.Equals(IntPtr.Zero) Then
            Return entryAssembly
         End If

         Dim filename As String = New String(vbNullChar, filenameSize)
         Dim length As Integer = GetModuleFileName(hModuleEntry, filename, CInt(filenameSize))
         If length = 0 Then
            Return entryAssembly
         End If

         Dim bytes As Byte() = System.Text.Encoding.Unicode.GetBytes(filename)
         ' Characters outside ASCII become the encoder's replacement character, one per Basic
         ' Multilingual Plane character, so length still marks the end of the path.
         bytes = System.Text.ASCIIEncoding.Convert(System.Text.Encoding.Unicode, System.Text.Encoding.ASCII, bytes, 0, bytes.Length)
         filename = System.Text.ASCIIEncoding.ASCII.GetString(bytes)

         If String.IsNullOrEmpty(filename) Then
            Return entryAssembly
         End If

         ' Example: for C:\Windows\System32\inetsrv\w3wp.exe the call returns 36, Substring(0, 36)
         ' drops the trailing nulls, and FileInfo.Name gives "w3wp.exe".
         filename = filename.Substring(0, length)
         Dim moduleFileInfo As New System.IO.FileInfo(filename)

         If moduleFileInfo Is Nothing Then
            Return entryAssembly
         End If

         entryAssembly = moduleFileInfo.Name()

      Catch ex As Exception
      End Try

      Return entryAssembly

   End Function

End Class
