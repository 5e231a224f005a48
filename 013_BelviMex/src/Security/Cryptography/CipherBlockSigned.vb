Option Strict On
Option Explicit On 

Imports System.Xml

Namespace Security.Cryptography

''' <summary>
''' Represents a cryptographic block containing the encrypted data
''' <see cref="IV" />, and <see cref="Key" />, as well as the signing
''' information <see cref="Signature" /> and <see cref="SigningPublicKey" />,
''' and provides methods for de/serialization.
''' </summary>
Public Class CipherBlockSigned
    Inherits CipherBlock

    Private moSigningPublicKey As PublicKey
    Private marrSignature() As Byte

    ''' <summary>
    ''' Instantiates a new instance of the <see cref="CipherBlockSigned" /> class using 
    ''' the specified cipher block, and digital signature.
    ''' </summary>
    Public Sub New(Cipher As Security.Cryptography.CipherBlock, _
                   SigningPublicKey As PublicKey, _
                   Signature() As Byte)

        MyBase.New(Cipher.Key, Cipher.IV, Cipher.CipherText)
        moSigningPublicKey = SigningPublicKey
        marrSignature = Signature

    End Sub

    ''' <summary>
    ''' Instantiates a new instance of the <see cref="CipherBlockSigned" /> class using 
    ''' the specified Key, Initialization Vector (IV), Cipher Text, Signing Public Key, 
    ''' and digital Signature.
    ''' </summary>
    Public Sub New(Key() As Byte, _
                   IV() As Byte, _
                   CipherText() As Byte, _
                   SigningPublicKey As PublicKey, _
                   Signature() As Byte)

        MyBase.New(Key, IV, CipherText)
        moSigningPublicKey = SigningPublicKey
        marrSignature = Signature

    End Sub

    ''' <summary>
    ''' Instantiates a new instance of the <see cref="CipherBlockSigned" /> class from the 
    ''' specified XML block.
    ''' </summary>
    ''' <param name="CipherBlockSignedText">
    ''' A <see cref="String" /> containing a valid XML representation of the object (e.g. 
    ''' from <see cref="ToXML" />)
    ''' </param>
    Public Sub New(CipherBlockSignedText As String)

        MyBase.New(CipherBlockSignedText)

        Try

            Dim moXMLDoc As New System.Xml.XmlDocument()
            Dim mstrNodeSigningPublicKey As String
            Dim mstrNodeSignature As String

            ' Load the cipher block text.
            moXMLDoc.XmlResolver = Nothing
            moXMLDoc.LoadXml(CipherBlockSignedText)

            ' Read the signing public key and signature.
            mstrNodeSigningPublicKey = moXMLDoc.SelectSingleNode("//SPK").InnerXml
            moSigningPublicKey = New PublicKey(mstrNodeSigningPublicKey)
            mstrNodeSignature = moXMLDoc.SelectSingleNode("//S").InnerText
            marrSignature = Convert.FromBase64String(mstrNodeSignature)

        Catch ex As Exception
            Throw New ArgumentException("CipherBlockSignedText")
        End Try

    End Sub

    ''' <summary>
    ''' Returns (copy of) encrypted data contained within this cipher block,
    ''' without digital signature information.
    ''' </summary>
    Public ReadOnly Property InnerCipherBlock() As CipherBlock
        Get
            Return (New CipherBlock(Me.Key, Me.IV, Me.CipherText))
        End Get
    End Property

    ''' <summary>
    ''' Returns the signer's public key associated with this cipher block.
    ''' </summary>
    Public ReadOnly Property SigningPublicKey() As PublicKey
        Get
            Return (moSigningPublicKey)
        End Get
    End Property

    ''' <summary>
    ''' Returns a <see cref="Byte" /> array representation of the digital Signature, 
    ''' within this cipher block.
    ''' </summary>
    Public ReadOnly Property Signature() As Byte()
        Get
            Return (marrSignature)
        End Get
    End Property

    ''' <summary>
    ''' Returns an XML representation of the signed cipher block.
    ''' </summary>
    ''' <param name="IncludeOuterXml">
    ''' Specifies whether the returned node should include the outer/parent node.
    ''' </param>
    ''' <returns>
    ''' A <see cref="XmlNode" /> containing an XML representation of the cipher block.
    ''' </returns>
    Public Overrides Function ToXML(IncludeOuterXML As Boolean) As System.Xml.XmlNode

        Dim moXMLDoc As New System.Xml.XmlDocument()
        Dim oNode As XmlNode = Nothing
        Dim oParent As XmlNode

        ' Create the parent node.
        oParent = moXMLDoc.CreateElement("SIGNEDENCRYPTEDDATA")
        moXMLDoc.AppendChild(oParent)

        ' Create the key node.
        oNode = moXMLDoc.CreateElement("SK")
        oParent.AppendChild(oNode)
        oNode.InnerText = Convert.ToBase64String(Me.Key)

        ' Create the IV node.
        oNode = moXMLDoc.CreateElement("IV")
        oParent.AppendChild(oNode)
        oNode.InnerText = Convert.ToBase64String(Me.IV)

        ' Create the cipher text node.
        oNode = moXMLDoc.CreateElement("CT")
        oParent.AppendChild(oNode)
        oNode.InnerText = Convert.ToBase64String(Me.CipherText)

        ' Create the signing public node.
        oNode = moXMLDoc.CreateElement("SPK")
        oParent.AppendChild(oNode)
        oNode.InnerXml = moSigningPublicKey.ToXML(True).OuterXml

        ' Create the signature node.
        oNode = moXMLDoc.CreateElement("S")
        oParent.AppendChild(oNode)
        oNode.InnerText = Convert.ToBase64String(marrSignature)

        ' Return either the entire document (with outer XML) or
        ' just the root element.
        If IncludeOuterXML Then
            Return moXMLDoc
        Else
            Return moXMLDoc.DocumentElement
        End If

    End Function

    ''' <summary>
    ''' Returns an XML representation of the signed cipher block.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="String" /> containing an XML representation of the signed cipher block.
    ''' </returns>
    Public Overrides Function ToString() As String

        ' Just return the outer XML containing the complete CipherBlockSigned plus the 
        ' nested CipherBlock / SignerPublicKey
        Return (ToXML(True).OuterXml)

    End Function

End Class

End Namespace
