''' <summary>
''' A configuration of an engine hosted by the IDEF router. Each engine keeps its own
''' Configuration class; the router, the status engine and the UDI reader see it through this.
''' </summary>
Public Interface IIDEFRouterConfig

    ReadOnly Property ConfigurationName() As String

    ReadOnly Property Description() As String

    ReadOnly Property DSN() As String

    ''' <summary>The engine's kind, for example PFReader or PFWriter.</summary>
    ReadOnly Property IDEFConfigurationType() As String

    ''' <summary>
    ''' The IDEF types (MDI, UDI, ProcessEvent, ...) the writer takes, separated by commas or
    ''' semicolons. The writer hands its list to the reader's store; an empty list takes every type.
    ''' </summary>
    Property HandledDocumentTypes() As String

End Interface
