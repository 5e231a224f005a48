''' <summary>
''' The folders of a FileHandler's document store.
''' </summary>
Public Class FileConfiguration

    ''' <summary>Documents waiting to be processed.</summary>
    Public Property StorePath() As String = ""

    ''' <summary>Documents that failed; StorePath\Error when not set.</summary>
    Public Property ErrorPath() As String = ""

    ''' <summary>Documents forwarded go here when AllowArchive is set; otherwise they are deleted.</summary>
    Public Property ArchivePath() As String = ""

    Public Property AllowArchive() As Boolean

    ''' <summary>The IDEF types offered to the writer (see IIDEFRouterConfig); empty offers all.</summary>
    Public Property HandledDocumentTypes() As String = ""

End Class
