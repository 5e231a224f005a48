Imports System.IO

Namespace Utility

    ''' <summary>
    ''' Resolves the Windows special folders (by their CSIDL numbers) and the BelviMex folders that
    ''' Tokens and AppSettings name. A BelviMex folder can be set in the PATHS section of the
    ''' settings store (local machine); otherwise it lies under the BelviMex International folder
    ''' that FileUtilities.GetSpecialDirectory gives.
    ''' </summary>
    Public Class SpecialFolder

        ''' <summary>
        ''' Values are the Windows CSIDL numbers, which are also the values of
        ''' Environment.SpecialFolder.
        ''' </summary>
        Public Enum SpecialWindowsFolders
            CSIDL_PROGRAMS = &H2
            CSIDL_PERSONAL = &H5
            CSIDL_FAVORITES = &H6
            CSIDL_STARTUP = &H7
            CSIDL_RECENT = &H8
            CSIDL_SENDTO = &H9
            CSIDL_STARTMENU = &HB
            CSIDL_MYMUSIC = &HD
            CSIDL_MYVIDEO = &HE
            CSIDL_DESKTOPDIRECTORY = &H10
            CSIDL_FONTS = &H14
            CSIDL_COMMON_STARTMENU = &H16
            CSIDL_COMMON_PROGRAMS = &H17
            CSIDL_COMMON_STARTUP = &H18
            CSIDL_COMMON_DESKTOPDIRECTORY = &H19
            CSIDL_APPDATA = &H1A
            CSIDL_LOCAL_APPDATA = &H1C
            CSIDL_COMMON_FAVORITES = &H1F
            CSIDL_INTERNET_CACHE = &H20
            CSIDL_COOKIES = &H21
            CSIDL_HISTORY = &H22
            CSIDL_COMMON_APPDATA = &H23
            CSIDL_WINDOWS = &H24
            CSIDL_SYSTEM = &H25
            CSIDL_PROGRAM_FILES = &H26
            CSIDL_MYPICTURES = &H27
            CSIDL_PROGRAM_FILESX86 = &H2A
            CSIDL_PROGRAM_FILES_COMMON = &H2B
            CSIDL_COMMON_TEMPLATES = &H2D
            CSIDL_COMMON_DOCUMENTS = &H2E
            CSIDL_COMMON_ADMINTOOLS = &H2F
            CSIDL_ADMINTOOLS = &H30
            CSIDL_COMMON_MUSIC = &H35
            CSIDL_COMMON_PICTURES = &H36
            CSIDL_COMMON_VIDEO = &H37
        End Enum

        ''' <summary>
        ''' Member names after INI_PATHS_ are the value names in the PATHS section.
        ''' </summary>
        Public Enum SpecialBelviMexFolders
            INI_PATHS_GraphicsFolder
            INI_PATHS_LanguageFolder
            INI_PATHS_LicenseFolder
            INI_PATHS_TemplatesFolder
            INI_PATHS_ToolbarFolder
            INI_PATHS_DMS
            INI_PATHS_Mail
            INI_PATHS_DCS
            INI_PATHS_EIS
            INI_PATHS_LocalFolder
            INI_PATHS_SharedFolder
            INI_PATHS_SERVICE_LocalFolder
            INI_PATHS_SERVICE_SharedFolder
            INI_PATHS_Local_NoMapped
            INI_PATHS_Shared_NoMapped
            INI_PATHS_Public_NoMapped
        End Enum

        ''' <summary>
        ''' The folder path, or "" where the system has no such folder.
        ''' </summary>
        Public Shared Function [Get](ByVal Folder As SpecialWindowsFolders) As String
            Return System.Environment.GetFolderPath(CType(Folder, System.Environment.SpecialFolder))
        End Function

        Public Shared Function [Get](ByVal Folder As SpecialBelviMexFolders) As String
            Dim strBase As String = ""
            Dim strDefault As String = ""
            FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, strBase)

            Select Case Folder
                Case SpecialBelviMexFolders.INI_PATHS_GraphicsFolder
                    strDefault = Path.Combine(strBase, "Graphics")
                Case SpecialBelviMexFolders.INI_PATHS_LanguageFolder
                    strDefault = Path.Combine(strBase, "Language")
                Case SpecialBelviMexFolders.INI_PATHS_LicenseFolder
                    strDefault = Path.Combine(strBase, "License")
                Case SpecialBelviMexFolders.INI_PATHS_TemplatesFolder
                    strDefault = Path.Combine(strBase, "Templates")
                Case SpecialBelviMexFolders.INI_PATHS_ToolbarFolder
                    strDefault = Path.Combine(strBase, "Toolbar")
                Case SpecialBelviMexFolders.INI_PATHS_DMS
                    FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex_DMS, strDefault)
                Case SpecialBelviMexFolders.INI_PATHS_Mail
                    FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex_Mail, strDefault)
                Case SpecialBelviMexFolders.INI_PATHS_DCS
                    FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex_DMSDCS, strDefault)
                Case SpecialBelviMexFolders.INI_PATHS_EIS
                    strDefault = Path.Combine(strBase, "EIS")
                Case Else
                    ' The local, shared and public settings folders (service and unmapped ones
                    ' alike) default to the folder the settings store writes to.
                    strDefault = Path.Combine(strBase, "Settings")
            End Select

            Dim strName As String = [Enum].GetName(GetType(SpecialBelviMexFolders), Folder).Substring("INI_PATHS_".Length)
            Return INI.IniFile.GetValue(Of String)(INI.HiveConstants.LocalMachine, "PATHS", strName, strDefault)
        End Function

    End Class

End Namespace
