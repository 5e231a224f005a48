' Holds one specification limit record: strings for part, process, test, job, lot, revision and
' limit type, a test type, optional numeric values that mostly come with an optional alarm flag,
' and a user name with two timestamps. The record converts to and from XML whose root element is
' named IDEF. GetXMLString and SaveXMLFile both build that tree through GetIDEFNode. LoadXMLString
' and LoadXMLFile parse text or a file and pass the parsed document to LoadObjectModel. Loading
' calls Clear first, so any field missing from the XML returns to its default, and Nothing on a
' nullable member means unset and appears in the XML as an absent element.
Option Explicit On 

Imports System.Xml

Imports BelviMex.Globalization.Conversion

Namespace SpecificationLimits
  Public Class Limit

#Region "Member Variables"

    ''' <summary>
    ''' These string fields start as empty strings, not Nothing, and GetIDEFNode writes each of them
    ''' as an element whatever its value.
    ''' </summary>
    Private mstrPartGroup As String = ""
    Private mstrPart As String = ""
    Private mstrProcessGroup As String = ""
    Private mstrProcess As String = ""
    Private mstrTestGroup As String = ""
    Private mstrTest As String = ""
    ''' <summary>
    ''' The default test type is Variable, and Clear restores it. GetTestType also returns
    ''' "Variable" for any value it does not recognise.
    ''' </summary>
    Private menumTestType As TestTypes = TestTypes.Variable
    Private mstrJobGroup As String = ""
    Private mstrJob As String = ""
    Private mstrLot As String = ""
    Private mstrRev As String = ""
    Private mstrLimitType As String = ""
    ''' <summary>
    ''' Text is the one string field that starts as Nothing. That lets the XML tell "never set" (no
    ''' Text element) apart from an empty string (an empty Text element).
    ''' </summary>
    Private mstrText As String = Nothing

    ''' <summary>
    ''' Each nullable numeric and flag field below is written to XML only when HasValue is true, and
    ''' read back only when its element exists. A value of zero therefore stays distinct from unset
    ''' after a save and reload.
    ''' </summary>
    Private mdblFactor As Double?
    Private mintPrecision As Integer?
    Private mdblRRMarginal As Double?
    Private mdblRRMaximum As Double?
    Private mdblCp As Double?
    Private mdblCpk As Double?
    Private mdblPp As Double?
    Private mdblPpk As Double?
    Private mdblLds As Double?
    Private mboolLdsAlarm As Boolean?
    Private mdblUds As Double?
    Private mboolUdsAlarm As Boolean?
    Private mdblLrl As Double?
    Private mboolLrlAlarm As Boolean?
    Private mdblUrl As Double?
    Private mboolUrlAlarm As Boolean?
    Private mdblLsl As Double?
    Private mboolLslAlarm As Boolean?
    Private mdblTar As Double?
    Private mboolTarAlarm As Boolean?
    Private mdblUsl As Double?
    Private mboolUslAlarm As Boolean?
    Private mdblLsg As Double?
    Private mboolLsgAlarm As Boolean?
    Private mdblUsg As Double?
    Private mboolUsgAlarm As Boolean?
    Private mdblLwl As Double?
    Private mboolLwlAlarm As Boolean?
    Private mdblUwl As Double?
    Private mboolUwlAlarm As Boolean?
    Private mdblLwp As Double?
    Private mboolLwpAlarm As Boolean?
    Private mdblUwp As Double?
    Private mboolUwpAlarm As Boolean?

    ''' <summary>
    ''' The user name and both timestamps are serialized as attributes of the IDEF root element, not
    ''' as child elements.
    ''' </summary>
    Private mstrUser As String = ""
    ''' <summary>
    ''' Crtm and Edtm have no setters. Inside this class only the initializers, Clear and
    ''' LoadObjectModel assign them, so they change only by loading XML or by clearing.
    ''' </summary>
    Private mdatCrtm As Date = DateSerial(1970, 1, 1)
    Private mdatEdtm As Date = DateSerial(1970, 1, 1)

#End Region

#Region "Constructor"

    ''' <summary>
    ''' A new instance starts with the field initializer values. These match what Clear assigns, so
    ''' a fresh object and a cleared object serialize identically.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

#End Region

#Region "Member Methods"

    ''' <summary>
    ''' Clear resets every field to its initial value. LoadObjectModel depends on this so that
    ''' values from an earlier load cannot survive into the next one.
    ''' </summary>
    Public Sub Clear()
      mstrPartGroup = ""
      mstrPart = ""
      mstrProcessGroup = ""
      mstrProcess = ""
      mstrTestGroup = ""
      mstrTest = ""
      menumTestType = TestTypes.Variable
      mstrJobGroup = ""
      mstrJob = ""
      mstrLot = ""
      mstrRev = ""
      mstrLimitType = ""
      mstrText = Nothing

      ' Assigning Nothing to a nullable field sets HasValue to False. GetIDEFNode then leaves out
      ' the matching element.
      mdblFactor = Nothing
      mintPrecision = Nothing
      mdblRRMarginal = Nothing
      mdblRRMaximum = Nothing
      mdblCp = Nothing
      mdblCpk = Nothing
      mdblPp = Nothing
      mdblPpk = Nothing
      mdblLds = Nothing
      mboolLdsAlarm = Nothing
      mdblUds = Nothing
      mboolUdsAlarm = Nothing
      mdblLrl = Nothing
      mboolLrlAlarm = Nothing
      mdblUrl = Nothing
      mboolUrlAlarm = Nothing
      mdblLsl = Nothing
      mboolLslAlarm = Nothing
      mdblTar = Nothing
      mboolTarAlarm = Nothing
      mdblUsl = Nothing
      mboolUslAlarm = Nothing
      mdblLsg = Nothing
      mboolLsgAlarm = Nothing
      mdblUsg = Nothing
      mboolUsgAlarm = Nothing
      mdblLwl = Nothing
      mboolLwlAlarm = Nothing
      mdblUwl = Nothing
      mboolUwlAlarm = Nothing
      mdblLwp = Nothing
      mboolLwpAlarm = Nothing
      mdblUwp = Nothing
      mboolUwpAlarm = Nothing

      mstrUser = ""
      ' The timestamps return to the same fixed default date used in their declarations, not to
      ' the current time.
      mdatCrtm = DateSerial(1970, 1, 1)
      mdatEdtm = DateSerial(1970, 1, 1)
    End Sub

#End Region

#Region "Member Properties"

    Public Property PartGroup() As String
      Get
        Return mstrPartGroup
      End Get
      Set(ByVal value As String)
        mstrPartGroup = value
      End Set
    End Property

    Public Property Part() As String
      Get
        Return mstrPart
      End Get
      Set(ByVal value As String)
        mstrPart = value
      End Set
    End Property

    Public Property TestGroup() As String
      Get
        Return mstrTestGroup
      End Get
      Set(ByVal value As String)
        mstrTestGroup = value
      End Set
    End Property

    Public Property Test() As String
      Get
        Return mstrTest
      End Get
      Set(ByVal value As String)
        mstrTest = value
      End Set
    End Property

    ''' <summary>
    ''' The enum is stored in XML by its numeric value, not by name, so renumbering TestTypes
    ''' members would change how existing files load.
    ''' </summary>
    Public Property TestType() As TestTypes
      Get
        Return menumTestType
      End Get
      Set(ByVal value As TestTypes)
        menumTestType = value
      End Set
    End Property

    Public Property ProcessGroup() As String
      Get
        Return mstrProcessGroup
      End Get
      Set(ByVal value As String)
        mstrProcessGroup = value
      End Set
    End Property

    Public Property Process() As String
      Get
        Return mstrProcess
      End Get
      Set(ByVal value As String)
        mstrProcess = value
      End Set
    End Property

    Public Property JobGroup() As String
      Get
        Return mstrJobGroup
      End Get
      Set(ByVal value As String)
        mstrJobGroup = value
      End Set
    End Property

    Public Property Job() As String
      Get
        Return mstrJob
      End Get
      Set(ByVal value As String)
        mstrJob = value
      End Set
    End Property

    Public Property Lot() As String
      Get
        Return mstrLot
      End Get
      Set(ByVal value As String)
        mstrLot = value
      End Set
    End Property

    Public Property Rev() As String
      Get
        Return mstrRev
      End Get
      Set(ByVal value As String)
        mstrRev = value
      End Set
    End Property

    Public Property LimitType() As String
      Get
        Return mstrLimitType
      End Get
      Set(ByVal value As String)
        mstrLimitType = value
      End Set
    End Property

    ''' <summary>
    ''' Setting Text to an empty string makes GetIDEFNode write an empty Text element. Setting it to
    ''' Nothing omits the element.
    ''' </summary>
    Public Property Text() As String
      Get
        Return mstrText
      End Get
      Set(ByVal value As String)
        mstrText = value
      End Set
    End Property

    ''' <summary>
    ''' All nullable properties follow one convention: assigning Nothing removes the value from the
    ''' next XML output, and a loaded file without the element leaves the property as Nothing.
    ''' </summary>
    Public Property Factor() As Double?
      Get
        Return mdblFactor
      End Get
      Set(ByVal value As Double?)
        mdblFactor = value
      End Set
    End Property

    Public Property Precision() As Integer?
      Get
        Return mintPrecision
      End Get
      Set(ByVal value As Integer?)
        mintPrecision = value
      End Set
    End Property

    Public Property RRMarginal() As Double?
      Get
        Return mdblRRMarginal
      End Get
      Set(ByVal value As Double?)
        mdblRRMarginal = value
      End Set
    End Property

    Public Property RRMaximum() As Double?
      Get
        Return mdblRRMaximum
      End Get
      Set(ByVal value As Double?)
        mdblRRMaximum = value
      End Set
    End Property

    Public Property Cp() As Double?
      Get
        Return mdblCp
      End Get
      Set(ByVal value As Double?)
        mdblCp = value
      End Set
    End Property

    Public Property Cpk() As Double?
      Get
        Return mdblCpk
      End Get
      Set(ByVal value As Double?)
        mdblCpk = value
      End Set
    End Property

    Public Property Pp() As Double?
      Get
        Return mdblPp
      End Get
      Set(ByVal value As Double?)
        mdblPp = value
      End Set
    End Property

    Public Property Ppk() As Double?
      Get
        Return mdblPpk
      End Get
      Set(ByVal value As Double?)
        mdblPpk = value
      End Set
    End Property

    Public Property Lds() As Double?
      Get
        Return mdblLds
      End Get
      Set(ByVal value As Double?)
        mdblLds = value
      End Set
    End Property

    ''' <summary>
    ''' Each alarm flag is serialized independently of its paired value, so a flag can be saved and
    ''' loaded even when the value itself is Nothing.
    ''' </summary>
    Public Property LdsAlarm() As Boolean?
      Get
        Return mboolLdsAlarm
      End Get
      Set(ByVal value As Boolean?)
        mboolLdsAlarm = value
      End Set
    End Property

    Public Property Uds() As Double?
      Get
        Return mdblUds
      End Get
      Set(ByVal value As Double?)
        mdblUds = value
      End Set
    End Property

    Public Property UdsAlarm() As Boolean?
      Get
        Return mboolUdsAlarm
      End Get
      Set(ByVal value As Boolean?)
        mboolUdsAlarm = value
      End Set
    End Property

    Public Property Lrl() As Double?
      Get
        Return mdblLrl
      End Get
      Set(ByVal value As Double?)
        mdblLrl = value
      End Set
    End Property

    Public Property LrlAlarm() As Boolean?
      Get
        Return mboolLrlAlarm
      End Get
      Set(ByVal value As Boolean?)
        mboolLrlAlarm = value
      End Set
    End Property

    Public Property Url() As Double?
      Get
        Return mdblUrl
      End Get
      Set(ByVal value As Double?)
        mdblUrl = value
      End Set
    End Property

    Public Property UrlAlarm() As Boolean?
      Get
        Return mboolUrlAlarm
      End Get
      Set(ByVal value As Boolean?)
        mboolUrlAlarm = value
      End Set
    End Property

    Public Property Lsl() As Double?
      Get
        Return mdblLsl
      End Get
      Set(ByVal value As Double?)
        mdblLsl = value
      End Set
    End Property

    Public Property LslAlarm() As Boolean?
      Get
        Return mboolLslAlarm
      End Get
      Set(ByVal value As Boolean?)
        mboolLslAlarm = value
      End Set
    End Property

    Public Property Tar() As Double?
      Get
        Return mdblTar
      End Get
      Set(ByVal value As Double?)
        mdblTar = value
      End Set
    End Property

    Public Property Usl() As Double?
      Get
        Return mdblUsl
      End Get
      Set(ByVal value As Double?)
        mdblUsl = value
      End Set
    End Property

    Public Property UslAlarm() As Boolean?
      Get
        Return mboolUslAlarm
      End Get
      Set(ByVal value As Boolean?)
        mboolUslAlarm = value
      End Set
    End Property

    Public Property Lsg() As Double?
      Get
        Return mdblLsg
      End Get
      Set(ByVal value As Double?)
        mdblLsg = value
      End Set
    End Property

    Public Property LsgAlarm() As Boolean?
      Get
        Return mboolLsgAlarm
      End Get
      Set(ByVal value As Boolean?)
        mboolLsgAlarm = value
      End Set
    End Property

    Public Property Usg() As Double?
      Get
        Return mdblUsg
      End Get
      Set(ByVal value As Double?)
        mdblUsg = value
      End Set
    End Property

    Public Property UsgAlarm() As Boolean?
      Get
        Return mboolUsgAlarm
      End Get
      Set(ByVal value As Boolean?)
        mboolUsgAlarm = value
      End Set
    End Property

    Public Property Lwl() As Double?
      Get
        Return mdblLwl
      End Get
      Set(ByVal value As Double?)
        mdblLwl = value
      End Set
    End Property

    Public Property LwlAlarm() As Boolean?
      Get
        Return mboolLwlAlarm
      End Get
      Set(ByVal value As Boolean?)
        mboolLwlAlarm = value
      End Set
    End Property

    Public Property Uwl() As Double?
      Get
        Return mdblUwl
      End Get
      Set(ByVal value As Double?)
        mdblUwl = value
      End Set
    End Property

    Public Property UwlAlarm() As Boolean?
      Get
        Return mboolUwlAlarm
      End Get
      Set(ByVal value As Boolean?)
        mboolUwlAlarm = value
      End Set
    End Property

    Public Property Lwp() As Double?
      Get
        Return mdblLwp
      End Get
      Set(ByVal value As Double?)
        mdblLwp = value
      End Set
    End Property

    Public Property LwpAlarm() As Boolean?
      Get
        Return mboolLwpAlarm
      End Get
      Set(ByVal value As Boolean?)
        mboolLwpAlarm = value
      End Set
    End Property

    Public Property Uwp() As Double?
      Get
        Return mdblUwp
      End Get
      Set(ByVal value As Double?)
        mdblUwp = value
      End Set
    End Property

    Public Property UwpAlarm() As Boolean?
      Get
        Return mboolUwpAlarm
      End Get
      Set(ByVal value As Boolean?)
        mboolUwpAlarm = value
      End Set
    End Property

    ''' <summary>
    ''' User is written as the User attribute of the root element, and LoadObjectModel reads it back
    ''' from there.
    ''' </summary>
    Public Property User() As String
      Get
        Return mstrUser
      End Get
      Set(ByVal value As String)
        mstrUser = value
      End Set
    End Property

    ''' <summary>
    ''' Crtm returns the date as LoadObjectModel stored it, after ToUniversalTime was applied to the
    ''' parsed attribute.
    ''' </summary>
    Public ReadOnly Property Crtm() As Date
      Get
        Return mdatCrtm
      End Get
    End Property

    Public ReadOnly Property Edtm() As Date
      Get
        Return mdatEdtm
      End Get
    End Property

#End Region

#Region "XML Methods"

    ''' <summary>
    ''' GetXMLString returns the markup of the whole document: the processing instruction from
    ''' XMLSupport followed by the IDEF element.
    ''' </summary>
    Public Function GetXMLString() As String
      Dim Document As XmlDocument = New XmlDocument()

      ' The processing instruction is appended before the root element so that it comes first in
      ' the output.
      Document.AppendChild(XMLSupport.GetProcessingInstruction(Document))
      Document.AppendChild(GetIDEFNode(Document))

      Return Document.InnerXml
    End Function

    ''' <summary>
    ''' GetIDEFNode builds the root element and its children inside the given document. It only
    ''' returns the node; the caller must append it, as GetXMLString and SaveXMLFile do.
    ''' </summary>
    Private Function GetIDEFNode(ByVal Document As XmlDocument) As XmlNode
      Dim Node As XmlElement

      Node = Document.CreateElement("IDEF")
      ' Version and Type are fixed values on output. LoadObjectModel reads only the User, Crtm and
      ' Edtm attributes, so it does not check Version or Type when loading.
      Node.SetAttribute("Version", "1.0")
      Node.SetAttribute("Type", "SpecLim")
      Node.SetAttribute("User", mstrUser)
      ' The stored date is converted with ToLocalTime before Dates.UTC formats it. LoadObjectModel
      ' applies ToUniversalTime to the parsed value, so the two directions are meant to be used
      ' together.
      Node.SetAttribute("Crtm", Dates.UTC(mdatCrtm.ToLocalTime))
      Node.SetAttribute("Edtm", Dates.UTC(mdatEdtm.ToLocalTime))

      Node.AppendChild(XMLSupport.GetStringNode(Document, "PartGroup", mstrPartGroup))
      Node.AppendChild(XMLSupport.GetStringNode(Document, "Part", mstrPart))
      Node.AppendChild(XMLSupport.GetStringNode(Document, "TestGroup", mstrTestGroup))
      Node.AppendChild(XMLSupport.GetStringNode(Document, "Test", mstrTest))
      ' The enum is converted to a number here. LoadObjectModel reads it back with ReadIntegerNode
      ' and casts it to TestTypes.
      Node.AppendChild(XMLSupport.GetStringNode(Document, "TestType", CDbl(menumTestType)))
      Node.AppendChild(XMLSupport.GetStringNode(Document, "ProcessGroup", mstrProcessGroup))
      Node.AppendChild(XMLSupport.GetStringNode(Document, "Process", mstrProcess))
      Node.AppendChild(XMLSupport.GetStringNode(Document, "JobGroup", mstrJobGroup))
      Node.AppendChild(XMLSupport.GetStringNode(Document, "Job", mstrJob))
      Node.AppendChild(XMLSupport.GetStringNode(Document, "Lot", mstrLot))
      Node.AppendChild(XMLSupport.GetStringNode(Document, "Rev", mstrRev))
      Node.AppendChild(XMLSupport.GetStringNode(Document, "LimitType", mstrLimitType))
      ' The Nothing check is what keeps the unset and empty cases of Text apart. If it were
      ' removed, every record would carry a Text element.
      If (mstrText IsNot Nothing) Then
        Node.AppendChild(XMLSupport.GetStringNode(Document, "Text", mstrText))
      End If

      ' Example: with Factor = 0 and Cp = Nothing, the output contains a Factor element with zero
      ' and no Cp element. Element order here does not matter on load, because LoadObjectModel
      ' looks up each child by name.
      If (mdblFactor.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Factor", mdblFactor))
      If (mintPrecision.HasValue) Then Node.AppendChild(XMLSupport.GetIntegerNode(Document, "Precision", mintPrecision))
      If (mdblRRMarginal.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "RRMarginal", mdblRRMarginal))
      If (mdblRRMaximum.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "RRMaximum", mdblRRMaximum))
      If (mdblCp.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Cp", mdblCp))
      If (mdblCpk.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Cpk", mdblCpk))
      If (mdblPp.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Pp", mdblPp))
      If (mdblPpk.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Ppk", mdblPpk))
      If (mdblLds.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Lds", mdblLds))
      If (mboolLdsAlarm.HasValue) Then Node.AppendChild(XMLSupport.GetBooleanNode(Document, "LdsAlarm", mboolLdsAlarm))
      If (mdblUds.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Uds", mdblUds))
      If (mboolUdsAlarm.HasValue) Then Node.AppendChild(XMLSupport.GetBooleanNode(Document, "UdsAlarm", mboolUdsAlarm))
      If (mdblLrl.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Lrl", mdblLrl))
      If (mboolLrlAlarm.HasValue) Then Node.AppendChild(XMLSupport.GetBooleanNode(Document, "LrlAlarm", mboolLrlAlarm))
      If (mdblUrl.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Url", mdblUrl))
      If (mboolUrlAlarm.HasValue) Then Node.AppendChild(XMLSupport.GetBooleanNode(Document, "UrlAlarm", mboolUrlAlarm))
      If (mdblLsl.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Lsl", mdblLsl))
      If (mboolLslAlarm.HasValue) Then Node.AppendChild(XMLSupport.GetBooleanNode(Document, "LslAlarm", mboolLslAlarm))
      If (mdblTar.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Tar", mdblTar))
      If (mboolTarAlarm.HasValue) Then Node.AppendChild(XMLSupport.GetBooleanNode(Document, "TarAlarm", mboolTarAlarm))
      If (mdblUsl.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Usl", mdblUsl))
      If (mboolUslAlarm.HasValue) Then Node.AppendChild(XMLSupport.GetBooleanNode(Document, "UslAlarm", mboolUslAlarm))
      If (mdblLsg.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Lsg", mdblLsg))
      If (mboolLsgAlarm.HasValue) Then Node.AppendChild(XMLSupport.GetBooleanNode(Document, "LsgAlarm", mboolLsgAlarm))
      If (mdblUsg.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Usg", mdblUsg))
      If (mboolUsgAlarm.HasValue) Then Node.AppendChild(XMLSupport.GetBooleanNode(Document, "UsgAlarm", mboolUsgAlarm))
      If (mdblLwl.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Lwl", mdblLwl))
      If (mboolLwlAlarm.HasValue) Then Node.AppendChild(XMLSupport.GetBooleanNode(Document, "LwlAlarm", mboolLwlAlarm))
      If (mdblUwl.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Uwl", mdblUwl))
      If (mboolUwlAlarm.HasValue) Then Node.AppendChild(XMLSupport.GetBooleanNode(Document, "UwlAlarm", mboolUwlAlarm))
      If (mdblLwp.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Lwp", mdblLwp))
      If (mboolLwpAlarm.HasValue) Then Node.AppendChild(XMLSupport.GetBooleanNode(Document, "LwpAlarm", mboolLwpAlarm))
      If (mdblUwp.HasValue) Then Node.AppendChild(XMLSupport.GetDoubleNode(Document, "Uwp", mdblUwp))
      If (mboolUwpAlarm.HasValue) Then Node.AppendChild(XMLSupport.GetBooleanNode(Document, "UwpAlarm", mboolUwpAlarm))

      Return Node
    End Function

    ''' <summary>
    ''' SaveXMLFile builds the same document as GetXMLString but writes it with XmlDocument.Save to
    ''' the given path, replacing any existing file at that path.
    ''' </summary>
    Public Sub SaveXMLFile(ByVal File As String)
      Dim Document As XmlDocument = New XmlDocument()

      Document.AppendChild(XMLSupport.GetProcessingInstruction(Document))
      Document.AppendChild(GetIDEFNode(Document))
      Document.Save(File)
    End Sub

    ''' <summary>
    ''' LoadXMLString parses the whole string first. If the markup is malformed, LoadXml throws
    ''' before Clear runs, so the object keeps its previous values.
    ''' </summary>
    Public Sub LoadXMLString(ByVal XML As String)
      Dim Document As XmlDocument = New XmlDocument()
      ' With no resolver, the parser does not fetch external DTDs or entities referenced by the
      ' XML.
      Document.XmlResolver = Nothing

      Document.LoadXml(XML)

      LoadObjectModel(Document)
    End Sub

    ''' <summary>
    ''' LoadXMLFile works the same way as LoadXMLString but reads from a path. A parse or I/O
    ''' failure throws before any field changes.
    ''' </summary>
    Public Sub LoadXMLFile(ByVal File As String)
      Dim Document As XmlDocument = New XmlDocument()
      Document.XmlResolver = Nothing

      Document.Load(File)

      LoadObjectModel(Document)
    End Sub

    ''' <summary>
    ''' LoadObjectModel expects a root element named IDEF. It clears the object and then fills each
    ''' field from the attributes and child elements found.
    ''' </summary>
    Private Sub LoadObjectModel(ByVal Document As XmlDocument)
      Dim Node As XmlNode

      ' This XPath selects only an element named IDEF directly under the document. Any other root
      ' name leaves Node as Nothing, and the attribute read below then throws after Clear has
      ' already emptied the object.
      Node = Document.SelectSingleNode("IDEF")

      ' Clear runs before any read, so an exception in a later step leaves the object partly
      ' loaded.
      Call Clear()

      mstrUser = ""
      mdatCrtm = DateSerial(1970, 1, 1)
      mdatEdtm = DateSerial(1970, 1, 1)

      ' Each root attribute is optional. When one is missing, the matching field keeps the default
      ' that Clear set.
      If (Node.Attributes("User") IsNot Nothing) Then mstrUser = Node.Attributes("User").Value
      If (Node.Attributes("Crtm") IsNot Nothing) Then mdatCrtm = Dates.UTC(Node.Attributes("Crtm").Value).ToUniversalTime
      If (Node.Attributes("Edtm") IsNot Nothing) Then mdatEdtm = Dates.UTC(Node.Attributes("Edtm").Value).ToUniversalTime

      mstrPartGroup = XMLSupport.ReadStringNode(Node, "PartGroup")
      mstrPart = XMLSupport.ReadStringNode(Node, "Part")
      mstrTestGroup = XMLSupport.ReadStringNode(Node, "TestGroup")
      mstrTest = XMLSupport.ReadStringNode(Node, "Test")
      ' CType does not check that the number is a defined TestTypes member, so any integer in the
      ' file is kept as it is.
      menumTestType = CType(XMLSupport.ReadIntegerNode(Node, "TestType"), TestTypes)
      mstrProcessGroup = XMLSupport.ReadStringNode(Node, "ProcessGroup")
      mstrProcess = XMLSupport.ReadStringNode(Node, "Process")
      mstrJobGroup = XMLSupport.ReadStringNode(Node, "JobGroup")
      mstrJob = XMLSupport.ReadStringNode(Node, "Job")
      mstrLot = XMLSupport.ReadStringNode(Node, "Lot")
      mstrRev = XMLSupport.ReadStringNode(Node, "Rev")
      mstrLimitType = XMLSupport.ReadStringNode(Node, "LimitType")
      ' Text is read only when its element exists. Otherwise it stays Nothing from Clear, which
      ' keeps the round trip consistent with GetIDEFNode.
      If (Node.SelectSingleNode("Text") IsNot Nothing) Then
        mstrText = XMLSupport.ReadStringNode(Node, "Text")
      End If

      ' Every optional value is read only when its element exists. Example: a file with a Cp
      ' element but no Cpk element loads Cp and leaves Cpk as Nothing.
      If (Node.SelectSingleNode("Factor") IsNot Nothing) Then mdblFactor = XMLSupport.ReadDoubleNode(Node, "Factor")
      If (Node.SelectSingleNode("Precision") IsNot Nothing) Then mintPrecision = XMLSupport.ReadIntegerNode(Node, "Precision")
      If (Node.SelectSingleNode("RRMarginal") IsNot Nothing) Then mdblRRMarginal = XMLSupport.ReadDoubleNode(Node, "RRMarginal")
      If (Node.SelectSingleNode("RRMaximum") IsNot Nothing) Then mdblRRMaximum = XMLSupport.ReadDoubleNode(Node, "RRMaximum")
      If (Node.SelectSingleNode("Cp") IsNot Nothing) Then mdblCp = XMLSupport.ReadDoubleNode(Node, "Cp")
      If (Node.SelectSingleNode("Cpk") IsNot Nothing) Then mdblCpk = XMLSupport.ReadDoubleNode(Node, "Cpk")
      If (Node.SelectSingleNode("Pp") IsNot Nothing) Then mdblPp = XMLSupport.ReadDoubleNode(Node, "Pp")
      If (Node.SelectSingleNode("Ppk") IsNot Nothing) Then mdblPpk = XMLSupport.ReadDoubleNode(Node, "Ppk")
      If (Node.SelectSingleNode("Lds") IsNot Nothing) Then mdblLds = XMLSupport.ReadDoubleNode(Node, "Lds")
      If (Node.SelectSingleNode("LdsAlarm") IsNot Nothing) Then mboolLdsAlarm = XMLSupport.ReadBooleanNode(Node, "LdsAlarm")
      If (Node.SelectSingleNode("Uds") IsNot Nothing) Then mdblUds = XMLSupport.ReadDoubleNode(Node, "Uds")
      If (Node.SelectSingleNode("UdsAlarm") IsNot Nothing) Then mboolUdsAlarm = XMLSupport.ReadBooleanNode(Node, "UdsAlarm")
      If (Node.SelectSingleNode("Lrl") IsNot Nothing) Then mdblLrl = XMLSupport.ReadDoubleNode(Node, "Lrl")
      If (Node.SelectSingleNode("LrlAlarm") IsNot Nothing) Then mboolLrlAlarm = XMLSupport.ReadBooleanNode(Node, "LrlAlarm")
      If (Node.SelectSingleNode("Url") IsNot Nothing) Then mdblUrl = XMLSupport.ReadDoubleNode(Node, "Url")
      If (Node.SelectSingleNode("UrlAlarm") IsNot Nothing) Then mboolUrlAlarm = XMLSupport.ReadBooleanNode(Node, "UrlAlarm")
      If (Node.SelectSingleNode("Lsl") IsNot Nothing) Then mdblLsl = XMLSupport.ReadDoubleNode(Node, "Lsl")
      If (Node.SelectSingleNode("LslAlarm") IsNot Nothing) Then mboolLslAlarm = XMLSupport.ReadBooleanNode(Node, "LslAlarm")
      If (Node.SelectSingleNode("Tar") IsNot Nothing) Then mdblTar = XMLSupport.ReadDoubleNode(Node, "Tar")
      If (Node.SelectSingleNode("TarAlarm") IsNot Nothing) Then mboolTarAlarm = XMLSupport.ReadBooleanNode(Node, "TarAlarm")
      If (Node.SelectSingleNode("Usl") IsNot Nothing) Then mdblUsl = XMLSupport.ReadDoubleNode(Node, "Usl")
      If (Node.SelectSingleNode("UslAlarm") IsNot Nothing) Then mboolUslAlarm = XMLSupport.ReadBooleanNode(Node, "UslAlarm")
      If (Node.SelectSingleNode("Lsg") IsNot Nothing) Then mdblLsg = XMLSupport.ReadDoubleNode(Node, "Lsg")
      If (Node.SelectSingleNode("LsgAlarm") IsNot Nothing) Then mboolLsgAlarm = XMLSupport.ReadBooleanNode(Node, "LsgAlarm")
      If (Node.SelectSingleNode("Usg") IsNot Nothing) Then mdblUsg = XMLSupport.ReadDoubleNode(Node, "Usg")
      If (Node.SelectSingleNode("UsgAlarm") IsNot Nothing) Then mboolUsgAlarm = XMLSupport.ReadBooleanNode(Node, "UsgAlarm")
      If (Node.SelectSingleNode("Lwl") IsNot Nothing) Then mdblLwl = XMLSupport.ReadDoubleNode(Node, "Lwl")
      If (Node.SelectSingleNode("LwlAlarm") IsNot Nothing) Then mboolLwlAlarm = XMLSupport.ReadBooleanNode(Node, "LwlAlarm")
      If (Node.SelectSingleNode("Uwl") IsNot Nothing) Then mdblUwl = XMLSupport.ReadDoubleNode(Node, "Uwl")
      If (Node.SelectSingleNode("UwlAlarm") IsNot Nothing) Then mboolUwlAlarm = XMLSupport.ReadBooleanNode(Node, "UwlAlarm")
      If (Node.SelectSingleNode("Lwp") IsNot Nothing) Then mdblLwp = XMLSupport.ReadDoubleNode(Node, "Lwp")
      If (Node.SelectSingleNode("LwpAlarm") IsNot Nothing) Then mboolLwpAlarm = XMLSupport.ReadBooleanNode(Node, "LwpAlarm")
      If (Node.SelectSingleNode("Uwp") IsNot Nothing) Then mdblUwp = XMLSupport.ReadDoubleNode(Node, "Uwp")
      If (Node.SelectSingleNode("UwpAlarm") IsNot Nothing) Then mboolUwpAlarm = XMLSupport.ReadBooleanNode(Node, "UwpAlarm")

    End Sub

    ''' <summary>
    ''' GetTestType maps an enum value to its display name. Defects and Defectives get their own
    ''' names, and every other value, including numbers outside the enum, becomes "Variable".
    ''' </summary>
    Private Function GetTestType(ByVal TestType As TestTypes) As String
      Select Case TestType
        Case TestTypes.Defects
          Return "Defects"
        Case TestTypes.Defectives
          Return "Defectives"
        Case Else 'TestType.Variable
          Return "Variable"
      End Select
    End Function

#End Region

  End Class
End Namespace
