' Expands %NAME% placeholders in path strings into folder paths obtained from SpecialFolder.Get,
' and tests whether a path holds a given placeholder. TokenName lists the placeholder names.
' Contains builds the "%NAME%" text from an enum member's name, while Resolve matches the text it
' finds against its own fixed list of literal case labels, so the two lists stay in step only by
' hand. Resolve rescans from the start of the string after every substitution, replacing one token
' per pass until no "%" pair remains or an unknown token is met. Both methods are Shared and keep
' no state between calls.
Imports Microsoft.VisualBasic

Imports BelviMex.Utility.SpecialFolder

Imports System.Runtime.InteropServices

Namespace Utility
    ''' <summary>
    ''' Shared-only helper with no fields; each call works only on its arguments and on the values
    ''' SpecialFolder.Get returns.
    ''' </summary>
    Public Class Tokens

        ''' <summary>
        ''' Each member's name, wrapped in percent signs, is the exact token text Contains looks
        ''' for, so renaming a member changes what Contains matches. Resolve does not read this enum
        ''' and has its own literal labels for the same names, which must be edited alongside it.
        ''' </summary>
        Public Enum TokenName
            ADMINTOOLS = 0
            APPDATA
            COOKIES
            DESKTOPDIRECTORY
            PERSONAL
            FAVORITES
            HISTORY
            LOCAL_APPDATA
            MYMUSIC
            MYPICTURES
            PROGRAMS
            RECENT
            SENDTO
            STARTMENU
            STARTUP
            INTERNET_CACHE
            TEMPLATES
            MYVIDEO
            COMMON_ADMINTOOLS
            COMMON_APPDATA
            COMMON_DESKTOPDIRECTORY
            COMMON_DOCUMENTS
            COMMON_FAVORITES
            COMMON_PROGRAMS
            COMMON_STARTMENU
            COMMON_STARTUP
            COMMON_TEMPLATES
            COMMON_MUSIC
            COMMON_PICTURES
            COMMON_VIDEO
            FONTS
            PROGRAM_FILES
            PROGRAM_FILES_COMMON
            WINDOWS
            SYSTEM
            PROGRAM_FILES_X86
            GRAPHICS
            LANGUAGE
            LICENSE
            TOOLBAR
            DMS
            MAIL
            DCS
            EIS
            LOCAL
            ''' <summary>
            ''' Brackets are needed because Shared is a keyword; Enum.GetName still returns
            ''' "SHARED", so Contains looks for "%SHARED%".
            ''' </summary>
            [SHARED]
            SETTINGS_LOCAL
            SETTINGS_SHARED
            SETTINGS_SERVICE_LOCAL
            SETTINGS_SERVICE_SHARED
            LOCAL_NO_MAPPED
            SHARED_NO_MAPPED
            PUBLIC_NO_MAPPED
        End Enum

        ''' <summary>
        ''' Returns True when Path holds the token text "%NAME%" for Token. The test is
        ''' String.Contains, which is ordinal and case-sensitive, so "%appdata%\x" gives False for
        ''' APPDATA even though Resolve would expand it, because Resolve upper-cases the found text
        ''' before matching.
        ''' </summary>
        Public Shared Function Contains(ByVal Path As String, ByVal Token As TokenName) As Boolean
            ' A path that is Nothing or empty cannot hold a token, so both give False without
            ' throwing.
            If String.IsNullOrEmpty(Path) Then
                Return False
            End If

            ' Enum.GetName returns Nothing for a value that has no member, such as CType(999,
            ' TokenName); the check below turns that case into False.
            Dim TokenText As String = [Enum].GetName(GetType(TokenName), Token)

            If String.IsNullOrEmpty(TokenText) Then
                Return False
            End If

            ' Example: Token = APPDATA gives "%APPDATA%".
            TokenText = ("%" & TokenText & "%")

            Return Path.Contains(TokenText)

        End Function

        ''' <summary>
        ''' Replaces each recognised %TOKEN% in StringToResolve with the folder path from
        ''' SpecialFolder.Get and returns the result. Work stops at the first "%" pair whose text is
        ''' not in the case list, leaving it and every later token untouched. So "%FOO%\%APPDATA%"
        ''' comes back as is, while "%APPDATA%\%FOO%" has only its first token expanded, provided
        ''' the inserted path holds no "%".
        ''' </summary>
        Public Shared Function Resolve(ByVal StringToResolve As String) As String

            ' Returning the input as is means Nothing stays Nothing rather than becoming an empty
            ' string.
            If String.IsNullOrEmpty(StringToResolve) Then
                Return StringToResolve
            End If

            ' Used to calculate the length of the %Token%. 
            Dim TokenLength As Integer = -1

            ' Keep looping until there aren not anymore '%Tokens%'
            Do
                ' The search restarts at index 0 on every pass because each substitution shifts
                ' the text after it. The next token found is therefore always the leftmost "%"
                ' left in the string, including any "%" inside a value just inserted.
                Dim TokenStart As Integer = 0
                TokenStart = StringToResolve.IndexOf("%", TokenStart, StringComparison.InvariantCulture)

                ' Exit the loop if all tokens are found.
                If TokenStart = -1 OrElse TokenStart >= StringToResolve.Length Then
                    ' No "%" left means every token has been handled, so the string is returned as
                    ' it stands.
                    Exit Do
                End If

                ' "IndexOf" to find position of end "%" of token
                TokenLength = -1
                ' TokenLength is the distance from the opening "%" to the closing one. Example: in
                ' "%APPDATA%\Logs" the opening "%" is at 0 and the closing one at 8, giving 8.
                ' With no closing "%", IndexOf returns -1 and TokenLength becomes -1 - TokenStart,
                ' which is never positive.
                TokenLength = CInt(StringToResolve.IndexOf("%", TokenStart + 1, StringComparison.InvariantCulture)) - TokenStart

                ' Bail out of the loop if the ending "%" is not found.
                If TokenLength <= 0 Then
                    ' A lone "%" with no partner ends the loop and leaves the rest of the string
                    ' as is.
                    Exit Do
                End If

                ' "SubString" to extract token from string
                Dim FoundToken As String = Nothing
                ' A length of TokenLength + 1 takes in both percent signs, so the APPDATA example
                ' gives the 9-character "%APPDATA%". A doubled "%%" gives "%%", which falls to
                ' Case Else.
                FoundToken = StringToResolve.Substring(TokenStart, TokenLength + 1)

                ' ResolvedValue holds the path for the matched token. Select Case compares
                ' FoundToken.ToUpper, so "%appdata%" and "%AppData%" both match the "%APPDATA%"
                ' label.
                Dim ResolvedValue As String
                ' Compare the token found in the file with the list and making a replacement.
                Select Case FoundToken.ToUpper

                    ' SpecialFolder Tokens
                    Case "%ADMINTOOLS%"
                        ' Every branch follows the same pattern: fetch the folder for the token,
                        ' then splice it in where the token stood. The labels down to
                        ' %PROGRAM_FILES_X86% pass a SpecialWindowsFolders member to
                        ' SpecialFolder.Get, and the labels after it pass a SpecialBelviMexFolders
                        ' member.
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_ADMINTOOLS)
                        ' Remove must come before Insert, and both use TokenStart, so the token's
                        ' TokenLength + 1 characters are replaced in place. In the APPDATA example
                        ' the 9 characters at index 0 are dropped and the path is inserted at 0,
                        ' which keeps "\Logs" after it.
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        ' If ResolvedValue is Nothing, String.Insert throws ArgumentNullException,
                        ' and that exception leaves Resolve.
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%APPDATA%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_APPDATA)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%COOKIES%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_COOKIES)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%DESKTOPDIRECTORY%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_DESKTOPDIRECTORY)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%PERSONAL%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_PERSONAL)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%FAVORITES%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_FAVORITES)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%HISTORY%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_HISTORY)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%LOCAL_APPDATA%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_LOCAL_APPDATA)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%MYMUSIC%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_MYMUSIC)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%MYPICTURES%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_MYPICTURES)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%PROGRAMS%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_PROGRAMS)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%RECENT%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_RECENT)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%SENDTO%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_SENDTO)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%STARTMENU%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_STARTMENU)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%STARTUP%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_STARTUP)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%INTERNET_CACHE%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_INTERNET_CACHE)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%MYVIDEO%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_MYVIDEO)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%COMMON_ADMINTOOLS%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_COMMON_ADMINTOOLS)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%COMMON_APPDATA%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_COMMON_APPDATA)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%COMMON_DESKTOPDIRECTORY%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_COMMON_DESKTOPDIRECTORY)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%COMMON_DOCUMENTS%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_COMMON_DOCUMENTS)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%COMMON_FAVORITES%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_COMMON_FAVORITES)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%COMMON_PROGRAMS%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_COMMON_PROGRAMS)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%COMMON_STARTMENU%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_COMMON_STARTMENU)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%COMMON_STARTUP%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_COMMON_STARTUP)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%COMMON_TEMPLATES%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_COMMON_TEMPLATES)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%COMMON_MUSIC%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_COMMON_MUSIC)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%COMMON_PICTURES%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_COMMON_PICTURES)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%COMMON_VIDEO%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_COMMON_VIDEO)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%FONTS%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_FONTS)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%PROGRAM_FILES%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_PROGRAM_FILES)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%PROGRAM_FILES_COMMON%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_PROGRAM_FILES_COMMON)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%WINDOWS%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_WINDOWS)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%SYSTEM%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_SYSTEM)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%PROGRAM_FILES_X86%"
                        ' The token label is "%PROGRAM_FILES_X86%", but the member passed is
                        ' CSIDL_PROGRAM_FILESX86, without the second underscore, so a text search
                        ' for one spelling will not find the other.
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialWindowsFolders.CSIDL_PROGRAM_FILESX86)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)


                        ' SpecialBelviMexFolders Tokens
                    Case "%GRAPHICS%"
                        ' From here on the tokens come from SpecialBelviMexFolders rather than
                        ' from the Windows folder list.
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_GraphicsFolder)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%LANGUAGE%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_LanguageFolder)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%LICENSE%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_LicenseFolder)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%TEMPLATES%"
                        ' "%TEMPLATES%" maps to the INI_PATHS_TemplatesFolder member, not to a
                        ' Windows templates folder; only "%COMMON_TEMPLATES%" reaches
                        ' CSIDL_COMMON_TEMPLATES.
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_TemplatesFolder)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%TOOLBAR%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_ToolbarFolder)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%DMS%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_DMS)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%MAIL%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_Mail)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%DCS%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_DCS)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%EIS%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_EIS)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%LOCAL%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_LocalFolder)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%SHARED%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_SharedFolder)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%SETTINGS_LOCAL%"
                        ' "%SETTINGS_LOCAL%" passes the same INI_PATHS_LocalFolder member as
                        ' "%LOCAL%", so both tokens expand to the same text.
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_LocalFolder)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%SETTINGS_SHARED%"
                        ' Likewise, "%SETTINGS_SHARED%" and "%SHARED%" both pass
                        ' INI_PATHS_SharedFolder.
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_SharedFolder)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%SETTINGS_SERVICE_LOCAL%"
                        ' The two SERVICE tokens use their own INI_PATHS_SERVICE_ members,
                        ' separate from the plain local and shared ones.
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_SERVICE_LocalFolder)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%SETTINGS_SERVICE_SHARED%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_SERVICE_SharedFolder)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%LOCAL_NO_MAPPED%"
                        ' Each of the three NO_MAPPED tokens has its own member and shares none
                        ' with the LOCAL or SHARED tokens above.
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_Local_NoMapped)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%SHARED_NO_MAPPED%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_Shared_NoMapped)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case "%PUBLIC_NO_MAPPED%"
                        ResolvedValue = SpecialFolder.Get(SpecialFolder.SpecialBelviMexFolders.INI_PATHS_Public_NoMapped)
                        StringToResolve = StringToResolve.Remove(TokenStart, TokenLength + 1)
                        StringToResolve = StringToResolve.Insert(TokenStart, ResolvedValue)
                    Case Else
                        ' An unrecognised token, such as "%PATH%" or "%%", ends the whole loop
                        ' instead of being skipped. Skipping would not help, because the next pass
                        ' would start from index 0, find the same leftmost "%" again and never
                        ' move past it.
                        Exit Do
                End Select

            Loop While TokenLength >= 0

            ' The Loop While test always holds when it is reached, because TokenLength is positive
            ' after the check above. The loop therefore ends only through one of the three Exit Do
            ' statements, and the string is returned with every token before the stopping point
            ' expanded.
            Return StringToResolve

        End Function

    End Class

End Namespace
