Option Explicit On
Option Strict On

Imports System.Xml

Imports BelviMex
Imports BelviMex.IDEF.Toolkit.XMLSupport

Namespace EmployeeSecurity

    ''' <summary>
    ''' A <see cref="SecurityInformation" /> class that corresponds to the
    ''' command line options in the employee security application.
    ''' </summary>
    ''' 
    Public Class SecurityInformation

#Region " Declarations "

        Public Epid As String = ""                                              ' employee identifier in the system

        Public Code As String = ""                                              ' applications use to validate an employee

        Public Pwd As String = ""                                            ' applications uses or obfuscates, a password is always stored encrypted.

        Public ChangeTimeUTC As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)  ' time when the password was last changed

        Public AccessTimeUTC As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)  ' time when the employee was last successfully validated

        Public Role As String = ""

        Public RetryCount As Integer = 0

        Public RetryTimeUTC As DateTime = New DateTime(1970, 12, 1, 0, 0, 0)    ' time at which a failed login attempt was made

        Public LockTimeUTC As DateTime = New DateTime(1970, 12, 1, 0, 0, 0)     ' time at which the applications was locked down

        Public Language As String = ""

        Public TempAccess As DateTime = New DateTime(1970, 1, 1, 0, 0, 0)

        Private mstrUser As String = ""

        Private mdatCrtm As DateTime = DateSerial(1970, 1, 1)

        Private mdatEdtm As DateTime = DateSerial(1970, 1, 1)

#End Region ' Declarations

#Region " Construction "

        ''' <summary>
        ''' Creates a new instance of the <see cref="SecurityInformation"/> class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        '''     Reinitializes this instance so it may be used again.
        ''' </summary>
        Public Sub Clear()
            Epid = ""
            Code = ""
            Pwd = ""
            ChangeTimeUTC = New DateTime(1970, 1, 1, 0, 0, 0)     ' time when the password was last changed
            AccessTimeUTC = New DateTime(1970, 1, 1, 0, 0, 0)     ' time when the employee was last successfully validated
            Role = ""
            RetryCount = 0
            RetryTimeUTC = New DateTime(1970, 1, 1, 0, 0, 0)      ' time at which a failed login attempt was made
            LockTimeUTC = New DateTime(1969, 1, 1, 12, 59, 59)    ' time at which the applications was locked down
            Language = ""
            TempAccess = New DateTime(1970, 1, 1, 0, 0, 0)        ' by default this is empty as well so it can be ignored
            mstrUser = ""
            mdatCrtm = DateSerial(1970, 1, 1)
            mdatEdtm = DateSerial(1970, 1, 1)
        End Sub

#End Region ' Construction

#Region " Serialization "

        ''' <summary>
        '''     Serializes this instance to an XML file.
        ''' </summary>
        ''' <param name="File"> The name of the file to which this instance should be saved. </param>
        Public Sub SaveXMLFile(ByVal File As String)
            Dim doc As XmlDocument = New XmlDocument

            ' The processing instruction is appended first so it precedes the IDEF element in the
            ' output.
            doc.AppendChild(GetProcessingInstruction(doc))
            doc.AppendChild(GetIDEFNode(doc))

            doc.Save(File)
        End Sub

        ''' <summary>
        '''     Serializes this instance to an XML string.
        ''' </summary>
        ''' <returns> The XML encoded string containing this instance. </returns>
        Public Function GetXMLString() As String
            Dim doc As XmlDocument = New XmlDocument

            doc.AppendChild(GetProcessingInstruction(doc))
            doc.AppendChild(GetIDEFNode(doc))

            ' The string holds the same content as the file written by SaveXMLFile, including the
            ' processing instruction.
            Return doc.InnerXml
        End Function

        Public Property User As String
            Get
                Return mstrUser
            End Get
            Set(ByVal value As String)
                mstrUser = value
            End Set
        End Property

        ''' <summary>
        ''' Crtm is set by Clear, by loading from XML and by a reader that fills it from the database.
        ''' </summary>
        Public Property Crtm As DateTime
            Get
                Return mdatCrtm
            End Get
            Set(ByVal value As DateTime)
                mdatCrtm = value
            End Set
        End Property

        ''' <summary>
        ''' Edtm is set like Crtm.
        ''' </summary>
        Public Property Edtm As DateTime
            Get
                Return mdatEdtm
            End Get
            Set(ByVal value As DateTime)
                mdatEdtm = value
            End Set
        End Property

        Private Function GetIDEFNode(ByVal Document As XmlDocument) As XmlNode
            Dim eleIDEF As XmlElement = Document.CreateElement("IDEF")

            ' Version and Type are written for readers of the file, but LoadObjectModel never
            ' checks them.
            eleIDEF.SetAttribute("Version", "1.0")
            eleIDEF.SetAttribute("Type", "EmployeeSecurity")
            eleIDEF.SetAttribute("User", mstrUser)
            ' ToLocalTime treats the Unspecified kind from DateSerial as UTC. The 1970-01-01
            ' default therefore shifts by the local offset before formatting.
            eleIDEF.SetAttribute("Crtm", Globalization.Conversion.Dates.UTC(mdatCrtm.ToLocalTime))
            eleIDEF.SetAttribute("Edtm", Globalization.Conversion.Dates.UTC(mdatEdtm.ToLocalTime))

            ' LoadObjectModel finds each child by name, so this order only affects how the output
            ' looks.
            eleIDEF.AppendChild(GetStringNode(Document, "Epid", Epid))
            eleIDEF.AppendChild(GetStringNode(Document, "Code", Code))
            eleIDEF.AppendChild(GetStringNode(Document, "Pwd", Pwd))
            eleIDEF.AppendChild(GetDateNode_Zulu(Document, "ChangeTime", ChangeTimeUTC))
            eleIDEF.AppendChild(GetDateNode_Zulu(Document, "AccessTime", AccessTimeUTC))
            eleIDEF.AppendChild(GetStringNode(Document, "Role", Role))
            eleIDEF.AppendChild(GetIntegerNode(Document, "RetryCount", RetryCount))
            eleIDEF.AppendChild(GetDateNode_Zulu(Document, "RetryTime", RetryTimeUTC))
            eleIDEF.AppendChild(GetDateNode_Zulu(Document, "LockTime", LockTimeUTC))

            ' An empty Language produces no element at all.
            If Me.Language.Length <> 0 Then
                eleIDEF.AppendChild(GetStringNode(Document, "Language", Language))
            End If

            ' Only dates after 1 January 1980 are written. The 1970 default is left out, and so is
            ' any earlier value such as 1975.
            If TempAccess > New DateTime(1980, 1, 1, 0, 0, 0) Then
                eleIDEF.AppendChild(GetDateNode_Zulu(Document, "TempAccess", TempAccess))
            End If

            Return eleIDEF
        End Function

#End Region ' Serialization

#Region " Deserialization "

        ''' <summary>
        '''     Deserializes an XML string to this instance.
        ''' </summary>
        ''' <param name="XML">
        '''     The XML encoded string from which this instance should be loaded.
        ''' </param>
        Public Sub LoadXMLString(ByVal XML As String)
            Dim doc As XmlDocument = New XmlDocument
            ' With no resolver, the parser never fetches external DTDs or entities named in the
            ' document.
            doc.XmlResolver = Nothing
            doc.LoadXml(XML)
            LoadObjectModel(doc)
        End Sub

        ''' <summary>
        '''     Deserializes an XML file.
        ''' </summary>
        ''' <param name="File">
        '''     The name of the XML file from which this instance should be loaded.
        ''' </param>
        Public Sub LoadXMLFile(ByVal File As String)
            Dim doc As XmlDocument = New XmlDocument
            ' As in LoadXMLString, no external DTDs or entities are fetched while the file is
            ' parsed.
            doc.XmlResolver = Nothing
            doc.Load(File)
            LoadObjectModel(doc)
        End Sub

        Private Sub LoadObjectModel(ByVal Document As XmlDocument)
            ' The root element must be named IDEF. If it is not, rootNode is Nothing and the
            ' attribute reads below throw a NullReferenceException.
            Dim rootNode As XmlNode = Document.SelectSingleNode("IDEF")

            ' Starting from the defaults means a missing User, Crtm or Edtm attribute leaves its
            ' 1970 value rather than one from an earlier load.
            Me.Clear()
            mstrUser = ""
            mdatCrtm = DateSerial(1970, 1, 1)
            mdatEdtm = DateSerial(1970, 1, 1)

            If rootNode.Attributes("User") IsNot Nothing Then
                mstrUser = rootNode.Attributes("User").Value
            End If
            If rootNode.Attributes("Crtm") IsNot Nothing Then
                ' Crtm is formatted from local time on save and turned back with ToUniversalTime
                ' here. The field stays in UTC across a round trip.
                mdatCrtm = Globalization.Conversion.Dates.UTC(rootNode.Attributes("Crtm").Value).ToUniversalTime
            End If
            If rootNode.Attributes("Edtm") IsNot Nothing Then
                mdatEdtm = Globalization.Conversion.Dates.UTC(rootNode.Attributes("Edtm").Value).ToUniversalTime
            End If
            Epid = ReadStringNode(rootNode, "Epid")
            Code = ReadStringNode(rootNode, "Code")
            Pwd = ReadStringNode(rootNode, "Pwd")
            ChangeTimeUTC = ReadDateNode(rootNode, "ChangeTime")
            AccessTimeUTC = ReadDateNode(rootNode, "AccessTime")
            Role = ReadStringNode(rootNode, "Role")
            RetryCount = ReadIntegerNode(rootNode, "RetryCount")
            RetryTimeUTC = ReadDateNode(rootNode, "RetryTime")
            LockTimeUTC = ReadDateNode(rootNode, "LockTime")
            Language = ReadStringNode(rootNode, "Language")
            TempAccess = ReadDateNode(rootNode, "TempAccess")
        End Sub

#End Region ' Deserialization

    End Class

End Namespace
