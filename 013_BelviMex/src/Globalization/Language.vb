' Holds a table of numbered text resources read from a tab-separated language file, and turns
' pipe-encoded strings into translated text. A LanguageFileResolver supplies a LanguageFileInfo
' whose path LoadLanguageFile reads into a list of LanguageResource rows; the old rows are
' replaced, and they are restored if reading throws. Import and the constructors choose which file
' is read. Text splits its input on "||", looks up each numeric ID through GetResourceText, and
' wraps the found text in the punctuation of the fallback description. It then expands backslash
' escapes. Find, Exists and Add search or extend the same list, and Export writes it out as
' "ID<tab>Text" lines.
Imports System.IO
Imports System.Text
Imports System.Globalization

Namespace Globalization

Public Class Language

#Region "Enumerators"

    Public Enum CultureType
        InstalledUICulture
        CurrentUICulture
    End Enum

    ''' <summary>
    ''' Find compares against these underlying values, 0, 1 and 2, and also accepts
    ''' IgnoreAccelerators Or WholeString (3) to mean an exact match after accelerators are
    ''' stripped.
    ''' </summary>
    Public Enum FindTypeConstants
        FindDefault
        WholeString
        IgnoreAccelerators
    End Enum

#End Region

#Region "Protected Structures and Classes"

    ''' <summary>
    ''' One row of a language file: a numeric resource ID and the text shown for it.
    ''' </summary>
    Private Class LanguageResource

        Private mintID As Integer = 0
        Private mstrText As String = ""

        Public Sub New(ByVal ID As Integer, ByVal Text As String)
          mintID = ID
          mstrText = Text
        End Sub

        Public Property ID() As Integer
            Get
                Return mintID
            End Get
            Set(ByVal Value As Integer)
                mintID = Value
            End Set
        End Property

        Public Property Text() As String
            Get
                Return mstrText
            End Get
            Set(ByVal Value As String)
                mstrText = Value
            End Set
        End Property
    End Class

#End Region

    Private moResolver As LanguageFileResolver
    ''' <summary>
    ''' Stays Nothing after the parameterless constructor until Import or LoadLanguageFile sets it;
    ''' CultureInfo, GetCurrentLanguagePath and ResolveType check for that case.
    ''' </summary>
    Private moLanguageFileInfo As LanguageFileInfo
    ''' <summary>
    ''' Rows are kept in file or insertion order; Find reports positions in this list, not resource
    ''' IDs.
    ''' </summary>
    Private malLanguageResources As New ArrayList
    Private mintLanguageTypeID As Integer = 0
    ''' <summary>
    ''' When True, every resolved string from Text is prefixed with its ID in parentheses.
    ''' </summary>
    Private mboolPreserveResourceID As Boolean = False

    ''' <summary>
    ''' Creates an empty table with no language file chosen; nothing is read.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        moResolver = New LanguageFileResolver
        moLanguageFileInfo = Nothing
    End Sub

    ''' <summary>
    ''' With False, nothing is loaded and moLanguageFileInfo stays Nothing; with True, the system
    ''' language is loaded unless the resolver reports an empty file name.
    ''' </summary>
    Public Sub New(ByVal LoadSystemLanguage As Boolean)
        MyBase.New()
        moResolver = New LanguageFileResolver
        If Not LoadSystemLanguage Then Exit Sub
        moLanguageFileInfo = moResolver.GetSystemLanguageInfo()
        If moLanguageFileInfo.Filename().Length = 0 Then Exit Sub
        Call LoadLanguageFile()
    End Sub

    ''' <summary>
    ''' A Nothing or empty ID falls back to the system language, with the same empty-file-name
    ''' check; any other ID is loaded without that check.
    ''' </summary>
    Public Sub New(ByVal LanguageID As String)
        MyBase.New()
        moResolver = New LanguageFileResolver

        Dim strLanguageID As String = ""
        If Not LanguageID Is Nothing Then strLanguageID = LanguageID

        If strLanguageID.Length = 0 Then
            moLanguageFileInfo = moResolver.GetSystemLanguageInfo()
            If moLanguageFileInfo.Filename().Length = 0 Then Exit Sub
            Call LoadLanguageFile()
        Else
            moLanguageFileInfo = moResolver.GetLanguageInfo(strLanguageID)
            Call LoadLanguageFile()
        End If

    End Sub

    Public Property PreserveResourceID() As Boolean
        Get
            Return mboolPreserveResourceID
        End Get
        Set(ByVal Value As Boolean)
            mboolPreserveResourceID = Value
        End Set
    End Property

    Public Property [LanguageID]() As Integer
        Get
            Return mintLanguageTypeID
        End Get

        Set(ByVal Value As Integer)
            ' A Static local in an instance property is kept per object, so each Language accepts
            ' exactly one assignment and any later one throws. Clear resets the value to 0 but not
            ' this flag.
            Static mboolHasBeenSet As Boolean = False
            If mboolHasBeenSet Then
                Throw New ReadOnlyException("The [LanguageID] property can only be set once")
            Else
                mboolHasBeenSet = True
                mintLanguageTypeID = Value
            End If
        End Set
    End Property

    Public ReadOnly Property DefaultEncoding() As String
        Get
            ' Code page 0 asks the framework for the system default encoding; WebName gives its
            ' web name, such as "windows-1252".
            Return System.Text.Encoding.GetEncoding(0).WebName
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return malLanguageResources.Count
        End Get
    End Property

    ''' <summary>
    ''' A linear scan over all rows; it returns 0 for an empty table or when no ID is above 0, so
    ''' Add starts numbering at 1.
    ''' </summary>
    Public ReadOnly Property MaximumResourceID() As Integer
        Get
            Dim intReturn As Integer = 0
            Dim lr As LanguageResource
            For Each lr In malLanguageResources
                If lr.ID > intReturn Then intReturn = lr.ID
            Next
            Return intReturn
        End Get
    End Property

    ''' <summary>
    ''' Replaces the list rather than emptying it, which leaves the snapshot taken by
    ''' LoadLanguageFile untouched for a rollback. It also resets the language type ID.
    ''' </summary>
    Public Sub Clear()
        malLanguageResources = New ArrayList
        mintLanguageTypeID = 0
    End Sub

    Public Function Find(ByVal Text As String, ByVal FindType As FindTypeConstants) As Boolean

        Dim lngIndex As Integer = 0
        Return Find(Text, FindType, lngIndex)

    End Function

    ''' <summary>
    ''' Case-insensitive linear search from the first row. Index receives the list position of the
    ''' first match and is left unchanged when nothing matches. Text must not be Nothing, since it
    ''' is upper-cased first.
    ''' </summary>
    Public Function Find(ByVal Text As String, ByVal FindType As FindTypeConstants, ByRef Index As Integer) As Boolean

        Text = Text.ToUpper

        Dim lngStartRow As Integer = 0
        Dim lngRow As Integer
        Dim lr As LanguageResource
        Dim strResourceText As String

        For lngRow = lngStartRow To malLanguageResources.Count - 1
            lr = DirectCast(malLanguageResources.Item(lngRow), LanguageResource)
            strResourceText = lr.Text.ToUpper
            If FindType = FindTypeConstants.FindDefault Then
                If strResourceText.Contains(Text) Then
                    Index = lngRow
                    Return True
                End If
            ElseIf FindType = FindTypeConstants.WholeString Then
                If strResourceText = Text Then
                    Index = lngRow
                    Return True
                End If
            ElseIf FindType = FindTypeConstants.IgnoreAccelerators Then
                strResourceText = RemoveAccelerators(strResourceText)
                If strResourceText.Contains(RemoveAccelerators(Text)) Then
                    Index = lngRow
                    Return True
                End If
            ElseIf FindType = (FindTypeConstants.IgnoreAccelerators Or FindTypeConstants.WholeString) Then
                strResourceText = RemoveAccelerators(strResourceText)
                If strResourceText = RemoveAccelerators(Text) Then
                    Index = lngRow
                    Return True
                End If
            End If
        Next lngRow

        Return False

    End Function

    ''' <summary>
    ''' Removes single ampersands but keeps a doubled "&amp;&amp;": each pair becomes two markers,
    ''' lone "&amp;" is dropped, and each marker then turns back into "&amp;". For example,
    ''' "&amp;Save &amp;&amp; Exit" becomes "Save &amp;&amp; Exit".
    ''' </summary>
    Private Function RemoveAccelerators(ByVal InputString As String) As String
        Dim strHTMLAmpersand As String = "%amp;"
        Dim strDoubleHTMLAmpersand As String = strHTMLAmpersand + strHTMLAmpersand
        InputString = InputString.Replace("&&", strDoubleHTMLAmpersand)
        InputString = InputString.Replace("&", "")
        InputString = InputString.Replace(strHTMLAmpersand, "&")
        Return InputString
    End Function

    ''' <summary>
    ''' Overwrites the target file with one "ID&lt;tab&gt;Text" line per row, which LoadLanguageFile
    ''' can read back. Errors are swallowed, and the writer is closed in Finally even after a
    ''' partial write.
    ''' </summary>
    Public Sub Export(ByVal ExportFileFullPath As String)

        Dim swFile As StreamWriter = Nothing
        Dim lngID As Integer
        Dim lr As LanguageResource
        Dim strText As String
        Dim strNewLine As String

        Try

            'Open an new file stream
            swFile = My.Computer.FileSystem.OpenTextFileWriter(ExportFileFullPath, False, System.Text.Encoding.UTF8)
            For Each lr In malLanguageResources
                lngID = lr.ID
                strText = lr.Text
                strNewLine = CStr(lngID) + vbTab + strText
                Call swFile.WriteLine(strNewLine)
            Next

        Catch eX As Exception

        Finally

            If swFile IsNot Nothing Then Call swFile.Close()

        End Try

    End Sub

    ''' <summary>
    ''' A blank or all-space ID selects the system language; the ID must not be Nothing because Trim
    ''' is called on it.
    ''' </summary>
    Public Sub Import(ByVal LanguageID As String)
        If LanguageID.Trim.Length = 0 Then
            moLanguageFileInfo = Resolver.GetSystemLanguageInfo
        Else
            moLanguageFileInfo = Resolver.GetLanguageInfo(LanguageID)
        End If
        Call LoadLanguageFile()
    End Sub

    ''' <summary>
    ''' Loads the file described by moLanguageFileInfo, defaulting to the current UI language when
    ''' none is set. A line is kept only if it splits into exactly two tab fields and the first is
    ''' numeric, so text containing a tab is skipped.
    ''' </summary>
    Private Sub LoadLanguageFile()
        If moLanguageFileInfo Is Nothing Then moLanguageFileInfo = Resolver.GetCurrentUILanguageInfo()
        Dim arlCurrent As ArrayList
        Dim strParts() As String
        Dim strFilePath As String
        Dim lngID As Integer
        Dim strText As String
        Dim srReader As StreamReader = Nothing
        Dim lngRowCounter As Integer = 0
        Dim lrResource As LanguageResource

        ' Snapshot used to restore the previous rows if opening or reading the file throws after
        ' Clear.
        arlCurrent = DirectCast(malLanguageResources.Clone, ArrayList)
        Dim strLine As String = ""
        Try
            strFilePath = moLanguageFileInfo.Path
            ' When the resolver found no file, the method returns before Clear, so the existing
            ' rows stay loaded.
            If moLanguageFileInfo.ResolveType = LanguageFileInfo.ResolveTypes.None Then Exit Sub

            srReader = New StreamReader(moLanguageFileInfo.Path(), Encoding.Default)
            Call Clear()
            Do While srReader.EndOfStream = False
                strLine = srReader.ReadLine
                strParts = strLine.Split(vbTab)
                If strParts.Length = 2 Then
                    Try
                        ' A numeric field that CInt cannot convert, such as one too large for
                        ' Integer, throws here, and only that line is skipped.
                        If IsNumeric(strParts(0)) Then
                            lngID = CInt(strParts(0))
                            strText = strParts(1)
                            lrResource = New LanguageResource(lngID, strText)
                            Call malLanguageResources.Add(lrResource)
                            lngRowCounter += 1
                        End If
                    Catch eX As Exception
                        'We will simply continue trying to process the rest of the file
                    End Try
                End If
            Loop

        Catch eX As Exception

            'Roll back to original collection of languageresources
            malLanguageResources = DirectCast(arlCurrent.Clone, ArrayList)

        Finally
            If srReader Is Nothing = False Then Call srReader.Close()
        End Try

    End Sub

    Public ReadOnly Property LanguageFileInfo() As LanguageFileInfo
        Get
            Return moLanguageFileInfo
        End Get
    End Property

    Public ReadOnly Property CultureInfo() As System.Globalization.CultureInfo
        Get
            If moLanguageFileInfo Is Nothing Then Return Nothing
            Return moLanguageFileInfo.CultureInfo
        End Get
    End Property

    ''' <summary>
    ''' Uses a case-insensitive substring match, so "Save" counts as existing when "Save As" is
    ''' already present.
    ''' </summary>
    Public Function Exists(ByVal ResourceText As String) As Boolean

        If Find(ResourceText, FindTypeConstants.FindDefault) Then Return True
        Return False

    End Function

    Public Function Exists(ByVal ResourceID As Integer) As Boolean

        For Each lr As LanguageResource In malLanguageResources
            If lr.ID = ResourceID Then
                Return True
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Returns False without adding when the text is already contained in any row. Otherwise it
    ''' assigns the next ID above the current maximum; for example, with IDs 3 and 7 present, the
    ''' new row gets 8.
    ''' </summary>
    Public Function Add(ByVal ResourceText As String) As Boolean

        If Exists(ResourceText) = True Then
            Return False
        End If

        Dim lngID As Integer = 0
        lngID = MaximumResourceID + 1
        Dim lr As LanguageResource
        lr = New LanguageResource(lngID, ResourceText)
        malLanguageResources.Add(lr)

        Return True

    End Function

    ''' <summary>
    ''' Rejects the text under the same substring rule as Exists, and also rejects an ID already in
    ''' use.
    ''' </summary>
    Public Function Add(ByVal ResourceText As String, ByVal ResourceID As Integer) As Boolean

        If Exists(ResourceText) = True Then
            Return False
        End If

        If Exists(ResourceID) = True Then
            Return False
        End If

        Dim lr As LanguageResource
        lr = New LanguageResource(ResourceID, ResourceText)
        malLanguageResources.Add(lr)

        Return True

    End Function

    ''' <summary>
    ''' Each "||"-separated entry is handled as "ID|description", a bare "ID", or plain text, and
    ''' the results are joined with no separator. With resource 12 = "Guardar", "12|&amp;Save..."
    ''' takes prefix "&amp;" and suffix "..." from the description and yields "&amp;Guardar...".
    ''' When 12 has no text, the description "&amp;Save..." is returned instead.
    ''' </summary>
    Public Function Text(ByVal ResourcePipeText As String) As String

        Dim lngResource As Integer = 0
        Dim strSearch As String = ""
        Dim strResourceText As String = ""
        Dim lngPosition As Integer
        Dim strResults() As String
        Dim strReturnResult As String = ""
        Dim strTemp As String

        strResults = Split(ResourcePipeText, "||")
        For Each strEntry As String In strResults

            'Initialize variables
            lngPosition = 0

            'Look for first | character in the text
            If GetFirstPipeCharacterPosition(strEntry, lngPosition) Then

                'We have a pipe character available
                strSearch = ""
                ' lngPosition is at least 1 here, so the ID part is never empty.
                strSearch = strEntry.Substring(0, lngPosition)
                If Not Integer.TryParse(strSearch, lngResource) Then
                    strReturnResult &= strEntry
                    'there's no resource wrapped in pipe chars, return definitive text
                Else
                    ' GetResourceText rejects ID 0 and blank texts, so these cases also fall back
                    ' to the description.
                    If GetResourceText(CInt(strSearch), strResourceText) = False Then
                        'If no resource text found then use the pipetext following the
                        'pipe character available(description text between the two pipes)...
                        'adjust the position of the InputString
                        lngPosition += 1
                        ' Skips past the pipe so only the description after it is kept.
                        strEntry = strEntry.Substring(lngPosition)
                        'There is no definitive text, just the resname followed by description text

                        strReturnResult &= FormatLanguageTextWithID(strEntry, lngResource)
                    Else
                        Dim strPrefix As String = ""
                        Dim strSuffix As String = ""
                        Dim strCore As String = ""
                        'Get resource name text (string between the two pipe chars)
                        strTemp = strEntry
                        lngPosition += 1
                        strTemp = strTemp.Substring(lngPosition)
                        ' Only the prefix and suffix of the description are used; its core is
                        ' replaced by the resource text.
                        SplitTextIntoPrefixSuffixAndCore(strTemp, strPrefix, strSuffix, strCore)
                        strResourceText = strPrefix & strResourceText & strSuffix
                        strResourceText = FormatLanguageTextWithID(strResourceText, lngResource)
                        strReturnResult &= strResourceText
                    End If
                End If
            Else
                'There is no definitive text, look for alone resource id wrapped in pipe characters
                If Integer.TryParse(strEntry, lngResource) Then
                    ' A bare number such as "12" becomes the resource text, or is returned
                    ' unchanged if no usable text exists.
                    If GetResourceText(lngResource, strResourceText) Then
                        strReturnResult &= FormatLanguageTextWithID(strResourceText, lngResource)
                        'Resource text does not exist
                    Else
                        strReturnResult &= strEntry
                    End If
                Else
                    'No definitive text and no resource is wrapped in pipe chars, return the entry as is including leading space
                    strReturnResult &= strEntry
                End If
            End If

        Next strEntry

        'Replace escape characters just prior to returning result
        Call ReplaceChars(strReturnResult, "\0", vbNullChar)
        ' Escapes are the literal two-character sequences written in resource files. "\a" is
        ' stripped and triggers a single beep instead of inserting a character.
        Call ReplaceChars(strReturnResult, "\a", "<beep>")
        Call ReplaceChars(strReturnResult, "\b", Chr(8))
        Call ReplaceChars(strReturnResult, "\t", vbTab)
        Call ReplaceChars(strReturnResult, "\n", vbLf)
        Call ReplaceChars(strReturnResult, "\v", vbVerticalTab)
        Call ReplaceChars(strReturnResult, "\r", vbCr)
        Return strReturnResult

    End Function

    ''' <summary>
    ''' With PreserveResourceID on, "Guardar" for ID 12 becomes "(12)Guardar".
    ''' </summary>
    Private Function FormatLanguageTextWithID(ByVal LanguageText As String, ByVal LanguageID As Integer) As String
        If mboolPreserveResourceID Then
            Return "(" & CStr(LanguageID) & ")" & LanguageText
        Else
            Return LanguageText
        End If
    End Function

    ''' <summary>
    ''' Produces the same output as FormatLanguageTextWithID.
    ''' </summary>
    Private Function FormatTextForPreserveOption(ByVal ResourceText As String, ByVal ResourceID As Integer) As String
        If mboolPreserveResourceID Then
            Return "(" & CStr(ResourceID) & ")" & ResourceText
        Else
            Return ResourceText
        End If
    End Function

    Private Function GetFirstPipeCharacterPosition(ByVal Text As String, ByRef Position As Integer) As Boolean

        Dim lngPosition As Integer = 0
        'Get position of first pipe | character
        lngPosition = Text.IndexOf("|")
        ' A pipe at index 0 is treated as no pipe, so an entry such as "|x" is handled as plain
        ' text. Position is written only on success.
        If lngPosition > 0 Then
            Position = lngPosition
            Return True
        End If

        Return False

    End Function

    ' --------------------------------------------------------------------------------------------------
    ' RoutineName : SplitTextIntoPrefixSuffixAndCore
    '
    ' Parameters  : Value...
    '               The text to be broken apart.
    '               Prefix...
    '               A string to hold the prefix portion of the Value string, returned as an optional, 
    '               ByRef parameter.
    '               Suffix...
    '               A string to hold the suffix portion of the Value string, returned as an optional, 
    '               ByRef parameter.
    '               Core...
    '               A string to hold the core portion of the Value string, returned as an optional, 
    '               ByRef parameter.
    '
    ' Purpose     : This procedure breaks the Value string into a prefix, suffix, and core 
    '               (and is Unicode and SBCS safe; which means all strings, except empty strings, have
    '               at least one core character.
    '
    ' --------------------------------------------------------------------------------------------------
    Private Sub SplitTextIntoPrefixSuffixAndCore( _
         ByVal Value As String, _
         Optional ByRef Prefix As String = "", _
         Optional ByRef Suffix As String = "", _
         Optional ByRef Core As String = "")

        Prefix = ""
        Suffix = ""
        Core = ""

        ' First process Prefix's with position specifiers in them that end with a ". ".
        Dim intPos As Integer

        ' InStr is 1-based, so ". " at position 2 means one character precedes it, as in "1.
        ' Open".
        intPos = InStr(1, Value, ". ", CompareMethod.Text)

        If intPos = 2 Or intPos = 3 Then
            ' And binds tighter than Or, so position 2 always qualifies, while position 3 needs a
            ' leading "&", as in "&1. Open".
            If intPos = 2 Or intPos = 3 And Value.StartsWith("&") Then
                Dim strChar As String = ""

                ' The position specifier must be a letter or a digit.
                strChar = Mid(Value, intPos - 1, 1)
                If (strChar >= "A" AndAlso strChar <= "Z") OrElse _
                   (strChar >= "a" AndAlso strChar <= "z") OrElse _
                   (strChar >= "0" AndAlso strChar <= "9") Then
                    ' Takes everything up to and including the space: "1. Open" gives the prefix
                    ' "1. ", and "&1. Open" gives "&1. ".
                    Prefix = Mid(Value, 1, intPos + 1)
                End If
            End If
        End If

        ' Fixed prefixes are tried longest first, so " - " wins over "-" and "..." wins over a
        ' single character.
        If Prefix.Length = 0 Then

            ' The only remaining attempt to process a prefix uses hard coded strings, 1. look to see if 
            ' a post hard coded prefix exists, and if so, set Prefix = the hard coded prefix.

            Select Case Left(Value, 3)
                Case "...", " - ", " = "
                    Prefix = Left(Value, 3)
            End Select

            If Len(Prefix) = 0 Then
                Select Case Left(Value, 2)
                    Case ": ", "= "
                        Prefix = Left(Value, 2)
                End Select
            End If

            If Len(Prefix) = 0 Then
                Select Case Left(Value, 1)
                    Case "&", "-", "*", ":", "="
                        Prefix = Mid(Value, 1, 1)
                End Select
            End If

        End If

        ' Now let's work on the suffix.

        If Value.Length > Prefix.Length Then
            ' The suffix is looked for only when characters remain after the prefix, which keeps a
            ' one-character value such as "-" from being counted twice. It is tried longest first,
            ' like the prefix.
            Select Case Right(Value, 3)
                Case "...", " - ", " = "
                    Suffix = Right(Value, 3)
            End Select

            If Suffix.Length = 0 Then
                Select Case Right(Value, 2)
                    Case ": ", "= "
                        Suffix = Right(Value, 2)
                End Select
            End If

            If Suffix.Length = 0 Then
                Select Case Right(Value, 1)
                    Case "-", "*", ":", "=", "."
                        Suffix = Right(Value, 1)
                End Select
            End If

            ' Bracket pairs count only when no other prefix or suffix was found. "( Name )" yields
            ' "( " and " )", while "[Name]" yields "[" and "]".
            If Prefix.Length = 0 And Suffix.Length = 0 Then
                If Len(Value) > 3 Then
                    Select Case Left(Value, 2) & Right(Value, 2)
                        Case "(  )", "{  }", "[  ]", "<  >"
                            Prefix = Left(Value, 2)
                            Suffix = Right(Value, 2)
                    End Select
                End If

                If Prefix.Length + Suffix.Length = 0 Then
                    Select Case Left(Value, 1) & Right(Value, 1)
                        Case "()", "{}", "[]", "<>"
                            Prefix = Left(Value, 1)
                            Suffix = Right(Value, 1)
                    End Select
                End If
            End If
        End If

        ' Now let's figure out the core.
        If Value.Length > Prefix.Length + Suffix.Length Then
            ' For example, "&Save..." gives the prefix "&", the suffix "..." and the core "Save".
            ' When the prefix and suffix cover the whole value, the core stays empty.
            Core = Value.Substring(Prefix.Length, Value.Length - Prefix.Length - Suffix.Length)
        End If

    End Sub

    ''' <summary>
    ''' Uses the first row with a matching ID. If that row's text is empty or whitespace, it returns
    ''' False without looking further, and ResourceText is left unchanged.
    ''' </summary>
    Private Function GetResourceText(ByVal ResourceID As Integer, ByRef ResourceText As String) As Boolean

        If ResourceID = 0 Then Return False
        For Each lr As LanguageResource In malLanguageResources
            If lr.ID = ResourceID Then
                Dim strResourceText As String = lr.Text
                If strResourceText.Trim.Length > 0 Then
                    ' The ID prefix for PreserveResourceID is added by the caller.
                    ResourceText = strResourceText
                    Return True
                Else
                    Return False
                End If
            End If
        Next
        Return False

    End Function

    Private Sub ReplaceChars(ByRef ReturnResult As String, ByVal SearchChar As String, ByVal ReplaceChar As String)
        Dim strResult As String = ReplaceChar
        Select Case ReplaceChar
            Case "<beep>"
                ' The beep sounds once however many "\a" sequences occur, and then all of them are
                ' removed.
                If ReturnResult.Contains(SearchChar) Then Beep()
                While ReturnResult.Contains(SearchChar)
                    ReturnResult = ReturnResult.Replace(SearchChar, "")
                End While
            Case Else
                While ReturnResult.Contains(SearchChar)
                    ReturnResult = ReturnResult.Replace(SearchChar, ReplaceChar)
                End While
        End Select
    End Sub

    Public Function LanguageFileNameFromID(ByVal LanguageTypeID As Integer) As String

        Dim strFilename As String = "LNG"
        ' The format pads the number to at least five digits, so 7 gives "LNG00007.dat" and 123456
        ' gives "LNG123456.dat".
        strFilename &= LanguageTypeID.ToString("0000#")
        strFilename &= ".dat"

        Return strFilename

    End Function

    Public Function GetSystemLanguagePath() As String

        Return moResolver.GetSystemLanguagePath

    End Function

    ''' <summary>
    ''' Returns "" until a language file has been chosen.
    ''' </summary>
    Public Function GetCurrentLanguagePath() As String

        If moLanguageFileInfo Is Nothing Then Return ""
        Return moLanguageFileInfo.Path

    End Function

    Public Function GetSpecificLanguage(ByVal Name As String) As String

        Return moResolver.GetLanguagePath(Name)

    End Function

    Public ReadOnly Property Resolver() As LanguageFileResolver
        Get
            Return moResolver
        End Get
    End Property

    ''' <summary>
    ''' Reports None when no language file has been chosen, the same value that makes
    ''' LoadLanguageFile skip loading.
    ''' </summary>
    Public ReadOnly Property ResolveType() As LanguageFileInfo.ResolveTypes
        Get
            If moLanguageFileInfo Is Nothing Then Return LanguageFileInfo.ResolveTypes.None
            Return moLanguageFileInfo.ResolveType
        End Get
    End Property

End Class

End Namespace
