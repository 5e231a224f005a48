' Signature holds an ID, a display name, an accept or decline reception flag and an existence
' marker, and converts itself to and from a one-element XML string. GetData writes a Signature
' element with ID, Name and Reception attributes, the flag written as its integer value, and
' SetData reads that same shape back. The Exists marker is not part of the XML.
Option Strict On
Option Explicit On

Imports BelviMex.Utility
Imports System.Xml

Namespace ProFicient.PF4Support

Public Class Signature

    ' Public Enums ---------------------------------------------------------------------------------------------------------------------
    Public Enum ReceptionFlags
        Decline = 0
        Accept = 1
    End Enum

    ' Private Attributes ---------------------------------------------------------------------------------------------------------------
    Private mstrID As String
    Private mstrName As String
    ''' <summary>
    ''' Exists starts as False and changes only through its property; neither GetData nor SetData
    ''' touches it.
    ''' </summary>
    Private mblnExists As Boolean
    Private meReceptionFlag As ReceptionFlags

    ' Public Properties ----------------------------------------------------------------------------------------------------------------
    Public Sub New()
        mstrID = ""
        mstrName = ""
        meReceptionFlag = ReceptionFlags.Decline
    End Sub

    Public Sub New(ByVal ID As String, ByVal Name As String, ByVal ReceptionFlag As ReceptionFlags)
        mstrID = ID
        mstrName = Name
        meReceptionFlag = ReceptionFlag
    End Sub

    Public Property ID() As String
        Get
            Return mstrID
        End Get
        Set(ByVal vstrValue As String)
            mstrID = vstrValue
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mstrName
        End Get
        Set(ByVal vstrValue As String)
            mstrName = vstrValue
        End Set
    End Property

    Public Property ReceptionFlag As ReceptionFlags
        Get
            Return meReceptionFlag
        End Get
        Set(ByVal value As ReceptionFlags)
            meReceptionFlag = value
        End Set
    End Property

    Public Property Exists As Boolean
        Get
            Return mblnExists
        End Get
        Set(ByVal vblnValue As Boolean)
            mblnExists = vblnValue
        End Set
    End Property

    Public Function GetData() As String

        Dim oDoc As New XmlDocument
        Dim oNode As XmlNode
        Dim oAttrib As XmlAttribute

        ' Create node
        oNode = oDoc.CreateElement("Signature")

        ' Create Attributes
        oAttrib = oDoc.CreateAttribute("ID")
        oNode.Attributes.Append(oAttrib)
        oAttrib = oDoc.CreateAttribute("Name")
        oNode.Attributes.Append(oAttrib)
        oAttrib = oDoc.CreateAttribute("Reception")
        oNode.Attributes.Append(oAttrib)

        ' Load data into the Attributes
        oNode.Attributes("ID").Value = mstrID
        oNode.Attributes("Name").Value = mstrName
        ' Reception is written as the enum's integer, so Accept becomes "1" and Decline becomes
        ' "0".
        oNode.Attributes("Reception").Value = CType(meReceptionFlag, Integer).ToString

        oDoc = Nothing

        ' The element is never appended to the document, but OuterXml still serializes it, for
        ' example <Signature ID="A" Name="B" Reception="1" />.
        Return oNode.OuterXml

    End Function

    Public Function SetData(ByVal value As String) As Boolean

        Dim oDoc As New XmlDocument
        Dim oNode As XmlNode

        Try
            oDoc.LoadXml(value)
            ' Only a root element named Signature matches; any other root yields Nothing, the next
            ' line throws, and the Catch returns False.
            oNode = oDoc.SelectSingleNode("Signature")

            mstrID = oNode.Attributes("ID").Value
            mstrName = oNode.Attributes("Name").Value
            ' The attribute text is converted as a number, so "1" gives Accept; non-numeric text
            ' throws and returns False, while fields assigned on earlier lines keep their new
            ' values.
            meReceptionFlag = CType(oNode.Attributes("Reception").Value, ReceptionFlags)
            Return True

        Catch ex As Exception
            Return False

        Finally
            oDoc = Nothing

        End Try

    End Function

End Class

End Namespace
