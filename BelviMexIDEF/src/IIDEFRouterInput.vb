''' <summary>
''' An input engine of the IDEF router: it owns a document store that its writer (an
''' IIDEFRouterOutput) takes documents from and moves them on.
''' </summary>
Public Interface IIDEFRouterInput

    ''' <summary>Raised when the engine's own suppression state changes.</summary>
    Event StateChanged(ByVal e As StateRecord)

    ''' <summary>Raised while documents the writer handles wait in the store.</summary>
    Event IDEFDocumentAvailable(ByVal Count As Integer)

    ''' <summary>A document to process; the handler reports the outcome in e.</summary>
    Event ProcessIDEFDocument(ByVal IDEFDocument As IDEFDocument, ByRef e As StateRecord)

    Property Configuration() As IIDEFRouterConfig

    Property Enable() As Boolean

    ''' <summary>The writer reports its state.</summary>
    Sub SetState(ByVal e As StateRecord)

    ReadOnly Property Count() As Integer

    ReadOnly Property IsSleeping() As Boolean

    Function CreateIDEFDocument(ByVal IDEFDocument As String, Optional ByVal PrefixName As String = "", _
                                Optional ByVal IDEFType As String = "", Optional ByVal ExpireHours As Integer = 0) As Boolean

    Function GetIDEFDocument() As IDEFDocument

    Function MoveIDEFError(ByVal IDEFDoc As IDEFDocument, Optional ByVal Description As String = "") As Boolean

    Function MoveIDEFForward(ByVal IDEFDoc As IDEFDocument, Optional ByVal Processed As Boolean = True) As Boolean

    Function MoveIDEFRetry(ByVal IDEFDoc As IDEFDocument, Optional ByVal Description As String = "") As Boolean

    ''' <summary>No document is offered for Interval milliseconds.</summary>
    Sub Suspend(Optional ByVal Interval As Integer = 5000)

End Interface
