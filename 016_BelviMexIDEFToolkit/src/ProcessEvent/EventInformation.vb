' Holds one process event as plain fields and converts it to and from an XML document whose root
' is an IDEF element with Type ProcessEvent. Saving builds the tree in GetIDEFNode, where
' ResourceItem, EventNotes and EventNote each add their own child element. Loading parses text or
' a file, then LoadObjectModel clears every field and reads the same element names back. The names
' written in GetIDEFNode and read in LoadObjectModel must stay in step, because each field is
' looked up by the name it was written under. User, Crtm and Edtm are stored as attributes of the
' root, not as child elements.
Imports IT = BelviMex.Globalization.Conversion.Dates

Namespace ProcessEvent

	Public Class EventInformation

		Public Id As Integer = 0
		Public Type As EventType = EventType.General
		Public Name As String = ""
		Public Epid As String = ""
		''' <summary>
		''' Every date field starts at 1 January 1970, and Clear sets it back to that value.
		''' </summary>
		Public TimeUTC As Date = #1/1/1970#

		Public Process As String = ""
		Public Part As String = ""
		Public Test As String = ""
		Public SubgroupTimeUTC As Date = #1/1/1970#

		''' <summary>
		''' The string passed here becomes the element name for Acc and Cac, so it must be the same
		''' when saving and when loading.
		''' </summary>
		Public Acc As New ResourceItem("Acc")
		Public AccEpid As String = ""
		Public AccTimeUTC As Date = #1/1/1970#

		Public Cac As New ResourceItem("Cac")
		Public CacEpid As String = ""
		Public CacTimeUTC As Date = #1/1/1970#

		Public Flag As Integer = 0
		Public Notes As New EventNotes

		''' <summary>
		''' These header values are written as IDEF attributes rather than child elements, and are
		''' exposed through the User, Crtm and Edtm properties.
		''' </summary>
		Private mstrUser As String = ""
		Private mdatCrtm As Date = DateSerial(1970, 1, 1)
		Private mdatEdtm As Date = DateSerial(1970, 1, 1)

		''' <summary>
		''' Sets every field back to its declared default. Acc, Cac and Notes are cleared in place
		''' rather than replaced, so any references held to them stay valid.
		''' </summary>
		Public Sub Clear()

			Me.Id = 0
			Me.Type = toolkit.processEvent.EventType.General
			Me.Name = ""
			Me.Epid = ""
			Me.TimeUTC = #1/1/1970#

			Me.Process = ""
			Me.Part = ""
			Me.Test = ""
			Me.SubgroupTimeUTC = #1/1/1970#

			Me.Acc.Clear()
			Me.AccEpid = ""
			Me.AccTimeUTC = #1/1/1970#

			Me.Cac.Clear()
			Me.CacEpid = ""
			Me.CacTimeUTC = #1/1/1970#

			Me.Flag = 0
			Me.Notes.Clear()

			mstrUser = ""
			mdatCrtm = DateSerial(1970, 1, 1)
			mdatEdtm = DateSerial(1970, 1, 1)

		End Sub

		''' <summary>
		''' Writes the XML declaration followed by the IDEF tree; XmlDocument.Save overwrites a file
		''' already at that path.
		''' </summary>
		Public Sub SaveXMLFile(ByVal File As String)

			Dim oDocument As New System.Xml.XmlDocument
			oDocument.AppendChild(XMLSupport.GetProcessingInstruction(oDocument))
			oDocument.AppendChild(GetIDEFNode(oDocument))
			oDocument.Save(File)

		End Sub

		''' <summary>
		''' InnerXml includes the declaration node, so the returned text starts with the xml
		''' processing instruction and can be passed straight back to LoadXMLString.
		''' </summary>
		Public Function GetXMLString() As String

			Dim oDocument As New System.Xml.XmlDocument
			oDocument.AppendChild(XMLSupport.GetProcessingInstruction(oDocument))
			oDocument.AppendChild(GetIDEFNode(oDocument))

			Return oDocument.InnerXml

		End Function

		Private Function GetIDEFNode(ByVal Document As Xml.XmlDocument) As Xml.XmlNode

			Dim oNode As System.Xml.XmlElement = Document.CreateElement("IDEF")
			oNode.SetAttribute("Version", "1.0")
			oNode.SetAttribute("Type", "ProcessEvent")
			oNode.SetAttribute("User", Me.mstrUser)
			' Timestamps are converted to local time before IT.UTC formats them, and
			' LoadObjectModel applies ToUniversalTime after parsing. Both sides must change
			' together, or the stored stamps shift by the local offset on each round trip.
			oNode.SetAttribute("Crtm", IT.UTC(Me.mdatCrtm.ToLocalTime))
			oNode.SetAttribute("Edtm", IT.UTC(Me.mdatEdtm.ToLocalTime))

			' An Id of 0 counts as unset, and no Id element is written for it.
			If Me.Id <> 0 Then
				oNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Id", Me.Id))
			End If

			' The enum is written as its integer value and read back through ReadIntegerNode.
			oNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Type", Me.Type))
			oNode.AppendChild(XMLSupport.GetStringNode(Document, "Name", Me.Name))
			oNode.AppendChild(XMLSupport.GetStringNode(Document, "Epid", Me.Epid))
			oNode.AppendChild(XMLSupport.GetDateNode_Zulu(Document, "Time", Me.TimeUTC))

			oNode.AppendChild(XMLSupport.GetStringNode(Document, "Process", Me.Process))
			oNode.AppendChild(XMLSupport.GetStringNode(Document, "Part", Me.Part))
			oNode.AppendChild(XMLSupport.GetStringNode(Document, "Test", Me.Test))
			oNode.AppendChild(XMLSupport.GetDateNode_Zulu(Document, "SubgroupTime", Me.SubgroupTimeUTC))

			' Acc and Cac each write one element named after their ResourceItem name, holding Item
			' and Group children.
			oNode.AppendChild(Me.Acc.GetXMLNode(Document))
			oNode.AppendChild(XMLSupport.GetStringNode(Document, "AccEpid", Me.AccEpid))
			oNode.AppendChild(XMLSupport.GetDateNode_Zulu(Document, "AccTime", Me.AccTimeUTC))

			oNode.AppendChild(Me.Cac.GetXMLNode(Document))
			oNode.AppendChild(XMLSupport.GetStringNode(Document, "CacEpid", Me.CacEpid))
			oNode.AppendChild(XMLSupport.GetDateNode_Zulu(Document, "CacTime", Me.CacTimeUTC))

			oNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Flag", Me.Flag))
			' A Notes element is always written, and it is empty when the list has no entries.
			oNode.AppendChild(Me.Notes.GetXMLNode(Document))

			Return oNode

		End Function

		Public Sub LoadXMLString(ByVal XML As String)

			Dim oDocument As New System.Xml.XmlDocument
			' With no resolver set, the parser does not fetch external DTDs or entities that the
			' input refers to.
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

		''' <summary>
		''' Expects IDEF as the document element. If it is absent, SelectSingleNode returns Nothing
		''' and the first attribute lookup throws a NullReferenceException.
		''' </summary>
		Private Sub LoadObjectModel(ByVal Document As System.Xml.XmlDocument)

			Dim oIDEFNode As Xml.XmlNode = Document.SelectSingleNode("IDEF")

			' Clearing first matters. Notes.ReadNode appends to the list, and Acc and Cac keep
			' their current values when their element is missing, so data from an earlier load
			' would otherwise remain.
			Me.Clear()

			Me.mstrUser = ""
			Me.mdatCrtm = DateSerial(1970, 1, 1)
			Me.mdatEdtm = DateSerial(1970, 1, 1)

			' Each header attribute is optional, and a missing one keeps its empty or 1970
			' default.
			If oIDEFNode.Attributes("User") Is Nothing = False Then
				Me.mstrUser = oIDEFNode.Attributes("User").Value
			End If

			If oIDEFNode.Attributes("Crtm") Is Nothing = False Then
				Me.mdatCrtm = IT.UTC(oIDEFNode.Attributes("Crtm").Value).ToUniversalTime
			End If

			If oIDEFNode.Attributes("Edtm") Is Nothing = False Then
				Me.mdatEdtm = IT.UTC(oIDEFNode.Attributes("Edtm").Value).ToUniversalTime
			End If

			Me.Id = XMLSupport.ReadIntegerNode(oIDEFNode, "Id")
			Me.Type = XMLSupport.ReadIntegerNode(oIDEFNode, "Type")
			Me.Name = XMLSupport.ReadStringNode(oIDEFNode, "Name")
			Me.Epid = XMLSupport.ReadStringNode(oIDEFNode, "Epid")
			Me.TimeUTC = XMLSupport.ReadDateNode(oIDEFNode, "Time")

			Me.Process = XMLSupport.ReadStringNode(oIDEFNode, "Process")
			Me.Part = XMLSupport.ReadStringNode(oIDEFNode, "Part")
			Me.Test = XMLSupport.ReadStringNode(oIDEFNode, "Test")
			Me.SubgroupTimeUTC = XMLSupport.ReadDateNode(oIDEFNode, "SubgroupTime")

			Me.Acc.ReadNode(oIDEFNode)
			Me.AccEpid = XMLSupport.ReadStringNode(oIDEFNode, "AccEpid")
			Me.AccTimeUTC = XMLSupport.ReadDateNode(oIDEFNode, "AccTime")

			Me.Cac.ReadNode(oIDEFNode)
			Me.CacEpid = XMLSupport.ReadStringNode(oIDEFNode, "CacEpid")
			Me.CacTimeUTC = XMLSupport.ReadDateNode(oIDEFNode, "CacTime")

			Me.Flag = XMLSupport.ReadIntegerNode(oIDEFNode, "Flag")
			Me.Notes.ReadNode(oIDEFNode)

		End Sub

		Public Property User() As String
			Get
				Return mstrUser
			End Get
			Set(ByVal value As String)
				mstrUser = value
			End Set
		End Property

		Public Property Edtm() As DateTime
			Get
				Return mdatEdtm
			End Get
			Set(ByVal value As DateTime)
				mdatEdtm = value
			End Set
		End Property

		Public Property Crtm() As DateTime
			Get
				Return mdatCrtm
			End Get
			Set(ByVal value As DateTime)
				mdatCrtm = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Pairs an Item and a Group under an element whose name is fixed at construction. Clear keeps
	''' that name, so the same instance can be written and read again and again.
	''' </summary>
	Public Class ResourceItem

		Friend Name As String = ""
		Public Item As String = ""
		Public Group As String = ""

		Public Sub New(ByVal Name As String)

			Me.Name = Name

		End Sub

		Public Sub Clear()

			Item = ""
			Group = ""

		End Sub

		Friend Function GetXMLNode(ByVal Document As Xml.XmlDocument) As Xml.XmlNode

			Dim oNode As Xml.XmlNode = Document.CreateElement(Me.Name)
			oNode.AppendChild(XMLSupport.GetStringNode(Document, "Item", Me.Item))
			oNode.AppendChild(XMLSupport.GetStringNode(Document, "Group", Me.Group))

			Return oNode

		End Function

		''' <summary>
		''' Looks for its own named child of the given node. When that child is absent, Item and
		''' Group are left as they were, which is why callers clear first.
		''' </summary>
		Friend Sub ReadNode(ByVal Node As Xml.XmlNode)

			Dim oNode As Xml.XmlNode = Node.SelectSingleNode(Me.Name)

			If oNode Is Nothing = True Then
				Exit Sub
			End If

			Me.Item = XMLSupport.ReadStringNode(oNode, "Item")
			Me.Group = XMLSupport.ReadStringNode(oNode, "Group")

		End Sub

	End Class

	''' <summary>
	''' A list of notes that is written as a Notes element with one Note child per entry, in list
	''' order.
	''' </summary>
	Public Class EventNotes
		Inherits System.Collections.Generic.List(Of EventNote)

		Friend Function GetXMLNode(ByVal Document As Xml.XmlDocument) As Xml.XmlNode

			Dim oNode As Xml.XmlNode = Document.CreateElement("Notes")

			Dim oNote As EventNote
			For Each oNote In Me
				oNode.AppendChild(oNote.GetXMLNode(Document))
			Next

			Return oNode

		End Function

		''' <summary>
		''' Appends rather than replaces: reading a document with three notes into a list that
		''' already holds two gives five. Each Note child is parsed field by field here, not by
		''' EventNote.
		''' </summary>
		Friend Sub ReadNode(ByVal Node As Xml.XmlNode)

			Dim oNotes As Xml.XmlNode = Node.SelectSingleNode("Notes")
			If oNotes Is Nothing = True Then
				Exit Sub
			End If

			Dim oNodes As Xml.XmlNodeList = oNotes.SelectNodes("Note")
			Dim oNote As EventNote
			Dim oChild As Xml.XmlNode

			For Each oChild In oNodes

				oNote = New EventNote
				oNote.Epid = XMLSupport.ReadStringNode(oChild, "Epid")
				oNote.Text = XMLSupport.ReadStringNode(oChild, "Text")
				oNote.TimeUTC = XMLSupport.ReadDateNode(oChild, "Time")
				Me.Add(oNote)

			Next

		End Sub

	End Class

	''' <summary>
	''' A single note; its element names must match the ones EventNotes.ReadNode reads.
	''' </summary>
	Public Class EventNote

		Public Epid As String = ""
		Public Text As String = ""
		Public TimeUTC As Date = #1/1/1970#

		Friend Function GetXMLNode(ByVal Document As Xml.XmlDocument) As Xml.XmlNode

			Dim oNode As Xml.XmlNode = Document.CreateElement("Note")

			oNode.AppendChild(XMLSupport.GetStringNode(Document, "Epid", Me.Epid))
			oNode.AppendChild(XMLSupport.GetStringNode(Document, "Text", Me.Text))
			oNode.AppendChild(XMLSupport.GetDateNode_Zulu(Document, "Time", Me.TimeUTC))

			Return oNode

		End Function

	End Class

End Namespace
