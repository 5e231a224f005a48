Imports System.IO
Imports System.Xml

''' <summary>
''' A document store on disk. Each document is a file in StorePath named
''' &lt;stamp&gt;.&lt;Prefix&gt;.IDEF.&lt;Type&gt;.xml, oldest first; its process history is a file of the
''' same name in the History folder beside it. Retried documents go to the back of the store,
''' failed ones to ErrorPath, forwarded ones to ArchivePath (or are deleted). While enabled, the
''' handler looks at the store every second and raises IDEFDocumentAvailable when documents of
''' the handled types wait and it is not suspended. Several handlers may share one store.
''' </summary>
Public Class FileHandler

    Public Event IDEFDocumentAvailable(ByVal Count As Integer)

    Private Const HistoryFolder As String = "History"
    Private Const TemporaryExtension As String = ".tmp"

    Private Shared mintSequence As Integer

    Private ReadOnly mstrClientID As String
    Private ReadOnly moConfiguration As New FileConfiguration
    Private ReadOnly moLock As New Object
    Private WithEvents mtmrPoll As System.Timers.Timer
    Private mblnEnabled As Boolean
    Private mdatSleepUntil As DateTime = DateTime.MinValue

    ''' <summary>ClientID: the engine that stores and moves the documents (By in the history).</summary>
    Public Sub New(ByVal ClientID As String)
        mstrClientID = If(ClientID, "")
        mtmrPoll = New System.Timers.Timer(1000)
        mtmrPoll.AutoReset = False
    End Sub

#Region "Properties"

    Public ReadOnly Property Configuration() As FileConfiguration
        Get
            Return moConfiguration
        End Get
    End Property

    Public Property Enable() As Boolean
        Get
            Return mblnEnabled
        End Get
        Set(ByVal value As Boolean)
            mblnEnabled = value
            If value Then mtmrPoll.Start() Else mtmrPoll.Stop()
        End Set
    End Property

    ''' <summary>The number of stored documents at which the reader waits for the writer.</summary>
    Public ReadOnly Property DefaultTempCountLimit() As Integer
        Get
            Return 1000
        End Get
    End Property

    ''' <summary>True while suspended.</summary>
    Public ReadOnly Property IsSleeping() As Boolean
        Get
            Return DateTime.Now < mdatSleepUntil
        End Get
    End Property

    ''' <summary>Documents of the handled types waiting in the store.</summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return HandledFiles().Count
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>All documents in the store, of any type.</summary>
    Public Function FullCount() As Integer
        Return DocumentFiles(moConfiguration.StorePath).Count
    End Function

    Public Sub Suspend(ByVal Interval As Integer)
        mdatSleepUntil = DateTime.Now.AddMilliseconds(Interval)
    End Sub

    ''' <summary>
    ''' Stores a document. Without IDEFType the type is the Type attribute of its IDEF root. With
    ''' ExpireHours above 0 the document is sent to errors when it is taken after that time.
    ''' </summary>
    Public Function CreateIDEFDocument(ByVal Document As String, ByVal PrefixName As String, _
                                       ByVal IDEFType As String, ByVal ExpireHours As Integer) As Boolean
        Try
            If moConfiguration.StorePath = "" Then Return False
            If String.IsNullOrEmpty(IDEFType) Then IDEFType = RootType(Document)

            Dim loHistory As New XmlDocument
            Dim loInput As XmlElement = NewHistoryEntry(loHistory, "Input")
            If ExpireHours > 0 Then
                loInput.SetAttribute("Expires", DateTime.UtcNow.AddHours(ExpireHours).ToString("o"))
            End If

            SyncLock moLock
                Dim lstrFile As String = NewFileName(moConfiguration.StorePath, PrefixName, IDEFType)
                WriteHistory(lstrFile, loHistory.OuterXml)
                ' The document appears under its name only once it is complete.
                File.WriteAllText(lstrFile & TemporaryExtension, If(Document, ""))
                File.Move(lstrFile & TemporaryExtension, lstrFile)
            End SyncLock
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The oldest stored document of a handled type, or Nothing. Expired documents met on the way
    ''' are moved to errors.
    ''' </summary>
    Public Function GetIDEFDocument() As IDEFDocument
        SyncLock moLock
            For Each lstrFile As String In HandledFiles()
                Dim loDocument As IDEFDocument = ReadDocument(lstrFile)
                If loDocument Is Nothing Then Continue For
                If IsExpired(loDocument) Then
                    MoveIDEFError(loDocument, "Document expired")
                    Continue For
                End If
                Return loDocument
            Next
        End SyncLock
        Return Nothing
    End Function

    ''' <summary>Records the error in the history and moves the document to the error folder.</summary>
    Public Function MoveIDEFError(ByVal IDEFDoc As IDEFDocument, ByVal Description As String) As Boolean
        Try
            SyncLock moLock
                If Not File.Exists(IDEFDoc.FileName) Then Return False
                AddHistory(IDEFDoc, "Error", "Reason", If(Description, ""))
                Dim lstrErrorPath As String = moConfiguration.ErrorPath
                If lstrErrorPath = "" Then lstrErrorPath = Path.Combine(moConfiguration.StorePath, "Error")
                MoveDocument(IDEFDoc, Path.Combine(lstrErrorPath, Path.GetFileName(IDEFDoc.FileName)))
            End SyncLock
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The document is done: archived with its history when AllowArchive is set, else deleted.
    ''' </summary>
    Public Function MoveIDEFForward(ByVal IDEFDoc As IDEFDocument, ByVal Processed As Boolean) As Boolean
        Try
            SyncLock moLock
                If Not File.Exists(IDEFDoc.FileName) Then Return False
                AddHistory(IDEFDoc, "Output", "Processed", Processed.ToString)
                If moConfiguration.AllowArchive AndAlso moConfiguration.ArchivePath <> "" Then
                    MoveDocument(IDEFDoc, Path.Combine(moConfiguration.ArchivePath, Path.GetFileName(IDEFDoc.FileName)))
                Else
                    File.Delete(HistoryFile(IDEFDoc.FileName))
                    File.Delete(IDEFDoc.FileName)
                End If
            End SyncLock
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Records the failure in the history (an Error element, which the writer counts for its
    ''' retry limit) and puts the document at the back of the store.
    ''' </summary>
    Public Function MoveIDEFRetry(ByVal IDEFDoc As IDEFDocument, ByVal Description As String) As Boolean
        Try
            SyncLock moLock
                If Not File.Exists(IDEFDoc.FileName) Then Return False
                AddHistory(IDEFDoc, "Error", "Reason", If(Description, ""))
                MoveDocument(IDEFDoc, NewFileName(moConfiguration.StorePath, IDEFDoc.SubType, IDEFDoc.IDEFType))
            End SyncLock
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Store"

    Private Sub mtmrPoll_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles mtmrPoll.Elapsed
        Try
            If mblnEnabled AndAlso Not IsSleeping Then
                Dim lintCount As Integer = Count
                If lintCount > 0 Then RaiseEvent IDEFDocumentAvailable(lintCount)
            End If
        Catch ex As Exception
            ' The engines log their own failures; the store is looked at again next time.
        Finally
            If mblnEnabled Then mtmrPoll.Start()
        End Try
    End Sub

    ''' <summary>The document files of a folder, oldest first.</summary>
    Private Shared Function DocumentFiles(ByVal Folder As String) As List(Of String)
        Dim loFiles As New List(Of String)
        If Folder = "" OrElse Not Directory.Exists(Folder) Then Return loFiles
        For Each lstrFile As String In Directory.GetFiles(Folder, "*.IDEF.*")
            If Not lstrFile.EndsWith(TemporaryExtension, StringComparison.OrdinalIgnoreCase) Then loFiles.Add(lstrFile)
        Next
        loFiles.Sort(StringComparer.Ordinal)
        Return loFiles
    End Function

    Private Function HandledFiles() As List(Of String)
        Dim lastrTypes As String() = If(moConfiguration.HandledDocumentTypes, "").Split(New Char() {","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
        Dim loFiles As New List(Of String)
        For Each lstrFile As String In DocumentFiles(moConfiguration.StorePath)
            Dim lstrType As String = NameParts(lstrFile)(1)
            If lastrTypes.Length = 0 OrElse Array.Exists(lastrTypes, Function(lstrHandled) String.Equals(lstrHandled.Trim, lstrType, StringComparison.OrdinalIgnoreCase)) Then
                loFiles.Add(lstrFile)
            End If
        Next
        Return loFiles
    End Function

    ''' <summary>The prefix and the IDEF type in a store file name.</summary>
    Private Shared Function NameParts(ByVal FileName As String) As String()
        Dim lastrParts As String() = Path.GetFileName(FileName).Split("."c)
        Dim lintIDEF As Integer = Array.LastIndexOf(lastrParts, "IDEF")
        If lintIDEF < 1 Then Return New String() {"", ""}
        Dim lstrPrefix As String = String.Join(".", lastrParts, 1, lintIDEF - 1)
        Dim lstrType As String = ""
        If lintIDEF + 2 < lastrParts.Length Then lstrType = String.Join(".", lastrParts, lintIDEF + 1, lastrParts.Length - lintIDEF - 2)
        Return New String() {lstrPrefix, lstrType}
    End Function

    Private Shared Function NewFileName(ByVal Folder As String, ByVal PrefixName As String, ByVal IDEFType As String) As String
        Dim lstrFile As String
        Do
            Dim ldatNow As DateTime = DateTime.Now
            Dim lintSequence As Integer = Threading.Interlocked.Increment(mintSequence) Mod 1000
            Dim lstrName As String = ldatNow.ToString("yyyyMMdd'T'HHmmss") & ldatNow.Ticks.ToString & lintSequence.ToString("000")
            If Not String.IsNullOrEmpty(PrefixName) Then lstrName &= "." & PrefixName
            lstrName &= ".IDEF." & If(String.IsNullOrEmpty(IDEFType), "XML", IDEFType) & ".xml"
            lstrFile = Path.Combine(Folder, lstrName)
        Loop While File.Exists(lstrFile)
        Directory.CreateDirectory(Folder)
        Return lstrFile
    End Function

    Private Shared Function HistoryFile(ByVal FileName As String) As String
        Return Path.Combine(Path.GetDirectoryName(FileName), HistoryFolder, Path.GetFileName(FileName))
    End Function

    Private Shared Sub WriteHistory(ByVal FileName As String, ByVal History As String)
        Dim lstrHistoryFile As String = HistoryFile(FileName)
        Directory.CreateDirectory(Path.GetDirectoryName(lstrHistoryFile))
        File.WriteAllText(lstrHistoryFile, History)
    End Sub

    Private Shared Function ReadDocument(ByVal FileName As String) As IDEFDocument
        Dim loDocument As New IDEFDocument
        Try
            loDocument.Document = File.ReadAllText(FileName)
            If File.Exists(HistoryFile(FileName)) Then loDocument.History = File.ReadAllText(HistoryFile(FileName))
        Catch ex As IOException
            ' Taken or moved by another handler meanwhile.
            Return Nothing
        End Try
        loDocument.FileName = FileName
        loDocument.SubType = NameParts(FileName)(0)
        loDocument.IDEFType = NameParts(FileName)(1)
        loDocument.ClientID = InputAttribute(loDocument, "By")
        Return loDocument
    End Function

    Private Shared Function IsExpired(ByVal IDEFDoc As IDEFDocument) As Boolean
        Dim lstrExpires As String = InputAttribute(IDEFDoc, "Expires")
        If lstrExpires = "" Then Return False
        Return DateTime.Parse(lstrExpires, System.Globalization.CultureInfo.InvariantCulture, _
                              System.Globalization.DateTimeStyles.RoundtripKind) < DateTime.UtcNow
    End Function

    ''' <summary>An attribute of the history's Input element, or "".</summary>
    Private Shared Function InputAttribute(ByVal IDEFDoc As IDEFDocument, ByVal Name As String) As String
        Try
            Dim loHistory As New XmlDocument
            loHistory.LoadXml(IDEFDoc.History)
            Dim loInput As XmlElement = TryCast(loHistory.SelectSingleNode("IDEFProcessHistory/Input"), XmlElement)
            If loInput IsNot Nothing Then Return loInput.GetAttribute(Name)
        Catch ex As XmlException
        End Try
        Return ""
    End Function

    ''' <summary>The Type attribute of the document's IDEF root, or "".</summary>
    Private Shared Function RootType(ByVal Document As String) As String
        Try
            Dim loDocument As New XmlDocument
            loDocument.XmlResolver = Nothing
            loDocument.LoadXml(Document)
            Dim loRoot As XmlElement = TryCast(loDocument.SelectSingleNode("IDEF"), XmlElement)
            If loRoot IsNot Nothing Then Return loRoot.GetAttribute("Type")
        Catch ex As XmlException
        End Try
        Return ""
    End Function

    ''' <summary>A new history element with By and Time, appended to History's root.</summary>
    Private Function NewHistoryEntry(ByVal History As XmlDocument, ByVal Name As String) As XmlElement
        If History.DocumentElement Is Nothing Then History.AppendChild(History.CreateElement("IDEFProcessHistory"))
        Dim loEntry As XmlElement = History.CreateElement(Name)
        loEntry.SetAttribute("By", mstrClientID)
        loEntry.SetAttribute("Time", DateTime.UtcNow.ToString("o"))
        History.DocumentElement.AppendChild(loEntry)
        Return loEntry
    End Function

    Private Sub AddHistory(ByVal IDEFDoc As IDEFDocument, ByVal Name As String, ByVal Attribute As String, ByVal Value As String)
        Dim loHistory As New XmlDocument
        Try
            loHistory.LoadXml(IDEFDoc.History)
        Catch ex As XmlException
            loHistory = New XmlDocument
        End Try
        NewHistoryEntry(loHistory, Name).SetAttribute(Attribute, Value)
        IDEFDoc.History = loHistory.OuterXml
        WriteHistory(IDEFDoc.FileName, IDEFDoc.History)
    End Sub

    ''' <summary>Moves the document and its history to Target.</summary>
    Private Shared Sub MoveDocument(ByVal IDEFDoc As IDEFDocument, ByVal Target As String)
        Directory.CreateDirectory(Path.GetDirectoryName(Target))
        If File.Exists(Target) Then File.Delete(Target)
        WriteHistory(Target, IDEFDoc.History)
        File.Delete(HistoryFile(IDEFDoc.FileName))
        File.Move(IDEFDoc.FileName, Target)
        IDEFDoc.FileName = Target
    End Sub

#End Region

End Class
