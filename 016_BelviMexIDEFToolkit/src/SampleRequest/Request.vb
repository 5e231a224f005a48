' Models a sample request, made up of a part, a process, a requirement and a list of workstations,
' and converts it to and from an IDEF XML document of Type SampleRequest. GetIDEFNode builds the
' tree through the XMLProcedures module, and each Workstation writes its own element.
' LoadObjectModel reads the root attributes, clears the content fields and fills them again,
' adding one Workstation for each Workstation element in document order. Crtm and Edtm have no
' setters, so after construction only loading changes them.
Imports System.Xml

Namespace SampleRequest

	Public Class Request

		''' <summary>
		''' Clear resets only the content fields; User, Crtm and Edtm keep the values from their
		''' field initializers.
		''' </summary>
		Public Sub New()

			Me.Clear()

		End Sub

		Public Sub New(ByVal Part As String, ByVal Process As String, ByVal Requirement As String)

			mstrPart = Part
			mstrProcess = Process
			mstrRequirement = Requirement

		End Sub

		''' <summary>
		''' The field initializer has already created moWorkstations when this body runs, so the
		''' single workstation can be added here.
		''' </summary>
		Public Sub New(ByVal Part As String, ByVal Process As String, ByVal Requirement As String, ByVal Domain As String, ByVal Station As String)

			mstrPart = Part
			mstrProcess = Process
			mstrRequirement = Requirement
			moWorkstations.Add(Domain, Station)

		End Sub

		''' <summary>
		''' Leaves User, Crtm and Edtm untouched, and LoadObjectModel relies on this when it clears
		''' after reading the header.
		''' </summary>
		Public Sub Clear()

			mstrPart = ""
			mstrProcess = ""
			mstrRequirement = ""
			moWorkstations.Clear()

		End Sub

		Private mstrPart As String
		Public Property Part() As String
			Get
				Return mstrPart
			End Get
			Set(ByVal value As String)
				mstrPart = value
			End Set
		End Property

		Private mstrProcess As String
		Public Property Process() As String
			Get
				Return mstrProcess
			End Get
			Set(ByVal value As String)
				mstrProcess = value
			End Set
		End Property

		Private mstrRequirement As String
		Public Property Requirement() As String
			Get
				Return mstrRequirement
			End Get
			Set(ByVal value As String)
				mstrRequirement = value
			End Set
		End Property

		''' <summary>
		''' Exposed read-only, so callers can add or clear workstations through the collection but
		''' cannot replace it.
		''' </summary>
		Private moWorkstations As New Workstations
		Public ReadOnly Property Workstations() As Workstations
			Get
				Return moWorkstations
			End Get
		End Property

		''' <summary>
		''' The result includes the xml declaration and can be passed back to LoadXMLString.
		''' </summary>
		Public Function GetXMLString() As String

			Dim oDocument As New System.Xml.XmlDocument
			oDocument.AppendChild(XMLProcedures.GetProcessingInstruction(oDocument))
			oDocument.AppendChild(GetIDEFNode(oDocument))

			Return oDocument.InnerXml

		End Function

		Private mstrUser As String = ""
		Public Property User() As String
			Get
				Return mstrUser
			End Get
			Set(ByVal value As String)
				mstrUser = value
			End Set
		End Property

		Private mdatCrtm As Date = DateSerial(1970, 1, 1)
		Public ReadOnly Property Crtm() As Date
			Get
				Return mdatCrtm
			End Get
		End Property

		Private mdatEdtm As Date = DateSerial(1970, 1, 1)
		Public ReadOnly Property Edtm() As Date
			Get
				Return mdatEdtm
			End Get
		End Property

		Private Function GetIDEFNode(ByVal Document As XmlDocument) As XmlNode

			Dim oIDEF As XmlElement = Document.CreateElement("IDEF")
			oIDEF.SetAttribute("Version", "1.0")
			oIDEF.SetAttribute("Type", "SampleRequest")
			oIDEF.SetAttribute("User", mstrUser)
			' Stamps are converted to local time before formatting and converted back with
			' ToUniversalTime on load, so both sides have to change together.
			oIDEF.SetAttribute("Crtm", Globalization.Conversion.Dates.UTC(mdatCrtm.ToLocalTime))
			oIDEF.SetAttribute("Edtm", Globalization.Conversion.Dates.UTC(mdatEdtm.ToLocalTime))

			oIDEF.AppendChild(XMLProcedures.GetStringNode(Document, "Part", mstrPart))
			oIDEF.AppendChild(XMLProcedures.GetStringNode(Document, "Process", mstrProcess))
			oIDEF.AppendChild(XMLProcedures.GetStringNode(Document, "Requirement", mstrRequirement))

			Dim oWorkstation As Workstation
			' Workstations are written as repeated Workstation children directly under IDEF, with
			' no wrapping list element.
			For Each oWorkstation In moWorkstations
				oIDEF.AppendChild(oWorkstation.GetXMLNode(Document))
			Next

			Return oIDEF

		End Function

		Public Sub SaveXMLFile(ByVal File As String)

			Dim oDocument As New System.Xml.XmlDocument
			oDocument.AppendChild(XMLProcedures.GetProcessingInstruction(oDocument))
			oDocument.AppendChild(GetIDEFNode(oDocument))
			oDocument.Save(File)

		End Sub

		Public Sub LoadXMLString(ByVal XML As String)

			Dim oDocument As New System.Xml.XmlDocument
			' With the resolver disabled, the parser does not fetch external DTDs or entities.
			oDocument.XmlResolver = Nothing
			oDocument.LoadXml(XML)

			LoadObjectModel(oDocument)

		End Sub

		Public Sub LoadXMLFile(ByVal File As String)

			Dim oDocument As New System.Xml.XmlDocument
			oDocument.XmlResolver = Nothing
			oDocument.Load(File)

			LoadObjectModel(oDocument)

		End Sub

		Private Sub LoadObjectModel(ByVal Document As System.Xml.XmlDocument)

			' If the document element is not IDEF, oIDEF is Nothing and the attribute lookups
			' below throw a NullReferenceException.
			Dim oIDEF As XmlNode = Document.SelectSingleNode("IDEF")

			mstrUser = ""
			mdatCrtm = DateSerial(1970, 1, 1)
			mdatEdtm = DateSerial(1970, 1, 1)

			If oIDEF.Attributes("User") Is Nothing = False Then
				mstrUser = oIDEF.Attributes("User").Value
			End If

			If oIDEF.Attributes("Crtm") Is Nothing = False Then
				mdatCrtm = Globalization.Conversion.Dates.UTC(oIDEF.Attributes("Crtm").Value).ToUniversalTime
			End If

			If oIDEF.Attributes("Edtm") Is Nothing = False Then
				mdatEdtm = Globalization.Conversion.Dates.UTC(oIDEF.Attributes("Edtm").Value).ToUniversalTime
			End If

			' Clear runs after the header is read because it does not touch User, Crtm or Edtm. It
			' also empties the workstation list, so ReadWorkstationNodes, which only appends, does
			' not duplicate entries.
			Me.Clear()
			mstrPart = XMLProcedures.ReadStringNode(oIDEF, "Part")
			mstrProcess = XMLProcedures.ReadStringNode(oIDEF, "Process")
			mstrRequirement = XMLProcedures.ReadStringNode(oIDEF, "Requirement")
			XMLProcedures.ReadWorkstationNodes(oIDEF, Me.Workstations)

		End Sub

	End Class

	''' <summary>
	''' Wraps a Visual Basic Collection of Workstation objects. The constructor is Friend, so code
	''' outside the assembly gets instances only through Request.Workstations.
	''' </summary>
	Public Class Workstations
		Implements System.Collections.ICollection

		Private moWorkstations As New Microsoft.VisualBasic.Collection

		Friend Sub New()

		End Sub

		Public Sub Clear()

			moWorkstations.Clear()

		End Sub

		Public Function Add(ByVal DomainName As String, ByVal StationName As String) As Workstation

			Dim oObject As New Workstation(DomainName, StationName)
			moWorkstations.Add(oObject)
			Return oObject

		End Function

		''' <summary>
		''' A station given without a domain is stored with an empty domain name, and GetXMLNode
		''' then leaves out the Domain element.
		''' </summary>
		Public Function Add(ByVal StationName As String) As Workstation
			Return Me.Add("", StationName)
		End Function

		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo

		End Sub

		Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
			Get
				Return moWorkstations.Count
			End Get
		End Property

		Public ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
			Get

			End Get
		End Property

		Public ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
			Get
				Return Nothing
			End Get
		End Property

		''' <summary>
		''' Items are returned as Object, and For Each loops typed as Workstation convert each one.
		''' </summary>
		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator

			Return moWorkstations.GetEnumerator

		End Function

	End Class

	Public Class Workstation

		Private mstrDomainName As String
		Private mstrStationName As String

		Friend Sub New(ByVal DomainName As String, ByVal StationName As String)

			mstrDomainName = DomainName
			mstrStationName = StationName

		End Sub

		Public ReadOnly Property DomainName() As String
			Get
				Return mstrDomainName
			End Get
		End Property

		Public ReadOnly Property StationName() As String
			Get
				Return mstrStationName
			End Get
		End Property

		Friend Function GetXMLNode(ByVal Document As XmlDocument) As XmlNode

			Dim oNode As XmlNode = Document.CreateElement("Workstation")
			' Round trip example: Add("LINE2") writes a Workstation element with only a Station
			' child. On load, ReadStringNode finds no Domain and returns an empty string, so the
			' same empty domain comes back.
			If Len(mstrDomainName) <> 0 Then
				oNode.AppendChild(XMLProcedures.GetStringNode(Document, "Domain", mstrDomainName))
			End If
			oNode.AppendChild(XMLProcedures.GetStringNode(Document, "Station", mstrStationName))

			Return oNode

		End Function

	End Class

	Friend Module XMLProcedures

		Public Function GetProcessingInstruction(ByVal Document As Xml.XmlDocument) As Xml.XmlNode

			Dim oNode As Xml.XmlProcessingInstruction

			' Created as a processing instruction named xml, this becomes the document's XML
			' declaration when the document is saved or read through InnerXml.
			oNode = Document.CreateProcessingInstruction("xml", "version=""1.0"" encoding=""utf-8""")

			Return oNode

		End Function

		''' <summary>
		''' With no declared return type, the element is returned as Object and converted at
		''' AppendChild. An empty or Nothing value gives an element with no text, so a Part of "" is
		''' written as an empty Part element.
		''' </summary>
		Public Function GetStringNode(ByVal Document As Xml.XmlDocument, ByVal Name As String, ByVal Value As String)

			Dim oNode As System.Xml.XmlElement = Document.CreateElement(Name)
			If Len(Value) <> 0 Then
				oNode.InnerText = Value
			End If

			Return oNode

		End Function

		''' <summary>
		''' A missing child makes SelectSingleNode return Nothing, and the InnerText access then
		''' throws. The catch turns that into an empty string, so missing and empty elements both
		''' read as "".
		''' </summary>
		Public Function ReadStringNode(ByVal Node As Xml.XmlNode, ByVal XPath As String) As String

			Dim oChild As Xml.XmlNode

			Try
				oChild = Node.SelectSingleNode(XPath)
				Return oChild.InnerText
			Catch oEx As Exception
				Return ""
			End Try

		End Function

		''' <summary>
		''' Appends one Workstation for each direct Workstation child, in document order; the target
		''' collection is not cleared here.
		''' </summary>
		Public Sub ReadWorkstationNodes(ByVal Node As System.Xml.XmlNode, ByVal Workstations As Workstations)

			Dim oWorkstations As XmlNodeList = Node.SelectNodes("Workstation")
			Dim oWorkstation As XmlNode

			For Each oWorkstation In oWorkstations
				Workstations.Add(ReadStringNode(oWorkstation, "Domain"), ReadStringNode(oWorkstation, "Station"))
			Next

		End Sub

	End Module

End Namespace
