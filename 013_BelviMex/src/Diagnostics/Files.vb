' Keeps an ordered list of File entries in a Visual Basic Collection and reports the ones whose
' expected and actual attributes disagree. Add fills only the expected side of a new File, so the
' actual side must be set on the entries before GetAllFileDetailsXML gives useful results. That
' method selects the actual side of each problem file, and the File keeps that selection
' afterward.
Imports System.Collections.Generic
Imports System.Xml

Namespace Diagnostics
Public Class Files
    Implements IEnumerable
#Region "Fields"
    ''' <summary>
    ''' Collection indexes from 1, so Item(1) is the first file.
    ''' </summary>
    Private mCol As New Collection
#End Region

#Region "Constructors"
    Friend Sub New()
    End Sub
#End Region

    Friend Sub Clear()
        ' Replaces the collection instead of emptying it, so an enumerator taken earlier still
        ' walks the old list.
        mCol = New Collection()
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal Index As Integer) As File
        Get
            Return CType(mCol(Index), File)
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.GetEnumerator()
    End Function

    Friend Sub Insert(ByVal oFile As File)
        mCol.Add(oFile)
    End Sub


    ''' <summary>
    ''' Preserved for backwards compatibility
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="Path"></param>
    ''' <param name="Version"></param>
    ''' <param name="Size"></param>
    ''' <param name="Created"></param>
    ''' <param name="Modified"></param>
    ''' <remarks></remarks>
    Friend Sub Add(ByVal Name As String, _
                   ByVal Path As String, _
                   ByVal Version As String, _
                   ByVal Size As Integer, _
                   ByVal Created As Date, _
                   ByVal Modified As Date, _
                   Optional ByVal MaxDateDifference As Integer = 0)
        Dim oFile As New File
        oFile.MaxDateDifference = MaxDateDifference
        ' Must come before the value assignments so they land in the expected-side fields.
        ' MaxDateDifference does not depend on side.
        oFile.Representation = File.FileRepresentationTypeConstants.frtc_Expected
        oFile.Name = Name
        oFile.Path = Path
        oFile.Version = Version
        oFile.Size = Size
        oFile.CreatedOn = Created
        oFile.ModifiedOn = Modified

        mCol.Add(oFile)
    End Sub

    ''' <summary>
    ''' Returns all files in collection requiring attention
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAllFileDetailsXML() As String
        Dim lobjDocument As New XmlDocument
        Dim lxmlnFileDetails As XmlNode = lobjDocument.CreateElement("FileDetails")
        lobjDocument.AppendChild(lxmlnFileDetails)
        Dim lobjFile As File
        For Each lobjFile In mCol
            ' HasProblem() runs apc_Any, so a missing local file on its own does not get a file
            ' reported.
            If lobjFile.HasProblem() Then
                ' Switched so the error node shows the actual values; the change stays on the File
                ' after this call.
                lobjFile.Representation = File.FileRepresentationTypeConstants.frtc_Actual
                lxmlnFileDetails.AppendChild(lobjFile.GetXMLErrorInfoNode(lobjDocument))
            End If
        Next
        ' An empty collection, or one with no problem files, returns just "<FileDetails />".
        Return lobjDocument.OuterXml
    End Function
End Class
End Namespace
