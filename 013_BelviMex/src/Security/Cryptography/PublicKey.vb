Option Strict On
Option Explicit On 

Imports System.Security.Cryptography
Imports System.Xml

Namespace Security.Cryptography


''' <summary>
''' Represents an RSA Public Key containing the 
''' Exponent and Modulus composing the key.
''' </summary>
Public Class PublicKey

    Private mstrModulus As String
    Private mstrExponent As String

    ''' <summary>
    ''' Instantiates a new instance of the <see cref="PublicKey" /> class from the 
    ''' specified XML block.
    ''' </summary>
    ''' <param name="XMLBlock">
    ''' A <see cref="String" /> containing a valid (<see cref="PublicKey.ToString" />) XML block.
    ''' </param>
    Public Sub New(XMLBlock As String)

        Try

            ' Set the defaults.
            mstrModulus = Modulus
            mstrExponent = Exponent

            ' Attempt to load the key from a provided XML string.
            Dim moXmlDoc As New XmlDocument()
            moXmlDoc.XmlResolver = Nothing
            moXmlDoc.LoadXml(XMLBlock)
            mstrModulus = moXmlDoc.SelectSingleNode("//Modulus").InnerText
            mstrExponent = moXmlDoc.SelectSingleNode("//Exponent").InnerText

        Catch ex As Exception
            Throw New ArgumentException("XMLBlock")
        End Try

    End Sub

    ''' <summary>
    ''' Instantiates a new instance of the <see cref="PublicKey" /> class using 
    ''' the specified <see cref="RSAParameters" /> object.
    ''' </summary>
    ''' <param name="Parameters">
    ''' A <see cref="RSAParameters" /> instance containing the key's parameters.
    ''' </param>
    Public Sub New(Parameters As RSAParameters)

        mstrModulus = Convert.ToBase64String(Parameters.Modulus)
        mstrExponent = Convert.ToBase64String(Parameters.Exponent)

    End Sub

    ''' <summary>
    ''' Instantiates a new instance of the <see cref="PublicKey" /> class using 
    ''' the specified Modulus and Exponent <see cref="Byte" /> arrays.
    ''' </summary>
    ''' <param name="Modulus">
    ''' A <see cref="Byte" /> array containing the key's Modulus value.
    ''' </param>
    ''' <param name="Exponent">
    ''' A <see cref="Byte" /> array containing the key's Exponent value.
    ''' </param>
    Public Sub New(Modulus() As Byte, Exponent() As Byte)

        mstrModulus = Convert.ToBase64String(Modulus)
        mstrExponent = Convert.ToBase64String(Exponent)

    End Sub

    ''' <summary>
    ''' Instantiates a new instance of the <see cref="PublicKey" /> class using 
    ''' the specified Modulus and Exponent (base64) strings.
    ''' </summary>
    ''' <param name="Modulus">
    ''' A <see cref="String" /> containing the key's Modulus value.
    ''' </param>
    ''' <param name="Exponent">
    ''' A <see cref="String" /> containing the key's Exponent value.
    ''' </param>
    Public Sub New(Modulus As String, Exponent As String)

        mstrModulus = Modulus
        mstrExponent = Exponent

    End Sub

    ''' <summary>
    ''' Returns the Modulus value for this public key as a base-64 string.
    ''' </summary>
    Public ReadOnly Property Modulus() As String
        Get
            Return mstrModulus
        End Get
    End Property

    ''' <summary>
    ''' Returns the Modulus value for this public key as a Byte array.
    ''' </summary>
    Public ReadOnly Property ModulusValue() As Byte()
        Get
            Return Convert.FromBase64String(mstrModulus)
        End Get
    End Property

    ''' <summary>
    ''' Returns the Exponent value for this public key as a Byte array.
    ''' </summary>
    Public ReadOnly Property ExponentValue() As Byte()
        Get
            Return Convert.FromBase64String(mstrExponent)
        End Get
    End Property

    ''' <summary>
    ''' Returns the Exponent value for this public key as a base-64 string.
    ''' </summary>
    Public ReadOnly Property Exponent() As String
        Get
            Return mstrExponent
        End Get
    End Property

    ''' <summary>
    ''' Returns an XML representation of the public key.
    ''' </summary>
    ''' <param name="IncludeOuterXML">
    ''' Specifies whether the returned node should include the outer/parent node.
    ''' </param>
    ''' <returns>
    ''' A <see cref="XmlNode" /> containing an XML representation of the public key.
    ''' </returns>
    Public Function ToXML(IncludeOuterXML As Boolean) As XmlNode

        Dim moXMLDoc As New System.Xml.XmlDocument()
        Dim oNode As XmlNode = Nothing
        Dim oParent As XmlNode

        ' Create the parent node.
        oParent = moXMLDoc.CreateElement("RSAKeyValue")
        moXMLDoc.AppendChild(oParent)

        ' Create the modulus node.
        oNode = moXMLDoc.CreateElement("Modulus")
        oParent.AppendChild(oNode)
        oNode.InnerText = mstrModulus

        ' Create the exponent node.
        oNode = moXMLDoc.CreateElement("Exponent")
        oParent.AppendChild(oNode)
        oNode.InnerText = mstrExponent

        ' Return either the entire document (with outer XML) or
        ' just the root element.
        If IncludeOuterXML Then
            Return moXMLDoc
        Else
            Return moXMLDoc.DocumentElement
        End If

    End Function

    ''' <summary>
    ''' Returns an XML representation of the public key.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="String" /> containing an XML representation of the public key.
    ''' </returns>
    Public Overrides Function ToString() As String

        Return (ToXML(True).OuterXml)

    End Function

End Class

End Namespace
