' Describes one culture for language-file lookup. The constructor copies the culture's name parts,
' ISO and Windows codes and LCID into fields. Path uses those codes to probe a base folder for a
' matching .LNG.UTF8 or .LNG file, from most to least specific, and ends with "en". Filename and
' the resolver both call Path, so each call searches the disk again. ResolveType is mostly written
' from outside through SetResolveType, and Path itself sets it only to Default or None.
Imports System.Globalization

Imports BelviMex.Utility


Namespace Globalization
Public Class LanguageFileInfo

  Private moCultureInfo As CultureInfo
  ''' <summary>
  ''' The folder is joined to file names by plain concatenation, so it must end with a path
  ''' separator.
  ''' </summary>
  Private mstrBaseFolder As String

  Private mstrLanguageCode As String
  Private mstrCountryCode As String
  Private mstrScriptCode As String

  Private mstrThreeLetterWindowsCode As String
  Private mstrThreeLetterISOCode As String
  Private mstrTwoLetterISOCode As String

  Private mintLCID As Integer

  ''' <summary>
  ''' Records how this object was last matched; the resolver shares one instance across many keys
  ''' and overwrites this on each lookup.
  ''' </summary>
  Private meResolveType As ResolveTypes = ResolveTypes.None


  Friend Sub New(ByVal CultureInfo As CultureInfo, ByVal BaseFolder As String)

    moCultureInfo = CultureInfo
    mstrBaseFolder = BaseFolder

    ExtractProperties()

  End Sub

  Public ReadOnly Property CultureInfo() As CultureInfo
    Get
      Return moCultureInfo
    End Get
  End Property

  Public ReadOnly Property LanguageCode() As String
    Get
      If mstrLanguageCode.Length = 0 Then
        Return ""
      Else
        Return mstrLanguageCode
      End If
    End Get
  End Property

  Public ReadOnly Property CountryCode() As String
    Get
      Return mstrCountryCode
    End Get
  End Property

  Public ReadOnly Property ScriptCode() As String
    Get
      Return mstrScriptCode
    End Get
  End Property

  Public ReadOnly Property LanguageCountryCode() As String
    Get
      If mstrCountryCode.Length = 0 Then
        Return ""
      Else
        Return mstrLanguageCode & "-" & mstrCountryCode
      End If
    End Get
  End Property

  ''' <summary>
  ''' Joins the parts as language-country-script, which differs from the culture name's order: parts
  ''' "sr", "Latn", "RS" give "sr-RS-Latn".
  ''' </summary>
  Public ReadOnly Property LanguageCountryScriptCode() As String
    Get
      If mstrScriptCode.Length = 0 Then
        Return ""
      Else
        Return mstrLanguageCode & "-" & mstrCountryCode & "-" & mstrScriptCode
      End If
    End Get
  End Property

  Public ReadOnly Property LCID() As Integer
    Get
      Return mintLCID
    End Get
  End Property

  ''' <summary>
  ''' Returns the first file found, or "" when the folder is missing or nothing matches. Any hit
  ''' before the "en" step leaves ResolveType unchanged.
  ''' </summary>
  Public Function Path() As String

    Dim strPath As String


    If Not System.IO.Directory.Exists(mstrBaseFolder) Then
      Return ""
    End If


    ' For a one-part culture such as "en", this candidate is "en--" and the next one is "en-";
    ' LanguageExists rejects names ending in a dash, so both steps fall through.
    strPath = Me.LanguageExists(mstrLanguageCode & "-" & mstrCountryCode & "-" & mstrScriptCode, mstrBaseFolder)
    If strPath.Length > 0 Then
      Return strPath
    End If


    strPath = Me.LanguageExists(mstrLanguageCode & "-" & mstrCountryCode, mstrBaseFolder)
    If strPath.Length > 0 Then
      Return strPath
    End If

    strPath = LanguageExists(mstrLanguageCode, mstrBaseFolder)
    If strPath.Length > 0 Then
      Return strPath
    End If


    strPath = LanguageExists(mstrThreeLetterWindowsCode, mstrBaseFolder)
    If strPath.Length > 0 Then
      Return strPath
    End If

    strPath = LanguageExists(mstrThreeLetterISOCode, mstrBaseFolder)
    If strPath.Length > 0 Then
      Return strPath
    End If

    strPath = LanguageExists(mstrTwoLetterISOCode, mstrBaseFolder)
    If strPath.Length > 0 Then
      Return strPath
    End If


    strPath = Me.LanguageExists(mintLCID.ToString(), mstrBaseFolder)
    If strPath.Length > 0 Then
      Return strPath
    End If


    ' Reaching English is recorded as Default, which tells callers the culture itself had no file.
    strPath = Me.LanguageExists("en", mstrBaseFolder)
    If strPath.Length > 0 Then
      meResolveType = ResolveTypes.Default
      Return strPath
    End If


    meResolveType = ResolveTypes.None

    Return strPath

  End Function

  ''' <summary>
  ''' Takes the last backslash segment of Path, e.g. "...\Language\en-US English.LNG.UTF8" gives
  ''' "en-US English.LNG.UTF8"; an empty Path gives "".
  ''' </summary>
  Public Function Filename() As String

    Dim astr As String()


    astr = Split(Me.Path(), "\")
    If astr.Length = 0 Then
      Return ""
    End If

    Return astr(UBound(astr))

  End Function

  ''' <summary>
  ''' Tries "&lt;name&gt;.LNG.UTF8", then "&lt;name&gt;.LNG", then files named by the code followed
  ''' by a space and more text, with UTF-8 files before plain ones; returns the full path or "".
  ''' </summary>
  Private Function LanguageExists(ByRef Name As String, ByRef DirectoryPath As String) As String

    Dim astrPathParts As String()
    Dim strFilename As String
    Dim strLanguageFile As String = ""
    Dim astrLanguageFiles As String()


    'get filename from name
    astrPathParts = Split(Name, "\")
    strFilename = astrPathParts(UBound(astrPathParts))

    'CHECK IF NAME IS NOT NAME WE EXPECT
    If Name.Length = 0 Then
      Return ""
    End If


    'CHECK FOR BAD NAMES - ONES THAT END WITH A DASH "-"
    If Name.EndsWith("-") Then
      ' Rejects partial codes such as "en-" that Path builds when the culture lacks a country or
      ' script.
      Return ""
    End If


    'CHECK SIMPLE TEST FIRST - NO FILENAME MANIPULATION (THIS IS JUST DIRECT LOOKUP OR "FINALIZE")
    If strFilename.Trim.ToUpper.EndsWith(".UTF8") Then
      ' Strips .UTF8 and then .LNG, so "x.LNG.UTF8", "x.LNG" and "x" all probe the base name "x".
      strFilename = strFilename.Substring(0, strFilename.Length - 5)
    End If
    If strFilename.Trim.ToUpper.EndsWith(".LNG") Then
      strFilename = strFilename.Substring(0, strFilename.Length - 4)
    End If


    'CHECK IF FILE EXISTS
    If IO.File.Exists(DirectoryPath & strFilename & ".LNG.UTF8") Then
      Return Normalize(DirectoryPath, strFilename & ".LNG.UTF8")
    End If
    If IO.File.Exists(DirectoryPath & strFilename & ".LNG") Then
      Return Normalize(DirectoryPath, strFilename & ".LNG")
    End If


    'do searching for REVERSE
    astrLanguageFiles = IO.Directory.GetFiles(DirectoryPath, strFilename & " *.LNG.UTF8")
    ' The space in the pattern matters: "en" matches "en English.LNG.UTF8" but not "eng.LNG.UTF8".
    If astrLanguageFiles.Length > 0 Then
      ' Unless the name itself asks for REVERSE, a first match containing REVERSE is passed over
      ' for the second one; a lone match is returned as is.
      If Not Name.ToUpper.Contains("REVERSE") AndAlso _
         astrLanguageFiles(0).ToUpper.Contains("REVERSE") AndAlso _
         astrLanguageFiles.Length > 1 Then
        Return astrLanguageFiles(1)
      Else
        Return astrLanguageFiles(0)
      End If
    End If


    'look for file that matches partially
    astrLanguageFiles = IO.Directory.GetFiles(DirectoryPath, strFilename & " *.LNG")
    If astrLanguageFiles.Length > 0 Then
      If Not Name.ToUpper.Contains("REVERSE") AndAlso _
         astrLanguageFiles(0).ToUpper.Contains("REVERSE") AndAlso _
         astrLanguageFiles.Length > 1 Then
        Return astrLanguageFiles(1)
      Else
        Return astrLanguageFiles(0)
      End If
    End If


    Return strLanguageFile

  End Function

  ''' <summary>
  ''' Gives the file's path as the directory listing spells it, or the joined path when nothing is
  ''' listed.
  ''' </summary>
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
  ''' One hyphen part is a language; two are language and country; three are language, script and
  ''' country. Names with more parts leave these codes empty, while the ISO, Windows and LCID values
  ''' are read from the culture in every case.
  ''' </summary>
  Private Sub ExtractProperties()

    Dim astrStrings As String()


    astrStrings = Split(moCultureInfo.Name, "-")


    mstrLanguageCode = ""
    mstrCountryCode = ""
    mstrScriptCode = ""

    mstrThreeLetterWindowsCode = ""
    mstrThreeLetterISOCode = ""
    mstrTwoLetterISOCode = ""

    mintLCID = -1


    Select Case UBound(astrStrings)
      Case 0
        mstrLanguageCode = astrStrings(0)
      Case 1
        mstrLanguageCode = astrStrings(0)
        mstrCountryCode = astrStrings(1)
      Case 2
        mstrLanguageCode = astrStrings(0)
        mstrScriptCode = astrStrings(1)
        mstrCountryCode = astrStrings(2)
    End Select


    mstrThreeLetterWindowsCode = moCultureInfo.ThreeLetterWindowsLanguageName
    mstrThreeLetterISOCode = moCultureInfo.ThreeLetterISOLanguageName
    mstrTwoLetterISOCode = moCultureInfo.TwoLetterISOLanguageName


    mintLCID = moCultureInfo.LCID


  End Sub

  Friend Sub SetResolveType(ByVal Type As ResolveTypes)
    meResolveType = Type
  End Sub

  Public ReadOnly Property ResolveType() As ResolveTypes
    Get
      Return meResolveType
    End Get
  End Property


  ''' <summary>
  ''' Default marks the "en" fallback; the other kinds are chosen by the resolver's
  ''' SetResolutionType.
  ''' </summary>
  Public Enum ResolveTypes
    None = 0
    Filename = 1
    CultureName = 2
    LCID = 3
    ISO3Letter = 4
    Windows3Letter = 5
    ISO2Letter = 6
    Language = 7
    LanguageCountry = 8
    LanguageLocaleCountry = 9
    CultureDisplayName = 10
    [Default] = 11
  End Enum


End Class
End Namespace
