Imports System.IO
Imports System.Xml
Imports BelviMex.Utility

Namespace Diagnostics
''' <summary>
''' Compares the installed files against a release version description (RVD) file and reports
''' the files that differ. An RVD file lists the expected files:
''' &lt;Files&gt;&lt;File Name="a.dll" Path="%PROGRAM_FILES%\..." Version="1.2.0.3" Size="1024"
''' CreatedOn="2010-01-01T00:00:00" ModifiedOn="2010-01-01T00:00:00" MaxDateDifference="2"/&gt;&lt;/Files&gt;
''' Version, dates and MaxDateDifference (seconds) may be left out; Path may hold tokens.
''' </summary>
Public Class Comparator

    Public Enum RVDFSourceConstants
        ''' <summary>Client.rvd in the client installation folder (or this assembly's folder).</summary>
        rvdfsc_Client
        ''' <summary>Server.rvd in the eSPC updates folder.</summary>
        rvdfsc_Server
    End Enum

    Public Enum CompareResultConstants
        crc_Match
        crc_Mismatch
        crc_InvalidRVDFile
    End Enum

    Private moFiles As New Files

    ''' <summary>
    ''' Reads the RVD file (RVDFile, or the source's default one when blank) and compares each
    ''' listed file with the one on disk.
    ''' </summary>
    Public Function Compare(ByVal Source As RVDFSourceConstants, ByVal RVDFile As String) As CompareResultConstants
        moFiles.Clear()
        If String.IsNullOrEmpty(RVDFile) Then RVDFile = DefaultRVDFile(Source)

        Dim xmlDoc As New XmlDocument
        Try
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(RVDFile)
            For Each xmlFile As XmlElement In xmlDoc.SelectNodes("/Files/File")
                moFiles.Add(xmlFile.GetAttribute("Name"), _
                            Tokens.Resolve(xmlFile.GetAttribute("Path")), _
                            xmlFile.GetAttribute("Version"), _
                            CInt(Val(xmlFile.GetAttribute("Size"))), _
                            ReadDate(xmlFile.GetAttribute("CreatedOn")), _
                            ReadDate(xmlFile.GetAttribute("ModifiedOn")), _
                            CInt(Val(xmlFile.GetAttribute("MaxDateDifference"))))
            Next
        Catch ex As Exception
            moFiles.Clear()
            Return CompareResultConstants.crc_InvalidRVDFile
        End Try

        Dim boolProblem As Boolean = False
        For Each oFile As File In moFiles
            oFile.Representation = File.FileRepresentationTypeConstants.frtc_Expected
            Dim strFullPath As String = oFile.FullPath
            Dim strPath As String = oFile.Path
            oFile.Representation = File.FileRepresentationTypeConstants.frtc_Actual
            oFile.Path = strPath
            oFile.LocalFileExists = strFullPath.Length > 0 AndAlso IO.File.Exists(strFullPath)
            oFile.Version = ""
            If oFile.LocalFileExists Then
                Dim fiFile As New FileInfo(strFullPath)
                oFile.Size = fiFile.Length
                oFile.CreatedOn = fiFile.CreationTime
                oFile.ModifiedOn = fiFile.LastWriteTime
                Dim strVersion As String = FileVersionInfo.GetVersionInfo(strFullPath).FileVersion
                If strVersion IsNot Nothing Then oFile.Version = strVersion.Trim
                If oFile.HasProblem() Then oFile.ErrorString = "File differs from the release description"
            Else
                oFile.ErrorString = "Local file missing"
            End If
            If Not oFile.LocalFileExists OrElse oFile.HasProblem() Then boolProblem = True
        Next

        If boolProblem Then Return CompareResultConstants.crc_Mismatch
        Return CompareResultConstants.crc_Match
    End Function

    ''' <summary>The files of the last comparison that differ, as a FileDetails element.</summary>
    Public ReadOnly Property XML() As String
        Get
            Return moFiles.GetAllFileDetailsXML()
        End Get
    End Property

    Private Function DefaultRVDFile(ByVal Source As RVDFSourceConstants) As String
        Dim strFolder As String = ""
        If Source = RVDFSourceConstants.rvdfsc_Server Then
            FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_eSPC_Updates, strFolder)
            Return Path.Combine(strFolder, "Server.rvd")
        End If
        If Not FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_eSPC_Client_Install, strFolder) Then
            strFolder = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        End If
        Return Path.Combine(strFolder, "Client.rvd")
    End Function

    Private Function ReadDate(ByVal Value As String) As Date
        If Value.Length = 0 Then Return Date.MinValue
        Return XmlConvert.ToDateTime(Value, XmlDateTimeSerializationMode.Local)
    End Function

End Class
End Namespace
