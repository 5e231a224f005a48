Imports System.Xml

Imports System.Globalization
Imports DORVERIO = BelviMex
Imports ICT = BelviMex.Globalization.Conversion

Namespace MDI


''' <summary> 
''' 	Provides a simplified view of a MDI subgroup. This class is designed to handle the data packaged in the MDI file 
''' 	format. Use this class if you want a simplified object model to work with or to import the XML stream or text file 
''' 	packaged in the MDI format. 
''' 	Subgroup - A collection of rows. 
''' 	Row - A collection of data associated with a piece of equipment. For example a caliper or a load that can be 
''' 	measured. A row contains descriptors and measurements. 
''' 	Measurement - A value measured by a piece of equipment. These are associated with characteristics and stored in rows. 
''' 	Characteristic - Common definition of the measurement instrumentation, capability and specifications.
''' </summary>
Public Class MDISubgroup

	''' <summary>
	''' The writer and the reader both use these strings. If one changes, files holding the old text
	''' read back as Variable.
	''' </summary>
	Private Const TTS_VARIABLE As String = "variable"
	Private Const TTS_DEFECTS As String = "defects"
	Private Const TTS_DEFECTIVES As String = "defectives"

	''' <summary> Stores the number of times the received Subgroup has been sent. </summary>
	Private mintSize As Integer = 1

	''' <summary> Provides the ability to further define the subgroup as a rework sample, (all defective or all defect free) 
	''' or something that has been withheld. </summary>
	Private mintState As Integer = 0

	''' <summary> Status value sent with the subgroup. The meaning of the value will need to be negotiated with the 
	''' remote system or defined in the documentation of the remote system.  E.G. System A will only import subgroups that 
	''' have a status of zero.</summary>
	Private mintStatus As Integer = 0

	''' <summary> The fractional date represents a 24 hour rotation of the earth stored as UTC. Storing the datestamp as 
	''' UTC ensures that poloses that are based upon dates are correctly aligned across all regions of the globe. This is 
	''' important for implementing policies such as the "At Least One Red" policy in Control Charting. To implement this 
	''' policy it is necessary to make certain that a date-time is associated with a specific time period regardless of 
	''' which politicl or National region your geographic area is located.</summary>
	''' <remarks> International Date Line Problem: Stlport and Guam for example celebrate New Years 27 hours apart. When 
	''' New Years strikes at local midnight there will be a 27 hour difference between the local times. Therefore, when 
	''' comparing any two time stamps based upon UTC based local time if the timestamps fall into this 27 hour period 
	''' then there will be and error of 24 hour in the time comparison. If UTC is used for core time calculations then 
	''' the timestamp is always based upon the same 24 hour period and the International Date Line problem is addressed.</remarks>
	Private mdatDateTimeUTC As DateTime

	''' <summary> Part Group</summary>
	Private mstrPartGroup As String

	''' <summary> Part Group Prompt</summary>
	Private mstrPartGroupPrompt As String

	''' <summary> Part</summary>
	Private mstrPart As String

	''' <summary> Part Prompt</summary>
	Private mstrPartPrompt As String

	''' <summary> Part Revision </summary>
	Private mstrPartRevision As String

	''' <summary> Part Revision Prompt </summary>
	Private mstrPartRevisionPrompt As String

	''' <summary> Process Group</summary>
	Private mstrProcessGroup As String

	''' <summary> Process Group Prompt</summary>
	Private mstrProcessGroupPrompt As String

	''' <summary> Process</summary>
	Private mstrProcess As String

	''' <summary> Process Prompt</summary>
	Private mstrProcessPrompt As String

	''' <summary> Job Group</summary>
	Private mstrJobGroup As String

	''' <summary> Job Group Prompt</summary>
	Private mstrJobGroupPrompt As String

	''' <summary> Job </summary>
	Private mstrJob As String

	''' <summary> Job Prompt</summary>
	Private mstrJobPrompt As String

	''' <summary> Lot</summary>
	Private mstrLot As String

	''' <summary> Lot Prompt</summary>
	Private mstrLotPrompt As String

	''' <summary> Shift Group</summary>
	Private mstrShiftGroup As String

	''' <summary> Shift Group Prompt</summary>
	Private mstrShiftGroupPrompt As String

	''' <summary> Shift </summary>
	Private mstrShift As String

	''' <summary> Shift Prompt</summary>
	Private mstrShiftPrompt As String

	''' <summary> Employee</summary>
	Private mstrEmployee As String

	''' <summary> Network</summary>
	Private mstrNetwork As String

	''' <summary> Station</summary>
	Private mstrStation As String

	''' <summary> Subgroup level  descriptors </summary>
	Private moDescriptors As New MDIDescriptors

	''' <summary> Subgroup level components </summary>
	Private moComponents As New MDIComponents

	''' <summary> Subgroup level comments</summary>
	Private moComments As New MDIComments

	''' <summary> Characteristic level data container for use in managing the characteristics. </summary>
	Private moCharacteristics As New MDICharacteristics

	''' <summary> Specify whether to output the DateTime.</summary>
	''' <remarks> This value is set true for compatibility with IDEF prior to version 2.0.60 and for backward 
	''' compatibility with the QDA data base.
	''' UTC (default) - Set the NIST time option to true if you want your subgroups to line up exactly with your Windows 
	''' application. You want this option if you are entering data from a moblie device or you are trying sync data 
	''' between remote locations. This option is required for the Infinity Server.</remarks>
	Private mbUTCFormat As Boolean = True

	''' <summary> User name responsible for uploading the file into the infinity applications and database. This 
	''' information is passed from the IDEF configuration file. This field is cleared by a call to the clear but can only 
	''' be set by the XML import. This field is null by default and the core Infinity Applications will leave the user 
	''' filed blank.</summary>
	Private mstrUser As String = ""

	''' <summary> Edit time from the IDEF configuration file which identifies the last time the file is modified. This 
	''' filed has is not set until the file is saved.</summary>
	Private mdatEdtmUTC As DateTime = New Date(1970, 1, 1)

	''' <summary> Create time from the IDEF configuration file which identifies the first time the file is created. This 
	''' filed has a flag which identifies when the first instance of the file is saved.</summary>
	Private mdatCrtmUTC As DateTime = New Date(1970, 1, 1)

	''' <summary> Rows of data to be collected. Each row contains a key, a series of data entries that make up a 
	''' measurement. A row contains the following information: a unique key, a value measured by a piece of equipment. 
	''' The value is associated with a characteristic. The characteristic provides the additional information needed on 
	''' how to handle that value. Such as the value only set and the type of specification limits that apply to the value.</summary>
	Private moRows As New MDIRows

	''' <summary>
	''' DateTimeUTC becomes the current UTC time. Crtm and Edtm go back to 1970, the value the
	''' fields start with.
	''' </summary>
	Public Sub Clear()
		mintSize = 1
		mintState = 0
		mintStatus = 0
		mdatDateTimeUTC = Now.ToUniversalTime
		mstrPartGroup = ""
		mstrPart = ""
		mstrPartPrompt = ""
		mstrProcessGroup = ""
		mstrProcess = ""
		mstrProcessPrompt = ""
		mstrJobGroup = ""
		mstrJob = ""
		mstrJobPrompt = ""
		mstrLot = ""
		mstrLotPrompt = ""
		mstrPartRevision = ""
		mstrPartRevisionPrompt = ""
		mstrShiftGroup = ""
		mstrShift = ""
		mstrShiftPrompt = ""
		mstrEmployee = ""
		mstrNetwork = ""
		mstrStation = ""
		moDescriptors.Clear()
		moRows.Clear()
		moComponents.Clear()
		moComments.Clear()
		moCharacteristics.Clear()
		moComments.Clear()
		mstrUser = ""
		mdatCrtmUTC = New Date(1970, 1, 1)
		mdatEdtmUTC = New Date(1970, 1, 1)
	End Sub

	''' <summary> Stores the number of times the received Subgroup has been sent. </summary>
	Public Property Size() As Integer
		Get
			Return mintSize
		End Get
		Set(ByVal value As Integer)
			mintSize = value
		End Set
	End Property

	''' <summary> Provides the ability to further define the subgroup as a rework sample, (all defective or all defect free) 
	''' or something that has been withheld. </summary>
	Public Property State() As MDISubgroupStateTypes
		Get
			' CType does not check the value. An integer from a file that matches no member is
			' kept and returned as is.
			Return CType(mintState, MDISubgroupStateTypes)
		End Get
		Set(ByVal value As MDISubgroupStateTypes)
			mintState = CInt(value)
		End Set
	End Property

	''' <summary> Sent status flag provided with the subgroup. The code the status needs to be defined at a local level 
	''' and is not defined within the subgroup. </summary>
	Public Property Status() As MDISubgroupStatusTypes
		Get
			Return CType(mintStatus, MDISubgroupStatusTypes)
		End Get
		Set(ByVal value As MDISubgroupStatusTypes)
			mintStatus = CInt(value)
		End Set
	End Property

	Public Property UTCFormat As Boolean
		Get
			Return mbUTCFormat
		End Get
		Set(ByVal value As Boolean)
			mbUTCFormat = value
		End Set
	End Property

	''' <summary> The fractional date represents a 24 hour rotation of the earth stored as UTC. Storing the datestamp as 
	''' UTC ensures that poloses that are based upon dates are correctly aligned across all regions of the globe. This is 
	''' important for implementing policies such as the "At Least One Red" policy in Control Charting. To implement this 
	''' policy it is necessary to make certain that a date-time is associated with a specific time period regardless of 
	''' which politicl or National region your geographic area is located.</summary>
	''' <remarks> International Date Line Problem: Stlport and Guam for example celebrate New Years 27 hours apart. When 
	''' New Years strikes at local midnight there will be a 27 hour difference between the local times. Therefore, when 
	''' comparing any two time stamps based upon UTC based local time if the timestamps fall into this 27 hour period 
	''' then there will be and error of 24 hour in the time comparison. If UTC is used for core time calculations then 
	''' the timestamp is always based upon the same 24 hour period and the International Date Line problem is addressed.</remarks>
	Public Property DateTimeLocal() As DateTime
		Get
			Return mdatDateTimeUTC.ToLocalTime()
		End Get
		Set(ByVal value As DateTime)
			' ToUniversalTime treats a value of Kind Unspecified as local and leaves a value of
			' Kind Utc unchanged.
			mdatDateTimeUTC = value.ToUniversalTime()
		End Set
	End Property

	''' <summary> Used to assign the current IDEF user to the subgroup. For example the operator who performed the 
	''' quality measurement. </summary>
	Public Property User() As String
		Get
			' Returns "" rather than Nothing, because the setter accepts Nothing.
			If mstrUser Is Nothing Then
				Return ""
			End If
			Return mstrUser
		End Get
		Set(ByVal value As String)
			mstrUser = value
		End Set
	End Property

	''' <summary> Return the assigned edit time.</summary>
	Public Property Edtm() As DateTime
		Get
			Return mdatEdtmUTC
		End Get
		Set(ByVal value As DateTime)
			mdatEdtmUTC = value
		End Set
	End Property

	''' <summary> Return the assigned creation time.</summary>
	Public Property Crtm() As DateTime
		Get
			Return mdatCrtmUTC
		End Get
		Set(ByVal value As DateTime)
			mdatCrtmUTC = value
		End Set
	End Property

	''' <summary> The fractional date represents a 24 hour rotation of the earth stored as UTC. Storing the datestamp as 
	''' UTC ensures that poloses that are based upon dates are correctly aligned across all regions of the globe. This is 
	''' important for implementing policies such as the "At Least One Red" policy in Control Charting. To implement this 
	''' policy it is necessary to make certain that a date-time is associated with a specific time period regardless of 
	''' which politicl or National region your geographic area is located.</summary>
	''' <remarks> International Date Line Problem: Stlport and Guam for example celebrate New Years 27 hours apart. When 
	''' New Years strikes at local midnight there will be a 27 hour difference between the local times. Therefore, when 
	''' comparing any two time stamps based upon UTC based local time if the timestamps fall into this 27 hour period 
	''' then there will be and error of 24 hour in the time comparison. If UTC is used for core time calculations then 
	''' the timestamp is always based upon the same 24 hour period and the International Date Line problem is addressed.</remarks>
	Public Property DateTimeUTC() As DateTime
		Get
			Return mdatDateTimeUTC
		End Get
		Set(ByVal value As DateTime)
			' Stored as given with no conversion, so the caller must pass a UTC time.
			mdatDateTimeUTC = value
		End Set
	End Property

	''' <summary> Part Group</summary>
	Public Property PartGroup() As String
		Get
			Return mstrPartGroup
		End Get
		Set(ByVal value As String)
			' VB Trim returns "" for Nothing, so the trimming setters never store Nothing. The
			' prompt setters store the value untouched.
			mstrPartGroup = Trim(value)
		End Set
	End Property

	''' <summary> Part</summary>
	Public Property Part() As String
		Get
			Return mstrPart
		End Get
		Set(ByVal value As String)
			mstrPart = Trim(value)
		End Set
	End Property

	''' <summary> Part Prompt</summary>
	Public Property PartPrompt() As String
		Get
			Return mstrPartPrompt
		End Get
		Set(ByVal value As String)
			mstrPartPrompt = value
		End Set
	End Property

	''' <summary> Process Group</summary>
	Public Property ProcessGroup() As String
		Get
			Return mstrProcessGroup
		End Get
		Set(ByVal value As String)
			mstrProcessGroup = Trim(value)
		End Set
	End Property

	''' <summary> Process</summary>
	Public Property Process() As String
		Get
			Return mstrProcess
		End Get
		Set(ByVal value As String)
			mstrProcess = Trim(value)
		End Set
	End Property

	''' <summary> Process Prompt</summary>
	Public Property ProcessPrompt() As String
		Get
			Return mstrProcessPrompt
		End Get
		Set(ByVal value As String)
			mstrProcessPrompt = value
		End Set
	End Property

	''' <summary> Job Group</summary>
	Public Property JobGroup() As String
		Get
			Return mstrJobGroup
		End Get
		Set(ByVal value As String)
			mstrJobGroup = Trim(value)
		End Set
	End Property

	''' <summary> Job </summary>
	Public Property Job() As String
		Get
			Return mstrJob
		End Get
		Set(ByVal value As String)
			mstrJob = Trim(value)
		End Set
	End Property

	''' <summary> Job Prompt</summary>
	Public Property JobPrompt() As String
		Get
			Return mstrJobPrompt
		End Get
		Set(ByVal value As String)
			mstrJobPrompt = value
		End Set
	End Property

	''' <summary> Lot </summary>
	Public Property Lot() As String
		Get
			Return mstrLot
		End Get
		Set(ByVal value As String)
			mstrLot = Trim(value)
		End Set
	End Property

	''' <summary> Lot Prompt</summary>
	Public Property LotPrompt() As String
		Get
			Return mstrLotPrompt
		End Get
		Set(ByVal value As String)
			mstrLotPrompt = value
		End Set
	End Property

	''' <summary> Part Revision</summary>
	Public Property PartRevision() As String
		Get
			Return mstrPartRevision
		End Get
		Set(ByVal value As String)
			mstrPartRevision = Trim(value)
		End Set
	End Property

	''' <summary> Part Revision Prompt</summary>
	Public Property PartRevisionPrompt() As String
		Get
			Return mstrPartRevisionPrompt
		End Get
		Set(ByVal value As String)
			mstrPartRevisionPrompt = value
		End Set
	End Property

	''' <summary> Shift Group</summary>
	Public Property ShiftGroup() As String
		Get
			Return mstrShiftGroup
		End Get
		Set(ByVal value As String)
			mstrShiftGroup = Trim(value)
		End Set
	End Property

	''' <summary> Shift </summary>
	Public Property Shift() As String
		Get
			Return mstrShift
		End Get
		Set(ByVal value As String)
			mstrShift = Trim(value)
		End Set
	End Property

	''' <summary> Shift Prompt</summary>
	Public Property ShiftPrompt() As String
		Get
			Return mstrShiftPrompt
		End Get
		Set(ByVal value As String)
			mstrShiftPrompt = value
		End Set
	End Property

	''' <summary> Employee</summary>
	Public Property Employee() As String
		Get
			Return mstrEmployee
		End Get
		Set(ByVal value As String)
			mstrEmployee = Trim(value)
		End Set
	End Property

	''' <summary> Network</summary>
	Public Property Network() As String
		Get
			Return mstrNetwork
		End Get
		Set(ByVal value As String)
			mstrNetwork = Trim(value)
		End Set
	End Property

	''' <summary> Station</summary>
	Public Property Station() As String
		Get
			Return mstrStation
		End Get
		Set(ByVal value As String)
			mstrStation = Trim(value)
		End Set
	End Property

	''' <summary> Subgroup level  descriptors </summary>
	Public ReadOnly Property Descriptors() As MDIDescriptors
		Get
			Return moDescriptors
		End Get
	End Property

	''' <summary> Subgroup level comments</summary>
	Public ReadOnly Property Comments() As MDIComments
		Get
			Return moComments
		End Get
	End Property

	''' <summary> Subgroup level components </summary>
	Public ReadOnly Property Components() As MDIComponents
		Get
			Return moComponents
		End Get
	End Property

	''' <summary> Characteristic level data container for use in managing the characteristics. </summary>
	Public ReadOnly Property Characteristics() As MDICharacteristics
		Get
			Return moCharacteristics
		End Get
	End Property

	''' <summary> Rows of data to be collected. Each row contains a key, a series of data entries that make up a 
	''' measurement. A row contains the following information: a unique key, a value measured by a piece of equipment. 
	''' The value is associated with a characteristic. The characteristic provides the additional information needed on 
	''' how to handle that value. Such as the value only set and the type of specification limits that apply to the value.</summary>
	Public ReadOnly Property Rows() As MDIRows
		Get
			Return moRows
		End Get
	End Property

	Public Function Validate() As String
		' Returns only the first failure, checked in the order rows, part, process. An empty
		' string means every check passed.
		If Rows Is Nothing OrElse Rows.Count = 0 Then
			Return "Error: No test data"
		End If
		If Me.Part.Length = 0 Then
			Return "Error: No Part"
		End If
		If Me.Process.Length = 0 Then
			Return "Error: No Process"
		End If

		Return ""
	End Function

#Region " XML Exports "

	''' <summary> Return XML string for current data </summary>
	Public Function GetXMLString() As String
		Dim xTarget As XmlDocument = New XmlDocument()

		xTarget.AppendChild(XMLSupport.GetProcessingInstruction(xTarget))
		xTarget.AppendChild(GetIDEFNode(xTarget))

		' InnerXml includes the processing instruction appended above it.
		Return xTarget.InnerXml
	End Function

	''' <summary> Return XML string for current data </summary>
	Friend Function GetXMLNode() As XmlNode
		' The returned node belongs to a new XmlDocument that the caller never sees. To add it to
		' another document, the caller must first bring it in with ImportNode.
		Dim xTarget As XmlDocument = New XmlDocument()
		Dim xReturn As XmlNode

		xReturn = GetIDEFNode(xTarget)

		Return xReturn
	End Function

	''' <summary> Save current data to file path </summary>
	Public Sub SaveXMLFile(ByVal File As String)
		Dim xTarget As XmlDocument = New XmlDocument()

		xTarget.AppendChild(XMLSupport.GetProcessingInstruction(xTarget))
		xTarget.AppendChild(GetIDEFNode(xTarget))
		xTarget.Save(File)
	End Sub

	Private Function GetIDEFNode(ByVal Document As XmlDocument) As XmlNode
		Dim oElement As XmlElement
		Dim oRow As MDIRow

		oElement = Document.CreateElement("IDEF")
		oElement.SetAttribute("Version", "1.0")
		oElement.SetAttribute("Type", "MDI")

		' Added for QDA.
		oElement.SetAttribute("User", mstrUser)
		' Crtm and Edtm are written even when they still hold the 1970 starting value.
		oElement.SetAttribute("Crtm", ICT.Dates.UTC(mdatCrtmUTC.ToLocalTime))
		oElement.SetAttribute("Edtm", ICT.Dates.UTC(mdatEdtmUTC.ToLocalTime))

		oElement.AppendChild(GetDateTimeNode(Document))
		oElement.AppendChild(GetHeaderNode(Document))
		' Rows are written in collection order after DateTime and Header. The reader adds RowData
		' in document order, so the order survives a round trip.
		For Each oRow In moRows
			oElement.AppendChild(GetRowDataNode(Document, oRow))
		Next

		Return oElement
	End Function

	Public Function GetDateTimeNode(ByVal Document As XmlDocument) As XmlNode
		Dim oElement As XmlElement

		oElement = Document.CreateElement("DateTime")
		If UTCFormat Then
			' A year of 1970 or earlier counts as never set. This covers both the 1970 value and
			' DateTime.MinValue, and in that case the current time is written. The stored field
			' itself is not changed.
			If mdatDateTimeUTC.Year <= 1970 Then
				'Note This value does not become valid until after the subgroup is saved and then re-acquired.
				oElement.InnerText = UTC(System.DateTime.Now.ToUniversalTime)
			Else
				oElement.InnerText = UTC(mdatDateTimeUTC)
			End If
		Else
			If mdatDateTimeUTC.Year <= 1970 Then
				oElement.InnerText = Local(System.DateTime.Now)
			Else
				' Written without a "Z" or an offset, so a reader takes it as local time on its
				' own machine. For example, written at UTC+1 and read at UTC-5, the recovered UTC
				' value moves by 6 hours.
				oElement.InnerText = Local(mdatDateTimeUTC.ToLocalTime)
			End If
		End If

		Return oElement
	End Function

	Private Function UTC(ByVal value As DateTime) As String
		' Copies the fields as they are and appends "Z", with no conversion, so the caller must
		' pass a UTC value. Fractional seconds are dropped: 07:08:09.750 becomes "T07:08:09Z".
		Return value.Year.ToString("0000") & "-" & value.Month.ToString("00") & "-" & value.Day.ToString("00") & "T" & value.Hour.ToString("00") & ":" & value.Minute.ToString("00") & ":" & value.Second.ToString("00") & "Z"
	End Function

	Private Function Local(ByVal value As DateTime) As String
		Return value.Year.ToString("0000") & "-" & value.Month.ToString("00") & "-" & value.Day.ToString("00") & "T" & value.Hour.ToString("00") & ":" & value.Minute.ToString("00") & ":" & value.Second.ToString("00")
	End Function

	Private Function GetHeaderNode(ByVal Document As XmlDocument) As XmlNode
		Dim oElement As XmlElement

		oElement = Document.CreateElement("Header")
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "Size", mintSize.ToString))
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "State", mintState.ToString))
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "Status", mintStatus.ToString))

		' Part and Process are always written, even when empty, unlike the optional elements
		' below.
		oElement.AppendChild(GetDescriptorNode(Document, "Part", mstrPartGroup, mstrPart, mstrPartPrompt))
		oElement.AppendChild(GetDescriptorNode(Document, "Process", mstrProcessGroup, mstrProcess, mstrProcessPrompt))

		' Optional
		If NodeRequired(mstrJob, mstrJobPrompt) Then
			oElement.AppendChild(GetDescriptorNode(Document, "Job", mstrJobGroup, mstrJob, mstrJobPrompt))
		End If
		If NodeRequired(mstrLot, mstrLotPrompt) Then
			oElement.AppendChild(GetItemNode(Document, "Lot", mstrLot, mstrLotPrompt))
		End If
		If NodeRequired(mstrPartRevision, mstrPartRevisionPrompt) Then
			oElement.AppendChild(GetItemNode(Document, "PartRevision", mstrPartRevision, mstrPartRevisionPrompt))
		End If
		' Passing Nothing as the prompt means only the station name decides. The fixed "Enter
		' Workstation" prompt is written but never read back into a field.
		If NodeRequired(mstrStation, Nothing) Then
			oElement.AppendChild(GetDescriptorNode(Document, "Workstation", mstrNetwork, mstrStation, "Enter Workstation"))
		End If
		If NodeRequired(mstrShift, mstrShiftPrompt) Then
			oElement.AppendChild(GetDescriptorNode(Document, "Shift", mstrShiftGroup, mstrShift, mstrShiftPrompt))
		End If
		If NodeRequired(mstrEmployee, Nothing) Then
			oElement.AppendChild(XMLSupport.GetStringNode(Document, "Employee", mstrEmployee))
		End If

		' Empty collections leave their element out. The readers use SelectNodes, which returns an
		' empty list for an absent element, so nothing is added on load.
		If moDescriptors.Count > 0 Then
			oElement.AppendChild(GetDescriptorsNode(Document, moDescriptors))
		End If
		If moComponents.Count > 0 Then
			oElement.AppendChild(GetComponentsNode(Document, moComponents))
		End If
		If HasComments(moComments) Then
			oElement.AppendChild(GetCommentsNode(Document, moComments, 0, 0))
		End If

		' Moved from individual rows
		If moCharacteristics.Count > 0 Then
			oElement.AppendChild(GetCharacteristicsNode(Document))
		End If

		Return oElement
	End Function

	''' <summary>
	''' An optional element is written when either the value or its prompt is non-empty. A prompt
	''' alone therefore still produces the element, with an empty value.
	''' </summary>
	Private Function NodeRequired(ByVal Name As String, ByVal Prompt As String) As Boolean
		If Name IsNot Nothing Then
			If Name.Length > 0 Then Return True
		End If
		If Prompt IsNot Nothing Then
			If Prompt.Length > 0 Then Return True
		End If
		Return False
	End Function

	Private Function GetItemNode(ByVal Document As XmlDocument, ByVal ItemName As String, ByVal ItemValue As String, ByVal Prompt As String) As XmlNode
		Dim oElement As XmlElement

		oElement = CType(XMLSupport.GetStringNode(Document, ItemName, ItemValue), XmlElement)
		' The Prompt attribute appears only when non-empty. On load its absence gives "", so a
		' Nothing prompt comes back as "".
		If Prompt IsNot Nothing AndAlso Prompt.Length > 0 Then
			oElement.Attributes.Append(Document.CreateAttribute("Prompt"))
			oElement.Attributes("Prompt").Value = Prompt
		End If

		Return oElement
	End Function

	Private Function GetDescriptorNode(ByVal Document As XmlDocument, ByVal Name As String, ByVal GroupName As String, ByVal ItemName As String, ByVal Prompt As String) As XmlNode
		Dim oElement As XmlElement

		oElement = Document.CreateElement(Name)
		' Only Nothing leaves out the Group element; an empty string still writes an empty Group.
		' Clear sets the groups to "", so after Clear the Group child is present.
		If GroupName IsNot Nothing Then
			oElement.AppendChild(XMLSupport.GetStringNode(Document, "Group", GroupName))
		End If
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "Item", ItemName))
		If Prompt IsNot Nothing AndAlso Prompt.Length > 0 Then
			oElement.Attributes.Append(Document.CreateAttribute("Prompt"))
			oElement.Attributes("Prompt").Value = Prompt
		End If

		Return oElement
	End Function

	Private Function GetDescriptorsNode(ByVal Document As XmlDocument, ByVal Descriptors As MDIDescriptors) As XmlNode
		Dim oElement As XmlElement
		Dim oDescriptor As Toolkit.MDI.MDIDescriptor

		oElement = Document.CreateElement("Descriptors")
		For Each oDescriptor In Descriptors
			oElement.AppendChild(GetDescriptorNode(Document, "Descriptor", oDescriptor.Group, oDescriptor.Item, oDescriptor.DescriptorPrompt))
		Next

		Return oElement
	End Function

	Private Function GetComponentsNode(ByVal Document As XmlDocument, ByVal Components As MDIComponents) As XmlNode
		Dim oElement As XmlElement
		Dim oComponent As Toolkit.MDI.MDIComponent

		oElement = Document.CreateElement("Components")
		For Each oComponent In Components
			oElement.AppendChild(GetComponentNode(Document, "Component", oComponent.PartGroup, oComponent.PartName, oComponent.PartLot))
		Next

		Return oElement
	End Function

	Private Function GetComponentNode(ByVal Document As XmlDocument, ByVal Name As String, ByVal PartGroup As String, ByVal PartName As String, ByVal PartLot As String) As XmlNode
		Dim oElement As XmlElement

		oElement = Document.CreateElement(Name)
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "PartGroup", PartGroup))
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "Part", PartName))
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "Lot", PartLot))

		Return oElement
	End Function

	''' <summary>
	''' A comment is subgroup level when both indexes are 0, and characteristic level when RowNumber
	''' is 0 and CharacteristicIndex is that characteristic's Index. With the defaults, a bare call
	''' tests for subgroup-level comments.
	''' </summary>
	Private Function HasComments(ByVal Comments As MDIComments, Optional ByVal CharacteristicIndex As Long = 0, Optional ByVal RowIndex As Long = 0) As Boolean
		Dim oComment As Toolkit.MDI.MDIComment

		If Comments.Count = 0 Then Return False

		For Each oComment In Comments
			If oComment.CharacteristicIndex = CharacteristicIndex And oComment.RowNumber = RowIndex Then
				Return True
			End If
		Next

		Return False
	End Function

	Private Function GetCommentsNode(ByVal Document As XmlDocument, ByVal Comments As MDIComments, ByVal CharacteristicIndex As Long, ByVal RowNumber As Long) As XmlNode
		Dim oElement As XmlElement
		Dim oComment As Toolkit.MDI.MDIComment

		oElement = Document.CreateElement("Comments")
		For Each oComment In Comments
			If CharacteristicIndex = oComment.CharacteristicIndex And RowNumber = oComment.RowNumber Then
				oElement.AppendChild(GetCommentNode(Document, oComment))
			End If
		Next

		Return oElement
	End Function

	''' <summary>
	''' Matches on RowNumber alone, whatever CharacteristicIndex the comment has. Subgroup- and
	''' characteristic-level comments carry RowNumber 0, so a RowIndex of 0 would match them as
	''' well.
	''' </summary>
	Private Function HasRowComments(ByVal Comments As MDIComments, Optional ByVal RowIndex As Long = 0) As Boolean
		Dim oComment As Toolkit.MDI.MDIComment

		If Comments.Count = 0 Then Return False

		For Each oComment In Comments
			If oComment.RowNumber = RowIndex Then
				Return True
			End If
		Next

		Return False
	End Function

	Private Function GetRowCommentsNode(ByVal Document As XmlDocument, ByVal Comments As MDIComments, ByVal RowNumber As Long) As XmlNode
		Dim oElement As XmlElement
		Dim oComment As Toolkit.MDI.MDIComment

		oElement = Document.CreateElement("Comments")
		For Each oComment In Comments
			If RowNumber = oComment.RowNumber Then
				oElement.AppendChild(GetRowCommentNode(Document, oComment))
			End If
		Next

		Return oElement
	End Function

	Private Function GetRowCommentNode(ByVal Document As XmlDocument, ByVal Comment As MDIComment) As XmlNode
		Dim oElement As XmlElement

		oElement = Document.CreateElement("Comment")
		' Omitted when 0. The reader maps a missing attribute back to 0, so the value survives a
		' round trip.
		If Comment.CharacteristicIndex <> 0 Then
			oElement.SetAttribute("CharacteristicIndex", CStr(Comment.CharacteristicIndex))
		End If
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "Note", Comment.Note))
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "Employee", Comment.Employee))
		' The comment EditTime is always written in the "Z" form, whatever UTCFormat is set to.
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "EditTime", UTC(Comment.DateTimeUTC)))

		Return oElement
	End Function

	Private Function GetCommentNode(ByVal Document As XmlDocument, ByVal Comment As MDIComment) As XmlNode
		Dim oElement As XmlElement

		oElement = Document.CreateElement("Comment")
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "Note", Comment.Note))
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "Employee", Comment.Employee))
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "EditTime", UTC(Comment.DateTimeUTC)))

		Return oElement
	End Function

	Private Function GetCharacteristicsNode(ByVal Document As XmlDocument) As XmlNode
		Dim oElement As XmlElement
		Dim oCharacteristic As Toolkit.MDI.MDICharacteristic

		oElement = Document.CreateElement("Characteristics")
		For Each oCharacteristic In moCharacteristics
			oElement.AppendChild(GetCharacteristicNode(Document, oCharacteristic))
		Next

		Return oElement
	End Function

	Private Function GetCharacteristicNode(ByVal Document As XmlDocument, ByVal Characteristic As MDICharacteristic) As XmlNode
		Dim oElement As XmlElement
		Dim dblValue As Double

		oElement = Document.CreateElement("Characteristic")
		oElement.SetAttribute("Index", Characteristic.Index.ToString)
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "TestGroup", Characteristic.TestGroup))
		oElement.AppendChild(XMLSupport.GetStringNode(Document, "Test", Characteristic.TestName))

		oElement.AppendChild(GetTestTypeNode(Document, Characteristic.TestType))

		' Comments
		If HasComments(Me.Comments, Characteristic.Index) Then
			oElement.AppendChild(GetCommentsNode(Document, Me.Comments, Characteristic.Index, 0))
		End If

		If Characteristic.DefectGroup.Length > 0 Then
			oElement.AppendChild(XMLSupport.GetStringNode(Document, "DefectGroup", Characteristic.DefectGroup))
		End If

		' Target
		If Characteristic.Target IsNot Nothing Then
			dblValue = CDbl(Characteristic.Target)
			' Invariant culture keeps "." as the decimal separator on every machine: 12.5 is
			' written "12.5", never "12,5". ReadDoubleNode parses with the same culture.
			oElement.AppendChild(XMLSupport.GetStringNode(Document, "Target", dblValue.ToString(CultureInfo.InvariantCulture)))
		End If

		' USL
		If Characteristic.USL IsNot Nothing Then
			dblValue = CDbl(Characteristic.USL)
			oElement.AppendChild(XMLSupport.GetStringNode(Document, "USL", dblValue.ToString(CultureInfo.InvariantCulture)))
		End If

		' UWL
		If Characteristic.UWL IsNot Nothing Then
			dblValue = CDbl(Characteristic.UWL)
			oElement.AppendChild(XMLSupport.GetStringNode(Document, "UWL", dblValue.ToString(CultureInfo.InvariantCulture)))
		End If

		' LSL
		If Characteristic.LSL IsNot Nothing Then
			dblValue = CDbl(Characteristic.LSL)
			oElement.AppendChild(XMLSupport.GetStringNode(Document, "LSL", dblValue.ToString(CultureInfo.InvariantCulture)))
		End If

		' LWL
		If Characteristic.LWL IsNot Nothing Then
			dblValue = CDbl(Characteristic.LWL)
			oElement.AppendChild(XMLSupport.GetStringNode(Document, "LWL", dblValue.ToString(CultureInfo.InvariantCulture)))
		End If

		Return oElement
	End Function

	Private Function GetTestTypeNode(ByVal Document As XmlDocument, ByVal TestType As MDIMeasurementTypes) As XmlNode
		Dim strType As String

		strType = ""
		' A TestType outside these three cases writes an empty element, and the reader turns that
		' into Variable.
		Select Case TestType
			Case MDIMeasurementTypes.Variable : strType = TTS_VARIABLE
			Case MDIMeasurementTypes.Defects : strType = TTS_DEFECTS
			Case MDIMeasurementTypes.Defectives : strType = TTS_DEFECTIVES
		End Select

		Return XMLSupport.GetStringNode(Document, "TestType", strType)
	End Function

	''' <summary> Data associated with a single test subject. A row contains the following information: a unique key, 
	''' a value measured by a piece of equipment. The value is associated with a characteristic. The characteristic 
	''' provides the additional information needed on how to handle that value. Such as the value only set and the type 
	''' of specification limits that apply to the value.</summary>
	Private Function GetRowDataNode(ByVal Document As XmlDocument, ByVal Row As MDIRow) As XmlNode
		Dim oElement As XmlElement

		oElement = Document.CreateElement("RowData")
		' Left out when empty. The reader gives "" for the missing element, so the value is
		' unchanged after a round trip.
		If Row.SerialNumber.Length > 0 Then
			oElement.AppendChild(XMLSupport.GetStringNode(Document, "SerialNumber", Row.SerialNumber))
		End If
		If Row.Measurements.Count > 0 Then
			oElement.AppendChild(GetMeasurementsNode(Document, Row.Measurements))
		End If
		If Row.Descriptors.Count > 0 Then
			oElement.AppendChild(GetDescriptorsNode(Document, Row.Descriptors))
		End If
		If HasRowComments(Me.Comments, Row.Index) Then
			oElement.AppendChild(GetRowCommentsNode(Document, Me.Comments, Row.Index))
		End If

		Return oElement
	End Function

	Private Function GetMeasurementsNode(ByVal Document As XmlDocument, ByVal Measurements As MDIMeasurements) As XmlNode
		Dim oElement As XmlElement
		Dim oMeasurement As MDIMeasurement

		oElement = Document.CreateElement("Measurements")
		For Each oMeasurement In Measurements
			oElement.AppendChild(GetMeasurementNode(Document, oMeasurement))
		Next

		Return oElement
	End Function

	Private Function GetMeasurementNode(ByVal Document As XmlDocument, ByVal Measurement As MDIMeasurement) As XmlNode
		Dim oElement As XmlElement
		Dim dblValue As Double

		oElement = Document.CreateElement("Measurement")
		oElement.SetAttribute("CharacteristicIndex", Measurement.CharacteristicIndex.ToString)

		' A Value of Nothing leaves the element out, so ReadDoubleNode returns Nothing for it
		' again.
		If Measurement.Value IsNot Nothing Then
			dblValue = CDbl(Measurement.Value)
			oElement.AppendChild(XMLSupport.GetStringNode(Document, "Value", dblValue.ToString(CultureInfo.InvariantCulture)))
		End If
		If Measurement.Defect.Length > 0 Then
			oElement.AppendChild(XMLSupport.GetStringNode(Document, "Defect", Measurement.Defect))
		End If

		Return oElement
	End Function

#End Region

#Region " XML Imports "

	''' <summary> Load XML string </summary>
	Public Sub LoadXMLString(ByVal XML As String)
		Dim oDocument As XmlDocument = New XmlDocument()

		' With no resolver, external DTDs and entities named in the input are not fetched while
		' the document loads.
		oDocument.XmlResolver = Nothing
		oDocument.LoadXml(XML)

		LoadObjectModel(oDocument)
	End Sub

	''' <summary> Load file path </summary>
	Public Sub LoadXMLFile(ByVal File As String)
		Dim oDocument As XmlDocument = New XmlDocument()

		oDocument.XmlResolver = Nothing
		oDocument.Load(File)

		LoadObjectModel(oDocument)
	End Sub

	Private Sub LoadObjectModel(ByVal Document As XmlDocument)
		Dim oElement As XmlNode

		oElement = Document.SelectSingleNode("IDEF")

		' Clear runs before anything is checked. A document without an IDEF root makes oElement
		' Nothing, and the next attribute access throws. The object is then left emptied, not as
		' it was before the call.
		Clear()

		Me.mstrUser = ""
		Me.mdatCrtmUTC = New Date(1970, 1, 1)
		Me.mdatEdtmUTC = New Date(1970, 1, 1)
		If oElement.Attributes("User") IsNot Nothing Then Me.mstrUser = oElement.Attributes("User").Value

		If oElement.Attributes("Crtm") IsNot Nothing Then mdatCrtmUTC = ICT.Dates.UTC(oElement.Attributes("Crtm").Value).ToUniversalTime
		If oElement.Attributes("Edtm") IsNot Nothing Then mdatEdtmUTC = ICT.Dates.UTC(oElement.Attributes("Edtm").Value).ToUniversalTime

		' Replaces the current time that Clear stored.
		mdatDateTimeUTC = ReadDateTimeNode(oElement, "DateTime")

		ReadHeaderNode(oElement)
		ReadRowDataNodes(oElement)
	End Sub

	Private Function ReadDateTimeNode(ByVal Node As XmlNode, ByVal NodeName As String) As DateTime
		Dim oItem As XmlNode
		Dim oDateTime As DateTime

		Try
			oItem = Node.SelectSingleNode(NodeName)
			' With a "Z" suffix the parser returns local time, and ToUniversalTime turns it back
			' into UTC. Text without a suffix, as the Local format writes it, is taken as local
			' time on the reading machine. Either way the stored result is UTC. A missing or
			' unparsable node yields the current UTC time instead of an error.
			oDateTime = CDate(oItem.InnerText).ToUniversalTime
		Catch ex As Exception
			oDateTime = System.DateTime.Now.ToUniversalTime
		End Try

		Return oDateTime
	End Function

	''' <summary> Header node reader</summary>
	Private Sub ReadHeaderNode(ByVal Node As XmlNode)
		Dim oElement As XmlNode

		' If Header is absent, the integer, string and prompt readers below fall back to 0 or "".
		' ReadDescriptorsNode, however, calls SelectNodes on the null node and throws.
		oElement = Node.SelectSingleNode("Header")

		Me.mintSize = ReadIntegerNode(oElement, "Size")
		Me.mintState = ReadIntegerNode(oElement, "State")
		Me.mintStatus = ReadIntegerNode(oElement, "Status")

		mstrPartGroup = ReadStringNode(oElement, "Part/Group")
		mstrPart = ReadStringNode(oElement, "Part/Item")
		mstrPartPrompt = ReadPromptAttr(oElement, "Part")

		mstrProcessGroup = ReadStringNode(oElement, "Process/Group")
		mstrProcess = ReadStringNode(oElement, "Process/Item")
		mstrProcessPrompt = ReadPromptAttr(oElement, "Process")

		mstrJobGroup = ReadStringNode(oElement, "Job/Group")
		mstrJob = ReadStringNode(oElement, "Job/Item")
		mstrJobPrompt = ReadPromptAttr(oElement, "Job")

		mstrLot = ReadStringNode(oElement, "Lot")
		mstrLotPrompt = ReadPromptAttr(oElement, "Lot")

		mstrPartRevision = ReadStringNode(oElement, "PartRevision")
		mstrPartRevisionPrompt = ReadPromptAttr(oElement, "PartRevision")

		mstrShiftGroup = ReadStringNode(oElement, "Shift/Group")
		mstrShift = ReadStringNode(oElement, "Shift/Item")
		mstrShiftPrompt = ReadPromptAttr(oElement, "Shift")

		mstrEmployee = ReadStringNode(oElement, "Employee")

		' The Workstation Prompt attribute is not read. The writer always emits a fixed text
		' there.
		mstrNetwork = ReadStringNode(oElement, "Workstation/Group")
		mstrStation = ReadStringNode(oElement, "Workstation/Item")

		' Load descriptors
		ReadDescriptorsNode(oElement, moDescriptors)
		ReadComponentsNode(oElement, moComponents)
		' Only Header/Comments/Comment is read here. Comments nested under characteristics and
		' rows are read by their own loops.
		ReadCommentsNode(oElement, Me.moComments)

		ReadCharacteristicsNode(oElement, moCharacteristics)
	End Sub

	Private Sub ReadDescriptorsNode(ByVal Node As XmlNode, ByVal Descriptors As MDIDescriptors)
		Dim oNodes As XmlNodeList
		Dim oElement As XmlNode
		Dim oDescriptor As MDIDescriptor
		Dim strPrompt As String = ""

		oNodes = Node.SelectNodes("Descriptors/Descriptor")
		For Each oElement In oNodes
			If oElement.Attributes("Prompt") IsNot Nothing Then
				strPrompt = oElement.Attributes("Prompt").Value
			Else
				strPrompt = ""
			End If
			oDescriptor = Descriptors.Add(ReadStringNode(oElement, "Group"), ReadStringNode(oElement, "Item"))
			If oDescriptor IsNot Nothing Then
				oDescriptor.DescriptorPrompt = strPrompt
			End If

			oDescriptor.DescriptorPrompt = strPrompt
		Next
	End Sub

	Private Sub ReadComponentsNode(ByVal Node As XmlNode, ByVal Components As MDIComponents)
		Dim oNodes As XmlNodeList
		Dim oElement As XmlNode

		oNodes = Node.SelectNodes("Components/Component")
		For Each oElement In oNodes
			Components.Add(ReadStringNode(oElement, "PartGroup"), ReadStringNode(oElement, "Part"), ReadStringNode(oElement, "Lot"))
		Next
	End Sub

	''' <summary>
	''' When Characteristic is Nothing, the comments are added at subgroup level.
	''' </summary>
	Private Sub ReadCommentsNode(ByVal Node As XmlNode, ByVal Comments As MDIComments, Optional ByVal Characteristic As MDICharacteristic = Nothing)
		Dim oNodes As XmlNodeList
		Dim oElement As XmlNode

		oNodes = Node.SelectNodes("Comments/Comment")
		For Each oElement In oNodes
			Comments.Add(Characteristic, ReadStringNode(oElement, "Note"), ReadDateTimeNode(oElement, "EditTime"), ReadStringNode(oElement, "Employee"))
		Next
	End Sub

	Private Sub ReadRowCommentsNode(ByVal Node As XmlNode, ByVal RowIndex As Long, ByVal Comments As MDIComments)
		Dim oNodes As XmlNodeList
		Dim oElement As XmlNode
		Dim intIndex As Integer

		oNodes = Node.SelectNodes("Comments/Comment")
		For Each oElement In oNodes
			' A missing attribute gives 0, which matches the writer, since it omits the attribute
			' for 0.
			intIndex = CInt(ReadIntegerNodeAttribute(oElement, "CharacteristicIndex"))
			Comments.Add(CLng(intIndex), RowIndex, ReadStringNode(oElement, "Note"), ReadDateTimeNode(oElement, "EditTime"), ReadStringNode(oElement, "Employee"))
		Next
	End Sub

	Private Sub ReadCharacteristicsNode(ByVal Node As XmlNode, ByVal Characteristics As MDICharacteristics)
		Dim oNodes As XmlNodeList
		Dim oElement As XmlNode
		Dim oCharacteristic As MDICharacteristic

		oNodes = Node.SelectNodes("Characteristics/Characteristic")
		For Each oElement In oNodes
			oCharacteristic = Characteristics.Add(ReadIntegerNodeAttribute(oElement, "Index"), ReadStringNode(oElement, "TestGroup"), ReadStringNode(oElement, "Test"), ReadTestTypeNode(oElement), "", ReadStringNode(oElement, "DefectGroup"))
			' Characteristic comments go into the same subgroup-level collection as header
			' comments, tied to this characteristic, and the writer separates them again by index.
			' This must follow Add so that the characteristic object exists.
			ReadCommentsNode(oElement, Me.Comments, oCharacteristic)
			' Limits that are absent from the file are set to Nothing, not 0.
			oCharacteristic.USL = ReadDoubleNode(oElement, "USL")
			oCharacteristic.LSL = ReadDoubleNode(oElement, "LSL")
			' If a lower warning limit is set the a upper warning must also exist.
			oCharacteristic.UWL = ReadDoubleNode(oElement, "UWL")
			oCharacteristic.LWL = ReadDoubleNode(oElement, "LWL")

			oCharacteristic.Target = ReadDoubleNode(oElement, "Target")
		Next

	End Sub

	Private Sub ReadRowDataNodes(ByVal Node As XmlNode)
		Dim oNodes As XmlNodeList
		Dim oElement As XmlNode
		Dim oRow As MDIRow

		oNodes = Node.SelectNodes("RowData")
		For Each oElement In oNodes
			' Rows are added in document order. A missing SerialNumber becomes "".
			oRow = moRows.Add(ReadStringNode(oElement, "SerialNumber"))
			ReadMeasurementsNode(oElement, oRow.Measurements)
			ReadDescriptorsNode(oElement, oRow.Descriptors)
			' Uses the Index that moRows.Add gave this row. Row comments must therefore be read
			' after the row is added so they attach to it.
			ReadRowCommentsNode(oElement, oRow.Index, Comments)
		Next
	End Sub

	Private Sub ReadMeasurementsNode(ByVal Node As XmlNode, ByVal Measurements As MDIMeasurements)
		Dim oNodes As XmlNodeList
		Dim oElement As XmlNode

		oNodes = Node.SelectNodes("Measurements/Measurement")
		For Each oElement In oNodes
			' Value is Nothing when the element was not written, and a missing CharacteristicIndex
			' becomes 0.
			Measurements.Add(ReadIntegerNodeAttribute(oElement, "CharacteristicIndex"), ReadDoubleNode(oElement, "Value"), ReadStringNode(oElement, "Defect"), 0L)
		Next

	End Sub

	Private Function ReadIntegerNodeAttribute(ByVal Node As XmlNode, ByVal AttributeName As String) As Long
		Dim lngValue As Long

		Try
			' A missing attribute throws inside the Try and yields 0. CInt rounds half to even, so
			' "2.5" gives 2 and "3.5" gives 4. Text outside the Integer range also gives 0.
			lngValue = CInt(Node.Attributes(AttributeName).InnerText)
		Catch ex As Exception
			lngValue = 0
		End Try

		Return lngValue
	End Function

	Private Function ReadIntegerNode(ByVal Node As XmlNode, ByVal XPath As String) As Integer
		Dim intValue As Integer

		Try
			' Parses as UInt32 before narrowing to Integer. A missing node and "-1" both give 0.
			' "4294967295" parses but overflows CInt, so it also gives 0. Size therefore reads
			' back as 0, not 1, when the Header lacks it.
			intValue = CInt(Convert.ToUInt32(Node.SelectSingleNode(XPath).InnerText))
		Catch ex As Exception
			intValue = 0
		End Try

		Return intValue
	End Function

	Private Function ReadDoubleNode(ByVal Node As XmlNode, ByVal XPath As String) As Double?
		Dim dblValue As Double?

		Try
			dblValue = Convert.ToDouble(Node.SelectSingleNode(XPath).InnerText, CultureInfo.InvariantCulture)
		Catch ex As Exception
		End Try

		Return dblValue
	End Function

	Private Function ReadStringNode(ByVal Node As XmlNode, ByVal XPath As String) As String
		Dim strValue As String

		Try
			' A missing node throws inside the Try and yields "". Absent optional elements
			' therefore read as empty strings, never Nothing.
			strValue = Node.SelectSingleNode(XPath).InnerText
		Catch ex As Exception
			strValue = ""
		End Try

		Return strValue
	End Function

	Private Function ReadPromptAttr(ByVal Node As XmlNode, ByVal XPath As String) As String
		Dim xAttribute As XmlAttribute

		Try
			' A missing element and a missing attribute both give "".
			xAttribute = Node.SelectSingleNode(XPath).Attributes("Prompt")
			If xAttribute Is Nothing Then Return "" Else Return xAttribute.Value
		Catch ex As Exception
			Return ""
		End Try
	End Function

	''' <summary> Test type reader</summary>
	Private Function ReadTestTypeNode(ByVal Node As XmlNode) As MDIMeasurementTypes
		Dim strValue As String

		Try
			' Anything other than the exact defects or defectives strings, including a missing
			' node, reads as Variable.
			strValue = Node.SelectSingleNode("TestType").InnerText
			If strValue = TTS_DEFECTS Then
				Return MDIMeasurementTypes.Defects
			ElseIf strValue = TTS_DEFECTIVES Then
				Return MDIMeasurementTypes.Defectives
			Else
				Return MDIMeasurementTypes.Variable
			End If
		Catch ex As Exception
			Return MDIMeasurementTypes.Variable
		End Try
	End Function

#End Region

End Class
End Namespace
