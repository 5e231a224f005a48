''' <summary>
''' The configuration dialog of an engine, opened by the IDEF router.
''' </summary>
Public Interface IIDEFRouterDialog

    Sub ShowDialog(ByVal Parent As System.Windows.Forms.Form, ByVal LanguageObject As Globalization.Language)

    ReadOnly Property Result() As System.Windows.Forms.DialogResult

    Sub SetLanguage(ByVal LanguageObject As Globalization.Language)

    Property Configuration() As IIDEFRouterConfig

End Interface
