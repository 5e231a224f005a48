Imports System.IO
Imports BelviMex.Utility.INI
Imports BelviMex.Security.Cryptography

Namespace Utility
''' <summary>
''' Keeps registry-style settings (hive, key path, value name) in INI files. There is one file per
''' first key-path segment, and one section per whole key path. Each public call takes a named mutex
''' for that file, reloads the file into moSections, works on that copy and writes it back.
''' </summary>
Friend Class INIWorker
    Implements IDisposable

    ''' <summary>
    ''' Holds only the sections of the file most recently read. Every public call reloads it through
    ''' ReadRegistryFile, so it never caches across files.
    ''' </summary>
    Private moSections As New Sections

#Region "Public Members"

    ''' <summary>
    ''' Reads from the KeyPath section of the file. When the section or value is absent, it falls
    ''' back to the Windows registry: CurrentUser for that hive, LocalMachine otherwise, and that
    ''' read is given DefaultValue. Any exception, including a failed conversion to T, yields
    ''' DefaultValue.
    ''' </summary>
    Public Function GetValue(Of T)(ByVal Hive As HiveConstants, ByVal KeyPath As String, _
            ByVal ValueName As String, ByVal DefaultValue As T) As T

        Dim oMutex As System.Threading.Mutex = Nothing

        ' Dropping a leading backslash makes "\App\Opt" and "App\Opt" name the same section, file
        ' and mutex.
        If KeyPath.StartsWith("\") Then KeyPath = KeyPath.Substring(1)

        Try

            Try
                ' The mutex name equals the file's base name, so callers in any process touching
                ' one file queue on it. A failure to create or wait on it is swallowed, and the
                ' call goes on without it.
                oMutex = New System.Threading.Mutex(False, FileName(KeyPath))
                oMutex.WaitOne()
            Catch ex As Exception
            End Try

            'First load the file with data if necessary.
            ReadRegistryFile(Hive, KeyPath)

            Dim oSection As Section
            oSection = GetSectionI(KeyPath)
            Dim loValue As Object

            If oSection Is Nothing Then
                If Hive = HiveConstants.CurrentUser Then
                    loValue = Registry.GetValue(Of T)(Registry.HiveConstants.CurrentUser, KeyPath, ValueName, DefaultValue)
                Else
                    loValue = Registry.GetValue(Of T)(Registry.HiveConstants.LocalMachine, KeyPath, ValueName, DefaultValue)
                End If
                oSection = New Section
                oSection.SectionName = KeyPath
            End If

            ' The stored value comes back from the section and CType converts it to T; a
            ' conversion that throws lands in the Catch and returns DefaultValue.
            loValue = oSection.GetValue(ValueName)
            If loValue Is Nothing Then
                If Hive = HiveConstants.CurrentUser Then
                    loValue = Registry.GetValue(Of T)(Registry.HiveConstants.CurrentUser, KeyPath, ValueName, DefaultValue)
                Else
                    loValue = Registry.GetValue(Of T)(Registry.HiveConstants.LocalMachine, KeyPath, ValueName, DefaultValue)
                End If
                Return CType(loValue, T)
            Else
                Return CType(loValue, T)
            End If

        Catch oException As Exception
            Return DefaultValue
        Finally
            ' The Finally runs on every exit, including both Return paths above, so the mutex is
            ' released before the value reaches the caller.
            If oMutex IsNot Nothing Then
                oMutex.ReleaseMutex()
                oMutex.Close()
                oMutex = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' Creates the section if needed and rewrites the whole file only when the stored text differs
    ''' from Value.ToString. Exceptions are caught and not passed to the caller.
    ''' </summary>
    Public Sub SetValue(Of T)(ByVal Hive As HiveConstants, _
                ByVal KeyPath As String, _
                ByVal ValueName As String, _
                ByVal Value As T)

        Dim oMutex As System.Threading.Mutex = Nothing

        If KeyPath.StartsWith("\") Then KeyPath = KeyPath.Substring(1)

        Try

            Try
                oMutex = New System.Threading.Mutex(False, FileName(KeyPath))
                oMutex.WaitOne()
            Catch oException As Exception
                Dim loEx As Exception
                loEx = oException
            End Try

            'First load the file with data if necessary.
            ReadRegistryFile(Hive, KeyPath)

            Dim oSection As Section
            oSection = GetSectionI(KeyPath)

            If oSection Is Nothing Then
                oSection = New Section
                oSection.SectionName = KeyPath
                moSections.Add(oSection)
            End If

            ' With stored "10" and Value 10, "10" = "10" holds, so Exit Try skips AddValue and the
            ' write. The Finally still releases the mutex.
            If oSection.GetValue(ValueName) = Value.ToString Then
                'Since the values are equal, return from the method.
                Exit Try
            End If

            'Write the value to the Reg file.  For INI files this is a big job.
            oSection.AddValue(Of T)(ValueName, Value)
            'Save the data to file only if the value was changed.
            WriteRegistryFile(Hive, KeyPath)
            Exit Sub

        Catch oException As Exception
        Finally
            If oMutex IsNot Nothing Then
                oMutex.ReleaseMutex()
                oMutex.Close()
                oMutex = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Removes one value from the KeyPath section and rewrites the file.
    ''' </summary>
    Public Sub DeleteValue(ByVal Hive As HiveConstants, _
            ByVal KeyPath As String, _
            ByVal ValueName As String)

        Dim oMutex As System.Threading.Mutex = Nothing

        If KeyPath.StartsWith("\") Then KeyPath = KeyPath.Substring(1)

        Try

            Try
                oMutex = New System.Threading.Mutex(False, FileName(KeyPath))
                oMutex.WaitOne()
            Catch oException As Exception
                Dim loEx As Exception
                loEx = oException
            End Try

            'First load the file with data if necessary.
            ReadRegistryFile(Hive, KeyPath)

            Dim oSection As Section
            oSection = GetSectionI(KeyPath)

            ' No section means nothing to remove, so the file is left untouched.
            If oSection Is Nothing Then
                Exit Try
            End If

            oSection.DeleteValue(ValueName)
            'Save the data to file only if the value was changed.
            WriteRegistryFile(Hive, KeyPath)
            Exit Sub

        Catch oException As Exception
        Finally
            If oMutex IsNot Nothing Then
                oMutex.ReleaseMutex()
                oMutex.Close()
                oMutex = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Removes the first section whose name matches KeyPath, ignoring case through StrComp with
    ''' vbTextCompare, then rewrites the file. No match leaves the file as it was.
    ''' </summary>
    Public Sub DeleteKey(ByVal Hive As HiveConstants, _
                ByVal KeyPath As String)

        Dim oMutex As System.Threading.Mutex = Nothing
        Dim lnIndex As Integer

        If KeyPath.StartsWith("\") Then KeyPath = KeyPath.Substring(1)

        Try

            Try
                oMutex = New System.Threading.Mutex(False, FileName(KeyPath))
                oMutex.WaitOne()
            Catch oException As Exception
                Dim loEx As Exception
                loEx = oException
            End Try

            'First load the file with data if necessary.
            ReadRegistryFile(Hive, KeyPath)
            Dim oSection As Section = Nothing

            'Look for the section to delete.
            For lnIndex = 1 To moSections.Count
                oSection = moSections.Item(lnIndex)
                If StrComp(oSection.SectionName, KeyPath, vbTextCompare) = 0 Then
                    ' Exit Sub follows the removal straight away, so the indices shifted by Remove
                    ' are never visited; the Finally still releases the mutex.
                    moSections.Remove(lnIndex)
                    'Save the data to file only if the value was changed.
                    WriteRegistryFile(Hive, KeyPath)
                    Exit Sub
                End If
            Next

            Exit Try

        Catch oException As Exception
        Finally
            If oMutex IsNot Nothing Then
                oMutex.ReleaseMutex()
                oMutex.Close()
                oMutex = Nothing
            End If
        End Try

    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Scans moSections linearly, 1-based, with a case-insensitive name match. It returns the first
    ''' match or Nothing and never adds a section.
    ''' </summary>
    Private Function GetSectionI(ByVal KeyPath As String) As Section

        Dim lnIndex As Integer
        Dim oSection As Section

        For lnIndex = 1 To moSections.Count
            oSection = moSections.Item(lnIndex)
            If StrComp(oSection.SectionName, KeyPath, vbTextCompare) = 0 Then
                Return oSection
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Rebuilds moSections from the INI file for this hive and key path. A missing file clears the
    ''' current collection and returns, which callers treat as an empty store.
    ''' </summary>
    Private Sub ReadRegistryFile(ByVal Hive As HiveConstants, ByVal KeyPath As String)

        Dim loSections() As String = Nothing
        Dim loSection As Section = Nothing
        Dim loFileStream As System.IO.FileStream
        Dim loStreamReader As System.IO.StreamReader
        Dim loStopwatch As Stopwatch
        Dim llleExists As Boolean

        Dim lcINIFullFileName As String
        Dim lcINIFolderName As String = ""

        lcINIFullFileName = ""
        Call GetINIFileInfo(Hive, KeyPath, lcINIFolderName, lcINIFullFileName)

        'Ensure the file exists for future use.
        Try
            ' Folder creation errors are ignored here; only the read below depends on the file.
            If Not Directory.Exists(lcINIFolderName) Then Directory.CreateDirectory(lcINIFolderName)
        Catch loEx As Exception
        End Try
        Try
            If Not File.Exists(lcINIFullFileName) Then
                'No file exists, so there is no data.
                moSections.Clear()
                Exit Sub
            End If
        Catch loEx As Exception
        End Try

        ' If the file disappears between the two checks, the flag is set so the read loop is
        ' skipped; loSections then stays Nothing and the IOException below is thrown.
        llleExists = False
        If Not File.Exists(lcINIFullFileName) Then
            llleExists = True
        End If

        loStopwatch = New System.Diagnostics.Stopwatch
        loStopwatch.Start()

        ' Retries opening the file, with shared read access, about every millisecond until one
        ' read succeeds or 250 ms pass. This way a writer holding it with FileShare.None does not
        ' fail the read at once.
        Do While Not (llleExists Or loStopwatch.ElapsedMilliseconds > 250)
            Try
                loFileStream = New System.IO.FileStream(Path:=lcINIFullFileName, _
                    mode:=System.IO.FileMode.Open, _
                    access:=System.IO.FileAccess.Read, _
                    share:=System.IO.FileShare.Read)

                loStreamReader = New StreamReader(loFileStream, System.Text.Encoding.UTF8)

                ' Lines are split on CRLF only; WriteRegistryFile's output is read back through
                ' this same split.
                loSections = Split(loStreamReader.ReadToEnd, vbCrLf)

                loStreamReader.Close()
                loFileStream.Close()

                llleExists = True
            Catch loEx As Exception
            End Try
            System.Threading.Thread.Sleep(1)
        Loop
        loStopwatch.Stop()
        loStopwatch.Reset()
        loStopwatch = Nothing

        If loSections Is Nothing Then
            ' No content after the retry window ends up in the public caller's Catch, which
            ' returns the default, an empty Sections, or nothing.
            Throw New IOException("The settings file could not be read.")
        End If

        'Clear the current set of Sections.
        moSections = New Sections
        Dim lcLine As String

        For Each lcLine In loSections

            If lcLine.Trim = "" Then Continue For

            ' The blank-line check above guarantees a first character to take. Lines are classed
            ' by it, so a line with leading spaces falls to Case Else.
            Select Case lcLine.Substring(0, 1)
                Case "[" ' Section Header
                    loSection = New Section
                    ' For "[App\Opt] ; note", the text before the first "]" is "[App\Opt";
                    ' dropping the "[" and trimming gives "App\Opt".
                    loSection.SectionName = Split(lcLine.Trim, "]")(0).Substring(1).Trim
                    moSections.Add(loSection)

                Case ";" 'Comment
                    ' Comment and value lines that come before any header have no section to join
                    ' and are dropped, so the next write leaves them out.
                    If Not loSection Is Nothing Then
                        loSection.AddComment(lcLine)
                    End If

                Case Else
                    If Not loSection Is Nothing Then
                        loSection.AddValue(lcLine)
                    End If

            End Select

        Next

    End Sub

    ''' <summary>
    ''' Sorts the sections, concatenates each one's GetData text and replaces the file wholesale,
    ''' since FileMode.Create truncates. Errors from opening or writing are not caught here and
    ''' reach the public caller's Catch.
    ''' </summary>
    Private Sub WriteRegistryFile(ByVal Hive As HiveConstants, ByVal KeyPath As String)

        Dim loSB As New Text.StringBuilder
        Dim loSection As Section = Nothing
        Dim llSaved As Boolean
        Dim lnSection As Integer
        Dim loFileStream As System.IO.FileStream
        Dim loStreamWriter As System.IO.StreamWriter

        Dim lcINIFullFileName As String
        Dim lcINIFolderName As String = ""

        lcINIFullFileName = ""
        Call GetINIFileInfo(Hive, KeyPath, lcINIFolderName, lcINIFullFileName)

        'Ensure the file exists for future use.
        Try
            If Not Directory.Exists(lcINIFolderName) Then Directory.CreateDirectory(lcINIFolderName)
        Catch loEx As Exception
        End Try


        'Sort sections.
        Call SortSections()

        For lnSection = 1 To moSections.Count
            loSection = CType(moSections.Item(lnSection), Section)
            loSB.Append(loSection.GetData)
        Next

        ' FileShare.None keeps readers out during the write; ReadRegistryFile's retry loop waits
        ' on this.
        loFileStream = New System.IO.FileStream(Path:=lcINIFullFileName, _
            mode:=System.IO.FileMode.Create, _
            access:=System.IO.FileAccess.Write, _
            share:=System.IO.FileShare.None)
        loStreamWriter = New StreamWriter(loFileStream, _
            System.Text.Encoding.UTF8)

        loStreamWriter.Write(loSB.ToString)
        loStreamWriter.Flush()
        loFileStream.Flush()

        loStreamWriter.Close()
        loFileStream.Close()
        llSaved = True

        loSB = Nothing

    End Sub

    ''' <summary>
    ''' Copies the sections into an array grown one slot per item, sorts it with SorterSection and
    ''' refills moSections in that order, so the file lists sections alphabetically regardless of
    ''' case.
    ''' </summary>
    Private Sub SortSections()

        Dim loSection As Section
        Dim loSorted() As Section = Nothing

        If moSections.Count = 0 Then Exit Sub

        For Each loSection In moSections
            If loSorted Is Nothing Then
                ReDim loSorted(0)
            Else
                ReDim Preserve loSorted(UBound(loSorted) + 1)
            End If
            loSorted(UBound(loSorted)) = loSection
        Next

        If loSorted.Length > 0 Then
            Dim lcSorterSection As New SorterSection
            Array.Sort(loSorted, lcSorterSection)
            lcSorterSection = Nothing
        End If

        moSections.Clear()

        For Each loSection In loSorted
            moSections.Add(loSection)
        Next

    End Sub

    ''' <summary>
    ''' Builds the base name shared by the mutex and the INI file: a fixed prefix plus the first
    ''' backslash-separated segment, or a fixed name when KeyPath is blank. "App\Opt" and
    ''' "App\Other" both give the prefix plus "App", so they share one file and one mutex.
    ''' </summary>
    Private Function FileName(ByVal KeyPath As String) As String
        If KeyPath.Trim = "" Then
            FileName = "DORVERIO_System"
        Else
            FileName = "DORVERIO_" + Split(KeyPath, "\")(0)
        End If
    End Function

    ''' <summary>
    ''' Returns the Settings folder and the full .ini path through the ByRef arguments. CurrentUser
    ''' uses a fixed folder under local application data; other hives use a directory from
    ''' FileUtilities. The function returns False if building the paths throws.
    ''' </summary>
    Public Function GetINIFileInfo(ByVal Hive As HiveConstants, _
                ByVal KeyPath As String, _
                ByRef FullFolderName As String, _
                ByRef FullFileName As String) As Boolean

        Try

            Dim lcINIFolderName As String = String.Empty

            If Hive = HiveConstants.CurrentUser Then
                lcINIFolderName = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
                lcINIFolderName = System.IO.Path.Combine(lcINIFolderName, "BelviMex International")
            Else
                FileUtilities.GetSpecialDirectory(FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, lcINIFolderName)
            End If
            lcINIFolderName = System.IO.Path.Combine(lcINIFolderName, "Settings")

            'Provide the best guess in the valents.
            FullFolderName = lcINIFolderName
            FullFileName = System.IO.Path.Combine(lcINIFolderName, Me.FileName(KeyPath) & ".ini")

            Return True

        Catch oEx As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' As the default property, worker(hive, path) tells whether the INI file exists, without
    ''' taking the mutex or reading the file.
    ''' </summary>
    Default Public ReadOnly Property FileExists(ByVal Hive As HiveConstants, ByVal KeyPath As String) As Boolean
        Get
            Dim lcINIFullFileName As String
            Dim lcINIFolderName As String = ""

            lcINIFullFileName = ""
            Call GetINIFileInfo(Hive, KeyPath, lcINIFolderName, lcINIFullFileName)

            If System.IO.File.Exists(lcINIFullFileName) Then
                Return True
            Else
                Return False
            End If

        End Get
    End Property

    ''' <summary>
    ''' Returns the full path only when the file already exists, and an empty string otherwise.
    ''' </summary>
    Public ReadOnly Property FullFilePath(ByVal Hive As HiveConstants, ByVal KeyPath As String) As String
        Get
            Dim lcINIFullFileName As String
            Dim lcINIFolderName As String = ""

            lcINIFullFileName = ""
            Call GetINIFileInfo(Hive, KeyPath, lcINIFolderName, lcINIFullFileName)

            If System.IO.File.Exists(lcINIFullFileName) Then
                Return lcINIFullFileName
            Else
                Return String.Empty
            End If

        End Get
    End Property

    ''' <summary>
    ''' Appends a comment to the KeyPath section, creating the section when absent. Unlike SetValue,
    ''' it rewrites the file on every call.
    ''' </summary>
    Public Sub SetComment(ByVal Hive As HiveConstants, _
                ByVal KeyPath As String, _
                ByVal ValueName As String, _
                ByVal Comment As String)

        Dim oMutex As System.Threading.Mutex = Nothing

        If KeyPath.StartsWith("\") Then KeyPath = KeyPath.Substring(1)

        Try

            Try
                oMutex = New System.Threading.Mutex(False, FileName(KeyPath))
                oMutex.WaitOne()
            Catch oException As Exception
                Dim loEx As Exception
                loEx = oException
            End Try

            'First load the file with data if necessary.
            ReadRegistryFile(Hive, KeyPath)

            Dim oSection As Section
            oSection = GetSectionI(KeyPath)

            If oSection Is Nothing Then
                oSection = New Section
                oSection.SectionName = KeyPath
                moSections.Add(oSection)
            End If

            'Write the comment to the Reg file.  For INI files this is a big job.
            oSection.AddComment(Comment)
            'Save the data to file only if the value was changed.
            WriteRegistryFile(Hive, KeyPath)
            Exit Sub

        Catch oException As Exception

        Finally

            If oMutex IsNot Nothing Then
                oMutex.ReleaseMutex()
                oMutex.Close()
                oMutex = Nothing
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Returns the live moSections after a reload, not a copy. A later call either replaces the
    ''' field, when the file exists, or clears this same object, when it does not. On error it
    ''' returns an empty Sections.
    ''' </summary>
    Public Function GetSections(ByVal Hive As HiveConstants, ByVal KeyPath As String) As Sections

        Dim oMutex As System.Threading.Mutex = Nothing

        If KeyPath.StartsWith("\") Then KeyPath = KeyPath.Substring(1)

        Try

            Try
                oMutex = New System.Threading.Mutex(False, FileName(KeyPath))
                oMutex.WaitOne()
            Catch oException As Exception
                Dim loEx As Exception
                loEx = oException
            End Try

            'First load the file with data if necessary.
            ReadRegistryFile(Hive, KeyPath)

            Return moSections

        Catch oException As Exception
            Return New Sections
        Finally

            If oMutex IsNot Nothing Then
                oMutex.ReleaseMutex()
                oMutex.Close()
                oMutex = Nothing
            End If

        End Try

    End Function

    ''' <summary>
    ''' Reloads through GetSections and picks the section named by KeyPath from that collection.
    ''' </summary>
    Public Function GetSection(ByVal Hive As HiveConstants, ByVal KeyPath As String) As Section

        Dim loSections As Sections = Me.GetSections(Hive, KeyPath)
        Return loSections.Item(KeyPath)

    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The cleanup branch is empty, so Dispose only records that it ran; between calls the
        ' class holds no open file or mutex.
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

#Region "Protected / Private Methods"

    ''' <summary>
    ''' Stores the value with both name and value encrypted under a key built from KeyPath, "-" and
    ''' ValueName. When the LocalMachine registry value UnsecureOverride under KeyPath is "1", plain
    ''' text is stored instead. GetSecureValue and DeleteSecureValue rebuild the same key to find
    ''' the entry.
    ''' </summary>
    Public Sub SetSecureValue(Of T)(ByVal Hive As HiveConstants, _
            ByVal KeyPath As String, _
            ByVal ValueName As String, _
            ByVal Value As T)

        If Registry.GetValue(Of String)(Registry.HiveConstants.LocalMachine, KeyPath, "UnsecureOverride", "0") = "1" Then
            SetValue(Hive, KeyPath, ValueName, Value)
            Exit Sub
        End If

        Dim oEncrypt As New Encryptor()
        ' KeyPath "App" and ValueName "Port" give the key "App-Port", so each value is encrypted
        ' under its own key.
        oEncrypt.PrivateKey = KeyPath + "-"c + ValueName
        Dim lcValueName As String = oEncrypt.Encrypt(ValueName)
        Dim lcValue As String = oEncrypt.Encrypt(Value.ToString)
        oEncrypt = Nothing

        SetValue(Hive, KeyPath, lcValueName, lcValue)

    End Sub

    Public Function GetSecureValue(Of T)(ByVal Hive As HiveConstants, ByVal KeyPath As String, _
            ByVal ValueName As String, ByVal DefaultValue As T) As T

        If Registry.GetValue(Of String)(Registry.HiveConstants.LocalMachine, KeyPath, "UnsecureOverride", "0") = "1" Then
            Return GetValue(Hive, KeyPath, ValueName, DefaultValue)
        End If

        Dim oEncrypt As New Encryptor()
        oEncrypt.PrivateKey = KeyPath + "-"c + ValueName
        Dim lcValueName As String = oEncrypt.Encrypt(ValueName)
        Dim RESULT As Object
        Dim lcValue As String

        ' The default goes in as its string form, so a missing entry comes back as exactly that
        ' text.
        lcValue = GetValue(Hive, KeyPath, lcValueName, Convert.ToString(DefaultValue))

        RESULT = lcValue
        ' Text equal to the default string is taken as "not stored" and is not decrypted. A
        ' default of 0 returns "0", which CType turns back into 0.
        If RESULT.ToString <> Convert.ToString(DefaultValue) Then
            RESULT = oEncrypt.Decrypt(RESULT.ToString)
        End If

        oEncrypt = Nothing

        ' There is no Catch in this method, so a failing decryption or CType to T reaches the
        ' caller instead of yielding the default.
        Return CType(RESULT, T)

    End Function

    ''' <summary>
    ''' Deletes the entry under the same encrypted name SetSecureValue produced, or under the plain
    ''' name when the override is set.
    ''' </summary>
    Public Sub DeleteSecureValue(ByVal Hive As HiveConstants, ByVal KeyPath As String, ByVal ValueName As String)

        If Registry.GetValue(Of String)(Registry.HiveConstants.LocalMachine, KeyPath, "UnsecureOverride", "0") = "1" Then
            DeleteValue(Hive, KeyPath, ValueName)
            Exit Sub
        End If

        Dim oEncrypt As New Encryptor()
        oEncrypt.PrivateKey = KeyPath + "-"c + ValueName
        Dim lcValueName As String = oEncrypt.Encrypt(ValueName)

        Me.DeleteValue(Hive, KeyPath, lcValueName)
        oEncrypt = Nothing

    End Sub

#End Region

End Class
End Namespace
