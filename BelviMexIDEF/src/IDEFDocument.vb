Imports System.Xml

''' <summary>
''' One IDEF document as the router hands it on: the document text, its process history and
''' what its store file name tells (type, sub type).
''' </summary>
Public Class IDEFDocument

    Private mstrDocument As String = ""
    Private mstrHistory As String = ""
    Private mstrClientID As String = ""
    Private mstrIDEFType As String = ""
    Private mstrSubType As String = ""
    Private mstrFileName As String = ""

    ''' <summary>The document text as stored.</summary>
    Public Property Document() As String
        Get
            Return mstrDocument
        End Get
        Set(ByVal value As String)
            mstrDocument = If(value, "")
        End Set
    End Property

    ''' <summary>
    ''' The IDEF element of the document (without any XML declaration). Text that is not XML
    ''' with an IDEF root is returned as it is.
    ''' </summary>
    Public ReadOnly Property IDEF() As String
        Get
            Try
                Dim loDocument As New XmlDocument
                loDocument.XmlResolver = Nothing
                loDocument.LoadXml(mstrDocument)
                Dim loNode As XmlNode = loDocument.SelectSingleNode("IDEF")
                If loNode IsNot Nothing Then Return loNode.OuterXml
            Catch ex As XmlException
            End Try
            Return mstrDocument
        End Get
    End Property

    ''' <summary>
    ''' The IDEFProcessHistory XML: an Input element when the document was stored, then an Error
    ''' element (By, Reason) for each retry or error and an Output element when forwarded.
    ''' </summary>
    Public Property History() As String
        Get
            Return mstrHistory
        End Get
        Friend Set(ByVal value As String)
            mstrHistory = If(value, "")
        End Set
    End Property

    ''' <summary>The client ID of the engine that stored the document.</summary>
    Public Property ClientID() As String
        Get
            Return mstrClientID
        End Get
        Friend Set(ByVal value As String)
            mstrClientID = If(value, "")
        End Set
    End Property

    ''' <summary>MDI, UDI, ProcessEvent, SamplingRequirement, ...</summary>
    Public Property IDEFType() As String
        Get
            Return mstrIDEFType
        End Get
        Friend Set(ByVal value As String)
            mstrIDEFType = If(value, "")
        End Set
    End Property

    ''' <summary>The prefix the document was stored with, for example the UDI table name.</summary>
    Public Property SubType() As String
        Get
            Return mstrSubType
        End Get
        Friend Set(ByVal value As String)
            mstrSubType = If(value, "")
        End Set
    End Property

    ''' <summary>The store file that holds the document.</summary>
    Friend Property FileName() As String
        Get
            Return mstrFileName
        End Get
        Set(ByVal value As String)
            mstrFileName = If(value, "")
        End Set
    End Property

End Class
