' Holds user-set prompt overrides for the part, job, process, lot, shift and descriptor prompts;
' each setter trims its value. Helper methods read a "Prompt" attribute from an XML node and build
' descriptor prompt elements for a caller-supplied XmlDocument.
Imports System.Xml


	''' <summary>
	''' Defines overrides for default lot, shift, job and part prompts on the main window
	''' Stores item descriptor prompt overrides
	''' </summary>

Public Class MDIPrompt
	Private mstrPartPrompt As String
	Private mstrJobPrompt As String
	Private mstrProcessPrompt As String
	Private mstrLotPrompt As String
	Private mstrShiftPrompt As String
	Private mstrShiftGroupPrompt As String
	Private mstrDescriptorPrompt As String

	Public Property PartPrompt() As String
		Get
			Return mstrPartPrompt
		End Get

		Set(ByVal value As String)
			' VB's Trim turns Nothing into an empty string, so a field that has been set never
			' holds Nothing.
			mstrPartPrompt = Trim(value)
		End Set
	End Property

	Public Property LotPrompt() As String
		Get
			Return mstrLotPrompt
		End Get

		Set(ByVal value As String)
			mstrLotPrompt = Trim(value)
		End Set
	End Property

	Public Property ShiftPrompt() As String
		Get
			Return mstrShiftPrompt
		End Get

		Set(ByVal value As String)
			mstrShiftPrompt = Trim(value)
		End Set
	End Property

	Public Property ProcessPrompt() As String
		Get
			Return mstrProcessPrompt
		End Get

		Set(ByVal value As String)
			mstrProcessPrompt = Trim(value)
		End Set
	End Property

	Public Property JobPrompt() As String
		Get
			Return mstrJobPrompt
		End Get

		Set(ByVal value As String)
			mstrJobPrompt = Trim(value)
		End Set
	End Property

	Public Property DescriptorPrompt() As String
		Get
			Return mstrDescriptorPrompt
		End Get

		Set(ByVal value As String)
			mstrDescriptorPrompt = Trim(value)
		End Set
	End Property

	''' <summary>
	''' Until Clear or a setter runs, the getters return Nothing.
	''' </summary>
	Public Sub Clear()
		mstrPartPrompt = ""
		mstrProcessPrompt = ""
		mstrJobPrompt = ""
		mstrLotPrompt = ""
		mstrShiftPrompt = ""
		mstrDescriptorPrompt = ""
	End Sub

	''' <summary>
	''' Returns "" when the attribute is missing and also on any failure, including an XPath that
	''' matches no node, where reading Attributes throws.
	''' </summary>
	Public Function ReadPromptAttr(ByVal Node As XmlNode, ByVal XPath As String) As String
		Try
			Dim xmlAttr As XmlAttribute = Node.SelectSingleNode(XPath).Attributes("Prompt")

			If xmlAttr Is Nothing Then
				ReadPromptAttr = ""
			Else
				ReadPromptAttr = xmlAttr.Value
			End If
		Catch ex As Exception
			ReadPromptAttr = ""
		End Try
	End Function

	''' <summary>
	''' Creates the element without attaching it; the caller must append it. For example,
	''' ("Descriptor","G1","I1","") yields a Descriptor element with Group and Item children and no
	''' Prompt attribute.
	''' </summary>
	Public Function GetDescriptorPromptNode(ByVal Document As XmlDocument, ByVal Name As String, ByVal GroupName As String, ByVal ItemName As String, ByVal Prompt As String) As XmlNode
		Dim xmlElem As XmlElement

		xmlElem = Document.CreateElement(Name)
		xmlElem.AppendChild(GetStringNode(Document, "Group", GroupName))
		xmlElem.AppendChild(GetStringNode(Document, "Item", ItemName))

		If Not Prompt = "" Then
			xmlElem.SetAttribute("Prompt", Prompt)
		End If

		GetDescriptorPromptNode = xmlElem
	End Function

	Private Function GetStringNode(ByVal Document As XmlDocument, ByVal Name As String, ByVal Value As String)
		Dim xmlElem As XmlElement

		xmlElem = Document.CreateElement(Name)

		' Len returns 0 for an empty string or Nothing, which converts to False, so the element is
		' left without text.
		If Len(Value) Then
			xmlElem.InnerText = Value
		End If

		GetStringNode = xmlElem
	End Function

End Class
