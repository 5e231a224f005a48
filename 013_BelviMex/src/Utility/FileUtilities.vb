' Resolves named application and Windows folders to absolute paths. GetSpecialDirectory maps each
' SpecialDirectoryConstant to a folder built from an Environment special folder, a registry value,
' or the shared documents location read by GetKey. It hands the folder back through its ByRef
' argument, with a Boolean for success. Path.Combine adds no trailing "\", so callers append one
' before adding a file name. EnsureFolderExists creates a folder, together with any missing
' parents, when it is absent.
Imports System
Imports System.IO
Imports System.Security.AccessControl

Imports BelviMex.Diagnostics


Imports BelviMex.Utility
Imports BelviMex.Utility.Registry

Namespace Utility

	''' <summary>
	''' Holds only shared helpers; the public constructor does nothing.
	''' </summary>
	<System.ComponentModel.Description("some custom desctription for FileUtilities")> _
	Public Class FileUtilities

      Public Sub New()
      End Sub

      ''' <summary>
      ''' Directory.CreateDirectory also creates every missing parent, e.g. all of "C:\A\B\C" when
      ''' only "C:\A" exists.
      ''' </summary>
      Public Shared Sub EnsureFolderExists(ByVal FolderPath As String)

         If Directory.Exists(FolderPath) = False Then
            Directory.CreateDirectory(FolderPath)
         End If
      End Sub


      ''' <summary>
      ''' Every member has its own case in GetSpecialDirectory, so Case Else is reached only by an
      ''' integer cast outside this set.
      ''' </summary>
      Public Enum SpecialDirectoryConstant
         ' --- BelviMex Folders
         sdc_BelviMex
         sdc_eSPC
         sdc_eSPC_Updates
         sdc_eSPC_Images
         sdc_eSPC_SPC_Projects
         sdc_eSPC_Client_Install
         sdc_BelviMex_DMS
         sdc_BelviMex_Mail
         sdc_BelviMex_Diagnostics
         sdc_BelviMex_Messaging
         sdc_BelviMex_SharedDocuments
         sdc_BelviMex_SharedDocumentsBelviMex
         sdc_BelviMex_DMSDCS

         ' --- Windows Special Folders
         sdc_ProgramFiles
         sdc_ProgramFiles_CommonFiles

         sdc_Windows
         sdc_System
      End Enum

      ''' <summary>
      ''' Returns True and sets Path when the folder can be named. It returns False either for a
      ''' blank client install path, leaving Path as passed in, or for an unknown value, setting
      ''' Path to "".
      ''' </summary>
      Public Shared Function GetSpecialDirectory(ByVal SpecialDirectory As SpecialDirectoryConstant, ByRef Path As String) As Boolean

         Dim lstrApplicationData As String
         Dim lstrCommonAppData As String


         ' Computed up front for every case; it also serves as the fallback value for the client
         ' install registry lookup.
         lstrApplicationData = BelviMex.Utility.FileUtilities.AllUsersApplicationData()

         Select Case SpecialDirectory

            Case SpecialDirectoryConstant.sdc_BelviMex
               ' Most folders sit under CommonApplicationData, for example
               ' "C:\ProgramData\BelviMex International\eSPC".
               Path = IO.Path.Combine(lstrApplicationData, "BelviMex International")
               Return True

            Case SpecialDirectoryConstant.sdc_eSPC
               Path = IO.Path.Combine(lstrApplicationData, "BelviMex International\eSPC")
               Return True

            Case SpecialDirectoryConstant.sdc_eSPC_Updates
               Path = IO.Path.Combine(lstrApplicationData, "BelviMex International\eSPC\Updates")
               Return True

            Case SpecialDirectoryConstant.sdc_eSPC_Images
               Path = IO.Path.Combine(lstrApplicationData, "BelviMex International\eSPC\Images")
               Return True

            Case SpecialDirectoryConstant.sdc_eSPC_SPC_Projects
               Path = IO.Path.Combine(lstrApplicationData, "BelviMex International\eSPC\SPC Projects")
               Return True

            Case SpecialDirectoryConstant.sdc_BelviMex_DMS
               Path = IO.Path.Combine(lstrApplicationData, "BelviMex International\DMS")
               Return True

            Case SpecialDirectoryConstant.sdc_BelviMex_Mail
               Path = IO.Path.Combine(lstrApplicationData, "BelviMex International\MailSystem")
               Return True

            Case SpecialDirectoryConstant.sdc_BelviMex_Diagnostics
               Path = IO.Path.Combine(lstrApplicationData, "BelviMex International\Diagnostics")
               Return True

            Case SpecialDirectoryConstant.sdc_BelviMex_Messaging
               Path = IO.Path.Combine(lstrApplicationData, "BelviMex International\Messaging")
               Return True

            Case SpecialDirectoryConstant.sdc_BelviMex_DMSDCS
               Path = IO.Path.Combine(lstrApplicationData, "BelviMex International\ProFicient\DMSDCS")
               Return True

            Case SpecialDirectoryConstant.sdc_ProgramFiles
               ' The variable is reused here for Program Files, e.g. "C:\Program Files\BelviMex
               ' International"; a 32-bit process on 64-bit Windows gets the x86 folder.
               lstrCommonAppData = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
               Path = IO.Path.Combine(lstrCommonAppData, "BelviMex International")
               Return True

            Case SpecialDirectoryConstant.sdc_ProgramFiles_CommonFiles
               ' --- Call this the path to Program Files\Common Files.
               lstrCommonAppData = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles)
               Path = IO.Path.Combine(lstrCommonAppData, "BelviMex International")
               Return True

            Case SpecialDirectoryConstant.sdc_Windows
               lstrCommonAppData = System.Environment.GetFolderPath(Environment.SpecialFolder.System)
               ' The Windows folder is taken as the parent of the system folder, so
               ' "C:\Windows\System32" gives "C:\Windows".
               Dim oDirectory As New DirectoryInfo(lstrCommonAppData)
               oDirectory = oDirectory.Parent
               Path = oDirectory.FullName
               Return True

            Case SpecialDirectoryConstant.sdc_System
               Path = System.Environment.GetFolderPath(Environment.SpecialFolder.System)
               Return True

            Case SpecialDirectoryConstant.sdc_eSPC_Client_Install
               ' Reads "ClientInstallPath" under "eSPC" in the local machine hive, with
               ' lstrApplicationData as the fallback. Only a non-blank result is passed through
               ' Tokens.Resolve.
               lstrCommonAppData = Registry.GetValue(Of String)(Registry.HiveConstants.LocalMachine, "eSPC", "ClientInstallPath", lstrApplicationData)
               If lstrCommonAppData.Trim().Length > 0 Then
                  Path = Tokens.Resolve(lstrCommonAppData)
                  Return True
               Else
                  Return False
               End If

            Case SpecialDirectoryConstant.sdc_BelviMex_SharedDocuments
               Path = Tokens.Resolve(BelviMex.Utility.FileUtilities.SharedDocuments())
               Return True

            Case SpecialDirectoryConstant.sdc_BelviMex_SharedDocumentsBelviMex
               ' SharedDocuments returns "" when the registry value is absent, in which case this
               ' combines to the relative path "BelviMex International".
               Path = Tokens.Resolve(IO.Path.Combine(BelviMex.Utility.FileUtilities.SharedDocuments(), "BelviMex International"))
               Return True


            Case Else
               Path = ""
               Return False

         End Select
      End Function
#Region " Special Folders "
      Private Shared Function AllUsersApplicationData() As String
         Return System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
      End Function
      Private Shared Function SharedDocuments() As String
         ' Reads "Common Documents" from the machine-wide Explorer Shell Folders key, with "" as
         ' the default.
         Return GetKey(Utility.FileUtilities.HiveTypes.HKLM, "Common Documents")
      End Function
      ''' <summary>
      ''' Opens the Shell Folders key for HKLM and HKCU, or the CurrentVersion key for HKLMPGM, and
      ''' returns the named value as text. A missing value gives DefaultValue. A missing key leaves
      ''' oKey Nothing, so GetValue throws and the Catch also returns DefaultValue.
      ''' </summary>
      Private Shared Function GetKey(ByVal HiveType As HiveTypes, ByVal KeyName As String, Optional ByVal DefaultValue As String = "") As String
         Dim oHive As Microsoft.Win32.RegistryKey = Nothing
         Dim oKey As Microsoft.Win32.RegistryKey = Nothing

         Select Case HiveType
            Case HiveTypes.HKLM
               oHive = Microsoft.Win32.Registry.LocalMachine
            Case HiveTypes.HKCU
               oHive = Microsoft.Win32.Registry.CurrentUser
            Case Else
               oHive = Microsoft.Win32.Registry.LocalMachine
         End Select

         Try

            Select Case HiveType
               Case HiveTypes.HKCU
                  oKey = oHive.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders")

               Case HiveTypes.HKLM
                  oKey = oHive.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders")

               Case Else
                  oKey = oHive.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion")
            End Select
            Dim lobjTemp As Object = oKey.GetValue(KeyName)
            If lobjTemp Is Nothing Then lobjTemp = DefaultValue

            Return lobjTemp.ToString()

         Catch ex As Exception
            Return DefaultValue

         Finally
            ' Each Close has its own empty Catch, so closing a Nothing key can neither skip the
            ' hive close nor replace the return value.
            Try
               oKey.Close()
            Catch ex As Exception

            End Try
            Try
               oHive.Close()
            Catch ex As Exception

            End Try
         End Try

      End Function

      Private Enum HiveTypes As Integer
         HKLM = 0
         HKCU = 1
         ''' <summary>
         ''' Uses the local machine hive like HKLM, but reads from the CurrentVersion key.
         ''' </summary>
         HKLMPGM = 2
      End Enum

#End Region

	End Class

End Namespace
