' Holds one file path split into folder, file name and extension, and works out where the path
' lives: a UNC path, a local fixed drive, a mapped network drive or removable media. Assigning
' FullPath, or any part through its setter, reparses the whole string and reruns drive detection,
' so the folder, name, extension and flags describe the last path set. A path can also come from a
' DSN name, looked up under the ODBC registry keys, or from the license entry in BELVIMEX.INI.
' IsPathWritable probes the folder by writing, reading back and deleting a temporary file, and
' each step is written to the event logger.
Imports System
Imports System.IO
Imports System.IO.Pipes

Imports Microsoft.Win32

Namespace Utility

   Public Class FilePath

      ''' <summary>
      ''' Every parse, probe and registry lookup logs here, under the component name set in the
      ''' constructor.
      ''' </summary>
      Dim moEventLogger As BelviMex.Diagnostics.EventLogger

      ''' <summary>
      ''' Raw string last passed to the FullPath setter. IsFilePresent and DetermineMapping read it,
      ''' while the FullPath getter rebuilds its value from the parts.
      ''' </summary>
      Dim mstrFullPath As String
      Dim mstrFileName As String
      ''' <summary>
      ''' Folder part, which ends in "\" whenever it is non-empty, because SetFullPath joins it
      ''' straight to the file name.
      ''' </summary>
      Dim mstrFilePath As String
      ''' <summary>
      ''' Stored without its leading dot, e.g. "txt"; "" means the file has no extension.
      ''' </summary>
      Dim mstrExtension As String
      ''' <summary>
      ''' Set by DetermineMapping from the first character of an "X:" path, and left "" for UNC and
      ''' relative paths.
      ''' </summary>
      Dim mstrDriveLetter As String

      Dim mstrDSNName As String
      Dim mstrDSNPath As String

      ''' <summary>
      ''' Registry path under HKEY_LOCAL_MACHINE where each DSN has its own subkey; GetDSNList reads
      ''' the list subkey named below it.
      ''' </summary>
      Dim mstrBaseKey As String = "SOFTWARE\ODBC\ODBC.INI"
      Dim mstrDataSourceKey As String = "ODBC Data Sources"

      ''' <summary>
      ''' At most one of the three flags is True at a time, because DetermineMapping and Clear
      ''' always set all three together.
      ''' </summary>
      Dim mblnUNCPath As Boolean
      Dim mblnMappedDrive As Boolean
      Dim mblnRemovable As Boolean


      ''' <summary>
      ''' Starts with every part empty and every flag False, so an unset path reports as service
      ''' capable.
      ''' </summary>
      Public Sub New()
         Me.moEventLogger = New Diagnostics.EventLogger()
         Me.moEventLogger.ComponentName = "Core\FileUtilities"

         Me.Clear()
      End Sub

      Private Sub Clear()
         Me.mstrFullPath = ""
         Me.mstrFileName = ""
         Me.mstrFilePath = ""
         Me.mstrExtension = ""
         Me.mstrDriveLetter = ""
         Me.mstrDSNName = ""
         Me.mstrDSNPath = ""
         Me.mblnUNCPath = False
         Me.mblnMappedDrive = False
         Me.mblnRemovable = False
      End Sub

#Region " File Properties "
      Public ReadOnly Property IsMapped() As Boolean
         Get
            Return Me.mblnMappedDrive
         End Get
      End Property

      Public ReadOnly Property IsUNCPath() As Boolean
         Get
            Return Me.mblnUNCPath
         End Get
      End Property

      Public ReadOnly Property Removable() As Boolean
         Get
            Return Me.mblnRemovable
         End Get
      End Property

      ''' <summary>
      ''' True for UNC paths, local fixed or RAM drives, and paths whose drive could not be matched,
      ''' such as relative or empty ones; only mapped network drives and removable media give False.
      ''' </summary>
      Public ReadOnly Property IsServiceCapable() As Boolean
         Get
            If Me.mblnMappedDrive = True Or Me.mblnRemovable = True Then
               Return False
            Else
               Return True
            End If
         End Get
      End Property

      ''' <summary>
      ''' Checks the raw string last assigned to FullPath, so a relative path is resolved against
      ''' the process's current directory.
      ''' </summary>
      Public Function IsFilePresent() As Boolean
         Return File.Exists(Me.mstrFullPath)
      End Function

      ''' <summary>
      ''' Tests the folder by round-tripping a temporary file through write, read and delete. Any
      ''' exception, or read-back text that differs from what was written, gives False.
      ''' </summary>
      Public Function IsPathWritable() As Boolean
         Dim llngAnswer As Boolean

         Dim lstrFileName As String
         Dim lstrData As String
         Dim lstrWriteData As String

         Dim lFileStream As FileStream = Nothing

         Dim lStreamReader As StreamReader
         Dim lStreamWriter As StreamWriter

         Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Checking if path is writable" + Constants.vbNewLine + Me.mstrFilePath, False)

         ' The GUID keeps probes from colliding. Since mstrFilePath ends in "\", the file lands
         ' inside the folder, e.g. "D:\Share\__<guid>.txt"; with an empty folder it lands in the
         ' current directory.
         lstrFileName = Me.mstrFilePath + "__" + Guid.NewGuid().ToString() + ".txt"
         lstrWriteData = "BelviMex Software conducted a test to see if this path is accessible" + Constants.vbNewLine + Now.ToString()
         llngAnswer = True

         Try

            Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Writing to temp file" + Constants.vbNewLine + lstrFileName, False)
            ' FileShare.None makes the open fail if another process holds the file, and the Catch
            ' turns that failure into False.
            lFileStream = New FileStream(lstrFileName, FileMode.OpenOrCreate, FileAccess.Write, FileShare.None)

            lStreamWriter = New StreamWriter(lFileStream)

            lStreamWriter.Write(lstrWriteData)

            lStreamWriter.Flush()
            lStreamWriter.Close()
            lFileStream.Close()

            ' Clearing the reference after each close keeps lFileStream non-Nothing only while a
            ' stream is open, which is the condition the Catch checks.
            lStreamWriter = Nothing
            lFileStream = Nothing

            Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Write Succeeded" + Constants.vbNewLine + lstrFileName, False)


            Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Reading back temp file" + Constants.vbNewLine + lstrFileName, False)
            lFileStream = New FileStream(lstrFileName, FileMode.Open, FileAccess.Read, FileShare.None)
            lStreamReader = New StreamReader(lFileStream)
            lstrData = lStreamReader.ReadToEnd()
            lStreamReader.Close()
            lFileStream.Close()

            lStreamReader = Nothing
            lFileStream = Nothing

            ' Writer and reader both use their default UTF-8 encoding, so a faithful round trip
            ' yields identical text.
            If lstrWriteData <> lstrData Then
               llngAnswer = False
               Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, "File returned incorrect data" + Constants.vbNewLine + "Written:" + Constants.vbNewLine + lstrWriteData + Constants.vbNewLine + "Read:" + Constants.vbNewLine + lstrData, False)
            Else
               Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Read Succeeded" + Constants.vbNewLine + lstrFileName, False)
            End If

            Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Deleting Temp File" + Constants.vbNewLine + lstrFileName, False)

            File.Delete(lstrFileName)

            Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "File Deletion Succeeded" + Constants.vbNewLine + lstrFileName, False)


         Catch ex As Exception
            ' lstrFileName is set before the Try, so this message names the probe file even when
            ' the first open fails.
            Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Failure, "Error testing directory" + Constants.vbNewLine + lstrFileName + Constants.vbNewLine + ex.Message, False)
            llngAnswer = False
            Try
               If lFileStream IsNot Nothing Then
                  lFileStream.Close()
               End If
            Catch
            End Try
         End Try

         Return llngAnswer

      End Function

      ''' <summary>
      ''' Returns the value of the first line in BELVIMEX.INI whose name starts with "LICENSE",
      ''' compared case-insensitively. If the file cannot be opened or no such line exists, the
      ''' result is "".
      ''' </summary>
      Public Function GetLicensePath() As String
         Dim lstrBasePath As String = ""
         ' Yields "<Program Files>\BelviMex International". The trailing "\" is added before the
         ' subfolder is appended.
         FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_ProgramFiles, lstrBasePath)
         If lstrBasePath.EndsWith("\") = False Then
            lstrBasePath = lstrBasePath + "\"
         End If
         ' BELVIMEX.INI is read from "<Program Files>\BelviMex
         ' International\ProFicient\Applications\".
         lstrBasePath = lstrBasePath + "ProFicient\Applications\"

         Dim lFileStream As FileStream
         Dim lStreamReader As StreamReader
         Dim lstrData As String()

         Try
            ' FileShare.None fails while another process has the file open; any failure to open or
            ' read returns "" rather than throwing.
            lFileStream = New FileStream(lstrBasePath + "BELVIMEX.INI", FileMode.Open, FileAccess.Read, FileShare.None)
            lStreamReader = New StreamReader(lFileStream)
            ' Rows are split on CR LF only, so a file with bare LF line endings arrives as a
            ' single row, and only its first entry can match.
            lstrData = Split(lStreamReader.ReadToEnd(), vbCrLf)
            lStreamReader.Close()
            lFileStream.Close()
         Catch ex As Exception
            Return ""
         End Try

         Dim lstrRow As String
         Dim lstrParts As String()

         For Each lstrRow In lstrData
            lstrParts = Split(lstrRow, "=")
            ' Pads or cuts the array to exactly two elements. For "License=C:\a=b" the result is
            ' "C:\a", and for a row with no "=" element 1 is Nothing.
            ReDim Preserve lstrParts(1)
            ' Only the name side is upper-cased, and it is not trimmed, so a name with leading
            ' spaces does not match.
            If lstrParts(0).ToUpper().StartsWith("LICENSE") = True Then
               Return lstrParts(1)
            End If
         Next


         Return ""
      End Function

      ''' <summary>
      ''' Parses the license value in a separate FilePath, so this instance's own path is untouched.
      ''' An empty license path parses to no drive and reports True.
      ''' </summary>
      Public Function IsLicensePathServiceCapable() As Boolean
         Dim lstrLicense As String = Me.GetLicensePath()
         Dim lPath As New FilePath()
         lPath.FullPath = lstrLicense

         Dim llngAnswer As Boolean = lPath.IsServiceCapable()

         lPath = Nothing
         Return llngAnswer

      End Function

      ''' <summary>
      ''' Rebuilds the path from the parts instead of returning the raw string, e.g. "C:\Data\" +
      ''' "report" + "." + "csv"; a file with no extension gets no dot.
      ''' </summary>
      Public Property FullPath() As String
         Get
            If Me.mstrExtension = "" Then
               Return Me.mstrFilePath + Me.mstrFileName
            Else
               Return Me.mstrFilePath + Me.mstrFileName + "." + Me.mstrExtension
            End If
         End Get
         Set(ByVal Value As String)
            ' The raw value must be stored before parsing, because ParsePathData and
            ' DetermineMapping both read mstrFullPath.
            Me.mstrFullPath = Value
            Me.ParsePathData()
         End Set
      End Property

      Public Property FilePath() As String
         Get
            Return Me.mstrFilePath
         End Get
         Set(ByVal Value As String)
            ' Joined to the file name with no separator, so a folder value needs its own trailing
            ' "\". For example, "D:\Out" with "a.txt" rebuilds as "D:\Outa.txt" and reparses to
            ' folder "D:\" and name "Outa".
            Me.mstrFilePath = Value
            Me.SetFullPath()
         End Set
      End Property

      Public Property FileName() As String
         Get
            Return Me.mstrFileName
         End Get
         Set(ByVal Value As String)
            ' The Path functions keep only the last segment, so any folder in Value is dropped;
            ' "report.tar.gz" becomes name "report.tar" and extension "gz".
            Me.mstrFileName = Path.GetFileNameWithoutExtension(Value)
            Me.mstrExtension = Path.GetExtension(Value)
            If Me.mstrExtension <> "" Then
               Me.mstrExtension = Me.mstrExtension.Substring(1)
            End If

            Me.SetFullPath()
         End Set
      End Property

      Public Property Extension() As String
         Get
            Return Me.mstrExtension
         End Get
         Set(ByVal Value As String)
            Me.mstrExtension = Value
            ' Only one leading dot is removed, so ".txt" and "txt" are stored alike.
            If Me.mstrExtension.StartsWith(".") = True Then
               Me.mstrExtension = Me.mstrExtension.Substring(1)
            End If
            Me.SetFullPath()
         End Set
      End Property

      Public Property DriveLetter() As String
         Get
            Return Me.mstrDriveLetter
         End Get
         Set(ByVal Value As String)
            Me.mstrDriveLetter = Value

            ' A value longer than the folder updates only this field and skips the rebuild, so the
            ' path and flags keep their old values.
            If Me.mstrDriveLetter.Length > Me.mstrFilePath.Length Then
               Exit Property
            End If

            ' Only the path is upper-cased, so "C" matches "c:\data\" and replaces its prefix,
            ' giving "C:\data\", while a lower-case value never matches. The rebuild then
            ' rederives mstrDriveLetter from the path.
            If Me.mstrFilePath.ToUpper().StartsWith(Me.mstrDriveLetter) = True Then
               Me.mstrFilePath = Me.mstrDriveLetter + Me.mstrFilePath.Substring(Me.mstrDriveLetter.Length)
            End If

            Me.SetFullPath()
         End Set
      End Property

      ''' <summary>
      ''' Assigns through the FullPath setter rather than the field, so every part setter ends in a
      ''' full reparse and drive check.
      ''' </summary>
      Private Sub SetFullPath()
         If Me.mstrExtension = "" Then
            Me.FullPath = Me.mstrFilePath + Me.mstrFileName
         Else
            Me.FullPath = Me.mstrFilePath + Me.mstrFileName + "." + Me.mstrExtension
         End If
      End Sub

      ''' <summary>
      ''' Splits on "\" only: the last segment is the file name, everything before it is the folder,
      ''' and the text after the name's last "." is the extension. "C:\Data\report.csv" gives
      ''' "C:\Data\", "report" and "csv", while "C:\Data\" gives an empty name.
      ''' </summary>
      Private Sub ParsePathData()
         Dim lstrParts() As String = Split(Me.mstrFullPath, "\")
         Dim lstrFullFileName As String
         ' These locals reuse the field prefix and shadow the fields of the same names, so the
         ' fields are reached through Me.
         Dim mstrPath As String
         Dim mstrFileName As String
         Dim mstrExtension As String


         Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Parsing File Path" + Constants.vbNewLine + Me.mstrFullPath, False)

         lstrFullFileName = lstrParts(lstrParts.GetUpperBound(0))
         ' Subtracting lengths keeps the folder text exactly as given, including its final "\".
         mstrPath = Me.mstrFullPath.Substring(0, Me.mstrFullPath.Length - lstrFullFileName.Length)
         lstrParts = Split(lstrFullFileName, ".")

         ' A single part means there is no dot. ".profile" splits into two parts and yields an
         ' empty name with the extension "profile".
         If lstrParts.Length = 1 Then
            mstrExtension = ""
         Else
            mstrExtension = lstrParts(lstrParts.GetUpperBound(0))
            lstrFullFileName = lstrFullFileName.Substring(0, lstrFullFileName.Length - (mstrExtension.Length + 1))
         End If

         mstrFileName = lstrFullFileName

         Me.mstrFilePath = mstrPath
         Me.mstrFileName = mstrFileName
         Me.mstrExtension = mstrExtension

         ' Every non-empty folder part ends with "\", so it can be joined directly to a file name.
         If Me.mstrFilePath <> "" AndAlso Me.mstrFilePath.EndsWith("\") = False Then
            Me.mstrFilePath = Me.mstrFilePath + "\"
         End If

         ' Runs after the parts are stored, so the flags match this path.
         Me.DetermineMapping()

         ' This log line calls IsFilePresent, so every parse also touches the file system.
         Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Path parsed as:" + Constants.vbNewLine + "Drive Letter: " + Me.mstrDriveLetter + Constants.vbNewLine + "File Path: " + Me.mstrFilePath + Constants.vbNewLine + "File Name: " + Me.mstrFileName + Constants.vbNewLine + "Extension: " + Me.mstrExtension + Constants.vbNewLine + "Mapped Drive: " + Me.IsMapped().ToString() + Constants.vbNewLine + "UNC Path: " + Me.IsUNCPath().ToString() + Constants.vbNewLine + "Removable: " + Me.Removable().ToString() + Constants.vbNewLine + "Is Service Capable: " + Me.IsServiceCapable().ToString() + Constants.vbNewLine + "File Present: " + Me.IsFilePresent().ToString(), False)

      End Sub

      Public Property DSNName() As String
         Get
            Return Me.mstrDSNName
         End Get
         Set(ByVal Value As String)
            Me.mstrDSNName = Value
            Me.ParseDSNPath()
         End Set
      End Property

      ''' <summary>
      ''' Returns the value names of the ODBC Data Sources key, one for each DSN registered for the
      ''' machine; these names can be assigned to DSNName.
      ''' </summary>
      Public Function GetDSNList() As String()
         Dim lRegKey As Microsoft.Win32.RegistryKey
         Dim lstrKeys As String()

         lRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Me.mstrBaseKey + "\" + Me.mstrDataSourceKey)
         lstrKeys = lRegKey.GetValueNames()
         lRegKey.Close()

         Return lstrKeys

      End Function

      ''' <summary>
      ''' Resolves a DSN to a path: its "DBQ" value if set, otherwise "\\&lt;Server&gt;\&lt;DSN
      ''' name&gt;". DSN "Sales" with Server "db01" gives "\\db01\Sales", and a missing Server gives
      ''' "\\localhost\Sales". An unknown DSN gives "", and the result is always assigned to
      ''' FullPath.
      ''' </summary>
      Private Sub ParseDSNPath()
         Dim lRegKey As Microsoft.Win32.RegistryKey
         Dim lstrPath As String

         Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Checking DSN path for " + Constants.vbNewLine + Me.mstrDSNName, False)

         lRegKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(Me.mstrBaseKey + "\" + Me.mstrDSNName)

         If lRegKey Is Nothing Then
            lstrPath = ""
         Else
            lstrPath = lRegKey.GetValue("DBQ", "").ToString().Trim()
         End If

         If lstrPath = "" AndAlso lRegKey IsNot Nothing Then
            Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "The path appears to be indirect.  Checking remote server paths...", False)
            lstrPath = lRegKey.GetValue("Server", "localhost").ToString().Trim()
            lstrPath = "\\" + lstrPath + "\" + Me.mstrDSNName
         End If

         If lstrPath = "" Then
            Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, "DSN Not Available for" + Constants.vbNewLine + Me.mstrDSNName, False)
         Else
            Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "DSN Path Located for DSN '" + Me.mstrDSNName + "'" + Constants.vbNewLine + lstrPath, False)
         End If

         If lRegKey IsNot Nothing Then
            lRegKey.Close()
         End If
         Me.FullPath = lstrPath

      End Sub


      ''' <summary>
      ''' Classifies mstrFullPath. A leading "\" means UNC and skips the drive lookup; an "X:"
      ''' prefix supplies the letter that is then matched against the system's drives.
      ''' </summary>
      Private Sub DetermineMapping()
         Dim lDrive As System.IO.DriveInfo
         Dim larrDrives() As System.IO.DriveInfo
         Dim lstrSearch As String

         ' Resetting first means a path that matches no drive, such as a relative one, ends with
         ' all flags False.
         Me.mstrDriveLetter = ""
         Me.mblnUNCPath = False
         Me.mblnMappedDrive = False
         Me.mblnRemovable = False

         Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Determining Path Mapping" + Constants.vbNewLine + Me.mstrFullPath, False)

         ' Any leading backslash counts, so a rooted path like "\Temp\x.txt" is also flagged as
         ' UNC.
         If Me.mstrFullPath.StartsWith("\") = True Then
            Me.mblnUNCPath = True
            Me.mblnMappedDrive = False
            Me.mblnRemovable = False
            Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Path is a UNC path", False)
            Exit Sub

         ElseIf Me.mstrFullPath.Length > 1 AndAlso Me.mstrFullPath.Substring(1, 1) = ":" Then
            Me.mstrDriveLetter = Me.mstrFullPath.Substring(0, 1)
            Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Path is to a drive letter" + Constants.vbNewLine + "Drive " + Me.mstrDriveLetter, False)
         End If

         ' With no drive letter this becomes ":\", which no drive name equals, so the loop matches
         ' nothing.
         lstrSearch = Me.mstrDriveLetter + ":\"
         Try
            larrDrives = DriveInfo.GetDrives()
            For Each lDrive In larrDrives
               ' DriveInfo.Name has the form "C:\" and is compared without regard to case.
               If StrComp(lstrSearch, lDrive.Name, vbTextCompare) = 0 Then
                  Select Case lDrive.DriveType
                     Case DriveType.Fixed, DriveType.Ram
                        Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Drive is local Fixed or RAM Drive", False)
                        Me.mblnMappedDrive = False
                        Me.mblnRemovable = False
                        Me.mblnUNCPath = False
                        Exit Sub

                     Case DriveType.Network
                        Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Drive is a network drive", False)
                        Me.mblnMappedDrive = True
                        Me.mblnRemovable = False
                        Me.mblnUNCPath = False
                        Exit Sub

                     Case DriveType.CDRom, DriveType.Removable
                        Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Information, "Drive is a CD or Removable media", False)
                        Me.mblnMappedDrive = False
                        Me.mblnRemovable = True
                        Me.mblnUNCPath = False
                        Exit Sub

                     ' Other drive types, such as Unknown or NoRootDirectory, leave all flags
                     ' False, and the loop keeps scanning.
                     Case Else
                        Me.mblnMappedDrive = False
                        Me.mblnRemovable = False
                        Me.mblnUNCPath = False

                  End Select
               End If
            Next

         Catch ex As Exception
            ' A failure while listing drives leaves every flag False, which IsServiceCapable
            ' reports as True.
            Me.moEventLogger.LogEvent(Diagnostics.EventLogger.EventSeverity.Warning, "Unable to determine drive mapping" + Constants.vbNewLine + "Drive " + Me.mstrDriveLetter, False)
            Me.mblnMappedDrive = False
            Me.mblnRemovable = False
            Me.mblnUNCPath = False
         Finally
            larrDrives = Nothing
            lDrive = Nothing
         End Try
      End Sub
#End Region

   End Class

End Namespace
