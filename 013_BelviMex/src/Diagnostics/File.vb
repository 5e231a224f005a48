' Holds two views of one file, an expected set of attributes and an actual set, and compares them.
' Representation selects which field of each Actual/Expected pair the Path, Version, Size,
' CreatedOn and ModifiedOn properties read and write. Callers must therefore set it before filling
' or reading either side. HasProblem and the mismatch properties compare the two sides field to
' field through the private difference helpers, whatever Representation is set to. GetXMLNode
' writes both sides to XML, while GetXMLErrorInfoNode writes only the side currently selected.
Imports System.Xml

Namespace Diagnostics
Public Class File
#Region "Enums"

    ''' <summary>
    ''' Selects the check HasProblem runs. apc_Any combines the version and size checks, and adds
    ''' the modified-date check when no expected version is given. It never includes the
    ''' missing-local-file check.
    ''' </summary>
    Public Enum AttributeProblemConstants
        apc_Any
        apc_VersionsDifferent
        apc_SizesDifferent
        apc_DateModifiedDifferent
        apc_LocalFileMissing
    End Enum

    ''' <summary>
    ''' Picks which half of each Actual/Expected field pair the attribute properties use. Expected
    ''' is 0, so a new File starts on the expected side.
    ''' </summary>
    Public Enum FileRepresentationTypeConstants
        frtc_Expected = 0
        frtc_Actual
    End Enum
#End Region

#Region "Fields"
    ''' <summary>
    ''' Value String.Compare returns for equal strings; AppendError uses it to spot a repeated
    ''' message.
    ''' </summary>
    Private The_Same As Integer = 0        ' Numeric value of StrComp function when comparing two equal strings

    ' File information
    ' ----------------------------------------------
    Private mstrName As String
    ''' <summary>
    ''' Each attribute is kept twice, one field per representation, and the public properties route
    ''' to one field of the pair based on meRepresentation.
    ''' </summary>
    Private mstrPathActual As String
    Private mstrPathExpected As String
    Private mstrVersionActual As String
    Private mstrVersionExpected As String
    Private mdtCreatedOnActual As Date
    Private mdtCreatedOnExpected As Date
    Private mdtModifiedOnActual As Date
    Private mdtModifiedOnExpected As Date
    Private mlngSizeActual As Long
    Private mlngSizeExpected As Long

    Private meRepresentation As FileRepresentationTypeConstants
    Private mstrError As String
    ''' <summary>
    ''' Set from outside this class. It is read only by HasProblem(apc_LocalFileMissing) and the XML
    ''' output.
    ''' </summary>
    Private mboolLocalFileExists As Boolean
    ''' <summary>
    ''' Tolerance in whole seconds for HasDateModifiedDifference. Left at 0, any difference, even
    ''' under a second, counts as a mismatch.
    ''' </summary>
    Private mintMaxDateDifference As Integer
#End Region

#Region "Constructors"
    Friend Sub New()
    End Sub
#End Region

    Friend Property MaxDateDifference() As Integer
        Get
            Return mintMaxDateDifference
        End Get
        Set(ByVal value As Integer)
            mintMaxDateDifference = value
        End Set
    End Property

    ''' <summary>
    ''' True when the expected version has non-blank text. HasProblem uses this to leave the
    ''' modified date out of its apc_Any check.
    ''' </summary>
    Public ReadOnly Property VersionInfoExpected() As Boolean
        Get
            Return mstrVersionExpected.Trim.Length > 0
        End Get
    End Property
    Public Property LocalFileExists() As Boolean
        Get
            Return mboolLocalFileExists
        End Get
        Set(ByVal Value As Boolean)
            mboolLocalFileExists = Value
        End Set
    End Property

    Public Property ErrorString() As String
        Get
            Return mstrError
        End Get
        Set(ByVal Value As String)
            mstrError = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mstrName
        End Get
        Set(ByVal Value As String)
            mstrName = Value
        End Set
    End Property

    Public Property Representation() As FileRepresentationTypeConstants
        Get
            Return meRepresentation
        End Get
        Set(ByVal Value As FileRepresentationTypeConstants)
            ' Only the two defined enum values are accepted. Any other integer cast to the enum
            ' raises an error and leaves the current side unchanged.
            If Value = FileRepresentationTypeConstants.frtc_Actual Then
                meRepresentation = FileRepresentationTypeConstants.frtc_Actual
            ElseIf Value = FileRepresentationTypeConstants.frtc_Expected Then
                meRepresentation = FileRepresentationTypeConstants.frtc_Expected
            Else
                Err.Raise(vbObjectError + 93176, , "Invalid Representation Property")
            End If
        End Set
    End Property

    Public ReadOnly Property VersionMismatch() As Boolean
        Get
            Return HasVersionDifference()
        End Get
    End Property
    Public ReadOnly Property SizeMismatch() As Boolean
        Get
            Return HasSizeDifference()
        End Get
    End Property
    Public Property Size() As Long
        Get
            ' Reads from whichever side Representation selects. The Else branch is reached only if
            ' meRepresentation holds an undefined value, which the Representation setter refuses.
            If meRepresentation = FileRepresentationTypeConstants.frtc_Actual Then
                Return mlngSizeActual
            ElseIf meRepresentation = FileRepresentationTypeConstants.frtc_Expected Then
                Return mlngSizeExpected
            Else
                Err.Raise(vbObjectError + 93176, "Size", "Invalid Representation Property")
            End If
        End Get
        Set(ByVal Value As Long)
            If meRepresentation = FileRepresentationTypeConstants.frtc_Actual Then
                mlngSizeActual = Value
            ElseIf meRepresentation = FileRepresentationTypeConstants.frtc_Expected Then
                mlngSizeExpected = Value
            Else
                Err.Raise(vbObjectError + 93176, "Size", "Invalid Representation Property")
            End If
        End Set
    End Property

    Public ReadOnly Property ModifiedOnMismatch() As Boolean
        Get
            Return HasDateModifiedDifference()
        End Get
    End Property
    Public Property ModifiedOn() As Date
        Get
            If meRepresentation = FileRepresentationTypeConstants.frtc_Actual Then
                Return mdtModifiedOnActual
            ElseIf meRepresentation = FileRepresentationTypeConstants.frtc_Expected Then
                Return mdtModifiedOnExpected
            Else
                Err.Raise(vbObjectError + 93176, "ModifiedOn", "Invalid Representation Property")
            End If
        End Get
        Set(ByVal Value As Date)
            If meRepresentation = FileRepresentationTypeConstants.frtc_Actual Then
                mdtModifiedOnActual = Value
            ElseIf meRepresentation = FileRepresentationTypeConstants.frtc_Expected Then
                mdtModifiedOnExpected = Value
            Else
                Err.Raise(vbObjectError + 93176, "ModifiedOn", "Invalid Representation Property")
            End If
        End Set
    End Property

    Public Property CreatedOn() As Date
        Get
            If meRepresentation = FileRepresentationTypeConstants.frtc_Actual Then
                Return mdtCreatedOnActual
            ElseIf meRepresentation = FileRepresentationTypeConstants.frtc_Expected Then
                Return mdtCreatedOnExpected
            Else
                Err.Raise(vbObjectError + 93176, "CreatedOn", "Invalid Representation Property")
            End If
        End Get
        Set(ByVal Value As Date)
            If meRepresentation = FileRepresentationTypeConstants.frtc_Actual Then
                mdtCreatedOnActual = Value
            ElseIf meRepresentation = FileRepresentationTypeConstants.frtc_Expected Then
                mdtCreatedOnExpected = Value
            Else
                Err.Raise(vbObjectError + 93176, "CreatedOn", "Invalid Representation Property")
            End If
        End Set
    End Property

    Public Property Version() As String
        Get
            ' Unlike Size and the dates, an undefined representation yields an empty string here
            ' instead of an error.
            If meRepresentation = FileRepresentationTypeConstants.frtc_Actual Then
                Return mstrVersionActual
            ElseIf meRepresentation = FileRepresentationTypeConstants.frtc_Expected Then
                Return mstrVersionExpected
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            If meRepresentation = FileRepresentationTypeConstants.frtc_Actual Then
                mstrVersionActual = Value
            ElseIf meRepresentation = FileRepresentationTypeConstants.frtc_Expected Then
                mstrVersionExpected = Value
            Else
                Err.Raise(vbObjectError + 93176, "Version", "Invalid Representation Property")
            End If
        End Set
    End Property

    Public ReadOnly Property FullPath() As String
        Get
            ' Builds from the selected side's Path, so the result changes with Representation.
            ' Example: Path "C:\App" and Name "a.dll" give "C:\App\a.dll"; a blank path or a blank
            ' name gives "".
            Dim lstrFullPath As String = [Path]
            If lstrFullPath.Trim.Length = 0 Then Return ""
            If Not lstrFullPath.EndsWith("\") Then lstrFullPath = lstrFullPath & "\"
            If Name.Trim.Length = 0 Then Return ""
            lstrFullPath = lstrFullPath & Name
            Return lstrFullPath
        End Get
    End Property

    Public Property Path() As String
        Get
            If meRepresentation = FileRepresentationTypeConstants.frtc_Actual Then
                Return mstrPathActual
            ElseIf meRepresentation = FileRepresentationTypeConstants.frtc_Expected Then
                Return mstrPathExpected
            Else
                Return ""
            End If
        End Get
        Set(ByVal Value As String)
            ' Unlike the other setters, an undefined representation here drops the value without
            ' raising.
            If meRepresentation = FileRepresentationTypeConstants.frtc_Actual Then
                mstrPathActual = Value
            ElseIf meRepresentation = FileRepresentationTypeConstants.frtc_Expected Then
                mstrPathExpected = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Adds one child element whose InnerText is ElementValue, so the value is stored as text with
    ''' markup characters escaped.
    ''' </summary>
    Private Sub AppendNode(ByVal Document As XmlDocument, ByVal ParentNode As XmlNode, ByVal ElementName As String, ByVal ElementValue As String)
        Dim ChildNode As XmlNode = Document.CreateElement(ElementName)
        ChildNode.InnerText = ElementValue
        ParentNode.AppendChild(ChildNode)
    End Sub

    ''' <summary>
    ''' Reads through the representation-dependent properties, so the element shows only the side
    ''' currently selected. Files switches to frtc_Actual before calling this. Dates and numbers go
    ''' through CStr, so their text follows the current culture.
    ''' </summary>
    Friend Function GetXMLErrorInfoNode(ByVal Document As XmlDocument) As XmlNode
        Dim lxmlnEntry As XmlNode = Document.CreateElement("File")
        AppendNode(Document, lxmlnEntry, "Name", mstrName)
        AppendNode(Document, lxmlnEntry, "version", Version)
        AppendNode(Document, lxmlnEntry, "CreatedOn", CStr(CreatedOn))
        AppendNode(Document, lxmlnEntry, "ModifiedOn", CStr(ModifiedOn))
        AppendNode(Document, lxmlnEntry, "Size", CStr(Size))
        AppendNode(Document, lxmlnEntry, "LocalFileExists", CStr(LocalFileExists))
        AppendNode(Document, lxmlnEntry, "Path", Path)
        AppendNode(Document, lxmlnEntry, "Error", ErrorString)

        Return lxmlnEntry
    End Function

    ''' <summary>
    ''' Reads the fields directly, so both sides are written whatever Representation is set to.
    ''' </summary>
    Friend Function GetXMLNode(ByVal Document As XmlDocument) As XmlNode
        Dim lxmlnEntry As XmlNode = Document.CreateElement("File")
        AppendNode(Document, lxmlnEntry, "Name", mstrName)
        AppendNode(Document, lxmlnEntry, "PathActual", mstrPathActual)
        AppendNode(Document, lxmlnEntry, "PathExpected", mstrPathExpected)
        AppendNode(Document, lxmlnEntry, "VersionActual", mstrVersionActual)
        AppendNode(Document, lxmlnEntry, "VersionExpected", mstrVersionExpected)
        AppendNode(Document, lxmlnEntry, "CreatedOnActual", CStr(mdtCreatedOnActual))
        AppendNode(Document, lxmlnEntry, "CreatedOnExpected", CStr(mdtCreatedOnExpected))
        AppendNode(Document, lxmlnEntry, "ModifiedOnActual", CStr(mdtModifiedOnActual))
        AppendNode(Document, lxmlnEntry, "ModifiedOnExpected", CStr(mdtModifiedOnExpected))
        AppendNode(Document, lxmlnEntry, "SizeActual", CStr(mlngSizeActual))
        AppendNode(Document, lxmlnEntry, "SizeExpected", CStr(mlngSizeExpected))
        AppendNode(Document, lxmlnEntry, "Error", mstrError)
        AppendNode(Document, lxmlnEntry, "LocalFileExists", CStr(mboolLocalFileExists))
        Return lxmlnEntry
    End Function

    ''' <summary>
    ''' With no argument it runs apc_Any. For files with an expected version, only version and size
    ''' count; files without one also compare modified dates within MaxDateDifference. Or does not
    ''' short-circuit, so every helper in the expression runs.
    ''' </summary>
    Public Function HasProblem(Optional ByVal ProblemAttribute As AttributeProblemConstants = AttributeProblemConstants.apc_Any) As Boolean
        Select Case ProblemAttribute
            Case AttributeProblemConstants.apc_VersionsDifferent
                Return HasVersionDifference()
            Case AttributeProblemConstants.apc_SizesDifferent
                Return HasSizeDifference()
            Case AttributeProblemConstants.apc_DateModifiedDifferent
                Return HasDateModifiedDifference()
            Case AttributeProblemConstants.apc_LocalFileMissing
                Return Not LocalFileExists
            Case AttributeProblemConstants.apc_Any
                If VersionInfoExpected Then
                    Return HasVersionDifference() Or HasSizeDifference()
                Else
                    Return HasVersionDifference() Or HasSizeDifference() Or HasDateModifiedDifference()
                End If
            Case Else
                ' Raises VB error 5 for any value outside the enum.
                Err.Raise(5)
        End Select
    End Function

    Private Function HasVersionDifference() As Boolean
        Dim lobjVersionActual As System.Version = GetVersionObjectFromVersionString(mstrVersionActual)
        Dim lobjVersionExpected As System.Version = GetVersionObjectFromVersionString(mstrVersionExpected)

        ' System.Version's inequality operator compares all four parts. When they are equal the
        ' function falls through and returns the default False.
        If lobjVersionActual <> lobjVersionExpected Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Normalises a version string to four parts so that three-part and four-part strings compare
    ''' alike.
    ''' </summary>
    Private Function GetVersionObjectFromVersionString(ByVal VersionString As String) As System.Version
        Dim lvarVersionSplit() As String
        ' An empty string splits into one element, which lands in the fallback branch below.
        lvarVersionSplit = VersionString.Split(CChar("."))

        Dim lvarVersionNumbers() As String = Nothing
        If lvarVersionSplit.Length = 4 Then
            lvarVersionNumbers = lvarVersionSplit
        ElseIf lvarVersionSplit.Length = 3 Then
            lvarVersionNumbers = New String(3) {}
            lvarVersionNumbers(0) = lvarVersionSplit(0)
            lvarVersionNumbers(1) = lvarVersionSplit(1)
            lvarVersionNumbers(2) = "0"
            lvarVersionNumbers(3) = lvarVersionSplit(2)
        Else
            ' A blank (or otherwise shaped) version counts as 0.0.0.0.
            Return New System.Version(0, 0, 0, 0)
        End If

        ' The System.Version constructor throws if any part is not a non-negative integer.
        VersionString = String.Join(".", lvarVersionNumbers)

        Return New System.Version(VersionString)
    End Function

    Private Function HasSizeDifference() As Boolean
        ' Compares the two stored sizes directly; Representation plays no part.
        Return mlngSizeActual <> mlngSizeExpected
    End Function

    Private Function HasDateModifiedDifference() As Boolean
        ' Example: with MaxDateDifference 2, actual 10:00:03 and expected 10:00:00 differ by 3
        ' seconds, which is over 2, so the result is True. Exactly 2 seconds gives False because
        ' the test is strictly greater. Abs makes it irrelevant which side is later.
        Dim lintSecondsDifference As Double = Math.Abs(mdtModifiedOnActual.Subtract(mdtModifiedOnExpected).TotalSeconds)

        If lintSecondsDifference > mintMaxDateDifference Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Accumulates messages separated by "; ". A new message equal to the whole current text,
    ''' ignoring case, is skipped. "Missing" then "missing" leaves "Missing", but after "Missing;
    ''' Old" another "Missing" is appended again.
    ''' </summary>
    Private Sub AppendError(ByVal ErrorString As String)
        If mstrError.Trim.Length > 0 Then
            If String.Compare(mstrError, ErrorString, True) = The_Same Then Exit Sub
            mstrError = mstrError & "; " & ErrorString
        Else
            mstrError = ErrorString
        End If
    End Sub
End Class
End Namespace
