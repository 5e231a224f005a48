' One name/value entry of an INI section; the value is kept as stored text and passed through
' Tokens.Resolve on every read.
Imports BelviMex.Utility.INI

Namespace Utility.INI

   Public Class NameValuePair

      Private mstrName As String = ""
      Private mstrValue As String = ""

      Public Property ValueName() As String
         Get
            Return Me.mstrName
         End Get
         Set(ByVal Value As String)
            Me.mstrName = Value
         End Set
      End Property

      Public Property Value() As String
         Get
            Return Tokens.Resolve(Me.mstrValue)
         End Get
         Set(ByVal Value As String)
            Me.mstrValue = Value
         End Set
      End Property

      Friend Function GetData() As String
         Dim oTrans As TranslatorAscii
         Dim lstrValue As String

         oTrans = New TranslatorAscii()

         ' Translate runs with True when a line is written out, while Section.AddValue passes
         ' False when a line is read in.
         lstrValue = Me.mstrName + "=" + oTrans.Translate(Me.mstrValue, True)
         oTrans = Nothing

         ' The line is written with the raw, unresolved name and value.
         Return lstrValue

      End Function


   End Class

End Namespace
