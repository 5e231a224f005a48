Imports System
Imports System.Globalization
Imports System.Xml

''' <summary>
''' Writers build single-value elements, and readers pull a value back by XPath. Each reader returns
''' a fixed default instead of throwing, so missing or malformed elements load as 0, False, "" or
''' the default date.
''' </summary>
Friend Module XMLSupport
#Region "Create Procedures -------------------------------------------------------------------------------------------"
    Public Function GetProcessingInstruction(ByVal Document As XmlDocument) As XmlNode
        Dim NewInstruction As XmlProcessingInstruction
        NewInstruction = Document.CreateProcessingInstruction("xml", "version=""1.0"" encoding=""utf-8""")
        Return NewInstruction
    End Function

    Public Function GetStringNode(ByVal Document As XmlDocument, ByVal Name As String, ByVal Value As String) As XmlNode
        Dim NewNode As XmlElement
        NewNode = Document.CreateElement(Name)
        ' The nested Ifs stop a null Value from being dereferenced. Both null and empty leave an
        ' empty element, which ReadStringNode reads back as "".
        If Value IsNot Nothing Then If Value.Length > 0 Then NewNode.InnerText = Value
        Return NewNode
    End Function

    ''' <summary>
    ''' A Double passed under the string-node name is written through GetDoubleNode, so it gets the
    ''' same invariant formatting.
    ''' </summary>
    Public Function GetStringNode(ByVal Document As XmlDocument, ByVal Name As String, ByVal Value As Double) As XmlNode
        Return GetDoubleNode(Document, Name, Value)
    End Function

    Public Function GetIntegerNode(ByVal Document As XmlDocument, ByVal Name As String, ByVal Value As Integer) As XmlNode
        Dim NewNode As XmlElement
        NewNode = Document.CreateElement(Name)
        NewNode.InnerText = Value.ToString
        Return NewNode
    End Function

    Public Function GetBooleanNode(ByVal Document As XmlDocument, ByVal Name As String, ByVal Value As Boolean) As XmlNode
        Dim NewNode As XmlElement
        NewNode = Document.CreateElement(Name)
        ' The culture argument has no effect on the output, which is always "True" or "False";
        ' ReadBooleanNode parses both forms.
        NewNode.InnerText = Value.ToString(CultureInfo.InstalledUICulture)
        Return NewNode
    End Function

    Public Function GetDoubleNode(ByVal Document As XmlDocument, ByVal Name As String, ByVal Value As Double) As XmlNode
        Dim NewNode As XmlElement
        NewNode = Document.CreateElement(Name)
        ' With invariant formatting, 1.5 is written as "1.5" even on systems that use a comma
        ' decimal separator. ReadDoubleNode parses with the same culture, so the value
        ' round-trips.
        NewNode.InnerText = Value.ToString(CultureInfo.InvariantCulture)
        Return NewNode
    End Function

    ''' <summary>
    ''' The fields are formatted as they are, with no time-zone conversion, so the caller must pass
    ''' a UTC value; fractional seconds are dropped.
    ''' </summary>
    Public Function GetDateNode_Zulu(ByVal Document As XmlDocument, ByVal Name As String, ByVal UTCTime As DateTime) As XmlNode
        Dim NewNode As XmlElement
        NewNode = Document.CreateElement(Name)
        ' DateTime.MinValue, or any value not above it, is written as an empty element.
        ' ReadDateNode fails to parse that and returns its default date.
        If UTCTime > DateTime.MinValue Then
            NewNode.InnerText = UTCTime.Year.ToString("0000") & "-" & UTCTime.Month.ToString("00") & "-" & UTCTime.Day.ToString("00") & _
                "T" & UTCTime.Hour.ToString("00") & ":" & UTCTime.Minute.ToString("00") & ":" & UTCTime.Second.ToString("00") & "Z"
        Else
            NewNode.InnerText = ""
        End If
        Return NewNode
    End Function
#End Region

#Region "Read Procedures ---------------------------------------------------------------------------------------------"
    Public Function ReadStringNode(ByVal Node As XmlNode, ByVal XPath As String) As String
        Try
            If Node Is Nothing Then
                Return ""
            End If

            Return Node.SelectSingleNode(XPath).InnerText
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function ReadIntegerNode(ByVal Node As XmlNode, ByVal XPath As String) As Integer
        Try
            If Node Is Nothing Then
                Return 0
            End If

            ' CInt parses with the current culture and rounds fractional text, and any text it
            ' cannot convert makes the function return 0.
            Return CInt(Node.SelectSingleNode(XPath).InnerText)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function ReadBooleanNode(ByVal Node As XmlNode, ByVal XPath As String) As Boolean
        Try
            If Node Is Nothing Then
                Return False
            End If

            ' Convert.ToBoolean accepts only "True" or "False", in any letter case, with
            ' surrounding white space allowed; anything else throws, and the function returns
            ' False.
            Return Convert.ToBoolean(Node.SelectSingleNode(XPath).InnerText, CultureInfo.InstalledUICulture)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function ReadDoubleNode(ByVal Node As XmlNode, ByVal XPath As String) As Double
        Try
            If Node Is Nothing Then
                Return 0
            End If

            ' Parsing with the invariant culture matches GetDoubleNode, so "1.5" reads as 1.5
            ' whatever the local settings are.
            Return Convert.ToDouble(Node.SelectSingleNode(XPath).InnerText, CultureInfo.InvariantCulture)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Function ReadDateNode(ByVal Node As XmlNode, ByVal XPath As String) As DateTime
        Try
            If Node Is Nothing Then
                Return New DateTime(621355968000000000) 'return the default date object
            End If

            ' CDate parses with the current culture, and the result is converted with
            ' ToUniversalTime. Empty or unparseable text falls through to the catch and returns
            ' the default date.
            Return CDate(Node.SelectSingleNode(XPath).InnerText).ToUniversalTime
        Catch ex As Exception
            Return New DateTime(621355968000000000) 'return the default date object
        End Try
    End Function
#End Region
End Module
