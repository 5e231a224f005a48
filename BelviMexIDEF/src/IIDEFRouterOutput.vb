''' <summary>
''' An output engine of the IDEF router: it processes the documents of the input engine it is
''' joined to.
''' </summary>
Public Interface IIDEFRouterOutput

    Property Configuration() As IIDEFRouterConfig

    Property Enable() As Boolean

    Sub RouterInputEngine(ByVal InputEngine As IIDEFRouterInput)

    Sub SetLanguage(ByVal LanguageObject As Globalization.Language)

    Sub SetParentForm(ByRef ParentForm As System.Windows.Forms.Form)

    ''' <summary>True when the writer can take documents now.</summary>
    Function IsAvailable() As Boolean

    Sub ShutDown()

End Interface
