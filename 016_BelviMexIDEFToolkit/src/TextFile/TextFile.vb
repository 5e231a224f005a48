Imports System.IO
Imports System.Xml
Namespace TextFile
''' <summary>
''' Holds one text file's name and contents. It can move them to and from disk as plain text, or as
''' an IDEF XML document whose Filename and Data elements carry the two fields.
''' </summary>
Public Class TextFile
    ''' <summary>
    ''' This is the name relative to a folder, not a full path, because every disk operation
    ''' combines it with a Folder argument through GetPathInFolder.
    ''' </summary>
    Private mstrFilename As String = ""
    Private mstrContents As String = ""

#Region "Utilities"
    Public Sub Clear()
        mstrFilename = ""
        mstrContents = ""
    End Sub

    ''' <summary>
    ''' For example, with Folder "C:\data" and Name "a.txt", FullPath "C:\data\a.txt" starts with
    ''' BasePath "C:\data\" and is longer, so it passes. Name "..\x.txt" resolves to "C:\x.txt" and
    ''' throws. An empty Name resolves to BasePath itself and also throws.
    ''' </summary>
    Private Shared Function GetPathInFolder(ByVal Folder As String, ByVal Name As String) As String
        Dim Target As String = Folder & "\" & Name
        Dim BasePath As String = Path.GetFullPath(Folder & "\")
        Dim FullPath As String = Path.GetFullPath(Target)
        ' The trailing backslash on BasePath stops a sibling folder such as "C:\database" from
        ' passing the prefix test for "C:\data". The length check rejects names that resolve to
        ' the folder itself.
        If Not FullPath.StartsWith(BasePath, System.StringComparison.OrdinalIgnoreCase) OrElse FullPath.Length = BasePath.Length Then
            Throw New ArgumentException("The file name does not refer to a file inside the folder.", "Filename")
        End If
        ' The unnormalized Target is returned. It resolves to the same file as FullPath, which has
        ' already been checked.
        Return Target
    End Function
#End Region

#Region "Load / Save Text"
    ''' <summary>
    ''' Every failure while opening or reading clears both fields before rethrowing, so the caller
    ''' never sees a filename paired with partial contents.
    ''' </summary>
    Public Sub LoadTextFile(ByVal Folder As String, ByVal File As String)
        Dim myFS As FileStream = Nothing
        Dim mySR As StreamReader = Nothing
        Try
            Clear() 'empty all buffers
            'open the file name
            myFS = New FileStream(GetPathInFolder(Folder, File), FileMode.Open, FileAccess.Read, FileShare.Read)
            ' The name is recorded only after the file has opened, and it is stored as given, so a
            ' later WriteTextFile with the same Folder targets the same file.
            mstrFilename = File
            Try 'read the file into the string buffer, allowing us to be size independant
                mySR = New StreamReader(myFS)
                Try
                    mstrContents = mySR.ReadToEnd()
                Catch ex As Exception
                    Clear() 'error reading file, reset everything
                    Throw ex
                End Try
            Catch ex As Exception
                Clear() 'error reading file, reset everything
                Throw ex
            End Try
        Catch ex As Exception
            Clear() 'error opening file, reset everything
            Throw ex
        Finally
            ' The reader is closed before the stream it wraps, and each is closed only if it was
            ' created.
            If Not (mySR Is Nothing) Then mySR.Close()
            If Not (myFS Is Nothing) Then myFS.Close()
        End Try
    End Sub

    ''' <summary>
    ''' This relies on Filename already being set, by LoadTextFile, LoadXML* or the property. An
    ''' empty name makes GetPathInFolder throw before anything is written.
    ''' </summary>
    Public Sub WriteTextFile(ByVal Folder As String, ByVal Append As Boolean)
        Dim mySW As StreamWriter = Nothing
        Try
            ' When Append is True the contents are added to the end of an existing file; when it
            ' is False the file is overwritten or created.
            mySW = New StreamWriter(GetPathInFolder(Folder, mstrFilename), Append)
            mySW.Write(mstrContents)
        Catch ex As Exception
            Throw ex
        Finally
            If Not (mySW Is Nothing) Then mySW.Close()
        End Try
    End Sub
#End Region

#Region "XML Procedures -----------------------------------------------------------------------------------------------"
#Region "Properties --------------------------------------------------------------------------------------------------"
    Public Property Filename() As String
        Get
            Return mstrFilename
        End Get
        Set(ByVal Value As String)
            mstrFilename = Value
        End Set
    End Property

    Public Property Content() As String
        Get
            Return mstrContents
        End Get
        Set(ByVal Value As String)
            mstrContents = Value
        End Set
    End Property
#End Region

#Region "XML I/O Procedures ------------------------------------------------------------------------------------------"
#Region "String I/O --------------------------------------------------------------------------------------------------"
    ''' <summary>
    ''' This builds the same document as SaveXMLFile, but returns it as a string instead of writing
    ''' it.
    ''' </summary>
    Public Function GetXMLString() As String
        Dim Document As New XmlDocument
        Document.AppendChild(GetProcessingInstruction(Document))
        Document.AppendChild(GetIDEFNode(Document))
        Return Document.InnerXml
    End Function

    Private Function GetIDEFNode(ByVal Document As XmlDocument) As XmlNode
        Dim IDEF As XmlElement
        IDEF = Document.CreateElement("IDEF")
        IDEF.SetAttribute("Version", "1.0")
        IDEF.SetAttribute("Type", "TextFile")
        IDEF.AppendChild(GetStringNode(Document, "Filename", mstrFilename))
        ' An empty Filename or Data still produces an empty element, so LoadObjectModel always
        ' finds both elements in output from this class.
        IDEF.AppendChild(GetStringNode(Document, "Data", mstrContents)) '<- required
        Return IDEF
    End Function
#End Region

#Region "File I/O ----------------------------------------------------------------------------------------------------"
    Public Sub SaveXMLFile(ByVal File As String)
        Try
            Dim Document As New XmlDocument
            Document.AppendChild(GetProcessingInstruction(Document))
            Document.AppendChild(GetIDEFNode(Document))
            ' File is passed straight to XmlDocument.Save and is not checked with GetPathInFolder
            ' the way the text methods are.
            Document.Save(File)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub LoadXMLString(ByVal XML As String)
        Try
            Dim Document As New XmlDocument
            ' Clearing the resolver stops the parser from fetching external DTDs or entities that
            ' the input refers to.
            Document.XmlResolver = Nothing
            Document.LoadXml(XML)
            LoadObjectModel(Document)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub LoadXMLFile(ByVal File As String)
        Try
            Dim Document As New XmlDocument
            Document.XmlResolver = Nothing
            Document.Load(File)
            LoadObjectModel(Document)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "Load Procedures ---------------------------------------------------------------------------------------------"
    ''' <summary>
    ''' SelectSingleNode("IDEF") matches only a root element with that name. If it is missing, or a
    ''' child is missing, ReadStringNode returns empty strings instead of throwing.
    ''' </summary>
    Private Sub LoadObjectModel(ByVal Document As XmlDocument)
        Dim IDEF As XmlNode
        IDEF = Document.SelectSingleNode("IDEF")
        Clear()
        mstrFilename = ReadStringNode(IDEF, "Filename")
        mstrContents = ReadStringNode(IDEF, "Data")
    End Sub
#End Region
#End Region
#End Region
End Class
End Namespace
