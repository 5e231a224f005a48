Imports BelviMex.Utility.INI
Imports BelviMex.Globalization.Conversion

''' <summary>
''' One configuration of the ProFicient writer engine (PFIDEFWriterEngine), edited by
''' frmEngineConfiguration. It is kept in the INI file (local machine) under
''' EIS\Engines\PFWriter\&lt;name&gt;; New(Name) reads it and Save writes it.
''' </summary>
Public Class Configuration
   Implements IIDEFRouterConfig

   ''' <summary>The IDEF types PFIDEFWriterEngine processes.</summary>
   Public Const WriterDocumentTypes As String = "MDI,UDI,EDI,ProcessEvent,SamplingRequirement,SampleRequest,SpecLim,EmployeeSecurity"

   Private moLanguage As Globalization.Language
   Private mstrConfigurationName As String = ""
   Private mstrDSN As String = ""
   Private mstrHandledDocumentTypes As String = WriterDocumentTypes
   Private mstrGUID As String = ""

   Public Sub New()
   End Sub

   ''' <summary>Reads the named configuration; values not stored keep their defaults.</summary>
   Public Sub New(ByVal ConfigurationName As String)
      mstrConfigurationName = ConfigurationName
      mstrDSN = IniFile.GetValue(Of String)(HiveConstants.LocalMachine, Key, "DSN", "")
      RequireSignatures = Booleans.Bool(IniFile.GetValue(Of String)(HiveConstants.LocalMachine, Key, "RequireSignatures", "0"))
      mstrHandledDocumentTypes = IniFile.GetValue(Of String)(HiveConstants.LocalMachine, Key, "HandledDocumentTypes", WriterDocumentTypes)
      mstrGUID = IniFile.GetValue(Of String)(HiveConstants.LocalMachine, Key, "GUID", "")
   End Sub

   ''' <summary>Writes the configuration under EIS\Engines\PFWriter\&lt;ConfigurationName&gt;.</summary>
   Public Sub Save()
      IniFile.SetValue(Of String)(HiveConstants.LocalMachine, Key, "DSN", mstrDSN)
      IniFile.SetValue(Of String)(HiveConstants.LocalMachine, Key, "RequireSignatures", Booleans.Bool(RequireSignatures))
      IniFile.SetValue(Of String)(HiveConstants.LocalMachine, Key, "HandledDocumentTypes", mstrHandledDocumentTypes)
      IniFile.SetValue(Of String)(HiveConstants.LocalMachine, Key, "GUID", GUID)
   End Sub

   Private ReadOnly Property Key() As String
      Get
         Return "EIS\Engines\PFWriter\" & mstrConfigurationName
      End Get
   End Property

   ''' <summary>The language of Title and Description.</summary>
   Public Sub SetLanguage(ByVal LanguageObject As Globalization.Language)
      moLanguage = LanguageObject
   End Sub

   Private Function Text(ByVal Value As String) As String
      If moLanguage Is Nothing Then Return Value.Substring(Value.IndexOf("|"c) + 1)
      Return moLanguage.Text(Value)
   End Function

   Public Property ConfigurationName() As String Implements IIDEFRouterConfig.ConfigurationName
      Get
         Return mstrConfigurationName
      End Get
      Set(ByVal value As String)
         mstrConfigurationName = If(value, "")
      End Set
   End Property

   Public ReadOnly Property Description() As String Implements IIDEFRouterConfig.Description
      Get
         Return Text("0000|Writes IDEF documents into a ProFicient database")
      End Get
   End Property

   ''' <summary>The help topic and the dialog's header.</summary>
   Public ReadOnly Property Title() As String
      Get
         Return Text("0000|ProFicient Writer")
      End Get
   End Property

   Public Property DSN() As String Implements IIDEFRouterConfig.DSN
      Get
         Return mstrDSN
      End Get
      Set(ByVal value As String)
         mstrDSN = If(value, "")
      End Set
   End Property

   Public ReadOnly Property IDEFConfigurationType() As String Implements IIDEFRouterConfig.IDEFConfigurationType
      Get
         Return "PFWriter"
      End Get
   End Property

   Public Property HandledDocumentTypes() As String Implements IIDEFRouterConfig.HandledDocumentTypes
      Get
         Return mstrHandledDocumentTypes
      End Get
      Set(ByVal value As String)
         mstrHandledDocumentTypes = If(value, "")
      End Set
   End Property

   ''' <summary>Documents are taken only from readers whose ClientID the database accepts.</summary>
   Public Property RequireSignatures() As Boolean

   ''' <summary>The key of this writer's suppression state record; made once and kept.</summary>
   Public ReadOnly Property GUID() As String
      Get
         If mstrGUID = "" Then mstrGUID = System.Guid.NewGuid().ToString("B").ToUpperInvariant()
         Return mstrGUID
      End Get
   End Property

End Class
