Imports System.Xml
Namespace TextFile
''' <summary>
''' These helpers repeat the XML create and read steps that TextFile uses, inside the TextFile
''' namespace.
''' </summary>
Friend Module XMLProcedures
    Public Function GetProcessingInstruction(ByVal Document As XmlDocument) As XmlNode
        Dim NewInstruction As XmlProcessingInstruction
        NewInstruction = Document.CreateProcessingInstruction("xml", "version=""1.0"" encoding=""utf-8""")
        Return NewInstruction
    End Function

    Public Function GetStringNode(ByVal Document As XmlDocument, ByVal Name As String, ByVal Value As String)
        Dim NewNode As XmlElement
        NewNode = Document.CreateElement(Name)
        ' Len returns 0 for both Nothing and an empty string, and a nonzero length converts to
        ' True, so only text that is not empty is written.
        If Len(Value) Then NewNode.InnerText = Value
        Return NewNode
    End Function

    ''' <summary>
    ''' Any failure, including a null node or a missing element, is caught and turns into an empty
    ''' string.
    ''' </summary>
    Public Function ReadStringNode(ByVal Node As XmlNode, ByVal XPath As String) As String
        Try
            ReadStringNode = Node.SelectSingleNode(XPath).InnerText
        Catch ex As Exception
            ReadStringNode = ""
        End Try
    End Function
End Module
End Namespace
