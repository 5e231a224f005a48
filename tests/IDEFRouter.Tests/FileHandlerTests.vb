Imports System.IO
Imports System.Threading
Imports BelviMex.IDEF
Imports Xunit

''' <summary>The document store moves the writer engine rests on.</summary>
Public Class FileHandlerTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance per test, so each test gets its own store folder.
    ''' </summary>
    Private ReadOnly mstrStore As String = Path.Combine(Path.GetTempPath(), "IDEFRouterTests_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The handler's name is stamped on each document as its ClientID and on history entries as By.
    ''' </summary>
    Private ReadOnly moHandler As New FileHandler("Reader1")

    Public Sub New()
        moHandler.Configuration.StorePath = mstrStore
        moHandler.Configuration.ErrorPath = Path.Combine(mstrStore, "Error")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The handler is disabled before its folder is deleted.
        moHandler.Enable = False
        If Directory.Exists(mstrStore) Then Directory.Delete(mstrStore, True)
    End Sub

    <Fact>
    Public Sub RetryKeepsTheDocumentWithItsErrorsUntilItIsMovedToErrors()
        Assert.True(moHandler.CreateIDEFDocument("<IDEF Type=""UDI""><PartDat/></IDEF>", "PartDat", "", 0))

        Dim loDocument As IDEFDocument = moHandler.GetIDEFDocument()
        Assert.Equal("UDI", loDocument.IDEFType)
        Assert.Equal("PartDat", loDocument.SubType)
        Assert.Equal("Reader1", loDocument.ClientID)
        ' A retry move leaves the document in the store, so GetIDEFDocument offers it again for
        ' the second retry.
        Assert.True(moHandler.MoveIDEFRetry(loDocument, "Parent missing"))
        Assert.True(moHandler.MoveIDEFRetry(moHandler.GetIDEFDocument(), "Parent missing"))

        loDocument = moHandler.GetIDEFDocument()
        Assert.Equal(1, moHandler.Count)
        Dim loHistory As New Xml.XmlDocument
        loHistory.LoadXml(loDocument.History)
        ' Both retries are recorded in the history, each with the handler as By and the given
        ' reason.
        Assert.Equal(2, loHistory.SelectNodes("IDEFProcessHistory/Error[@By='Reader1'][@Reason='Parent missing']").Count)

        Assert.True(moHandler.MoveIDEFError(loDocument, "Max Retries Exceeded"))
        ' FullCount also counts unhandled types, so zero shows the error move took the document
        ' out of the store.
        Assert.Equal(0, moHandler.FullCount())
        Assert.Null(moHandler.GetIDEFDocument())
        Dim lstrErrorFile As String = Directory.GetFiles(Path.Combine(mstrStore, "Error")).Single()
        ' The error file keeps the original text unchanged, and the history is kept apart under
        ' Error\History with the same file name.
        Assert.Equal("<IDEF Type=""UDI""><PartDat/></IDEF>", File.ReadAllText(lstrErrorFile))
        Assert.Contains("Max Retries Exceeded", File.ReadAllText(Path.Combine(mstrStore, "Error", "History", Path.GetFileName(lstrErrorFile))))
    End Sub

    <Fact>
    Public Sub ForwardArchivesOrDeletesAndOnlyHandledTypesAreOffered()
        moHandler.Configuration.HandledDocumentTypes = "MDI;UDI"
        moHandler.CreateIDEFDocument("<IDEF Type=""TextFile""/>", "Text", "", 0)
        moHandler.CreateIDEFDocument("<IDEF Type=""MDI""/>", "SgrpInf", "MDI", 0)
        moHandler.CreateIDEFDocument("<IDEF Type=""UDI""/>", "CoInf", "UDI", 0)
        Assert.Equal(3, moHandler.FullCount())
        ' FullCount sees all three documents, while Count offers only the MDI and UDI ones.
        Assert.Equal(2, moHandler.Count)

        Dim loFirst As IDEFDocument = moHandler.GetIDEFDocument()
        Assert.Equal("MDI", loFirst.IDEFType)
        ' AllowArchive is not yet set, so this forward removes the MDI document without archiving
        ' it.
        Assert.True(moHandler.MoveIDEFForward(loFirst, True))

        moHandler.Configuration.AllowArchive = True
        moHandler.Configuration.ArchivePath = Path.Combine(mstrStore, "Archive")
        Assert.True(moHandler.MoveIDEFForward(moHandler.GetIDEFDocument(), True))

        Assert.Equal(0, moHandler.Count)
        ' The TextFile document remains, though it is never offered.
        Assert.Equal(1, moHandler.FullCount())
        ' An archived file is named after its subtype and type, for example ending
        ' ".CoInf.IDEF.UDI.xml".
        Assert.Single(Directory.GetFiles(moHandler.Configuration.ArchivePath), Function(lstrFile) lstrFile.EndsWith(".CoInf.IDEF.UDI.xml"))
        ' The archived document's history under Archive\History records its output.
        Assert.Contains("<Output", File.ReadAllText(Directory.GetFiles(Path.Combine(moHandler.Configuration.ArchivePath, "History")).Single()))
    End Sub

    <Fact>
    Public Sub DocumentsAreAnnouncedOnlyWhileEnabledAndNotSuspended()
        Dim loAnnounced As New ManualResetEventSlim
        ' The event sets the flag on any announcement, whatever the count.
        AddHandler moHandler.IDEFDocumentAvailable, Sub(lintCount As Integer) loAnnounced.Set()
        moHandler.CreateIDEFDocument("<IDEF Type=""UDI""/>", "CoInf", "UDI", 0)

        ' The suspension starts before Enable, so the handler is sleeping from the moment it is
        ' enabled.
        moHandler.Suspend(2500)
        moHandler.Enable = True
        Assert.True(moHandler.IsSleeping)
        ' No announcement in the first 1.5 s, which falls inside the 2.5 s suspension.
        Assert.False(loAnnounced.Wait(1500))
        ' The announcement follows once the suspension ends, well within 5 s.
        Assert.True(loAnnounced.Wait(5000))
    End Sub

End Class
