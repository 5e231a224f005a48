#Region "Imports"

Imports BelviMex.Utility
Imports BelviMex.Diagnostics
Imports System
Imports System.IO
Imports System.Text
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
#End Region

Namespace Utility

Public Class AppSettings
    Implements IDisposable

#Region "Private Class Declarations"
    ''' <summary>
    ''' Stays Nothing until GetApplicationSettingFolders runs, which every constructor does as its
    ''' last step. Afterwards the list runs deepest folder first.
    ''' </summary>
    Private _folders As List(Of StringWrapper) = Nothing

    Private _shortFilename As String

    ''' <summary>
    ''' Filled only by section and key lookups, and emptied whenever a watched file changes or a
    ''' watched path is added again.
    ''' </summary>
    Private _cache As Sections = New Sections

    Private _watchers As FileWatchers

    Private _eventLogger As EventLogger = New EventLogger(Assembly.GetExecutingAssembly.GetName.Name & ".Utility.AppSettings ")

    <DllImport("kernel32", EntryPoint:="GetPrivateProfileString")>
    Private Shared Function GetPrivateProfileString(ByVal section As String, ByVal key As String, ByVal def As String, ByVal retVal As StringBuilder, ByVal size As Integer, ByVal filePath As String) As Integer
    End Function

    <DllImport("kernel32", EntryPoint:="WritePrivateProfileString")>
    Private Shared Function WritePrivateProfileString(ByVal Section As String, ByVal KeyName As String, ByVal Value As String, ByVal FileName As String) As Boolean
    End Function

    Private Class FileWatchers
        Private _watchers As Dictionary(Of String, System.IO.FileSystemWatcher)
        Private _settings As AppSettings

        Public Sub New(ByVal settings As AppSettings)
            _settings = settings
            _watchers = New Dictionary(Of String, FileSystemWatcher)
        End Sub

        Public Sub Add(ByVal ShortFilename As String, ByVal FolderFullName As String)
            Dim strSettingPath As String = Path.Combine(FolderFullName, ShortFilename)
            Dim watcher As System.IO.FileSystemWatcher = Nothing
            ' Watchers are keyed by full file path. A path added a second time does not get a
            ' second watcher; the cache is cleared instead.
            If Not _watchers.ContainsKey(strSettingPath) Then
                watcher = New FileSystemWatcher(FolderFullName, ShortFilename)
                ' Watch for changes in LastWrite times.
                watcher.NotifyFilter = IO.NotifyFilters.LastWrite
                ' Add event handlers.
                AddHandler watcher.Changed, AddressOf FileOnChanged
                ' Begin watching.
                watcher.EnableRaisingEvents = True
                ' Remember this watcher.
                _watchers.Add(strSettingPath, watcher)
            Else
                If _watchers.TryGetValue(strSettingPath, watcher) Then
                    _settings._cache.Clear()
                Else
                    Throw New InvalidOperationException("")
                End If
            End If
        End Sub

        Public Sub Reset()
            _settings._cache.Clear()
        End Sub

        Public Sub DisposeAll()
            Dim key As String
            Dim watcher As FileSystemWatcher
            For Each key In _watchers.Keys
                watcher = Nothing
                If _watchers.TryGetValue(key, watcher) Then
                    'stop watching
                    watcher.EnableRaisingEvents = False
                    RemoveHandler watcher.Changed, AddressOf FileOnChanged
                    watcher.Dispose()
                End If
            Next
            _watchers.Clear()
            _settings._cache.Clear()
        End Sub

        Private Sub FileOnChanged(ByVal sender As Object, _
                                  ByVal e As System.IO.FileSystemEventArgs)
            ' Any LastWrite change on any watched file clears the whole cache, not only the
            ' entries read from that file. The next read goes back to disk.
            Reset()
        End Sub
    End Class

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' SettingFolders is a list of folders that contain the filename searched 
    ''' for.  Each folder contains a file of the same name.  
    ''' Folders are searched from deepest to shallowest.
    ''' The list is sorted from most local (deep) to least local (shallow).
    ''' Therefore, the first one that contains a key takes effect.
    ''' (ordered from Deepest to Shallowest)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SettingFolders() As List(Of StringWrapper)
        Get
            Return _folders
        End Get
    End Property

    Public ReadOnly Property ShortFilename() As String
        Get
            Return _shortFilename
        End Get
    End Property

#End Region

#Region "Public Methods"

#Region "Public Constructors"

    ''' <summary>
    ''' This constructor finds the belvimex.ini file and sets the value of _folder to the
    ''' folder where the file was found.  This constructor always uses the default settings file.
    ''' (belvimex.ini)
    ''' </summary>
    ''' <remarks>Edit</remarks>
    Sub New()
        Dim fiSet As IO.FileInfo
        Dim diSet As IO.DirectoryInfo
        Dim strFullNameAndPath As String, strFullName As String
        Dim strPF As String
        Dim strFilename As String = "belvimex.ini"

        'phase 1, setup variables and objects used in this routine
        fiSet = Nothing
        diSet = Nothing
        _shortFilename = strFilename
        strPF = ""

        'set the FullNameAndPath equal to Program Files\BelviMex International\ProFicient\Applications\belvimex.ini
        strPF = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_PROGRAM_FILES)
        strPF = Path.Combine(strPF, "BelviMex International\ProFicient\Applications")
        strFullNameAndPath = Path.Combine(strPF, strFilename)

        ' Search order is the Program Files applications folder first, then the folder of the
        ' executing assembly. If neither holds belvimex.ini, the failure is logged and
        ' FileNotFoundException is thrown, naming both paths.
        If Not IO.File.Exists(strFullNameAndPath) Then
            'if not found there then we set the FullNameAndPath to the path of the program folder
            Dim strFolder As String
            Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Dim uriLocation As New Uri(asm.Location)
            ' The location is turned into a local path through Uri, and '/' is replaced with '\',
            ' to get the folder of the executing assembly.
            Dim fiProgram As IO.FileInfo = New IO.FileInfo(uriLocation.LocalPath.Replace("/", "\"))
            strFolder = strPF
            strPF = fiProgram.DirectoryName
            strFullNameAndPath = Path.Combine(strPF, strFilename)
            If Not IO.File.Exists(strFullNameAndPath) Then
                'if we didn't find the settings file then we throw an exception
                Dim msg As String
                msg = String.Concat("[", strFilename, "]", " not found in:" & vbNewLine & strFolder & vbNewLine & "*OR*" & vbNewLine & strPF)
                _eventLogger.LogEvent(EventLogger.EventSeverity.Caution, msg, False)
                Throw New System.IO.FileNotFoundException(msg)
            End If
        End If

        diSet = New DirectoryInfo(strPF)
        ' The watchers must exist before GetApplicationSettingFolders runs, because it registers a
        ' watcher for every folder it finds.
        _watchers = New FileWatchers(Me)

        GetApplicationSettingFolders(diSet)
    End Sub

    ''' <summary>
    ''' This constructor finds the belvimex.ini file and sets the value of _folder to the
    ''' folder where the file was found.  This constructor uses the given filename for searching.
    ''' The argument may contain additional directory path information.
    ''' </summary>
    ''' <param name="Filename">This can be a path and filename.</param>
    ''' <remarks>Edit</remarks>
    Sub New(ByVal Filename As String)
        'get rid of shortcut notation for settings folder
        Filename = Tokens.Resolve(Filename)

        Dim fiSet As IO.FileInfo
        Dim diSet As IO.DirectoryInfo = Nothing
        Dim asm As Assembly
        Dim fiProgram As IO.FileInfo
        Dim strFullNameAndPath As String
        Dim strFilename As String, strFolder As String
        Dim fi As New FileInfo(Filename)
        strFullNameAndPath = fi.FullName
        strFilename = fi.Name
        strFolder = fi.DirectoryName

        'if it exists at the given path, then use it
        If IO.File.Exists(strFullNameAndPath) Then
            fiSet = New FileInfo(Filename)
            _shortFilename = fiSet.Name
            diSet = New DirectoryInfo(fiSet.DirectoryName)
        Else
            'if not found there, then is it in the same folder as this assembly.
            _shortFilename = strFilename
            asm = System.Reflection.Assembly.GetExecutingAssembly()
            Dim uriLocation As New Uri(asm.Location)
            fiProgram = New IO.FileInfo(uriLocation.LocalPath.Replace("/", "\"))
            diSet = New DirectoryInfo(fiProgram.DirectoryName)
            strFullNameAndPath = Path.Combine(diSet.FullName, strFilename)
            If Not IO.File.Exists(strFullNameAndPath) Then
                'if not found in same folder as this assembly, then is it in the BelviMex special windows folder
                Dim fldr As String = strFullNameAndPath
                ' If the special folder cannot be resolved, nothing is thrown. The search then
                ' starts from the assembly folder and its parents, and the folder list may come
                ' out empty, so reads return Nothing and Write returns False.
                If FileUtilities.GetSpecialDirectory(Utility.FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, fldr) Then
                    fldr = Path.Combine(fldr, "ProFicient")
                    fldr = Path.Combine(fldr, "Private")
                    strFullNameAndPath = Path.Combine(fldr, Filename)
                    fiSet = New IO.FileInfo(strFullNameAndPath)
                    If Not fiSet.Exists Then

                        Dim msg As String, fnfe As System.IO.FileNotFoundException
                        msg = String.Concat("[", strFilename, "]", " not found in:" & vbNewLine & strFolder & vbNewLine & "*OR*" & vbNewLine & diSet.FullName)
                        fnfe = New System.IO.FileNotFoundException(msg)
                        _eventLogger.LogEvent(EventLogger.EventSeverity.Caution, fnfe.Message, False)
                        Throw fnfe
                    End If

                    'setup the special windows folder as this settings object's folder
                    diSet = New DirectoryInfo(fldr)
                End If
            Else
                'found in the same folder as this assembly, so use that folder
                diSet = New DirectoryInfo(Path.GetDirectoryName(strFullNameAndPath))
            End If
        End If

        _watchers = New FileWatchers(Me)
        GetApplicationSettingFolders(diSet)        'lastly assign the folder list
    End Sub

    ''' <summary>
    ''' This constructor finds a setting in a file with ANY given .ini compliant filename
    ''' </summary>
    ''' <param name="folder"></param>
    ''' <param name="Filename"></param>
    ''' <remarks></remarks>
    Friend Sub New(ByVal folder As DirectoryInfo, ByVal Filename As String)
        Dim fiSet As IO.FileInfo
        Dim asm As Assembly
        Dim fiProgram As IO.FileInfo
        Dim diSet As IO.DirectoryInfo
        Dim newPath As String
        Dim strFullNameAndPath As String
        Dim strFilename As String, strFolder As String
        'get rid of shortcut notation for settings folder
        newPath = Path.Combine(folder.FullName, Filename)
        newPath = Tokens.Resolve(newPath)
        diSet = folder

        fiSet = New FileInfo(newPath)
        strFilename = fiSet.Name
        strFolder = fiSet.DirectoryName
        'if it exists at the given path, then use it
        If fiSet.Exists Then
            _shortFilename = fiSet.Name
            diSet = New DirectoryInfo(fiSet.DirectoryName)
        Else
            'if not found there, then is it in the same folder as this assembly.
            _shortFilename = Filename
            asm = System.Reflection.Assembly.GetExecutingAssembly()
            Dim uriLocation As New Uri(asm.Location)
            fiProgram = New IO.FileInfo(uriLocation.LocalPath.Replace("/", "\"))
            diSet = New DirectoryInfo(fiProgram.DirectoryName)
            newPath = Path.Combine(diSet.FullName, strFilename)
            If Not IO.File.Exists(newPath) Then
                'if not found in same folder as this assembly, then is it in the BelviMex special windows folder
                Dim fldr As String = ""
                If FileUtilities.GetSpecialDirectory(Utility.FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, fldr) Then
                    fldr = Path.Combine(fldr, "ProFicient")
                    fldr = Path.Combine(fldr, "Private")
                    newPath = Path.Combine(fldr, Filename)
                    fiProgram = New IO.FileInfo(newPath)
                    If Not fiProgram.Exists Then

                        Dim msg As String, fnfe As System.IO.FileNotFoundException
                        msg = String.Concat("[", strFilename, "]", " not found in:" & vbNewLine & strFolder & vbNewLine & "*OR*" & vbNewLine & folder.FullName)
                        fnfe = New System.IO.FileNotFoundException(msg)
                        _eventLogger.LogEvent(EventLogger.EventSeverity.Caution, fnfe.Message, False)
                        Throw fnfe
                    End If

                    'setup the special windows folder as this settings object's folder
                    diSet = New DirectoryInfo(fldr)
                End If
            End If
        End If

        _watchers = New FileWatchers(Me)
        GetApplicationSettingFolders(diSet)        'lastly assign the folder list
    End Sub

    ''' <summary>
    ''' This constructor finds the specific filename in the given folder 
    ''' and sets the value of _folder to the folder where the file was found.  
    ''' </summary>
    ''' <param name="FilePath">Path of the desired settings file to use.</param>
    ''' <param name="Filename">Name of the file to use</param>
    ''' <remarks></remarks>
    Sub New(ByVal FilePath As String, ByVal Filename As String)
        Dim fiSet As IO.FileInfo
        Dim asm As Assembly
        Dim fiProgram As IO.FileInfo
        Dim diSet As IO.DirectoryInfo
        Dim newPath As String
        Dim strFullNameAndPath As String
        Dim strFilename As String, strFolder As String
        'get rid of shortcut notation for settings folder
        newPath = Path.Combine(FilePath, Filename)
        newPath = Tokens.Resolve(newPath)

        fiSet = New FileInfo(newPath)
        strFilename = fiSet.Name
        strFolder = fiSet.DirectoryName
        diSet = New DirectoryInfo(strFolder)
        'if it exists at the given path, then use it
        If fiSet.Exists Then
            _shortFilename = strFilename
            diSet = New DirectoryInfo(fiSet.DirectoryName)
        Else
            'if not found there, then is it in the same folder as this assembly.
            _shortFilename = strFilename
            asm = System.Reflection.Assembly.GetExecutingAssembly()
            Dim uriLocation As New Uri(asm.Location)
            fiProgram = New IO.FileInfo(uriLocation.LocalPath.Replace("/", "\"))
            diSet = New DirectoryInfo(fiProgram.DirectoryName)
            newPath = Path.Combine(diSet.FullName, strFilename)
            If Not IO.File.Exists(newPath) Then
                'if not found in same folder as this assembly, then is it in the BelviMex special windows folder
                Dim fldr As String = ""

                If FileUtilities.GetSpecialDirectory(Utility.FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, fldr) Then
                    fldr = Path.Combine(fldr, "ProFicient")
                    fldr = Path.Combine(fldr, "Private")
                    newPath = Path.Combine(fldr, Filename)
                    fiProgram = New IO.FileInfo(newPath)
                    If Not fiProgram.Exists Then

                        Dim msg As String, fnfe As System.IO.FileNotFoundException
                        msg = String.Concat("[", strFilename, "]", " not found in:" & vbNewLine & strFolder & vbNewLine & "*OR*" & vbNewLine & diSet.FullName)
                        fnfe = New System.IO.FileNotFoundException(msg)
                        _eventLogger.LogEvent(EventLogger.EventSeverity.Caution, fnfe.Message, False)
                        Throw fnfe
                    End If

                    'setup the special windows folder as this settings object's folder
                    diSet = New DirectoryInfo(fldr)
                End If
            End If
        End If

        _watchers = New FileWatchers(Me)
        GetApplicationSettingFolders(diSet)        'lastly assign the folder list
    End Sub

    ''' <summary>
    ''' Constructor to use with a given file
    ''' </summary>
    ''' <param name="file"></param>
    ''' <remarks></remarks>
    Sub New(ByVal file As FileInfo)
        Dim diSet As IO.DirectoryInfo
        Dim fi As FileInfo = file
        Dim strFullname As String, strFilename As String, strFolder As String
        strFilename = fi.Name
        strFolder = fi.DirectoryName
        diSet = New DirectoryInfo(strFolder)
        strFullname = fi.FullName
        'if it exists at the given path, then use it
        If fi.Exists Then
            _shortFilename = fi.Name
            diSet = New DirectoryInfo(fi.DirectoryName)
        Else
            'if not found there, then is it in the same folder as this assembly.
            _shortFilename = fi.Name
            Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Dim uriLocation As New Uri(asm.Location)
            fi = New FileInfo(uriLocation.LocalPath.Replace("/", "\"))
            diSet = New DirectoryInfo(fi.DirectoryName)
            strFullname = Path.Combine(diSet.FullName, strFilename)
            If Not IO.File.Exists(strFullname) Then
                'if not found in same folder as this assembly, then is it in the ProFicient applications folder under program files
                Dim fldr As String = ""

                ' Unlike the other constructors, this one throws when the special directory cannot
                ' be resolved.
                If FileUtilities.GetSpecialDirectory(Utility.FileUtilities.SpecialDirectoryConstant.sdc_ProgramFiles, fldr) Then
                    fldr = Path.Combine(fldr, "ProFicient\Applications\belvimex.ini")
                    fi = New FileInfo(fldr)
                    If Not fi.Exists Then
                        Dim msg As String, fnfe As System.IO.FileNotFoundException
                        msg = String.Concat("[", strFilename, "]", " not found in:" & vbNewLine & strFolder & vbNewLine & "*OR*" & vbNewLine & fldr)
                        fnfe = New System.IO.FileNotFoundException(msg)
                        _eventLogger.LogEvent(EventLogger.EventSeverity.Caution, fnfe.Message, False)
                        Throw fnfe
                    End If

                    'setup the special windows folder as this settings object's folder
                    diSet = New DirectoryInfo(fi.DirectoryName)
                Else
                    'if we didn't find the settings file then we throw an exception
                    Dim msg As String, fnfe As System.IO.FileNotFoundException
                    msg = String.Concat("[", strFilename, "]", " not found in:" & vbNewLine & strFolder & vbNewLine & "*OR*" & vbNewLine & diSet.FullName)
                    fnfe = New System.IO.FileNotFoundException(msg)
                    _eventLogger.LogEvent(EventLogger.EventSeverity.Caution, fnfe.Message, False)
                    Throw fnfe
                End If
            End If
        End If

        _watchers = New FileWatchers(Me)
        GetApplicationSettingFolders(diSet)         'lastly assign the folder list
    End Sub

#End Region

#Region "Public Read Methods"

    ''' <summary>
    ''' Get the value for a given SectionName and SettingName.
    ''' If not found, then return Nothing
    ''' </summary>
    ''' <param name="sectionName"></param>
    ''' <param name="settingName"></param>
    ''' <returns>a string if found.  Nothing if not found.</returns>
    ''' <remarks></remarks>
    Public Overloads Function Read(ByVal sectionName As String, ByVal settingName As String) As String
        Dim WorkingFolder As String = Nothing
        WorkingFolder = Nothing
        Dim ret As String
        ' Returns Nothing when the key is found in no folder.
        If Read(sectionName, settingName, WorkingFolder) Then
            WorkingFolder = Tokens.Resolve(WorkingFolder)
            Return WorkingFolder
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Read will read the given section/key from the belvimex.ini file
    ''' and return the string value it finds there for the given key.
    ''' </summary>
    ''' <param name="sectionName">Section to search</param>
    ''' <param name="settingName">Desired setting/key</param>
    ''' <param name="value">Value returned to caller</param>
    ''' <returns>True/False indicates success or failure</returns>
    ''' <remarks></remarks>
    Public Overloads Function Read(ByVal sectionName As String, _
                                   ByVal settingName As String, _
                                   ByRef value As String) As Boolean
        Dim ReadFromFolder As String = Nothing
        Dim ret As String = String.Empty
        Try
            ret = IniReadValue(sectionName, settingName, ReadFromFolder)
        Catch ex As Exception
            Dim asm As Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Dim fi As FileInfo = New FileInfo(asm.Location)
            'did not find a default assemblyName selection in the belviMex.ini
            'so we default to the folder the program is running from.
            value = Path.Combine(New DirectoryInfo(fi.DirectoryName).FullName, settingName).Trim
            value = Tokens.Resolve(value)
            ' With SettingValueIsFolder set, this fallback folder must exist, or a
            ' DirectoryNotFoundException escapes to the caller.
            If mboolSettingValueIsFolder Then
                If Not Directory.Exists(value) Then
                    Throw New DirectoryNotFoundException(value)
                End If
            End If
            Return True
        End Try

        ' A non-Nothing folder is the only sign of success; the value itself may come from the
        ' fallback in IniReadValue2.
        If Not (ReadFromFolder Is Nothing) Then
            value = Tokens.Resolve(ret)
            value = value.Trim
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Read will read the given section/key from the belvimex.ini file
    ''' and return the string value it finds there for the given key.
    ''' </summary>
    ''' <param name="sectionName">Section to search</param>
    ''' <param name="settingName">Desired setting/key</param>
    ''' <param name="value">Value returned to caller</param>
    ''' <param name="readFromFolder">Folder the value was read from</param>
    ''' <returns>True/False indicates success or failure</returns>
    ''' <remarks></remarks>
    Public Overloads Function Read(ByVal sectionName As String, _
                                   ByVal settingName As String, _
                                   ByRef value As String, _
                                   ByRef readFromFolder As String) As Boolean

        Dim strFolderRead As String = Nothing
        Dim ret As String
        ret = IniReadValue(sectionName, settingName, strFolderRead)
        readFromFolder = strFolderRead
        If Not (strFolderRead Is Nothing) Then
            'return the string value from the (strResult) returned
            'indexing into it.
            value = ret.Trim

            'resolve any tokens in the value read from the settings file
            value = Tokens.Resolve(value)

            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Use this to read a big object of strings.  The caller should formulate a 
    ''' class with properties on it that will store all the information.  
    ''' Then use this to auto populate those values from the section/keys.
    ''' On the class object,
    ''' a) mark the class with the ApplicationSettingObjectAttribute
    ''' b) mark the properties with their section and key names.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ReadObject(Of T As {New, ApplicationSettingObject})() As T
        Dim vanillaObject As T
        Dim vanillaApplicationSettingObject As T
        Dim obj As ApplicationSettingObject
        Dim strSection As String
        Dim typ As System.Type
        Dim properties() As System.Reflection.PropertyInfo
        vanillaObject = New T
        vanillaApplicationSettingObject = vanillaObject
        obj = vanillaApplicationSettingObject
        strSection = obj.SectionName
        typ = GetType(T)
        'Get a type definition for the Vanilla

        'to use 
        properties = typ.GetProperties(Reflection.BindingFlags.Static Or BindingFlags.Public)
        Dim strFolder As String = String.Empty
        Dim strRedirectionKey As String = String.Empty
        Dim strRedirectionSection As String = String.Empty
        Dim strRedirectedFile As String = String.Empty
        Dim blnHasRedirectionSection As Boolean
        Dim blnHasRedirectionKey As Boolean
        Dim blnHasRedirectedFile As Boolean
        'First, process the static class properties to see if this is a
        'redirection (pointer) for a list of other values
        If Not (properties Is Nothing) Then
            ' Public static properties named RedirectionSection, RedirectionKey and
            ' RedirectionFile (any case) mark the type as a pointer to another file. The
            ' redirection takes effect only when all three are present. GetValue ignores the
            ' instance argument for static properties.
            For Each p As System.Reflection.PropertyInfo In properties
                Dim strName As String = p.Name
                If String.Compare(strName, "RedirectionSection", True) = 0 Then
                    strRedirectionSection = CStr(p.GetValue(obj, Nothing))
                    blnHasRedirectionSection = True
                End If
                If String.Compare(strName, "RedirectionKey", True) = 0 Then
                    strRedirectionKey = CStr(p.GetValue(obj, Nothing))
                    blnHasRedirectionKey = True
                End If
                If String.Compare(strName, "RedirectionFile", True) = 0 Then
                    strRedirectedFile = CStr(p.GetValue(obj, Nothing))
                    blnHasRedirectedFile = True
                End If
                If blnHasRedirectionSection Then
                    If blnHasRedirectionKey Then
                        If blnHasRedirectedFile Then
                            'read the first key that is just a pointer to another file & folder name;
                            'the properties are read below from that folder's RedirectionFile, and
                            'this object keeps its own settings file
                            Read(strRedirectionSection, strRedirectionKey, strFolder)
                        End If
                    End If
                End If
            Next
        End If

        'Second, process the instance variables of the class to those keys and values
        'retrieved from the SettingsFile.
        typ = GetType(T)
        ' Only public instance properties carrying AppSettingPropertyAttribute are filled. The
        ' attribute's PropertyName is used as the key, and the object's SectionName as the
        ' section.
        properties = typ.GetProperties(Reflection.BindingFlags.Instance Or BindingFlags.Public)
        Dim ps As AppSettingPropertyAttribute
        For Each p As System.Reflection.PropertyInfo In properties
            Select Case p.Name
                Case Else
                    Dim atts() As Object = p.GetCustomAttributes(False)
                    If atts Is Nothing Then
                        Continue For
                    End If
                    If atts.Length >= 1 Then
                        For Each attrib In atts
                            If attrib.GetType Is GetType(AppSettingPropertyAttribute) Then
                                ps = TryCast(attrib, AppSettingPropertyAttribute)
                                Dim strProperty As String = ps.PropertyName
                                Dim strResult As String = String.Empty
                                Dim strValue As String = String.Empty
                                If Not blnHasRedirectedFile Then
                                    strValue = IniReadValue(strSection, strProperty, strResult)
                                Else
                                    ' With redirection, the redirection key gives a folder, and
                                    ' the property is read from <that folder>\<RedirectionFile>.
                                    strValue = IniReadValue(strRedirectionSection, strRedirectionKey, strResult)
                                    Dim strFullFileName As String = Path.Combine(strValue, strRedirectedFile)
                                    strValue = IniReadValue(strFullFileName, strSection, strProperty, strResult)
                                End If
                                ' When empty values are not allowed and nothing was read, the
                                ' property is not set and keeps its default.
                                If Not ps.AllowEmptyValue Then
                                    If strValue Is Nothing Then
                                        Exit For
                                    End If
                                End If
                                obj.SetProperty(strProperty, strValue)
                            End If
                        Next
                    End If

            End Select
        Next
        Return vanillaObject
    End Function

#End Region

    Private Function GetApplicationSettingFolders(ByVal folder As DirectoryInfo) As List(Of StringWrapper)
        Dim lst As List(Of StringWrapper) = New List(Of StringWrapper)
        Dim w As StringWrapper

        'create list for all settings folders, the first will be the most local, the
        'last will be the shallowest folder containing the settings file
        While (True)
            If FolderHasAppsettingsFile(folder) Then
                'we found it
                w = New StringWrapper(folder.FullName)
                lst.Add(w)
                ' Each folder found gets a watcher, so editing any file in the chain clears the
                ' cache.
                _watchers.Add(_shortFilename, folder.FullName)
            End If

            ' The walk ends when there is no parent or the parent is the root.
            If folder.Parent Is Nothing Or folder.Parent Is folder.Root Then
                'there are no more parent folders
                Exit While
            Else
                folder = folder.Parent
            End If
        End While

        'save the list and return it to the caller as well
        _folders = lst
        Return lst
    End Function

    Private Function FolderHasAppsettingsFile(ByVal settingFolder As DirectoryInfo) As Boolean
        If settingFolder Is Nothing Then
            Return False
        End If

        Dim fisSettingsFiles() As FileInfo
        ' _shortFilename is used as a search pattern, so only files in this folder are matched,
        ' not in subfolders. A null folder counts as having no file.
        fisSettingsFiles = settingFolder.GetFiles(_shortFilename, SearchOption.TopDirectoryOnly)
        If fisSettingsFiles.Length > 0 Then
            Return True
        End If
        Return False
    End Function

    Private Function IniReadValue(ByVal FullFileName As String,
                                  ByVal section As String,
                                  ByVal key As String, ByVal folder As String) As String
        Dim fiFile As FileInfo

        Dim strFile As String = FullFileName
        Dim strResult As String = String.Empty

        fiFile = New FileInfo(strFile)
        ' A missing file yields an empty string, not Nothing, so the empty-value check in
        ' ReadObject does not skip it.
        If fiFile.Exists Then
            folder = fiFile.DirectoryName
            strResult = IniReadValue2(strFile, section, key)
        End If
        Return strResult
    End Function


    Private Function IniReadValue2(ByVal fileFullName As String, ByVal section As String, ByVal key As String) As String
        key = key.ToUpper
        Dim line As String
        Dim strResult As String = String.Empty
        Dim objReader As System.IO.StreamReader = Nothing
        Dim done As Boolean
        Dim values(-1) As String
        Dim separators(0) As Char
        Try
            ' The second argument lets the reader detect the encoding from a byte order mark.
            objReader = New System.IO.StreamReader(fileFullName, True)
            done = False
            Do While Not objReader.EndOfStream
                line = objReader.ReadLine.Trim
                If line Is Nothing Then Continue Do
                line = line.Trim
                ' Section and key names match case-insensitively. Once the section is found, the
                ' search stops at the next [header], so only the first block with that name is
                ' searched.
                If String.Compare(line, "[" & Convert.ToString(section) & "]", True) = 0 Then
                    done = True
                    line = objReader.ReadLine
                End If
                If done AndAlso line IsNot Nothing Then
                    If Not (line.StartsWith("[") AndAlso line.EndsWith("]")) Then
                        separators(0) = "="c
                        values = line.Split(separators)
                        If String.Compare(values(0).Trim, key, True) = 0 Then
                            If values.Length > 1 Then
                                ' The value is everything after the first '=', so values may
                                ' themselves contain '='. For example, "URL=a=b" yields "a=b".
                                ' Lines with no '=' never match a key.
                                line = line.Substring(line.IndexOf("="c) + 1)
                                strResult = line
                                ' Return the 'trimmed' value to caller.
                                Return strResult.Trim
                            End If
                        End If
                    Else
                        Exit Do
                    End If
                End If
            Loop
        Catch ex As Exception
            Throw
        Finally
            If objReader IsNot Nothing Then
                objReader.Close()
                objReader.Dispose()
            End If
        End Try

        ' The key was not found in this file. When SettingValueIsFolder is set, the result becomes
        ' a folder named after the uppercased key beside the executing assembly, for example key
        ' "Logs" gives <assembly folder>\LOGS. A DirectoryNotFoundException is thrown if that
        ' folder does not exist. The caller caches this non-empty result as if it had been read
        ' from the file.
        If mboolSettingValueIsFolder Then
            Dim done1 As String
            Dim fi As FileInfo

            done1 = System.Reflection.Assembly.GetExecutingAssembly.Location
            fi = New FileInfo(done1)
            done1 = fi.DirectoryName
            done1 = Path.Combine(done1, key)

            If Not System.IO.Directory.Exists(done1) Then
                Throw New DirectoryNotFoundException(done1)
            Else
                Return done1
            End If
        Else
            Return Nothing
        End If
    End Function

    Private Function IniReadValue(ByVal section As String, ByVal key As String, ByRef folder As String) As String
        Dim strFilename As String, strFullName As String, strResult As String
        Dim line As String, objReader As System.IO.StreamReader
        Dim fullname() As String, separators(0) As Char, values(-1) As String, done As Boolean
        Dim startReading As Boolean


        If _folders Is Nothing Then
            Return Nothing
        End If
        'if here then we have at least one INI string wrapper ........
        If _folders.Count = 0 Then
            Return Nothing
        End If

        strFilename = String.Empty
        strFullName = String.Empty
        ' The cache is checked before any file is opened. A hit is returned as is until a watcher
        ' or Add clears the cache, so edits made to the file are seen only after a change event
        ' fires.
        If _cache.Find(section, key, strFilename, strFullName) Then
            folder = strFullName
            Return strFilename
        End If

        ' The first folder whose file has a non-empty value wins, and the list is ordered deepest
        ' first. A key present but empty in a deep file is therefore skipped, and the search goes
        ' on to shallower files. Empty results are never cached.
        For Each strSettingsFull As StringWrapper In _folders
            strFullName = Path.Combine(strSettingsFull.Internal, _shortFilename)
            strFilename = IniReadValue2(strFullName, section, key)
            If Not String.IsNullOrEmpty(strFilename) Then
                folder = strSettingsFull.Internal
                _cache.Add(section, key, strFilename, strSettingsFull.Internal)
                Return strFilename
            End If
        Next
        Return Nothing
    End Function

    '--------------------

    Private Class Section
        Private mstrName As String
        Private moValues As New Values
        Sub New()

        End Sub
        Sub New(ByVal SectionName As String)
            MyClass.New()
            mstrName = SectionName
        End Sub

        ReadOnly Property Name As String
            Get
                Return mstrName
            End Get
        End Property

        ReadOnly Property Values As Values
            Get
                Return moValues
            End Get
        End Property

    End Class


    Private Class Sections
        Inherits List(Of Section)

        Sub New()

        End Sub

        ''' <summary>
        ''' If the key is already cached for this section, nothing is added. The first cached value
        ''' stays until the cache is cleared.
        ''' </summary>
        Public Overloads Sub Add(ByVal Section As String, ByVal Key As String, ByVal Value As String, ByVal FolderWhereRead As String)
            Dim exists As Boolean
            Dim s As Section = Nothing
            Dim oValues As Values = Nothing
            exists = False
            For Each s In Me
                If String.Compare(s.Name, Section, True) = 0 Then
                    'We found it
                    exists = True
                    oValues = s.Values
                    For Each kvp2 As KeyValuePair2(Of String, String) In oValues
                        If String.Compare(kvp2.Key, Key, True) = 0 Then
                            'The key value pair already exists so
                            'update the value and folder
                            Value = kvp2.Value

                            'alreay exists, so do not add it again
                            'this is what happens when we
                            'bubble up from the actual setting folder
                            'hosting the setting, all the way up and
                            'include the lowest folder as well.
                            Exit Sub
                        End If
                    Next
                    'keep the found section for adding the key value pair
                    Exit For
                End If
            Next
            If Not exists Then
                'here, the section was not found so add that in first
                s = New Section(Section)
                Me.Add(s)
            End If
            oValues = s.Values
            'now add in the key value pair
            oValues.Add(Key, Value, FolderWhereRead)
        End Sub

        ''' <summary>
        ''' Linear, case-insensitive search over sections and keys. On a hit, returns both the value
        ''' and the folder it was read from.
        ''' </summary>
        Public Function Find(ByVal Section As String, ByVal Key As String, ByRef Value As String, ByRef FolderWhereRead As String) As Boolean
            For Each s As Section In Me
                If String.Compare(s.Name, Section, True) = 0 Then
                    'We found it
                    For Each kvp2 As KeyValuePair2(Of String, String) In s.Values
                        If String.Compare(kvp2.Key, Key, True) = 0 Then
                            'The key value pair exists so
                            'get the value and folder
                            Value = kvp2.Value
                            FolderWhereRead = kvp2.FolderWhereRead
                            Return True
                        End If
                    Next
                End If
            Next
            Return False
        End Function

    End Class

    Private Class Values
        Inherits List(Of KeyValuePair2(Of String, String))

        Public Overloads Sub Add(ByVal Key As String, ByVal Value As String, ByVal FolderWhereRead As String)
            Dim v As KeyValuePair2(Of String, String)
            v = New KeyValuePair2(Of String, String)(Key, Value, FolderWhereRead)
            MyBase.Add(v)
        End Sub
    End Class

    ''' <summary>
    ''' Holds one cached value together with the folder it was read from. Lookups on Key are always
    ''' case-insensitive.
    ''' </summary>
    Private Class KeyValuePair2(Of TKey, TValue)

        Private mstrKey As String, mstrValue As String, mstrFolderWhereRead As String
        Public Sub New(ByVal Key As String, ByVal Value As String, ByVal FolderWhereRead As String)
            mstrKey = Key
            mstrValue = Value
            mstrFolderWhereRead = FolderWhereRead
        End Sub

        ReadOnly Property Key As String
            Get
                Return mstrKey
            End Get
        End Property


        Property Value As String
            Get
                Return mstrValue
            End Get
            Set(ByVal value As String)
                mstrValue = value
            End Set
        End Property

        ReadOnly Property FolderWhereRead As String
            Get
                Return mstrFolderWhereRead
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Convert a given section name to the Name=Value pair that can be 
    ''' handed to BuildEnvironment rtn in FormServicesLogon library. 
    ''' </summary>
    ''' <param name="section">Section name
    ''' (that contains the Name=Value string)</param>
    ''' <returns>Name=Value</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function GetSection(ByVal section As String) As KeyValuePair(Of String, String)

    End Function

#End Region

#Region "Public Methods - Write"

    ''' <summary>
    ''' This is the easiest to understand. It works with the file at the given path  
    ''' and will write the value given.  It creates new files or 
    ''' appends to existing files.
    ''' </summary>
    ''' <param name="Filename"></param>
    ''' <param name="Section"></param>
    ''' <param name="Key"></param>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function Write(ByVal Filename As String,
                                    ByVal Section As String,
                                    ByVal Key As String,
                                    ByVal Value As String) As Boolean
        Write = IniWriteValue(Filename, Section, Key, Value)
    End Function

    ''' <summary>
    ''' Writes the value to the settings file in the first (most local) folder of the list.
    ''' </summary>
    ''' <param name="Section"></param>
    ''' <param name="Key"></param>
    ''' <param name="Value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function Write(ByVal Section As String, ByVal Key As String,
                                    ByVal Value As String) As Boolean

        If _folders Is Nothing Then
            Return False
        End If
        'if here then we have at least one INI string wrapper ........
        If _folders.Count = 0 Then
            Return False
        End If
        'For the first one in the list, check for existence of the file
        Dim folder As String, file As String

        ' Only the deepest folder's file is written. Throws FileNotFoundException if that file has
        ' vanished since the folder list was built. The write changes LastWrite, which clears the
        ' cache through the watcher.
        folder = _folders.Item(0).Internal
        file = Path.Combine(folder, _shortFilename)

        If Not IO.File.Exists(file) Then
            'If no file, throw an error
            Throw New FileNotFoundException("File not found", file)
        End If

        'Now perform write to file
        Return IniWriteValue(file, Section, Key, Value)

    End Function

    Public Overloads Function Delete(ByVal Filename As String,
                                     ByVal Section As String,
                                     ByVal Key As String) As Boolean
        ' Passing Nothing writes the line as KEY= with an empty value. Readers treat an empty
        ' value as not found and fall through to shallower folders.
        Return IniWriteValue(Filename, Section, Key, Nothing)
    End Function

    Private Function IniWriteValue(ByVal Filename As String,
                                   ByVal Section As String,
                                   ByVal Key As String,
                                   ByVal Value As String) As Boolean
        Dim boolReturnValue As Boolean, strTemp As String
        Dim file As System.IO.FileInfo = Nothing
        Dim fiD As FileInfo, strTemporaryFilename As String = String.Empty
        boolReturnValue = False
        ' Section and key are uppercased before writing. Matching against existing lines is
        ' case-insensitive, so an existing mixed-case header or key is still found. A key that
        ' already exists keeps its original spelling when rewritten.
        Section = Section.ToUpper
        If Not Section.StartsWith("[") Then Section = "[" & Section
        If Not Section.EndsWith("]") Then Section &= "]"
        Key = Key.ToUpper

        'If file exists and has read only flag set, then
        'clear the read only flag
        fiD = New FileInfo(Filename)
        If fiD.Exists Then
            ' The read-only flag is cleared because the file is deleted and recreated below. Xor
            ' removes the flag only because it was just tested as set.
            If (fiD.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                fiD.Attributes = fiD.Attributes Xor FileAttributes.ReadOnly
            End If
        Else
            'create the file, write the key/value at the top
            Try
                Using sw As StreamWriter = fiD.CreateText
                    sw.WriteLine(Section)
                    sw.WriteLine(Key & "=" & Value)
                End Using
                Return True
            Catch ex As Exception
                Return boolReturnValue
            End Try
        End If

        'create temporary file like the original to save our new results into
        Try
            ' Before rewriting, the original is copied to a TMP_ file beside it, for example
            ' C:\Apps\settings.ini to C:\Apps\TMP_settings.ini. Any failure here is ignored, so
            ' the write goes on without that copy.
            strTemporaryFilename = Path.Combine(fiD.DirectoryName, "TMP_" & fiD.Name)
            file = New FileInfo(strTemporaryFilename)
            'just in case there are multiple simultaneous read/writes active.
            file.Delete()
            fiD.CopyTo(strTemporaryFilename)
        Catch ex As Exception

        End Try

        'now read the original file and collect its lines
        'with the new key/value
        Try
            Dim foundSectionAlready As Boolean
            Dim inSection As Boolean = False
            Dim linesCopied As List(Of String) = New List(Of String)
            Dim line As String = String.Empty
            Dim keyFromLine As String = String.Empty
            Dim valueFromLine As String = String.Empty
            Dim values() As String
            Dim separators(0) As Char
            Dim foundKeyAlready As Boolean = False
            Dim putEndOfLineWhenExitLoop As Boolean = False
            foundSectionAlready = False

            Using objReader = fiD.OpenText
                line = String.Empty
                foundKeyAlready = False
                Do While objReader.Peek >= 0
                    line = objReader.ReadLine
                    If line Is Nothing Then
                        'possible EOF
                        'add a null char to satisfy my addition of the CRLF
                        linesCopied.Add("")
                        Continue Do
                    End If
                    line = line.Trim
                    If Not foundSectionAlready Then
                        'we haven't found the section yet in the lines of the original file
                        'so test to see if this is the section we are seeking
                        If String.Compare(line, Section, True) = 0 Then
                            'we found the section 
                            foundSectionAlready = True  'set flag so we know when to place key/value
                            inSection = True
                            linesCopied.Add(line)       'just copy in the [ini section] line
                            ' The header line is consumed here, so the line after it is processed
                            ' as section content. At end of file, Nothing is added, which
                            ' WriteLine writes as an empty line.
                            line = objReader.ReadLine()
                            If line Is Nothing Then
                                linesCopied.Add(line)   'and just copy in CRLF of EOF
                                Continue Do
                            End If
                        End If
                    End If

                    If inSection Then
                        ' Reaching the next [header] ends the target section. If the key was not
                        ' met inside the section, it is placed here, at the end of that section,
                        ' before the next header is copied.
                        If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                            'This is the end of the section if here.
                            'It it isn't the section we are looking for, then copy it out to the new file
                            'but, if it is the section we want to write, then it was handled in the 
                            'no-yet-found section code ... so only add this in if it is NOT the 'found' section
                            If Not (String.Compare(line, Section, True) = 0) Then
                                'the section of interest ends here, so add the key/value
                                'if it was not found in that section
                                If Not foundKeyAlready Then
                                    linesCopied.Add(Key & "=" & Value)
                                    foundKeyAlready = True
                                End If
                                inSection = False
                                'copy out other sections
                                linesCopied.Add(line)
                                Continue Do
                            Else
                                linesCopied.Add(line)
                                Continue Do
                            End If
                        End If

                        'here we are processing the section that we desire to write to
                        'first check for a blank line and just continue if so
                        If String.IsNullOrEmpty(line) Then
                            linesCopied.Add(line)
                            Continue Do
                        End If

                        'now, here, in the section of interest, we read a key/value line
                        separators(0) = "="c
                        ' A line is split at the first '=' only. Other keys in the section are
                        ' rebuilt as key=value from the two parts, so "URL=a=b" is written back as
                        ' "URL=a=b". Every copied line is trimmed.
                        values = line.Split(separators, 2, StringSplitOptions.RemoveEmptyEntries)
                        keyFromLine = values(0)
                        valueFromLine = String.Empty
                        If values.Length > 1 Then
                            valueFromLine = values(1)
                        End If

                        'if we here then we found a line, not a section, in the section we want to write with new value
                        If String.Compare(Key, keyFromLine, True) = 0 Then
                            'Here is where we encounter the key we want to write our value to.
                            'just copy the new key/value correct here where we found the key
                            'skip the old line
                            foundKeyAlready = True
                            line = keyFromLine & "=" & Value    'set the value into the line to write to the file
                        Else
                            'here is where we encounter another key.
                            'just copy that key & value out to the file
                            line = keyFromLine & "=" & valueFromLine

                        End If

                    End If
                    linesCopied.Add(line)
                Loop

                ' If the key was not written inside a section while copying, a section header and
                ' the key line are appended at the end of the file.
                If Not (foundKeyAlready AndAlso foundSectionAlready) Then
                    'we did NOT find an existing key/value
                    'so we write the section line and the (new) key/value line at the end
                    linesCopied.Add(Section)

                    'and add in the (new) key/value line
                    linesCopied.Add(Key & "=" & Value)
                End If
            End Using
            ' The original is deleted and then rebuilt from the collected lines. Refresh is needed
            ' because FileInfo caches Exists from its first lookup, so without it the check below
            ' would still see the deleted file and skip the rewrite.
            fiD.Delete()
            fiD.Refresh()
            If Not fiD.Exists Then
                Using objstreamWriter As StreamWriter = fiD.CreateText
                    For Each strTemp1 As String In linesCopied
                        objstreamWriter.WriteLine(strTemp1)
                    Next
                End Using
            End If
            ' The TMP_ copy is deleted only after the rewrite finishes. If an exception is thrown
            ' first, the copy stays on disk.
            If file IsNot Nothing Then file.Delete()
            Return True

        Catch ex As Exception
            Throw

        Finally
            Try
            Catch ex As Exception
                Throw

            End Try
        End Try
        Return boolReturnValue


    End Function

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean
    ' To detect redundant calls
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Later calls do nothing once disposedValue is set. Disposing stops and releases every
        ' watcher and drops the cache.
        If Not Me.disposedValue Then
            If disposing Then
                _watchers.DisposeAll()
                _watchers = Nothing
                _cache.Clear()
                _cache = Nothing
                _folders.Clear()
                _folders = Nothing
                _eventLogger.Dispose()
                _eventLogger = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Returns True if the setting value needs to be resolved to a folder and be found True before
    ''' it it retured to the caller.
    ''' Setting defaults to False.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property SettingValueIsFolder As Boolean
        Get
            Return mboolSettingValueIsFolder
        End Get
        Set(ByVal value As Boolean)
            mboolSettingValueIsFolder = value
        End Set
    End Property
    Private mboolSettingValueIsFolder As Boolean

    Public Class StringWrapper

        ''' <summary>
        ''' Internal holds a folder's full path as stored in SettingFolders.
        ''' </summary>
        Public Sub New(ByVal InternalValue As String)
            mstrInternal = InternalValue
            moWatcher = New FileSystemWatcher
        End Sub

        Public Property Internal() As String
            Get
                Return mstrInternal
            End Get
            Set(ByVal Value As String)
                mstrInternal = Value
            End Set
        End Property
        Private mstrInternal As String

        Public Property Watcher As Object
            Get
                Return moWatcher
            End Get
            Set(value As Object)
                moWatcher = CType(value, FileSystemWatcher)
            End Set
        End Property
        Private moWatcher As System.IO.FileSystemWatcher

    End Class

End Class

End Namespace
