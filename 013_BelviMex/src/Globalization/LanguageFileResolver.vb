' Maps a language identifier to a LanguageFileInfo and its file under a Language subfolder of the
' program's special directory. The identifier can be a culture name, an LCID, an ISO or Windows
' code, a display name or a language file name. The constructor fixes that folder and fills one
' dictionary from every culture the framework knows, under several uppercase keys per culture, and
' all of a culture's keys share a single LanguageFileInfo. GetLanguageInfo tries file names, then
' hyphenated codes, then the identifier as one key, and falls back to the current UI culture. The
' System and CurrentUI entry points prefer a language stored in the current user's registry, and
' they store one when none is set.
Imports System.Globalization

Imports BelviMex.Utility


Namespace Globalization
Public Class LanguageFileResolver

  Public Enum ResolutionType
    None = 0
    Filename = 1
    FilenameUTF8 = 2
    LanguageLocaleCountry = 3
    LanguageCountry = 4
    Language = 5
  End Enum


  ''' <summary>
  ''' Because several keys point to the same LanguageFileInfo, a ResolveType set through one key is
  ''' seen through all of them.
  ''' </summary>
  Private mdictLanguageInfo As New Dictionary(Of String, LanguageFileInfo)
  Private mstrBaseFolder As String = ""


  Public Sub New()

    Utility.FileUtilities.GetSpecialDirectory(Utility.FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, mstrBaseFolder)
    ' Guarantees a trailing backslash before the subfolder is added, so the folder ends in a
    ' separator and file names can be appended directly.
    If Not mstrBaseFolder.EndsWith("\") Then
      mstrBaseFolder &= "\"
    End If
    mstrBaseFolder &= "Language\"

    Me.BuildLanguageList()
  End Sub


  ''' <summary>
  ''' A stored registry value wins. With none, the installed UI culture is resolved and its file
  ''' name is saved for later calls. If not even the "en" fallback file exists, an empty name is
  ''' saved, so the next call resolves again.
  ''' </summary>
  Public Function GetSystemLanguageInfo() As LanguageFileInfo

    Dim objLanguageInfo As LanguageFileInfo
    Dim strRegistryLanguage As String


    strRegistryLanguage = GetRegistryLanguage()
    If strRegistryLanguage.Length = 0 Then

      objLanguageInfo = GetLanguageInfo(CultureInfo.InstalledUICulture.Name)
      If objLanguageInfo IsNot Nothing Then
        SetRegistryLanguage(objLanguageInfo.Filename)
        Return objLanguageInfo
      End If

    End If

    Return GetLanguageInfo(strRegistryLanguage)

  End Function

  Public Function GetSystemLanguagePath() As String
    Return Me.GetSystemLanguageInfo().Path()
  End Function

  Public Function GetSystemLanguageFileName() As String

    Dim astr As String()


    astr = Split(Me.GetSystemLanguagePath(), "\")
    If astr.Length = 0 Then
      Return ""
    Else
      Return astr(UBound(astr))
    End If

  End Function


  ''' <summary>
  ''' Works like GetSystemLanguageInfo but is seeded from the current thread's UI culture. Both
  ''' methods read and write the same registry value, so whichever runs first decides the stored
  ''' language.
  ''' </summary>
  Public Function GetCurrentUILanguageInfo() As LanguageFileInfo

    Dim objLanguageInfo As LanguageFileInfo
    Dim strRegistryLanguage As String


    strRegistryLanguage = GetRegistryLanguage()
    If strRegistryLanguage.Length = 0 Then

      objLanguageInfo = GetLanguageInfo(CultureInfo.CurrentUICulture.Name)
      If objLanguageInfo IsNot Nothing Then
        SetRegistryLanguage(objLanguageInfo.Filename)
        Return objLanguageInfo
      End If

    End If

    Return GetLanguageInfo(strRegistryLanguage)

  End Function

  Public Function GetCurrentUILanguagePath() As String
    Return Me.GetCurrentUILanguageInfo().Path()
  End Function

  Public Function GetCurrentUILanguageFileName() As String

    Dim astr As String()


    astr = Split(Me.GetCurrentUILanguagePath(), "\")
    If astr.Length = 0 Then
      Return ""
    Else
      Return astr(UBound(astr))
    End If

  End Function

  ''' <summary>
  ''' Resolution order is: an existing file named by the identifier, then the first three hyphen
  ''' parts, then the first two, then the whole identifier as one key. A match returns the shared
  ''' dictionary object with its ResolveType updated; otherwise a new info for the current UI
  ''' culture comes back.
  ''' </summary>
  Public Function GetLanguageInfo(ByVal LanguageID As String) As LanguageFileInfo

    Dim objLanguageInfo As LanguageFileInfo = Nothing
    Dim astrParts As String()
    Dim strTemp As String


    astrParts = Split(LanguageID, "-")
    strTemp = Simplify(LanguageID)


    If IO.Directory.Exists(mstrBaseFolder) Then

      If IO.File.Exists(mstrBaseFolder & strTemp & ".LNG.UTF8") Then

        ' A file name such as "EN-US ENGLISH" is looked up by the text before its first space,
        ' "EN-US"; if that key is missing, the later steps still run.
        If mdictLanguageInfo.TryGetValue(Split(strTemp, " ")(0).ToUpper, objLanguageInfo) Then
          objLanguageInfo.SetResolveType(LanguageFileInfo.ResolveTypes.Filename)
          Return objLanguageInfo
        End If

      ElseIf IO.File.Exists(mstrBaseFolder & strTemp & ".LNG") Then

        If mdictLanguageInfo.TryGetValue(Split(strTemp, " ")(0).ToUpper, objLanguageInfo) Then
          objLanguageInfo.SetResolveType(LanguageFileInfo.ResolveTypes.Filename)
          Return objLanguageInfo
        End If

      End If

    End If


    ' Parts past the third are ignored, so "a-b-c-d" is looked up as "A-B-C".
    If UBound(astrParts) > 1 Then '(a-b-c)

      strTemp = astrParts(0).ToUpper & "-" & astrParts(1).ToUpper & "-" & astrParts(2).ToUpper

      If mdictLanguageInfo.TryGetValue(strTemp, objLanguageInfo) Then
        SetResolutionType(objLanguageInfo, strTemp)
        Return objLanguageInfo
      End If

    End If


    If UBound(astrParts) > 0 Then '(a-b)

      strTemp = astrParts(0).ToUpper & "-" & astrParts(1).ToUpper

      If mdictLanguageInfo.TryGetValue(strTemp, objLanguageInfo) Then
        SetResolutionType(objLanguageInfo, strTemp)
        Return objLanguageInfo
      End If

    End If


    ' This single-key step covers LCIDs, ISO and Windows codes, display names and bare language
    ' codes; Simplify also strips any folder and any .LNG or .UTF8 suffix.
    strTemp = Simplify(LanguageID.ToUpper())
    If mdictLanguageInfo.TryGetValue(strTemp, objLanguageInfo) Then
      SetResolutionType(objLanguageInfo, strTemp)
      Return objLanguageInfo
    End If


    ' The fallback is not stored in the dictionary, so each call builds a fresh object whose
    ' ResolveType stays None unless its Path call changes it.
    Return New LanguageFileInfo(CultureInfo.CurrentUICulture, mstrBaseFolder)

  End Function
  ''' <summary>
  ''' Checks the identifier as a file name in the base folder before any culture lookup, so a stored
  ''' registry name such as "DE.LNG" returns that file directly; otherwise the resolved info's own
  ''' Path search decides.
  ''' </summary>
  Public Function GetLanguagePath(ByVal LanguageID As String) As String

    Dim objLanguageInfo As LanguageFileInfo
    Dim strTemp As String


    strTemp = Simplify(LanguageID)


    If IO.Directory.Exists(mstrBaseFolder) Then

      If IO.File.Exists(mstrBaseFolder & strTemp & ".LNG.UTF8") Then
        Return Normalize(mstrBaseFolder, strTemp & ".LNG.UTF8")

      ElseIf IO.File.Exists(mstrBaseFolder & strTemp & ".LNG") Then
        Return Normalize(mstrBaseFolder, strTemp & ".LNG")


      End If

    End If


    objLanguageInfo = GetLanguageInfo(LanguageID)
    If objLanguageInfo Is Nothing Then
      Return ""
    End If

    Return objLanguageInfo.Path()

  End Function

  Public Function GetLanguageFileName(ByVal LanguageID As String) As String

    Dim astr As String()


    astr = Split(Me.GetLanguagePath(LanguageID), "\")
    If astr.Length = 0 Then
      Return ""
    Else
      Return astr(UBound(astr))
    End If

  End Function

  ''' <summary>
  ''' Registers each culture under its name, LCID, ISO and Windows codes, hyphen-part combinations
  ''' and display name, all uppercased. The first culture to claim a key keeps it, so a two-letter
  ''' code shared by regional cultures points at whichever culture the framework listed first.
  ''' </summary>
  Private Sub BuildLanguageList()

    For Each objCultureInfo As CultureInfo In CultureInfo.GetCultures(CultureTypes.AllCultures)

      Dim objLanguageInfo As New LanguageFileInfo(objCultureInfo, mstrBaseFolder)

      If Not mdictLanguageInfo.ContainsKey(objCultureInfo.Name.ToUpper) Then mdictLanguageInfo.Add(objCultureInfo.Name.ToUpper, objLanguageInfo)
      If Not mdictLanguageInfo.ContainsKey(objCultureInfo.LCID.ToString) Then mdictLanguageInfo.Add(objCultureInfo.LCID.ToString, objLanguageInfo)
      If Not mdictLanguageInfo.ContainsKey(objCultureInfo.ThreeLetterISOLanguageName.ToUpper) Then mdictLanguageInfo.Add(objCultureInfo.ThreeLetterISOLanguageName.ToUpper, objLanguageInfo)
      If Not mdictLanguageInfo.ContainsKey(objCultureInfo.ThreeLetterWindowsLanguageName.ToUpper) Then mdictLanguageInfo.Add(objCultureInfo.ThreeLetterWindowsLanguageName.ToUpper, objLanguageInfo)
      If Not mdictLanguageInfo.ContainsKey(objCultureInfo.TwoLetterISOLanguageName.ToUpper) Then mdictLanguageInfo.Add(objCultureInfo.TwoLetterISOLanguageName.ToUpper, objLanguageInfo)

      If objLanguageInfo.LanguageCode.Length > 0 Then
        If Not mdictLanguageInfo.ContainsKey(objLanguageInfo.LanguageCode.ToUpper) Then mdictLanguageInfo.Add(objLanguageInfo.LanguageCode.ToUpper, objLanguageInfo)
      End If
      If objLanguageInfo.CountryCode.Length > 0 Then
        If Not mdictLanguageInfo.ContainsKey(objLanguageInfo.LanguageCountryCode.ToUpper) Then mdictLanguageInfo.Add(objLanguageInfo.LanguageCountryCode.ToUpper, objLanguageInfo)
      End If
      If objLanguageInfo.ScriptCode.Length > 0 Then
        If Not mdictLanguageInfo.ContainsKey(objLanguageInfo.LanguageCountryScriptCode.ToUpper) Then mdictLanguageInfo.Add(objLanguageInfo.LanguageCountryScriptCode.ToUpper, objLanguageInfo)
      End If

      ' Display names are localized text, so this key only matches an identifier written the same
      ' way, ignoring case.
      If Not mdictLanguageInfo.ContainsKey(objCultureInfo.DisplayName.ToUpper) Then mdictLanguageInfo.Add(objCultureInfo.DisplayName.ToUpper, objLanguageInfo)

    Next objCultureInfo

  End Sub


  Private Function Normalize(ByVal Directory As String, ByVal FileName As String) As String

    Dim astrFiles As String()


    astrFiles = System.IO.Directory.GetFiles(Directory, FileName)
    If astrFiles.Length = 0 Then
      Return Directory & FileName
    Else
      Return astrFiles(0)
    End If

  End Function

  ''' <summary>
  ''' Reads the current user's stored Language value and cuts it at the first NUL character, so
  ''' "EN.LNG" followed by a NUL and other text gives "EN.LNG". Any exception yields "", which
  ''' callers treat as no stored language.
  ''' </summary>
  Private Function GetRegistryLanguage() As String

    Try

      Dim strLanguage As String
      Dim nullPos As Int32

      strLanguage = Utility.Registry.GetValue(Of String)(Utility.Registry.HiveConstants.CurrentUser, "", "Language", "")

      nullPos = strLanguage.IndexOf(Chr(0))
      If nullPos = -1 Then
        Return strLanguage
      ElseIf nullPos = 0 Then
        Return ""
      Else
        Return strLanguage.Substring(0, nullPos)
      End If

    Catch ex As Exception

      Return ""

    End Try

  End Function
  ''' <summary>
  ''' Saves only the file name, uppercased and with every ".UTF8" removed, e.g. "...\Language\en-US
  ''' English.LNG.UTF8" becomes "EN-US ENGLISH.LNG"; an empty path stores "".
  ''' </summary>
  Private Sub SetRegistryLanguage(ByVal filename As String)

    Dim strLanguage As String
    Dim astr As String()


    astr = Split(filename, "\")
    strLanguage = astr(UBound(astr))
    strLanguage = strLanguage.ToUpper.Replace(".UTF8", "")

    Utility.Registry.SetValue(Of String)(Utility.Registry.HiveConstants.CurrentUser, "", "Language", strLanguage)

  End Sub

  ''' <summary>
  ''' Keeps the last backslash segment and strips a trailing .UTF8 and then .LNG, so
  ''' "C:\x\fr.LNG.UTF8" gives "fr". Case is kept, so callers uppercase the result before using it
  ''' as a dictionary key.
  ''' </summary>
  Private Function Simplify(ByVal FileName As String) As String

    Dim strFilename As String
    Dim astrPathParts As String()


    'get just the file portion of the name to work with
    astrPathParts = Split(FileName, "\")
    strFilename = astrPathParts(UBound(astrPathParts))


    'remove extensions
    If strFilename.Trim.ToUpper.EndsWith(".UTF8") Then
      strFilename = strFilename.Substring(0, strFilename.Length - 5)
    End If
    If strFilename.Trim.ToUpper.EndsWith(".LNG") Then
      strFilename = strFilename.Substring(0, strFilename.Length - 4)
    End If

    Return strFilename

  End Function

  ''' <summary>
  ''' Compares the key, ignoring case, against each code in a fixed order and stops at the first
  ''' hit. When key "EN" maps to the culture named "en", it is recorded as CultureName, even though
  ''' it also equals that culture's language and two-letter codes.
  ''' </summary>
  Private Sub SetResolutionType(ByRef LanguageInfo As LanguageFileInfo, ByVal Key As String)

    If StrComp(Key, LanguageInfo.CultureInfo.Name, CompareMethod.Text) = 0 Then
      LanguageInfo.SetResolveType(LanguageFileInfo.ResolveTypes.CultureName)
      Exit Sub
    End If

    If StrComp(Key, LanguageInfo.LCID.ToString(), CompareMethod.Text) = 0 Then
      LanguageInfo.SetResolveType(LanguageFileInfo.ResolveTypes.LCID)
      Exit Sub
    End If

    If StrComp(Key, LanguageInfo.CultureInfo.ThreeLetterISOLanguageName, CompareMethod.Text) = 0 Then
      LanguageInfo.SetResolveType(LanguageFileInfo.ResolveTypes.ISO3Letter)
      Exit Sub
    End If

    If StrComp(Key, LanguageInfo.CultureInfo.ThreeLetterWindowsLanguageName, CompareMethod.Text) = 0 Then
      LanguageInfo.SetResolveType(LanguageFileInfo.ResolveTypes.Windows3Letter)
      Exit Sub
    End If

    If StrComp(Key, LanguageInfo.CultureInfo.TwoLetterISOLanguageName, CompareMethod.Text) = 0 Then
      LanguageInfo.SetResolveType(LanguageFileInfo.ResolveTypes.ISO2Letter)
      Exit Sub
    End If

    If StrComp(Key, LanguageInfo.LanguageCode, CompareMethod.Text) = 0 Then
      LanguageInfo.SetResolveType(LanguageFileInfo.ResolveTypes.Language)
      Exit Sub
    End If

    If StrComp(Key, LanguageInfo.LanguageCountryCode, CompareMethod.Text) = 0 Then
      LanguageInfo.SetResolveType(LanguageFileInfo.ResolveTypes.LanguageCountry)
      Exit Sub
    End If

    If StrComp(Key, LanguageInfo.LanguageCountryScriptCode, CompareMethod.Text) = 0 Then
      LanguageInfo.SetResolveType(LanguageFileInfo.ResolveTypes.LanguageLocaleCountry)
      Exit Sub
    End If

    If StrComp(Key, LanguageInfo.CultureInfo.DisplayName, CompareMethod.Text) = 0 Then
      LanguageInfo.SetResolveType(LanguageFileInfo.ResolveTypes.CultureDisplayName)
      Exit Sub
    End If


    ' This last check hits the disk: Filename runs a full Path search, which may set Default or
    ' None before this method overwrites the value.
    If StrComp(Me.Simplify(Key), Me.Simplify(LanguageInfo.Filename()), CompareMethod.Text) = 0 Then
      LanguageInfo.SetResolveType(LanguageFileInfo.ResolveTypes.Filename)
      Exit Sub
    End If


    LanguageInfo.SetResolveType(LanguageFileInfo.ResolveTypes.None)

  End Sub


End Class
End Namespace
