' Models a sampling requirement as a tree of objects in memory and moves it to and from an XML
' document rooted at an IDEF element. Requirement holds the scalar fields and nine child
' collections. Each collection class wraps a Visual Basic Collection without keys, builds its own
' container element through GetXMLNode and refills itself from a parent element through ReadNode;
' each item class writes and reads its own element. Writing walks the tree from the top through
' GetIDEFNode and skips empty collections, while loading clears the whole tree first and then lets
' each collection read its part of the root. Conditional actions add a second level of condition
' and action collections that follow the same pattern.
Option Strict On
Option Explicit On

Imports BelviMex.Globalization.Conversion

Namespace SamplingRequirement

''' <summary>
''' The object owns its child collections for its whole life. They are created with the fields and
''' later only emptied, never replaced, so a reference taken from a collection property stays valid
''' across Clear, LoadXMLString and LoadXMLFile and sees the new contents afterwards.
''' </summary>
Public Class Requirement

#Region "Variables..."
	''' <summary>
	''' Clear resets every scalar field to an empty string or zero. No setter checks its value, so
	''' any text or integer is stored and later written to XML unchanged.
	''' </summary>
	Private mstrRecID As String
	Private mstrName As String
	Private mstrText As String
	Private mstrAbbr As String
	''' <summary>
	''' The four time values and the sample size are plain integers with no enforced relation
	''' between them. Nothing here checks that MinimumTime is below TargetTime or that TargetTime is
	''' below MaximumTime.
	''' </summary>
	Private mintInitialTime As Integer
	Private mintMinimumTime As Integer
	Private mintTargetTime As Integer
	Private mintMaximumTime As Integer
	Private mintSampleSize As Integer
	Private mstrApplication As String
	Private mstrConfiguration As String
	Private mintIndex As Integer

	Private mstrOwner As String

	''' <summary>
	''' Parts, processes and process states share the ResourceItems class. The ResourceTypes value
	''' passed here picks the element names the collection writes and looks for, so exchanging two
	''' of these types would make each collection read the other's elements.
	''' </summary>
	Private moParts As New ResourceItems(ResourceTypes.Part)
	Private moProcesses As New ResourceItems(ResourceTypes.Process)
	''' <summary>
	''' Tests and conditional actions use collection classes whose Clear also empties the
	''' collections nested inside each item before dropping the items.
	''' </summary>
	Private moTests As New TestItems()
	Private moDescriptors As New DescriptorItems()
	Private moProcessStates As New ResourceItems(ResourceTypes.ProcessState)
	Private moUsers As New UserItems()
	Private moProperties As New PropertyItems()
	Private moOptions As New OptionItems()
	Private moConditionalActions As New ConditionalActionItems()

	''' <summary>
	''' User, Crtm and Edtm are written as attributes of the IDEF root rather than as child
	''' elements, and a load reads them back only when those attributes are present.
	''' </summary>
	Private mstrUser As String = ""
	''' <summary>
	''' DateSerial returns a DateTime of unspecified kind. On write, ToLocalTime treats such a value
	''' as UTC, so the 1970 default is shifted by the local offset before it is formatted.
	''' </summary>
	Private mdatCrtm As DateTime = DateSerial(1970, 1, 1)
	Private mdatEdtm As DateTime = DateSerial(1970, 1, 1)
#End Region

	''' <summary>
	''' The constructor runs Clear, so a new object starts in exactly the state a load begins from.
	''' </summary>
	Public Sub New()
		Clear()
	End Sub

	''' <summary>
	''' Clear resets every scalar and empties each child collection in place. Each ReadNode adds to
	''' its collection instead of replacing the contents, so LoadObjectModel relies on this call to
	''' keep a second load from doubling every list.
	''' </summary>
	Public Sub Clear()
		mstrRecID = ""
		mstrName = ""
		mstrText = ""
		mstrAbbr = ""
		mintInitialTime = 0
		mintMinimumTime = 0
		mintTargetTime = 0
		mintMaximumTime = 0
		mintSampleSize = 0
		mstrApplication = ""
		mstrConfiguration = ""
		mintIndex = 0
		mstrOwner = ""

		' Emptying each list in place keeps the same collection instances, so outside references
		' taken from Parts, Tests and the other properties still point at the live lists.
		moParts.Clear()
		moProcesses.Clear()
		' TestItems.Clear and ConditionalActionItems.Clear first empty the collections nested in
		' each item and only then remove the items.
		moTests.Clear()
		moDescriptors.Clear()
		moProcessStates.Clear()
		moUsers.Clear()
		moProperties.Clear()
		moOptions.Clear()
		moConditionalActions.Clear()

		mstrUser = ""
		mdatCrtm = DateSerial(1970, 1, 1)
		mdatEdtm = DateSerial(1970, 1, 1)
	End Sub

	Public Property RecID() As String
		Get
			Return mstrRecID
		End Get

		Set(ByVal Value As String)
			mstrRecID = Value
		End Set
	End Property

	Public Property Name() As String
		Get
			Return mstrName
		End Get

		Set(ByVal Value As String)
			mstrName = Value
		End Set
	End Property

	Public Property Text() As String
		Get
			Return mstrText
		End Get

		Set(ByVal Value As String)
			mstrText = Value
		End Set
	End Property

	Public Property Abbr() As String
		Get
			Return mstrAbbr
		End Get

		Set(ByVal Value As String)
			mstrAbbr = Value
		End Set
	End Property

	''' <summary>
	''' Setting a time only stores the integer. The value reaches XML as an element of the same name
	''' through XMLSupport.GetIntegerNode.
	''' </summary>
	Public Property InitialTime() As Integer
		Get
			Return mintInitialTime
		End Get

		Set(ByVal Value As Integer)
			mintInitialTime = Value
		End Set
	End Property

	Public Property MinimumTime() As Integer
		Get
			Return mintMinimumTime
		End Get

		Set(ByVal Value As Integer)
			mintMinimumTime = Value
		End Set
	End Property

	Public Property TargetTime() As Integer
		Get
			Return mintTargetTime
		End Get

		Set(ByVal Value As Integer)
			mintTargetTime = Value
		End Set
	End Property

	Public Property MaximumTime() As Integer
		Get
			Return mintMaximumTime
		End Get

		Set(ByVal Value As Integer)
			mintMaximumTime = Value
		End Set
	End Property

	Public Property SampleSize() As Integer
		Get
			Return mintSampleSize
		End Get

		Set(ByVal Value As Integer)
			mintSampleSize = Value
		End Set
	End Property

	Public Property Application() As String
		Get
			Return mstrApplication
		End Get

		Set(ByVal Value As String)
			mstrApplication = Value
		End Set
	End Property

	Public Property Configuration() As String
		Get
			Return mstrConfiguration
		End Get

		Set(ByVal Value As String)
			mstrConfiguration = Value
		End Set
	End Property

	''' <summary>
	''' Index is saved as its own Index element under the root. It is separate from the 1-based
	''' positions of items inside the Visual Basic Collections.
	''' </summary>
	Public Property Index() As Integer
		Get
			Return mintIndex
		End Get

		Set(ByVal Value As Integer)
			mintIndex = Value
		End Set
	End Property

	Public Property Owner() As String
		Get
			Return mstrOwner
		End Get

		Set(ByVal Value As String)
			mstrOwner = Value
		End Set
	End Property

	''' <summary>
	''' The collection properties are read-only. Callers cannot swap a list, but they can add to it
	''' with its Add method and then fill in the returned item further, for example through the
	''' Properties of a TestItem.
	''' </summary>
	Public ReadOnly Property Parts() As ResourceItems
		Get
			Return moParts
		End Get
	End Property

	Public ReadOnly Property Processes() As ResourceItems
		Get
			Return moProcesses
		End Get
	End Property

	Public ReadOnly Property Tests() As TestItems
		Get
			Return moTests
		End Get
	End Property

	Public ReadOnly Property Descriptors() As DescriptorItems
		Get
			Return moDescriptors
		End Get
	End Property

	Public ReadOnly Property ProcessStates() As ResourceItems
		Get
			Return moProcessStates
		End Get
	End Property

	Public ReadOnly Property Users() As UserItems
		Get
			Return moUsers
		End Get
	End Property

	Public ReadOnly Property Properties() As PropertyItems
		Get
			Return moProperties
		End Get
	End Property

	Public ReadOnly Property Options() As OptionItems
		Get
			Return moOptions
		End Get
	End Property

	Public ReadOnly Property ConditionalActions() As ConditionalActionItems
		Get
			Return moConditionalActions
		End Get
	End Property

	''' <summary>
	''' User is stored as the User attribute of the IDEF root. A load that finds no such attribute
	''' leaves it as the empty string.
	''' </summary>
	Public Property User() As String
		Get
			Return mstrUser
		End Get

		Set(ByVal Value As String)
			mstrUser = Value
		End Set
	End Property

	''' <summary>
	''' Clear resets Crtm to 1 January 1970; LoadObjectModel and a reader filling it from the
	''' database set it.
	''' </summary>
	Public Property Crtm() As DateTime
		Get
			Return mdatCrtm
		End Get
		Set(ByVal value As DateTime)
			mdatCrtm = value
		End Set
	End Property

	''' <summary>
	''' Clear resets Edtm to 1 January 1970; LoadObjectModel and a reader filling it from the
	''' database set it.
	''' </summary>
	Public Property Edtm() As DateTime
		Get
			Return mdatEdtm
		End Get
		Set(ByVal value As DateTime)
			mdatEdtm = value
		End Set
	End Property

#Region "XML Serialization..."
	''' <summary>
	''' GetXMLString builds a new document on every call and places the processing instruction from
	''' XMLSupport before the IDEF element. It returns InnerXml, which is the markup of both nodes
	''' in document order with no added indentation.
	''' </summary>
	Public Function GetXMLString() As String
		Dim objDocument As New System.Xml.XmlDocument()
		objDocument.AppendChild(XMLSupport.GetProcessingInstruction(objDocument))
		objDocument.AppendChild(GetIDEFNode(objDocument))

		Return objDocument.InnerXml
	End Function

	''' <summary>
	''' GetIDEFNode writes the root in four parts: the fixed Version and Type attributes, then User
	''' and the two dates as attributes, then one element per scalar field, then the child
	''' collections. The reader finds scalars by name, so the order of these elements matters only
	''' to someone comparing files.
	''' </summary>
	Private Function GetIDEFNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
		Dim objNode As System.Xml.XmlElement = Document.CreateElement("IDEF")
		objNode.SetAttribute("Version", "1.0")
		objNode.SetAttribute("Type", "SamplingRequirement")
		objNode.SetAttribute("User", mstrUser)
		' The stored time is converted to local time before Dates.UTC formats it. ToLocalTime
		' leaves a DateTimeKind.Local value as it is and shifts Utc or Unspecified values by the
		' local offset. LoadObjectModel reverses this by parsing with Dates.UTC and calling
		' ToUniversalTime.
		objNode.SetAttribute("Crtm", Dates.UTC(mdatCrtm.ToLocalTime()))
		objNode.SetAttribute("Edtm", Dates.UTC(mdatEdtm.ToLocalTime()))

		objNode.AppendChild(XMLSupport.GetStringNode(Document, "RecID", mstrRecID))
		objNode.AppendChild(XMLSupport.GetStringNode(Document, "Name", mstrName))
		objNode.AppendChild(XMLSupport.GetStringNode(Document, "Text", mstrText))
		objNode.AppendChild(XMLSupport.GetStringNode(Document, "Abbr", mstrAbbr))
		objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "InitialTime", mintInitialTime))
		objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "MinimumTime", mintMinimumTime))
		objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "TargetTime", mintTargetTime))
		objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "MaximumTime", mintMaximumTime))
		objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "SampleSize", mintSampleSize))
		objNode.AppendChild(XMLSupport.GetStringNode(Document, "Application", mstrApplication))
		objNode.AppendChild(XMLSupport.GetStringNode(Document, "Configuration", mstrConfiguration))
		objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Index", mintIndex))
		objNode.AppendChild(XMLSupport.GetStringNode(Document, "Owner", mstrOwner))

		' A collection with no items adds no element at all. Reading allows for this: each
		' ReadNode finds nothing for the missing container and leaves its collection empty.
		If (moParts.Count <> 0) Then objNode.AppendChild(moParts.GetXMLNode(Document))
		If (moProcesses.Count <> 0) Then objNode.AppendChild(moProcesses.GetXMLNode(Document))
		If (moTests.Count <> 0) Then objNode.AppendChild(moTests.GetXMLNode(Document))
		If (moDescriptors.Count <> 0) Then objNode.AppendChild(moDescriptors.GetXMLNode(Document))
		If (moProcessStates.Count <> 0) Then objNode.AppendChild(moProcessStates.GetXMLNode(Document))
		If (moUsers.Count <> 0) Then objNode.AppendChild(moUsers.GetXMLNode(Document))
		If (moProperties.Count <> 0) Then objNode.AppendChild(moProperties.GetXMLNode(Document))
		If (moOptions.Count <> 0) Then objNode.AppendChild(moOptions.GetXMLNode(Document))
		If (moConditionalActions.Count <> 0) Then objNode.AppendChild(moConditionalActions.GetXMLNode(Document))

		Return objNode
	End Function

	''' <summary>
	''' SaveXMLFile builds the same document as GetXMLString and passes it to XmlDocument.Save,
	''' which creates or overwrites the file at the given path. Path or file-system errors reach the
	''' caller, because nothing here catches them.
	''' </summary>
	Public Sub SaveXMLFile(ByVal File As String)
		Dim objDocument As New System.Xml.XmlDocument()
		objDocument.AppendChild(XMLSupport.GetProcessingInstruction(objDocument))
		objDocument.AppendChild(GetIDEFNode(objDocument))
		objDocument.Save(File)
	End Sub

	''' <summary>
	''' LoadXMLString parses the text and hands the document to LoadObjectModel. Malformed XML
	''' raises an XmlException from LoadXml before the object's current contents are touched.
	''' </summary>
	Public Sub LoadXMLString(ByVal XML As String)
		Dim objDocument As New System.Xml.XmlDocument()
		' With XmlResolver set to Nothing, the parser does not fetch external DTDs or entities
		' that the input refers to.
		objDocument.XmlResolver = Nothing
		objDocument.LoadXml(XML)
		LoadObjectModel(objDocument)
	End Sub

	''' <summary>
	''' LoadXMLFile does the same from a path. A missing or unreadable file throws from Load, again
	''' before the existing contents are cleared.
	''' </summary>
	Public Sub LoadXMLFile(ByVal File As String)
		Dim objDocument As New System.Xml.XmlDocument()
		objDocument.XmlResolver = Nothing
		objDocument.Load(File)
		LoadObjectModel(objDocument)
	End Sub

	''' <summary>
	''' LoadObjectModel replaces the whole object from a parsed document. It clears first, then
	''' reads the root attributes, the scalar elements and the child collections, in that order. The
	''' root must be an element named IDEF; with any other root, SelectSingleNode returns Nothing
	''' and the first attribute check throws, after Clear has already emptied the object.
	''' </summary>
	Private Sub LoadObjectModel(ByVal Document As System.Xml.XmlDocument)
		Dim objNode As System.Xml.XmlNode = Document.SelectSingleNode("IDEF")

		' Clearing before any read stops the ReadNode methods, which only add items, from adding
		' to the items of an earlier load.
		Clear()
		mstrUser = ""
		mdatCrtm = DateSerial(1970, 1, 1)
		mdatEdtm = DateSerial(1970, 1, 1)

		' Each attribute is optional. A missing User, Crtm or Edtm keeps the default just set, so
		' a file without Crtm loads with the 1970 creation time.
		If (objNode.Attributes("User") IsNot Nothing) Then mstrUser = objNode.Attributes("User").Value
		' Here Dates.UTC parses the attribute text, and ToUniversalTime turns the result into
		' universal time. This matches GetIDEFNode, which converts back to local time when
		' writing.
		If (objNode.Attributes("Crtm") IsNot Nothing) Then mdatCrtm = Dates.UTC(objNode.Attributes("Crtm").Value).ToUniversalTime()
		If (objNode.Attributes("Edtm") IsNot Nothing) Then mdatEdtm = Dates.UTC(objNode.Attributes("Edtm").Value).ToUniversalTime()

		' Scalar values are read through XMLSupport by element name, so the reader does not depend
		' on the order of elements within the root.
		mstrRecID = XMLSupport.ReadStringNode(objNode, "RecID")
		mstrName = XMLSupport.ReadStringNode(objNode, "Name")
		mstrText = XMLSupport.ReadStringNode(objNode, "Text")
		mstrAbbr = XMLSupport.ReadStringNode(objNode, "Abbr")
		mintInitialTime = XMLSupport.ReadIntegerNode(objNode, "InitialTime")
		mintMinimumTime = XMLSupport.ReadIntegerNode(objNode, "MinimumTime")
		mintTargetTime = XMLSupport.ReadIntegerNode(objNode, "TargetTime")
		mintMaximumTime = XMLSupport.ReadIntegerNode(objNode, "MaximumTime")
		mintSampleSize = XMLSupport.ReadIntegerNode(objNode, "SampleSize")
		mstrApplication = XMLSupport.ReadStringNode(objNode, "Application")
		mstrConfiguration = XMLSupport.ReadStringNode(objNode, "Configuration")
		mintIndex = XMLSupport.ReadIntegerNode(objNode, "Index")
		mstrOwner = XMLSupport.ReadStringNode(objNode, "Owner")

		' Each collection looks for its own container element directly under the root.
		' ResourceItems discards any exception, and the other collections return False when one
		' occurs. These results are not examined here, so a collection that fails keeps the items
		' it read before the failure, and loading goes on with the next collection.
		moParts.ReadNode(objNode)
		moProcesses.ReadNode(objNode)
		moTests.ReadNode(objNode)
		moDescriptors.ReadNode(objNode)
		moProcessStates.ReadNode(objNode)
		moUsers.ReadNode(objNode)
		moProperties.ReadNode(objNode)
		moOptions.ReadNode(objNode)
		moConditionalActions.ReadNode(objNode)
	End Sub
#End Region

#Region "Sub ResourceItems class..."
	''' <summary>
	''' ResourceItems holds RecID references to resources of one ResourceTypes value, fixed when the
	''' collection is created. That type marks each new item and, through GetResourceNodeListName
	''' and GetResourceNodeName, chooses the container and item element names.
	''' </summary>
	Public Class ResourceItems
		Implements System.Collections.ICollection

		Private menumResourceType As ResourceTypes
		''' <summary>
		''' Items are added to the Visual Basic Collection without keys. The same RecID may
		''' therefore appear more than once, and items keep insertion order, which is also the order
		''' they are written in.
		''' </summary>
		Private moCollection As New Collection()

		''' <summary>
		''' With this constructor private, the only way to create an instance is the typed Friend
		''' constructor, so every ResourceItems has a resource type.
		''' </summary>
		Private Sub New()

		End Sub

		Friend Sub New(ByVal ResourceType As ResourceTypes)
			menumResourceType = ResourceType
		End Sub

		Public Sub Clear()
			moCollection.Clear()
		End Sub

		''' <summary>
		''' Add creates an item with the collection's own resource type, so the caller supplies only
		''' the RecID. The returned item has no setter, so its RecID cannot change afterwards.
		''' </summary>
		Public Function Add(ByVal RecID As String) As ResourceItem
			Dim objItem As ResourceItem = New ResourceItem(menumResourceType, RecID)
			moCollection.Add(objItem, )
			Return objItem
		End Function

		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
		End Sub

		''' <summary>
		''' GetIDEFNode checks Count to decide whether this collection's container element is
		''' written at all.
		''' </summary>
		Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
			Get
				Return moCollection.Count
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

		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return moCollection.GetEnumerator
		End Function

		''' <summary>
		''' GetXMLNode names the container after the resource type and appends one element per item
		''' in insertion order. It returns the container even when it is empty; the callers in this
		''' class skip empty collections themselves.
		''' </summary>
		Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
			Dim objNode As System.Xml.XmlNode = Document.CreateElement(GetResourceNodeListName(menumResourceType))

			For Each objItem As ResourceItem In moCollection
				objNode.AppendChild(objItem.GetXMLNode(Document))
			Next

			Return objNode
		End Function

		''' <summary>
		''' ReadNode finds the container for this type directly under Node and builds one item for
		''' each matching child element. A missing container leaves the collection unchanged. Any
		''' exception is caught and discarded, and items added before the failure stay in the
		''' collection.
		''' </summary>
		Friend Sub ReadNode(ByVal Node As System.Xml.XmlNode)
			Try
				Dim objRoot As System.Xml.XmlNode = Node.SelectSingleNode(GetResourceNodeListName(menumResourceType))

				If Not objRoot Is Nothing Then
					Dim objNodeList As System.Xml.XmlNodeList = objRoot.SelectNodes(GetResourceNodeName(menumResourceType))

					' Each item element is passed to the ResourceItem constructor as Node. That
					' constructor finds no nested element of its own name there, so it reads RecID
					' directly from the item element.
					For Each objNode As System.Xml.XmlNode In objNodeList
						moCollection.Add(
							New ResourceItem(menumResourceType, objNode)
						)
					Next
				End If
			Catch ex As Exception
			End Try
		End Sub
	End Class

	''' <summary>
	''' ResourceItem pairs a resource type with a RecID and cannot be changed once built. It appears
	''' in two XML shapes: as an entry directly inside a ResourceItems container, and nested inside
	''' condition and action elements, where its element sits beside other fields.
	''' </summary>
	Public Class ResourceItem
		Private menumResourceType As ResourceTypes
		Private mstrRecID As String

		Friend Sub New(ByVal ResourceType As ResourceTypes, ByVal RecID As String)
			menumResourceType = ResourceType
			mstrRecID = RecID
		End Sub

		''' <summary>
		''' The node constructor handles both shapes. Given a parent element, such as an
		''' ActionDocument, it finds the child named for its type and reads RecID inside that child.
		''' Given the resource element itself, no such child exists, so it reads RecID from Node
		''' directly. For example, an ActionDocument that has a child for the workstation type but
		''' none for the document type gives the workstation RecID from that child, while the
		''' document RecID is looked up directly under the ActionDocument element.
		''' </summary>
		Friend Sub New(ByVal ResourceType As ResourceTypes, ByVal Node As System.Xml.XmlNode)
			menumResourceType = ResourceType
			Dim objResourceNode As System.Xml.XmlNode = Node.SelectSingleNode(GetResourceNodeName(menumResourceType))

			If (objResourceNode Is Nothing) Then
				mstrRecID = XMLSupport.ReadStringNode(Node, "RecID")
			Else
				mstrRecID = XMLSupport.ReadStringNode(objResourceNode, "RecID")
			End If
		End Sub

		Public ReadOnly Property RecID() As String
			Get
				Return mstrRecID
			End Get
		End Property

		''' <summary>
		''' GetXMLNode writes an element named for the resource type with a single RecID child, the
		''' shape that both node-reading paths of the constructor accept.
		''' </summary>
		Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
			Dim objNode As System.Xml.XmlNode = Document.CreateElement(GetResourceNodeName(menumResourceType))
			objNode.AppendChild(XMLSupport.GetStringNode(Document, "RecID", mstrRecID))
			Return objNode
		End Function
	End Class
#End Region

#Region "Sub TestItems class..."
	''' <summary>
	''' TestItems holds the requirement's tests, each with a RecID, an Index and its own nested
	''' PropertyItems. It writes and reads a Tests container of Test elements.
	''' </summary>
	Public Class TestItems
		Implements System.Collections.ICollection

		Private moCollection As New Collection()

		Friend Sub New()

		End Sub

		''' <summary>
		''' Clear empties each test's properties before removing the tests. A TestItem that is still
		''' referenced elsewhere therefore ends up with no properties as well.
		''' </summary>
		Public Sub Clear()
			For Each objItem As TestItem In moCollection
				objItem.Clear()
			Next
			moCollection.Clear()
		End Sub

		''' <summary>
		''' Add returns the new TestItem so the caller can fill in its Properties. Nothing checks
		''' that RecID or Index is unique.
		''' </summary>
		Public Function Add(ByVal RecID As String, ByVal Index As Integer) As TestItem
			Dim objItem As New TestItem(RecID, Index)
			moCollection.Add(objItem, )
			Return objItem
		End Function

		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
		End Sub

		Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
			Get
				Return moCollection.Count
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

		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return moCollection.GetEnumerator
		End Function

		''' <summary>
		''' The Tests container is always created here; only the Count check in GetIDEFNode keeps an
		''' empty one out of the output.
		''' </summary>
		Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
			Dim objNode As System.Xml.XmlNode = Document.CreateElement("Tests")

			For Each objItem As TestItem In moCollection
				objNode.AppendChild(objItem.GetXMLNode(Document))
			Next

			Return objNode
		End Function

		''' <summary>
		''' ReadNode adds one TestItem for each match of the path Tests/Test below Node; if there is
		''' no Tests element, nothing is added. It returns True on success and False if a
		''' constructor throws, keeping any tests added before the failure.
		''' </summary>
		Friend Function ReadNode(ByVal Node As System.Xml.XmlNode) As Boolean
			Try
				Dim objNodeList As System.Xml.XmlNodeList = Node.SelectNodes("Tests/Test")

				For Each objNode As System.Xml.XmlNode In objNodeList
					moCollection.Add(
						New TestItem(objNode)
					)
				Next

				Return True
			Catch ex As Exception
				Return False
			End Try
		End Function
	End Class

	''' <summary>
	''' A TestItem's RecID and Index are fixed at construction; only its Properties collection can
	''' change afterwards.
	''' </summary>
	Public Class TestItem
		Private mstrRecID As String
		Private mintIndex As Integer
		Private moProperties As New PropertyItems

		Friend Sub New(ByVal RecID As String, ByVal Index As Integer)
			mstrRecID = RecID
			mintIndex = Index
		End Sub

		''' <summary>
		''' The node constructor reads RecID and Index from the Test element and then fills its
		''' properties from the Properties child of that same element.
		''' </summary>
		Friend Sub New(ByVal Node As System.Xml.XmlNode)
			mstrRecID = XMLSupport.ReadStringNode(Node, "RecID")
			mintIndex = XMLSupport.ReadIntegerNode(Node, "Index")
			moProperties.ReadNode(Node)
		End Sub

		Friend Sub Clear()
			moProperties.Clear()
		End Sub

		Public ReadOnly Property RecID() As String
			Get
				Return mstrRecID
			End Get
		End Property

		Public ReadOnly Property Index() As Integer
			Get
				Return mintIndex
			End Get
		End Property

		Public ReadOnly Property Properties() As PropertyItems
			Get
				Return moProperties
			End Get
		End Property

		''' <summary>
		''' Unlike the Requirement root, a Test always writes its Properties element, even with no
		''' properties in it. Reading an empty Properties element just adds nothing.
		''' </summary>
		Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
			Dim objNode As System.Xml.XmlNode = Document.CreateElement("Test")
			objNode.AppendChild(XMLSupport.GetStringNode(Document, "RecID", mstrRecID))
			objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Index", mintIndex))
			objNode.AppendChild(moProperties.GetXMLNode(Document))
			Return objNode
		End Function
	End Class
#End Region

#Region "Sub PropertyItems class..."
	''' <summary>
	''' PropertyItems is used at the requirement level and inside each TestItem. In both places the
	''' XML shape is a Properties container of Property elements under the owning element.
	''' </summary>
	Public Class PropertyItems
		Implements System.Collections.ICollection

		Private moCollection As New Collection()

		Friend Sub New()

		End Sub

		Public Sub Clear()
			moCollection.Clear()
		End Sub

		''' <summary>
		''' Add keeps items in call order without a key, so two properties with the same Type and
		''' Index can exist side by side.
		''' </summary>
		Public Function Add(ByVal Type As Integer, ByVal Index As Integer, ByVal Text As String) As PropertyItem
			Dim objItem As New PropertyItem(Type, Index, Text)
			moCollection.Add(objItem, )
			Return objItem
		End Function

		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
		End Sub

		Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
			Get
				Return moCollection.Count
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

		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return moCollection.GetEnumerator
		End Function

		Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
			Dim objNode As System.Xml.XmlNode = Document.CreateElement("Properties")

			For Each objItem As PropertyItem In moCollection
				objNode.AppendChild(objItem.GetXMLNode(Document))
			Next

			Return objNode
		End Function

		''' <summary>
		''' ReadNode adds to the collection instead of replacing it, so any reload must clear first,
		''' as LoadObjectModel does through Requirement.Clear and, for tests, TestItems.Clear.
		''' </summary>
		Friend Function ReadNode(ByVal Node As System.Xml.XmlNode) As Boolean
			Try
				Dim objNodeList As System.Xml.XmlNodeList = Node.SelectNodes("Properties/Property")

				For Each objNode As System.Xml.XmlNode In objNodeList
					moCollection.Add(
						New PropertyItem(objNode)
					)
				Next

				Return True
			Catch ex As Exception
				Return False
			End Try
		End Function
	End Class

	''' <summary>
	''' PropertyItem stores an integer type, an integer index and a text value. All three are fixed
	''' after construction and are written as Type, Index and Text elements in that order.
	''' </summary>
	Public Class PropertyItem
		Private mintType As Integer
		Private mintIndex As Integer
		Private mstrText As String = ""

		Friend Sub New(ByVal Type As Integer, ByVal Index As Integer, ByVal Text As String)
			mintType = Type
			mintIndex = Index
			mstrText = Text
		End Sub

		Friend Sub New(ByVal Node As System.Xml.XmlNode)
			mintType = XMLSupport.ReadIntegerNode(Node, "Type")
			mintIndex = XMLSupport.ReadIntegerNode(Node, "Index")
			mstrText = XMLSupport.ReadStringNode(Node, "Text")
		End Sub

		Public ReadOnly Property Type() As Integer
			Get
				Return mintType
			End Get
		End Property

		Public ReadOnly Property Index() As Integer
			Get
				Return mintIndex
			End Get
		End Property

		Public ReadOnly Property Text() As String
			Get
				Return mstrText
			End Get
		End Property

		Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
			Dim objNode As System.Xml.XmlNode = Document.CreateElement("Property")
			objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Type", mintType))
			objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Index", mintIndex))
			objNode.AppendChild(XMLSupport.GetStringNode(Document, "Text", mstrText))
			Return objNode
		End Function
	End Class
#End Region

#Region "Sub OptionItems class..."
	''' <summary>
	''' OptionItems keeps pairs of integers, a type and a value, in an Options container of Option
	''' elements. Add returns the stored item.
	''' </summary>
	Public Class OptionItems
		Implements System.Collections.ICollection

		Private moCollection As New Collection()

		Friend Sub New()

		End Sub

		Public Sub Clear()
			moCollection.Clear()
		End Sub

		Public Function Add(ByVal Type As Integer, ByVal Value As Integer) As OptionItem
			Dim objItem As New OptionItem(Type, Value)
			moCollection.Add(objItem, )
			Return objItem
		End Function

		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
		End Sub

		Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
			Get
				Return moCollection.Count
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

		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return moCollection.GetEnumerator
		End Function

		Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
			Dim objNode As System.Xml.XmlNode = Document.CreateElement("Options")

			For Each objItem As OptionItem In moCollection
				objNode.AppendChild(objItem.GetXMLNode(Document))
			Next

			Return objNode
		End Function

		Friend Function ReadNode(ByVal Node As System.Xml.XmlNode) As Boolean
			Try
				Dim objNodeList As System.Xml.XmlNodeList = Node.SelectNodes("Options/Option")

				For Each objNode As System.Xml.XmlNode In objNodeList
					moCollection.Add(
						New OptionItem(objNode)
					)
				Next

				Return True
			Catch ex As Exception
				Return False
			End Try
		End Function
	End Class

	''' <summary>
	''' OptionItem holds two integers fixed at construction; the second is written and read as the
	''' Value element.
	''' </summary>
	Public Class OptionItem
		Private mintType As Integer
		Private mintValue As Integer

		Friend Sub New(ByVal Type As Integer, ByVal Value As Integer)
			mintType = Type
			mintValue = Value
		End Sub

		Friend Sub New(ByVal Node As System.Xml.XmlNode)
			mintType = XMLSupport.ReadIntegerNode(Node, "Type")
			mintValue = XMLSupport.ReadIntegerNode(Node, "Value")
		End Sub

		Public ReadOnly Property Type() As Integer
			Get
				Return mintType
			End Get
		End Property

		''' <summary>
		''' The property named Index returns mintValue, the number saved as the Value element. The
		''' class has no separate index field.
		''' </summary>
		Public ReadOnly Property Index() As Integer
			Get
				Return mintValue
			End Get
		End Property

		Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
			Dim objNode As System.Xml.XmlNode = Document.CreateElement("Option")
			objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Type", mintType))
			objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Value", mintValue))
			Return objNode
		End Function
	End Class
#End Region

#Region "Sub DescriptorItems class..."
	''' <summary>
	''' DescriptorItems stores descriptors in a Descriptors container of Descriptor elements. Each
	''' one combines a DescriptorTypes value with a group, a RecID, an index and two integer flags.
	''' </summary>
	Public Class DescriptorItems
		Implements System.Collections.ICollection

		Private moCollection As New Collection()

		Friend Sub New()

		End Sub

		Public Sub Clear()
			moCollection.Clear()
		End Sub

		''' <summary>
		''' Add takes the type as a DescriptorTypes value, while the item stores and writes its
		''' integer. Required and Locked are integers passed through unchanged.
		''' </summary>
		Public Function Add(ByVal Type As DescriptorTypes, ByVal Group As String, ByVal RecID As String, ByVal Index As Integer, ByVal Required As Integer, ByVal Locked As Integer) As DescriptorItem
			Dim objItem As New DescriptorItem(Type, Group, RecID, Index, Required, Locked)
			moCollection.Add(objItem, )
			Return objItem
		End Function

		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
		End Sub

		Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
			Get
				Return moCollection.Count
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

		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return moCollection.GetEnumerator
		End Function

		Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
			Dim objNode As System.Xml.XmlNode = Document.CreateElement("Descriptors")

			For Each objItem As DescriptorItem In moCollection
				objNode.AppendChild(objItem.GetXMLNode(Document))
			Next

			Return objNode
		End Function

		Friend Function ReadNode(ByVal Node As System.Xml.XmlNode) As Boolean
			Try
				Dim objNodeList As System.Xml.XmlNodeList = Node.SelectNodes("Descriptors/Descriptor")

				For Each objNode As System.Xml.XmlNode In objNodeList
					moCollection.Add(
						New DescriptorItem(objNode)
					)
				Next

				Return True
			Catch ex As Exception
				Return False
			End Try
		End Function
	End Class

	''' <summary>
	''' Every field is set once by a constructor and exposed read-only. The type is kept as an
	''' Integer, so the XML carries the enum's number rather than its name.
	''' </summary>
	Public Class DescriptorItem
		Private mintType As Integer
		Private mstrGroup As String
		Private mstrRecID As String = ""
		Private mintIndex As Integer
		Private mintRequired As Integer
		Private mintLocked As Integer

		Friend Sub New(ByVal Type As DescriptorTypes, ByVal Group As String, ByVal RecID As String, ByVal Index As Integer, ByVal Required As Integer, ByVal Locked As Integer)
			' CInt stores the enum's underlying number; for example, DescriptorTypes.SerialNumber
			' is written as a Type element holding 4.
			mintType = CInt(Type)
			mintIndex = Index
			mstrGroup = Group
			mstrRecID = RecID
			mintRequired = Required
			mintLocked = Locked
		End Sub

		''' <summary>
		''' The XML constructor reads Type as a plain integer, so it accepts any number in the file;
		''' only the Type property turns it into a DescriptorTypes.
		''' </summary>
		Friend Sub New(ByVal Node As System.Xml.XmlNode)
			mintType = XMLSupport.ReadIntegerNode(Node, "Type")
			mstrGroup = XMLSupport.ReadStringNode(Node, "Group")
			mstrRecID = XMLSupport.ReadStringNode(Node, "RecID")
			mintIndex = XMLSupport.ReadIntegerNode(Node, "Index")
			mintRequired = XMLSupport.ReadIntegerNode(Node, "Required")
			mintLocked = XMLSupport.ReadIntegerNode(Node, "Locked")
		End Sub

		Public ReadOnly Property Type() As DescriptorTypes
			Get
				' The stored integer is cast without a check. A value outside 0 to 6 read from XML
				' comes back as an undefined DescriptorTypes value rather than failing.
				Return CType(mintType, DescriptorTypes)
			End Get
		End Property

		Public ReadOnly Property Group() As String
			Get
				Return mstrGroup
			End Get
		End Property

		Public ReadOnly Property RecID() As String
			Get
				Return mstrRecID
			End Get
		End Property

		Public ReadOnly Property Index() As Integer
			Get
				Return mintIndex
			End Get
		End Property

		Public ReadOnly Property Required() As Integer
			Get
				Return mintRequired
			End Get
		End Property

		Public ReadOnly Property Locked() As Integer
			Get
				Return mintLocked
			End Get
		End Property

		Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
			Dim objNode As System.Xml.XmlNode = Document.CreateElement("Descriptor")
			objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Type", mintType))
			objNode.AppendChild(XMLSupport.GetStringNode(Document, "Group", mstrGroup))
			objNode.AppendChild(XMLSupport.GetStringNode(Document, "RecID", mstrRecID))
			objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Index", mintIndex))
			objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Required", mintRequired))
			objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Locked", mintLocked))
			Return objNode
		End Function
	End Class
#End Region

#Region "Sub UserItems class..."
	''' <summary>
	''' UserItems stores user entries, each with a start and an end time, in a Users container of
	''' User elements.
	''' </summary>
	Public Class UserItems
		Implements System.Collections.ICollection

		Private moCollection As New Collection()

		Friend Sub New()

		End Sub

		Public Sub Clear()
			moCollection.Clear()
		End Sub

		''' <summary>
		''' Add stores both times unchanged and does not check that the start comes before the end.
		''' The _UTC parameter names are the only sign of which kind of time is expected.
		''' </summary>
		Public Function Add(ByVal Epid As String, ByVal StartTime_UTC As DateTime, ByVal EndTime_UTC As DateTime, ByVal Opt As Integer) As UserItem
			Dim objItem As New UserItem(Epid, StartTime_UTC, EndTime_UTC, Opt)
			moCollection.Add(objItem, )
			Return objItem
		End Function

		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
		End Sub

		Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
			Get
				Return moCollection.Count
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

		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return moCollection.GetEnumerator
		End Function

		Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
			Dim objNode As System.Xml.XmlNode = Document.CreateElement("Users")

			For Each objItem As UserItem In moCollection
				objNode.AppendChild(objItem.GetXMLNode(Document))
			Next

			Return objNode
		End Function

		Friend Function ReadNode(ByVal Node As System.Xml.XmlNode) As Boolean
			Try
				Dim objNodeList As System.Xml.XmlNodeList = Node.SelectNodes("Users/User")

				For Each objNode As System.Xml.XmlNode In objNodeList
					moCollection.Add(
						New UserItem(objNode)
					)
				Next

				Return True
			Catch ex As Exception
				Return False
			End Try
		End Function
	End Class

	''' <summary>
	''' A UserItem cannot change after construction. Its XML element names differ from its property
	''' names: Opt is written as Option, and the times as StartTime and EndTime without the _UTC
	''' suffix.
	''' </summary>
	Public Class UserItem
		Private mstrEpid As String
		Private mdatStartTime_UTC As DateTime
		Private mdatEndTime_UTC As DateTime
		Private mintOpt As Integer

		Friend Sub New(ByVal Epid As String, ByVal StartTime_UTC As DateTime, ByVal EndTime_UTC As DateTime, ByVal Opt As Integer)
			mstrEpid = Epid
			mdatStartTime_UTC = StartTime_UTC
			mdatEndTime_UTC = EndTime_UTC
			mintOpt = Opt
		End Sub

		''' <summary>
		''' The XML constructor reads both dates through XMLSupport.ReadDateNode, the reading
		''' counterpart of the GetDateNode_Zulu calls in GetXMLNode.
		''' </summary>
		Friend Sub New(ByVal Node As System.Xml.XmlNode)
			mstrEpid = XMLSupport.ReadStringNode(Node, "Epid")
			mdatStartTime_UTC = XMLSupport.ReadDateNode(Node, "StartTime")
			mdatEndTime_UTC = XMLSupport.ReadDateNode(Node, "EndTime")
			mintOpt = XMLSupport.ReadIntegerNode(Node, "Option")
		End Sub

		Public ReadOnly Property Epid() As String
			Get
				Return mstrEpid
			End Get
		End Property

		Public ReadOnly Property StartTime_UTC() As DateTime
			Get
				Return mdatStartTime_UTC
			End Get
		End Property

		Public ReadOnly Property EndTime_UTC() As DateTime
			Get
				Return mdatEndTime_UTC
			End Get
		End Property

		Public ReadOnly Property Opt() As Integer
			Get
				Return mintOpt
			End Get
		End Property

		Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
			Dim objNode As System.Xml.XmlNode = Document.CreateElement("User")
			objNode.AppendChild(XMLSupport.GetStringNode(Document, "Epid", mstrEpid))
			objNode.AppendChild(XMLSupport.GetDateNode_Zulu(Document, "StartTime", mdatStartTime_UTC))
			objNode.AppendChild(XMLSupport.GetDateNode_Zulu(Document, "EndTime", mdatEndTime_UTC))
			objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Option", mintOpt))
			Return objNode
		End Function
	End Class
#End Region

#Region "Sub ConditionalActionItems class..."
	''' <summary>
	''' ConditionalActionItems holds the requirement's rule entries. Each entry pairs an index and a
	''' logic string with condition and action lists, and the whole is stored as a
	''' ConditionalActions container of ConditionalAction elements.
	''' </summary>
	Public Class ConditionalActionItems
		Implements System.Collections.ICollection

		Private moCollection As New Collection()

		Friend Sub New()

		End Sub

		''' <summary>
		''' Clear empties every nested condition and action list of each item before removing the
		''' items.
		''' </summary>
		Public Sub Clear()
			For Each objItem As ConditionalActionItem In moCollection
				objItem.Clear()
			Next
			moCollection.Clear()
		End Sub

		''' <summary>
		''' Add returns a new item whose nested lists are all empty. The caller fills them through
		''' its Condition and Action properties.
		''' </summary>
		Public Function Add(ByVal Index As Integer, ByVal Logic As String) As ConditionalActionItem
			Dim objItem As New ConditionalActionItem(Index, Logic)
			moCollection.Add(objItem, )
			Return objItem
		End Function

		Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
		End Sub

		Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
			Get
				Return moCollection.Count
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

		Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
			Return moCollection.GetEnumerator
		End Function

		Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
			Dim objNode As System.Xml.XmlNode = Document.CreateElement("ConditionalActions")

			For Each objItem As ConditionalActionItem In moCollection
				objNode.AppendChild(objItem.GetXMLNode(Document))
			Next

			Return objNode
		End Function

		''' <summary>
		''' ReadNode creates one ConditionalActionItem per element. Each constructor reads its own
		''' nested lists, so one call rebuilds the whole subtree.
		''' </summary>
		Friend Function ReadNode(ByVal Node As System.Xml.XmlNode) As Boolean
			Try
				Dim objNodeList As System.Xml.XmlNodeList = Node.SelectNodes("ConditionalActions/ConditionalAction")

				For Each objNode As System.Xml.XmlNode In objNodeList
					moCollection.Add(
						New ConditionalActionItem(objNode)
					)
				Next

				Return True
			Catch ex As Exception
				Return False
			End Try
		End Function
	End Class

	''' <summary>
	''' Each item owns five condition lists and six action lists. They are created with the item and
	''' only emptied by Clear, never replaced.
	''' </summary>
	Public Class ConditionalActionItem
		Private mintIndex As Integer
		Private mstrLogic As String

		''' <summary>
		''' These four ConditionResourceItems instances differ only in their resource type, which
		''' sets the Condition-prefixed element names each one writes and reads.
		''' </summary>
		Private moConditionParts As New ConditionResourceItems(ResourceTypes.Part)
		Private moConditionProcesses As New ConditionResourceItems(ResourceTypes.Process)
		Private moConditionTests As New ConditionResourceItems(ResourceTypes.Test)
		Private moConditionStates As New ConditionResourceItems(ResourceTypes.ProcessState)
		Private moConditionValues As New ConditionValueItems()

		Private moActionStates As New ActionProcessStateItems()
		Private moActionSampleRequests As New ActionSampleRequestItems()
		Private moActionComments As New ActionCommentItems()
		Private moActionDocuments As New ActionDocumentItems()
		Private moActionProcessEvents As New ActionProcessEventItems()
		Private moActionMessages As New ActionMessageItems()

		Friend Sub New(ByVal Index As Integer, ByVal Logic As String)
			mintIndex = Index
			mstrLogic = Logic
		End Sub

		''' <summary>
		''' The node constructor reads Index and Logic and then lets each nested list read its own
		''' container from the same ConditionalAction element. A nested list reports a failure by
		''' returning False, but the constructor does not act on it, so the item is still created
		''' with whatever was read.
		''' </summary>
		Friend Sub New(ByVal Node As System.Xml.XmlNode)
			mintIndex = XMLSupport.ReadIntegerNode(Node, "Index")
			mstrLogic = XMLSupport.ReadStringNode(Node, "Logic")

			moConditionParts.ReadNode(Node)
			moConditionProcesses.ReadNode(Node)
			moConditionTests.ReadNode(Node)
			moConditionStates.ReadNode(Node)
			moConditionValues.ReadNode(Node)

			moActionStates.ReadNode(Node)
			moActionSampleRequests.ReadNode(Node)
			moActionComments.ReadNode(Node)
			moActionDocuments.ReadNode(Node)
			moActionProcessEvents.ReadNode(Node)
			moActionMessages.ReadNode(Node)
		End Sub

		Friend Sub Clear()
			moConditionParts.Clear()
			moConditionProcesses.Clear()
			moConditionStates.Clear()
			moConditionTests.Clear()
			moConditionValues.Clear()
			moActionStates.Clear()
			moActionSampleRequests.Clear()
			moActionComments.Clear()
			moActionDocuments.Clear()
			moActionProcessEvents.Clear()
			moActionMessages.Clear()
		End Sub

		Public ReadOnly Property Index() As Integer
			Get
				Return mintIndex
			End Get
		End Property

		Public ReadOnly Property Logic() As String
			Get
				Return mstrLogic
			End Get
		End Property

		Public ReadOnly Property ConditionParts() As ConditionResourceItems
			Get
				Return moConditionParts
			End Get
		End Property

		Public ReadOnly Property ConditionProcesses() As ConditionResourceItems
			Get
				Return moConditionProcesses
			End Get
		End Property

		Public ReadOnly Property ConditionTests() As ConditionResourceItems
			Get
				Return moConditionTests
			End Get
		End Property

		Public ReadOnly Property ConditionStates() As ConditionResourceItems
			Get
				Return moConditionStates
			End Get
		End Property

		Public ReadOnly Property ConditionValues() As ConditionValueItems
			Get
				Return moConditionValues
			End Get
		End Property

		Public ReadOnly Property ActionProcessStates() As ActionProcessStateItems
			Get
				Return moActionStates
			End Get
		End Property

		Public ReadOnly Property ActionSampleRequests() As ActionSampleRequestItems
			Get
				Return moActionSampleRequests
			End Get
		End Property

		Public ReadOnly Property ActionComments() As ActionCommentItems
			Get
				Return moActionComments
			End Get
		End Property

		Public ReadOnly Property ActionDocuments() As ActionDocumentItems
			Get
				Return moActionDocuments
			End Get
		End Property

		Public ReadOnly Property ActionProcessEvents() As ActionProcessEventItems
			Get
				Return moActionProcessEvents
			End Get
		End Property

		Public ReadOnly Property ActionMessages() As ActionMessageItems
			Get
				Return moActionMessages
			End Get
		End Property

		''' <summary>
		''' GetXMLNode writes Index and Logic, then the condition containers, then the action
		''' containers, each only when it has at least one entry. Reading finds every container by
		''' name, so loading does not depend on this order.
		''' </summary>
		Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
			Dim objNode As System.Xml.XmlNode = Document.CreateElement("ConditionalAction")
			objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Index", mintIndex))
			objNode.AppendChild(XMLSupport.GetStringNode(Document, "Logic", mstrLogic))

			If (moConditionParts.Count <> 0) Then objNode.AppendChild(moConditionParts.GetXMLNode(Document))
			If (moConditionProcesses.Count <> 0) Then objNode.AppendChild(moConditionProcesses.GetXMLNode(Document))
			If (moConditionTests.Count <> 0) Then objNode.AppendChild(moConditionTests.GetXMLNode(Document))
			If (moConditionStates.Count <> 0) Then objNode.AppendChild(moConditionStates.GetXMLNode(Document))
			If (moConditionValues.Count <> 0) Then objNode.AppendChild(moConditionValues.GetXMLNode(Document))

			If (moActionStates.Count <> 0) Then objNode.AppendChild(moActionStates.GetXMLNode(Document))
			If (moActionSampleRequests.Count <> 0) Then objNode.AppendChild(moActionSampleRequests.GetXMLNode(Document))
			If (moActionComments.Count <> 0) Then objNode.AppendChild(moActionComments.GetXMLNode(Document))
			If (moActionDocuments.Count <> 0) Then objNode.AppendChild(moActionDocuments.GetXMLNode(Document))
			If (moActionProcessEvents.Count <> 0) Then objNode.AppendChild(moActionProcessEvents.GetXMLNode(Document))
			If (moActionMessages.Count <> 0) Then objNode.AppendChild(moActionMessages.GetXMLNode(Document))

			Return objNode
		End Function

#Region "Sub ConditionItems class..."
		''' <summary>
		''' ConditionResourceItems works like ResourceItems, except that both element names start
		''' with Condition and each entry also carries an index and a compare code.
		''' </summary>
		Public Class ConditionResourceItems
			Implements System.Collections.ICollection
			Private menumResourceType As ResourceTypes
			Private moCollection As New Collection()
			Friend Sub New(ByVal ResourceType As ResourceTypes)
				menumResourceType = ResourceType
			End Sub

			Public Sub Clear()
				moCollection.Clear()
			End Sub

			Public Function Add(ByVal Index As Integer, ByVal RecID As String, ByVal Compare As Integer) As ConditionResourceItem
				Dim objItem As ConditionResourceItem = New ConditionResourceItem(menumResourceType, Index, RecID, Compare)
				moCollection.Add(objItem, )
				Return objItem
			End Function

			Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			End Sub

			Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
				Get
					Return moCollection.Count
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

			Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
				Return moCollection.GetEnumerator
			End Function

			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				' For a list of part conditions, the container is named Condition followed by
				' GetResourceNodeListName(ResourceTypes.Part). ReadNode builds the same name to
				' find it again.
				Dim strNodeName As String = "Condition" & GetResourceNodeListName(menumResourceType)
				Dim objNode As System.Xml.XmlNode = Document.CreateElement(strNodeName)

				For Each objItem As ConditionResourceItem In moCollection
					objNode.AppendChild(objItem.GetXMLNode(Document))
				Next

				Return objNode
			End Function

			''' <summary>
			''' ReadNode looks for the prefixed container directly under Node, then for the prefixed
			''' item elements inside it. A missing container adds nothing and still returns True;
			''' False comes only from an exception.
			''' </summary>
			Friend Function ReadNode(ByVal Node As System.Xml.XmlNode) As Boolean
				Try
					Dim objRoot As System.Xml.XmlNode = Node.SelectSingleNode("Condition" & GetResourceNodeListName(menumResourceType))

					If Not objRoot Is Nothing Then
						Dim objNodeList As System.Xml.XmlNodeList = objRoot.SelectNodes("Condition" & GetResourceNodeName(menumResourceType))

						For Each objNode As System.Xml.XmlNode In objNodeList
							moCollection.Add(
								New ConditionResourceItem(menumResourceType, objNode)
							)
						Next
					End If

					Return True
				Catch ex As Exception
					Return False
				End Try
			End Function
		End Class

		''' <summary>
		''' ConditionResourceItem wraps a ResourceItem together with an index and an integer compare
		''' code. Its element places the resource's own element between Index and Compare, which is
		''' the nested shape the ResourceItem node constructor looks for.
		''' </summary>
		Public Class ConditionResourceItem
			Private menumResourceType As ResourceTypes
			Private moResource As ResourceItem
			Private mintIndex As Integer
			Private mintCompare As Integer

			Friend Sub New(ByVal ResourceType As ResourceTypes, ByVal Index As Integer, ByVal RecID As String, ByVal Compare As Integer)
				menumResourceType = ResourceType
				mintIndex = Index
				moResource = New ResourceItem(menumResourceType, RecID)
				mintCompare = Compare
			End Sub

			''' <summary>
			''' Here Node is the Condition-prefixed element. The ResourceItem constructor finds the
			''' resource element without the prefix inside it and reads its RecID.
			''' </summary>
			Friend Sub New(ByVal ResourceType As ResourceTypes, ByVal Node As System.Xml.XmlNode)
				menumResourceType = ResourceType
				mintIndex = XMLSupport.ReadIntegerNode(Node, "Index")
				moResource = New ResourceItem(menumResourceType, Node)
				mintCompare = XMLSupport.ReadIntegerNode(Node, "Compare")
			End Sub

			Public ReadOnly Property Index() As Integer
				Get
					Return mintIndex
				End Get
			End Property

			''' <summary>
			''' RecID comes from the wrapped ResourceItem, which has no setter, so the condition's
			''' resource cannot change after construction.
			''' </summary>
			Public ReadOnly Property RecID() As String
				Get
					Return moResource.RecID
				End Get
			End Property

			Public ReadOnly Property Compare() As Integer
				Get
					Return mintCompare
				End Get
			End Property

			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim strNodeName As String = "Condition" & GetResourceNodeName(menumResourceType)
				Dim objNode As System.Xml.XmlNode = Document.CreateElement(strNodeName)
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Index", mintIndex))
				objNode.AppendChild(moResource.GetXMLNode(Document))
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Compare", mintCompare))

				Return objNode
			End Function
		End Class

		''' <summary>
		''' ConditionValueItems holds integer comparisons, each made of an index, a value and a
		''' compare code, in a ConditionValues container of ConditionValue elements.
		''' </summary>
		Public Class ConditionValueItems
			Implements System.Collections.ICollection

			Private moCollection As New Collection()

			Friend Sub New()

			End Sub

			Public Sub Clear()
				moCollection.Clear()
			End Sub

			Public Function Add(ByVal Index As Integer, ByVal Value As Integer, ByVal Compare As Integer) As ConditionValueItem
				Dim objItem As New ConditionValueItem(Index, Value, Compare)
				moCollection.Add(objItem, )
				Return objItem
			End Function

			Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			End Sub

			Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
				Get
					Return moCollection.Count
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

			Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
				Return moCollection.GetEnumerator
			End Function

			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim objNode As System.Xml.XmlNode = Document.CreateElement("ConditionValues")

				For Each objItem As ConditionValueItem In moCollection
					objNode.AppendChild(objItem.GetXMLNode(Document))
				Next

				Return objNode
			End Function

			Friend Function ReadNode(ByVal Node As System.Xml.XmlNode) As Boolean
				Try
					Dim objNodeList As System.Xml.XmlNodeList = Node.SelectNodes("ConditionValues/ConditionValue")

					For Each objNode As System.Xml.XmlNode In objNodeList
						moCollection.Add(
							New ConditionValueItem(objNode)
						)
					Next

					Return True
				Catch ex As Exception
					Return False
				End Try
			End Function
		End Class

		''' <summary>
		''' All three integers are fixed at construction and are written as Index, Value and Compare
		''' elements in that order.
		''' </summary>
		Public Class ConditionValueItem
			Private mintIndex As Integer
			Private mintValue As Integer
			Private mintCompare As Integer

			Friend Sub New(ByVal Index As Integer, ByVal Value As Integer, ByVal Compare As Integer)
				mintIndex = Index
				mintValue = Value
				mintCompare = Compare
			End Sub

			Friend Sub New(ByVal Node As System.Xml.XmlNode)
				mintIndex = XMLSupport.ReadIntegerNode(Node, "Index")
				mintValue = XMLSupport.ReadIntegerNode(Node, "Value")
				mintCompare = XMLSupport.ReadIntegerNode(Node, "Compare")
			End Sub

			Public ReadOnly Property Index() As Integer
				Get
					Return mintIndex
				End Get
			End Property

			Public ReadOnly Property Value() As Integer
				Get
					Return mintValue
				End Get
			End Property

			Public ReadOnly Property Compare() As Integer
				Get
					Return mintCompare
				End Get
			End Property

			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim objNode As System.Xml.XmlNode = Document.CreateElement("ConditionValue")
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Index", mintIndex))
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Value", mintValue))
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Compare", mintCompare))
				Return objNode
			End Function
		End Class
#End Region

#Region "Sub ActionItems class..."
		''' <summary>
		''' ActionProcessStateItems holds actions that name a process state and, optionally, a
		''' process and a part, inside an ActionProcessStates container.
		''' </summary>
		Public Class ActionProcessStateItems
			Implements System.Collections.ICollection

			Private moCollection As New Collection()

			Friend Sub New()

			End Sub

			Public Sub Clear()
				moCollection.Clear()
			End Sub

			''' <summary>
			''' Add builds three ResourceItem references from the RecIDs. For an unused process or
			''' part, pass an empty string rather than Nothing, because GetXMLNode reads the RecID's
			''' Length.
			''' </summary>
			Public Function Add(ByVal Index As Integer, ByVal ProcessState_RecID As String, ByVal Process_RecID As String, ByVal Part_RecID As String, ByVal Opt As Integer) As ActionProcessStateItem
				Dim objItem As New ActionProcessStateItem(Index, ProcessState_RecID, Process_RecID, Part_RecID, Opt)
				moCollection.Add(objItem, )
				Return objItem
			End Function

			Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			End Sub

			Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
				Get
					Return moCollection.Count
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

			Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
				Return moCollection.GetEnumerator
			End Function

			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim objNode As System.Xml.XmlNode = Document.CreateElement("ActionProcessStates")

				For Each objItem As ActionProcessStateItem In moCollection
					objNode.AppendChild(objItem.GetXMLNode(Document))
				Next

				Return objNode
			End Function

			Friend Function ReadNode(ByVal Node As System.Xml.XmlNode) As Boolean
				Try
					Dim objNodeList As System.Xml.XmlNodeList = Node.SelectNodes("ActionProcessStates/ActionProcessState")

					For Each objNode As System.Xml.XmlNode In objNodeList
						moCollection.Add(
							New ActionProcessStateItem(objNode)
						)
					Next

					Return True
				Catch ex As Exception
					Return False
				End Try
			End Function
		End Class

		''' <summary>
		''' The three references are separate ResourceItem objects typed ProcessState, Process and
		''' Part. Their element names come from those types, which lets the node constructor tell
		''' them apart inside one ActionProcessState element.
		''' </summary>
		Public Class ActionProcessStateItem
			Private mintIndex As Integer
			Private moState As ResourceItem
			Private moProcess As ResourceItem
			Private moPart As ResourceItem
			Private mintOption As Integer = 0

			Friend Sub New(ByVal Index As Integer, ByVal ProcessState_RecID As String, ByVal Process_RecID As String, ByVal Part_RecID As String, ByVal Opt As Integer)
				mintIndex = Index
				moState = New ResourceItem(ResourceTypes.ProcessState, ProcessState_RecID)
				moProcess = New ResourceItem(ResourceTypes.Process, Process_RecID)
				moPart = New ResourceItem(ResourceTypes.Part, Part_RecID)
				mintOption = Opt
			End Sub

			''' <summary>
			''' Each ResourceItem constructor searches the ActionProcessState element for the child
			''' named after its own type. An omitted process or part has no such child, so its
			''' constructor instead reads a RecID element directly under the action element.
			''' </summary>
			Friend Sub New(ByVal Node As System.Xml.XmlNode)
				mintIndex = XMLSupport.ReadIntegerNode(Node, "Index")
				moState = New ResourceItem(ResourceTypes.ProcessState, Node)
				moProcess = New ResourceItem(ResourceTypes.Process, Node)
				moPart = New ResourceItem(ResourceTypes.Part, Node)
				mintOption = XMLSupport.ReadIntegerNode(Node, "Option")
			End Sub

			Public ReadOnly Property Index() As Integer
				Get
					Return mintIndex
				End Get
			End Property

			Public ReadOnly Property State() As ResourceItem
				Get
					Return moState
				End Get
			End Property

			Public ReadOnly Property Process() As ResourceItem
				Get
					Return moProcess
				End Get
			End Property

			Public ReadOnly Property Part() As ResourceItem
				Get
					Return moPart
				End Get
			End Property

			Public ReadOnly Property Opt() As Integer
				Get
					Return mintOption
				End Get
			End Property

			''' <summary>
			''' The state reference is always written; the process and the part are written only
			''' when their RecID is not empty. For example, an action built with an empty
			''' Process_RecID and a non-empty part RecID writes Index, the state element, the part
			''' element and Option, in that order.
			''' </summary>
			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim objNode As System.Xml.XmlNode = Document.CreateElement("ActionProcessState")
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Index", mintIndex))
				objNode.AppendChild(moState.GetXMLNode(Document))
				If moProcess.RecID.Length <> 0 Then objNode.AppendChild(moProcess.GetXMLNode(Document))
				If moPart.RecID.Length <> 0 Then objNode.AppendChild(moPart.GetXMLNode(Document))
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Option", mintOption))
				Return objNode
			End Function
		End Class

		''' <summary>
		''' ActionSampleRequestItems holds actions that refer to a sampling requirement, a
		''' workstation, a process and a part, inside an ActionSampleRequests container.
		''' </summary>
		Public Class ActionSampleRequestItems
			Implements System.Collections.ICollection

			Private moCollection As New Collection()

			Friend Sub New()

			End Sub

			Public Sub Clear()
				moCollection.Clear()
			End Sub

			Public Function Add(ByVal Index As Integer, ByVal SamplingRequirement_RecID As String, ByVal Workstation_RecID As String, ByVal Process_RecID As String, ByVal Part_RecID As String, ByVal Opt As Integer) As ActionSampleRequestItem
				Dim objItem As New ActionSampleRequestItem(Index, SamplingRequirement_RecID, Workstation_RecID, Process_RecID, Part_RecID, Opt)
				moCollection.Add(objItem, )
				Return objItem
			End Function

			Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			End Sub

			Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
				Get
					Return moCollection.Count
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

			Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
				Return moCollection.GetEnumerator
			End Function

			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim objNode As System.Xml.XmlNode = Document.CreateElement("ActionSampleRequests")

				For Each objItem As ActionSampleRequestItem In moCollection
					objNode.AppendChild(objItem.GetXMLNode(Document))
				Next

				Return objNode
			End Function

			Friend Function ReadNode(ByVal Node As System.Xml.XmlNode) As Boolean
				Try
					Dim objNodeList As System.Xml.XmlNodeList = Node.SelectNodes("ActionSampleRequests/ActionSampleRequest")

					For Each objNode As System.Xml.XmlNode In objNodeList
						moCollection.Add(
							New ActionSampleRequestItem(objNode)
						)
					Next

					Return True
				Catch ex As Exception
					Return False
				End Try
			End Function
		End Class

		''' <summary>
		''' The sampling-requirement reference uses ResourceTypes.Requirement, so it is looked up by
		''' that type's element name, separate from the workstation, process and part children of
		''' the same element.
		''' </summary>
		Public Class ActionSampleRequestItem
			Private mintIndex As Integer
			Private moSamplingRequirement As ResourceItem
			Private moWorkstation As ResourceItem
			Private moProcess As ResourceItem
			Private moPart As ResourceItem
			Private mintOption As Integer = 0

			Friend Sub New(ByVal Index As Integer, ByVal SamplingRequirement_RecID As String, ByVal Workstation_RecID As String, ByVal Process_RecID As String, ByVal Part_RecID As String, ByVal Opt As Integer)
				mintIndex = Index
				moSamplingRequirement = New ResourceItem(ResourceTypes.Requirement, SamplingRequirement_RecID)
				moWorkstation = New ResourceItem(ResourceTypes.Workstation, Workstation_RecID)
				moProcess = New ResourceItem(ResourceTypes.Process, Process_RecID)
				moPart = New ResourceItem(ResourceTypes.Part, Part_RecID)
				mintOption = Opt
			End Sub

			Friend Sub New(ByVal Node As System.Xml.XmlNode)
				mintIndex = XMLSupport.ReadIntegerNode(Node, "Index")
				moSamplingRequirement = New ResourceItem(ResourceTypes.Requirement, Node)
				moWorkstation = New ResourceItem(ResourceTypes.Workstation, Node)
				moProcess = New ResourceItem(ResourceTypes.Process, Node)
				moPart = New ResourceItem(ResourceTypes.Part, Node)
				mintOption = XMLSupport.ReadIntegerNode(Node, "Option")
			End Sub

			Public ReadOnly Property Index() As Integer
				Get
					Return mintIndex
				End Get
			End Property

			Public ReadOnly Property SamplingRequirement() As ResourceItem
				Get
					Return moSamplingRequirement
				End Get
			End Property

			Public ReadOnly Property Workstation() As ResourceItem
				Get
					Return moWorkstation
				End Get
			End Property

			Public ReadOnly Property Process() As ResourceItem
				Get
					Return moProcess
				End Get
			End Property

			Public ReadOnly Property Part() As ResourceItem
				Get
					Return moPart
				End Get
			End Property

			Public ReadOnly Property Opt() As Integer
				Get
					Return mintOption
				End Get
			End Property

			''' <summary>
			''' Each of the four references is optional in the output and is written only when its
			''' RecID is not empty. An action with all four empty therefore carries just Index and
			''' Option.
			''' </summary>
			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim objNode As System.Xml.XmlNode = Document.CreateElement("ActionSampleRequest")
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Index", mintIndex))

				If moSamplingRequirement.RecID.Length <> 0 Then objNode.AppendChild(moSamplingRequirement.GetXMLNode(Document))
				If moWorkstation.RecID.Length <> 0 Then objNode.AppendChild(moWorkstation.GetXMLNode(Document))
				If moProcess.RecID.Length <> 0 Then objNode.AppendChild(moProcess.GetXMLNode(Document))
				If moPart.RecID.Length <> 0 Then objNode.AppendChild(moPart.GetXMLNode(Document))

				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Option", mintOption))

				Return objNode
			End Function
		End Class

		''' <summary>
		''' ActionCommentItems stores comment actions made only of an index and an option number, in
		''' an ActionComments container.
		''' </summary>
		Public Class ActionCommentItems
			Implements System.Collections.ICollection

			Private moCollection As New Collection()

			Friend Sub New()

			End Sub

			Public Sub Clear()
				moCollection.Clear()
			End Sub

			Public Function Add(ByVal Index As Integer, ByVal Opt As Integer) As ActionCommentItem
				Dim objItem As New ActionCommentItem(Index, Opt)
				moCollection.Add(objItem, )
				Return objItem
			End Function

			Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			End Sub

			Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
				Get
					Return moCollection.Count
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

			Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
				Return moCollection.GetEnumerator
			End Function

			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim objNode As System.Xml.XmlNode = Document.CreateElement("ActionComments")

				For Each objItem As ActionCommentItem In moCollection
					objNode.AppendChild(objItem.GetXMLNode(Document))
				Next

				Return objNode
			End Function

			Friend Function ReadNode(ByVal Node As System.Xml.XmlNode) As Boolean
				Try
					Dim objNodeList As System.Xml.XmlNodeList = Node.SelectNodes("ActionComments/ActionComment")

					For Each objNode As System.Xml.XmlNode In objNodeList
						moCollection.Add(
							New ActionCommentItem(objNode)
						)
					Next

					Return True
				Catch ex As Exception
					Return False
				End Try
			End Function
		End Class

		''' <summary>
		''' The option field starts at zero, but both constructors assign it, so its value always
		''' comes from the caller or from the Option element.
		''' </summary>
		Public Class ActionCommentItem
			Private mintIndex As Integer
			Private mintOption As Integer = 0

			Friend Sub New(ByVal Index As Integer, ByVal Opt As Integer)
				mintIndex = Index
				mintOption = Opt
			End Sub

			Friend Sub New(ByVal Node As System.Xml.XmlNode)
				mintIndex = XMLSupport.ReadIntegerNode(Node, "Index")
				mintOption = XMLSupport.ReadIntegerNode(Node, "Option")
			End Sub

			Public ReadOnly Property Index() As Integer
				Get
					Return mintIndex
				End Get
			End Property

			Public ReadOnly Property Opt() As Integer
				Get
					Return mintOption
				End Get
			End Property

			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim objNode As System.Xml.XmlNode = Document.CreateElement("ActionComment")
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Index", mintIndex))
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Option", mintOption))
				Return objNode
			End Function
		End Class

		''' <summary>
		''' ActionDocumentItems holds actions that name a document and a workstation by RecID,
		''' inside an ActionDocuments container.
		''' </summary>
		Public Class ActionDocumentItems
			Implements System.Collections.ICollection

			Private moCollection As New Collection()

			Friend Sub New()

			End Sub

			Public Sub Clear()
				moCollection.Clear()
			End Sub

			Public Function Add(ByVal Index As Integer, ByVal Document_RecID As String, ByVal Workstation_RecID As String, ByVal Opt As Integer) As ActionDocumentItem
				Dim objItem As New ActionDocumentItem(Index, Document_RecID, Workstation_RecID, Opt)
				moCollection.Add(objItem, )
				Return objItem
			End Function

			Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			End Sub

			Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
				Get
					Return moCollection.Count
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

			Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
				Return moCollection.GetEnumerator
			End Function

			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim objNode As System.Xml.XmlNode = Document.CreateElement("ActionDocuments")

				For Each objItem As ActionDocumentItem In moCollection
					objNode.AppendChild(objItem.GetXMLNode(Document))
				Next

				Return objNode
			End Function

			Friend Function ReadNode(ByVal Node As System.Xml.XmlNode) As Boolean
				Try
					Dim objNodeList As System.Xml.XmlNodeList = Node.SelectNodes("ActionDocuments/ActionDocument")

					For Each objNode As System.Xml.XmlNode In objNodeList
						moCollection.Add(
							New ActionDocumentItem(objNode)
						)
					Next

					Return True
				Catch ex As Exception
					Return False
				End Try
			End Function
		End Class

		''' <summary>
		''' The document and workstation references are typed ResourceItems. Both RecIDs must be
		''' strings rather than Nothing, because GetXMLNode checks their Length to decide whether to
		''' write each one.
		''' </summary>
		Public Class ActionDocumentItem
			Private mintIndex As Integer
			Private moDocument As ResourceItem
			Private moWorkstation As ResourceItem
			Private mintOption As Integer = 0

			Friend Sub New(ByVal Index As Integer, ByVal Document_RecID As String, ByVal Workstation_RecID As String, ByVal Opt As Integer)
				mintIndex = Index
				moDocument = New ResourceItem(ResourceTypes.Document, Document_RecID)
				moWorkstation = New ResourceItem(ResourceTypes.Workstation, Workstation_RecID)
				mintOption = Opt
			End Sub

			Friend Sub New(ByVal Node As System.Xml.XmlNode)
				mintIndex = XMLSupport.ReadIntegerNode(Node, "Index")
				moDocument = New ResourceItem(ResourceTypes.Document, Node)
				moWorkstation = New ResourceItem(ResourceTypes.Workstation, Node)
				mintOption = XMLSupport.ReadIntegerNode(Node, "Option")
			End Sub

			Public ReadOnly Property Index() As Integer
				Get
					Return mintIndex
				End Get
			End Property

			Public ReadOnly Property Document() As ResourceItem
				Get
					Return moDocument
				End Get
			End Property

			Public ReadOnly Property Workstation() As ResourceItem
				Get
					Return moWorkstation
				End Get
			End Property

			Public ReadOnly Property Opt() As Integer
				Get
					Return mintOption
				End Get
			End Property

			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim objNode As System.Xml.XmlNode = Document.CreateElement("ActionDocument")
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Index", mintIndex))
				If moDocument.RecID.Length <> 0 Then objNode.AppendChild(moDocument.GetXMLNode(Document))
				If moWorkstation.RecID.Length <> 0 Then objNode.AppendChild(moWorkstation.GetXMLNode(Document))
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Option", mintOption))
				Return objNode
			End Function
		End Class

		''' <summary>
		''' ActionProcessEventItems holds event actions made of an index, an integer type, a name
		''' and an option, inside an ActionProcessEvents container.
		''' </summary>
		Public Class ActionProcessEventItems
			Implements System.Collections.ICollection

			Private moCollection As New Collection()

			Friend Sub New()

			End Sub

			Public Sub Clear()
				moCollection.Clear()
			End Sub

			Public Function Add(ByVal Index As Integer, ByVal Type As Integer, ByVal Name As String, ByVal Opt As Integer) As ActionProcessEventItem
				Dim objItem As New ActionProcessEventItem(Index, Type, Name, Opt)
				moCollection.Add(objItem, )
				Return objItem
			End Function

			Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			End Sub

			Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
				Get
					Return moCollection.Count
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

			Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
				Return moCollection.GetEnumerator
			End Function

			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim objNode As System.Xml.XmlNode = Document.CreateElement("ActionProcessEvents")

				For Each objItem As ActionProcessEventItem In moCollection
					objNode.AppendChild(objItem.GetXMLNode(Document))
				Next

				Return objNode
			End Function

			Friend Function ReadNode(ByVal Node As System.Xml.XmlNode) As Boolean
				Try
					Dim objNodeList As System.Xml.XmlNodeList = Node.SelectNodes("ActionProcessEvents/ActionProcessEvent")

					For Each objNode As System.Xml.XmlNode In objNodeList
						moCollection.Add(
							New ActionProcessEventItem(objNode)
						)
					Next

					Return True
				Catch ex As Exception
					Return False
				End Try
			End Function
		End Class

		''' <summary>
		''' Unlike the other action items, this one holds no resource reference, so all four fields
		''' are always written, as Index, Type, Name and Option.
		''' </summary>
		Public Class ActionProcessEventItem
			Private mintIndex As Integer
			Private mintType As Integer
			Private mstrName As String
			Private mintOption As Integer = 0

			Friend Sub New(ByVal Index As Integer, ByVal Type As Integer, ByVal Name As String, ByVal Opt As Integer)
				mintIndex = Index
				mintType = Type
				mstrName = Name
				mintOption = Opt
			End Sub

			Friend Sub New(ByVal Node As System.Xml.XmlNode)
				mintIndex = XMLSupport.ReadIntegerNode(Node, "Index")
				mintType = XMLSupport.ReadIntegerNode(Node, "Type")
				mstrName = XMLSupport.ReadStringNode(Node, "Name")
				mintOption = XMLSupport.ReadIntegerNode(Node, "Option")
			End Sub

			Public ReadOnly Property Index() As Integer
				Get
					Return mintIndex
				End Get
			End Property

			Public ReadOnly Property Type() As Integer
				Get
					Return mintType
				End Get
			End Property

			Public ReadOnly Property Name() As String
				Get
					Return mstrName
				End Get
			End Property

			Public ReadOnly Property Opt() As Integer
				Get
					Return mintOption
				End Get
			End Property

			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim objNode As System.Xml.XmlNode = Document.CreateElement("ActionProcessEvent")
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Index", mintIndex))
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Type", mintType))
				objNode.AppendChild(XMLSupport.GetStringNode(Document, "Name", mstrName))
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Option", mintOption))
				Return objNode
			End Function
		End Class

		''' <summary>
		''' ActionMessageItems holds message actions, each with text and an optional workstation,
		''' inside an ActionMessages container.
		''' </summary>
		Public Class ActionMessageItems
			Implements System.Collections.ICollection

			Private moCollection As New Collection()

			Friend Sub New()

			End Sub

			Public Sub Clear()
				moCollection.Clear()
			End Sub

			Public Function Add(ByVal Index As Integer, ByVal Message As String, ByVal Workstation_RecID As String, ByVal Opt As Integer) As ActionMessageItem
				Dim objItem As New ActionMessageItem(Index, Message, Workstation_RecID, Opt)
				moCollection.Add(objItem, )
				Return objItem
			End Function

			Public Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo
			End Sub

			Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
				Get
					Return moCollection.Count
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

			Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
				Return moCollection.GetEnumerator
			End Function

			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim objNode As System.Xml.XmlNode = Document.CreateElement("ActionMessages")

				For Each objItem As ActionMessageItem In moCollection
					objNode.AppendChild(objItem.GetXMLNode(Document))
				Next

				Return objNode
			End Function

			Friend Function ReadNode(ByVal Node As System.Xml.XmlNode) As Boolean
				Try
					Dim objNodeList As System.Xml.XmlNodeList = Node.SelectNodes("ActionMessages/ActionMessage")

					For Each objNode As System.Xml.XmlNode In objNodeList
						moCollection.Add(
							New ActionMessageItem(objNode)
						)
					Next

					Return True
				Catch ex As Exception
					Return False
				End Try
			End Function
		End Class

		''' <summary>
		''' The message text is always written, but the workstation reference only when its RecID is
		''' not empty. When that child is absent, reading falls back to the action element itself,
		''' as with the other action items.
		''' </summary>
		Public Class ActionMessageItem
			Private mintIndex As Integer
			Private mstrMessage As String
			Private moWorkstation As ResourceItem
			Private mintOption As Integer = 0

			Friend Sub New(ByVal Index As Integer, ByVal Message As String, ByVal Workstation_RecID As String, ByVal Opt As Integer)
				mintIndex = Index
				mstrMessage = Message
				moWorkstation = New ResourceItem(ResourceTypes.Workstation, Workstation_RecID)
				mintOption = Opt
			End Sub

			Friend Sub New(ByVal Node As System.Xml.XmlNode)
				mintIndex = XMLSupport.ReadIntegerNode(Node, "Index")
				mstrMessage = XMLSupport.ReadStringNode(Node, "Message")
				moWorkstation = New ResourceItem(ResourceTypes.Workstation, Node)
				mintOption = XMLSupport.ReadIntegerNode(Node, "Option")
			End Sub

			Public ReadOnly Property Index() As Integer
				Get
					Return mintIndex
				End Get
			End Property

			Public ReadOnly Property Message() As String
				Get
					Return mstrMessage
				End Get
			End Property

			Public ReadOnly Property Workstation() As ResourceItem
				Get
					Return moWorkstation
				End Get
			End Property

			Public ReadOnly Property Opt() As Integer
				Get
					Return mintOption
				End Get
			End Property

			Friend Function GetXMLNode(ByVal Document As System.Xml.XmlDocument) As System.Xml.XmlNode
				Dim objNode As System.Xml.XmlNode = Document.CreateElement("ActionMessage")
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Index", mintIndex))
				objNode.AppendChild(XMLSupport.GetStringNode(Document, "Message", mstrMessage))
				If moWorkstation.RecID.Length <> 0 Then objNode.AppendChild(moWorkstation.GetXMLNode(Document))
				objNode.AppendChild(XMLSupport.GetIntegerNode(Document, "Option", mintOption))
				Return objNode
			End Function
		End Class
#End Region
	End Class
#End Region

#Region "Enum Values..."
	''' <summary>
	''' DescriptorItem stores these numbers and writes them as its Type element, so changing a
	''' member's number would change what existing files mean.
	''' </summary>
	Public Enum DescriptorTypes
		UserDefined = 0
		Job = 1
		Lot = 2
		Shift = 3
		SerialNumber = 4
		ComponentLot = 5
		Process = 6
	End Enum
#End Region
End Class

End Namespace
