Option Strict On
Option Explicit On 

Imports System.Xml

Namespace Security.Cryptography

''' <summary>
''' Represents a cryptographic block containing the cipher and related
''' encryption data (Key and Initialization Vector (IV)), and provides
''' methods for de/serialization.
''' </summary>
Public Class CipherBlock
    Private marrIV() As Byte
    Private marrKey() As Byte
    Private marrCipher() As Byte

    ''' <summary>
    ''' Instantiates a new instance of the <see cref="CipherBlock" /> class using the specified 
    ''' Key, Initialization Vector (IV), and Cipher Text.
    ''' </summary>
    Public Sub New(Key() As Byte, IV() As Byte, CipherText() As Byte)

        marrKey = Key
        marrIV = IV
        marrCipher = CipherText

    End Sub

    ''' <summary>
    ''' Instantiates a new instance of the <see cref="CipherBlock" /> class from the 
    ''' specified XML block.
    ''' </summary>
    ''' <param name="CipherBlockText">
    ''' A <see cref="String" /> containing a valid XML representation of the object (e.g. 
    ''' from <see cref="ToXML" />)
    ''' </param>
    Public Sub New(CipherBlockText As String)

        Try

            Dim moXMLDoc As New System.Xml.XmlDocument()
            Dim mstrNodeKey As String
            Dim mstrNodeIV As String
            Dim mstrNodeCipherText As String

            ' Load the cipher block text.
            moXMLDoc.XmlResolver = Nothing
            moXMLDoc.LoadXml(CipherBlockText)

            ' Read the key, IV, and cipher text.
            mstrNodeKey = moXMLDoc.SelectSingleNode("//SK").InnerText
            marrKey = Convert.FromBase64String(mstrNodeKey)
            mstrNodeIV = moXMLDoc.SelectSingleNode("//IV").InnerText
            marrIV = Convert.FromBase64String(mstrNodeIV)
            mstrNodeCipherText = moXMLDoc.SelectSingleNode("//CT").InnerText
            marrCipher = Convert.FromBase64String(mstrNodeCipherText)

        Catch ex As Exception
            Throw New ArgumentException("CipherBlockText")
        End Try

    End Sub

    ''' <summary>
    ''' Returns a <see cref="Byte" /> array representation of the Key, within this cipher block.
    ''' </summary>
    Public ReadOnly Property Key() As Byte()
        Get
            Return (marrKey)
        End Get
    End Property

    ''' <summary>
    ''' Returns a <see cref="Byte" /> array representation of the Initialization Vector (IV), 
    ''' within this cipher block.
    ''' </summary>
    Public ReadOnly Property IV() As Byte()
        Get
            Return (marrIV)
        End Get
    End Property

    ''' <summary>
    ''' Returns a <see cref="Byte" /> array representation of the Cipher Text, within this 
    ''' cipher block.
    ''' </summary>
    Public ReadOnly Property CipherText() As Byte()
        Get
            Return (marrCipher)
        End Get
    End Property

    ''' <summary>
    ''' Returns an XML representation of the cipher block.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="String" /> containing an XML representation of the cipher block.
    ''' </returns>
    Public Overrides Function ToString() As String

        Return (ToXML(True).OuterXml)

    End Function

    ''' <summary>
    ''' Returns an XML representation of the cipher block.
    ''' </summary>
    ''' <param name="IncludeOuterXml">
    ''' Specifies whether the returned node should include the outer/parent node.
    ''' </param>
    ''' <returns>
    ''' A <see cref="XmlNode" /> containing an XML representation of the cipher block.
    ''' </returns>
    Public Overridable Function ToXML(IncludeOuterXML As Boolean) As System.Xml.XmlNode

        Dim moXMLDoc As New System.Xml.XmlDocument()
        Dim oNode As XmlNode = Nothing
        Dim oParent As XmlNode

        ' Create the parent node.
        oParent = moXMLDoc.CreateElement("ENCRYPTEDDATA")
        moXMLDoc.AppendChild(oParent)

        ' Create the key node.
        oNode = moXMLDoc.CreateElement("SK")
        oParent.AppendChild(oNode)
        oNode.InnerText = Convert.ToBase64String(marrKey)

        ' Create the IV node.
        oNode = moXMLDoc.CreateElement("IV")
        oParent.AppendChild(oNode)
        oNode.InnerText = Convert.ToBase64String(marrIV)

        ' Create the cipher text node.
        oNode = moXMLDoc.CreateElement("CT")
        oParent.AppendChild(oNode)
        oNode.InnerText = Convert.ToBase64String(marrCipher)

        ' Return either the entire document (with outer XML) or
        ' just the root element.
        If IncludeOuterXML Then
            Return moXMLDoc
        Else
            Return moXMLDoc.DocumentElement
        End If

    End Function

End Class

End Namespace
