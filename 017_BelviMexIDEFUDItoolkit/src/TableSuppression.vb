' Keeps a collection of table entries, each with a name, an Enabled flag and a description, looked
' up by name without regard to case. The constructor seeds the generic tables. GetData saves only
' names and Enabled flags as XML, and SetData loads them back. SetData then runs the same seeding
' again, which restores descriptions and adds any generic tables the XML lacked.
Imports System.Xml
Imports BelviMex.Globalization.Conversion

Public Class TableSuppression

  ''' <summary>
  ''' Key for every lookup in TableSuppressions, compared with vbTextCompare, so "coinf" matches
  ''' "CoInf".
  ''' </summary>
  Public TableName As String = ""
  ''' <summary>
  ''' Defaults to True, so tables added by name, or appended by AddGenericTables after a load, start
  ''' enabled.
  ''' </summary>
  Public Enabled As Boolean = True
  ''' <summary>
  ''' GetData does not write this, so after SetData it is filled again only for names that
  ''' AddGenericTables knows.
  ''' </summary>
  Public Description As String

End Class

Public Class TableSuppressions

  ''' <summary>
  ''' Keeps insertion order; Item(index) and the XML from GetData both follow it.
  ''' </summary>
  Private mlstTables As New List(Of TableSuppression)

  Sub New()
    ' A new collection therefore holds the 47 generic entries, so Count is 47 before any other
    ' call.
    AddGenericTables()
  End Sub

  Private Sub AddGenericTables()
    Add("CoInf", "COMPANY INFORMATION")
    Add("DivInf", "DIVISION INFORMATION")
    Add("SiteInf", "SITE INFORMATION")
    Add("DeptInf", "DEPARTMENT INFORMATION")
    Add("EmplInf", "EMPLOYEE INFORMATION")
    Add("AreaInf", "AREA INFORMATION")
    Add("PrcsUnt", "PROCESS UNIT")
    Add("UnitTyp", "UNIT TYPE")
    Add("TestGrp", "TEST/FEATURE GROUP")
    Add("ShftGrp", "SHIFT GROUP")
    Add("ShftDat", "SHIFT DATA")
    Add("PrcsGrp", "PROCESS GROUP")
    Add("PartGrp", "PART GROUP")
    Add("MeasTyp", "MEASUREMENT TYPE")
    Add("JobGrp", "JOB GROUP")
    Add("DescGrp", "DESCRIPTOR CATEGORY")
    Add("DescDat", "Descriptor")
    Add("DefGrp", "DEFECT/DEFECTIVE CODE GROUP")
    Add("TestDat", "TESTS/FEATURES")
    Add("DefDat", "DEFECT/DEFECTIVE CODE DATA")
    Add("JobDat", "JOB DATA")
    Add("JobDsc", "JOB DESCRIPTORS")
    Add("PartDat", "Part")
    Add("JobSum", "JOB SUMMARY")
    Add("DefOpp", "DEFECT OPPORTUNITIES")
    Add("PartSn", "PART SERIAL NUMBER")
    Add("CacGrp", "CORRECTIVE ACTION CODE GROUP")
    Add("CacDat", "CORRECTIVE ACTION CODE DATA")
    Add("PrcsDat", "Process")
    Add("CtrlLim", "CONTROL LIMITS")
    Add("SpcMail", "SPC E-MAIL NOTIFICATION")
    Add("AccGrp", "ASSIGNABLE CAUSE CODE GROUP")
    Add("AccLink", "ASSIGNABLE CAUSE GROUP LINKAGE")
    Add("AccDat", "ASSIGNABLE CAUSE CODE DATA")
    Add("PartLot", "Lot")
    Add("LotSum", "LOT SUMMARY")
    Add("JobOp", "JOB OPERATION")
    Add("JobOpPrcs", "JOB OPERATION PROCESS")
    Add("JobOpLot", "JOB OPERATION LOT")
    Add("JobOpDsc", "JOB OPERATION DESCRIPTOR")
    Add("PartRev", "PART REVISION")
    Add("LimTyp", "Specification Limit Type")
    Add("SpecLim", "SPECIFICATION LIMITS")
    Add("NetInf", "NETWORK INFORMATION")
    Add("WkstInf", "WORKSTATION INFORMATION")
    Add("NccLim", "NET Content Control Limits")
    Add("DetLim", "Detection Limit")
  End Sub

  ReadOnly Property Count() As Integer
    Get
      Count = mlstTables.Count
    End Get
  End Property

  Private Function AddTable(ByVal Name As String, ByVal Description As String) As TableSuppression

    Dim objTable As New TableSuppression
    objTable.TableName = Name
    objTable.Description = Description
    AddTable = objTable
    objTable = Nothing

  End Function

  ''' <summary>
  ''' Works as an upsert. On a name match it only replaces the description and keeps the Enabled
  ''' flag. For example, Add("coinf", "X") on a fresh collection renames the CoInf description, and
  ''' Count stays 47.
  ''' </summary>
  Function Add(ByVal TableName As String, ByVal Description As String) As TableSuppression

    Dim i As Integer
    Dim objTable As TableSuppression

    For i = 0 To mlstTables.Count - 1
      objTable = CType(mlstTables.Item(i), TableSuppression)
      If StrComp(objTable.TableName, TableName, vbTextCompare) = 0 Then
        objTable.Description = Description
        Return objTable
      End If
    Next

    objTable = New TableSuppression
    objTable.TableName = TableName
    objTable.Description = Description

    mlstTables.Add(objTable)
    Return objTable

  End Function

  ''' <summary>
  ''' On a name match the passed object is not stored and the existing entry is returned, so callers
  ''' must use the returned object.
  ''' </summary>
  Function Add(ByVal TableSuppression As TableSuppression) As TableSuppression

    Dim i As Integer
    Dim objTable As TableSuppression

    For i = 0 To mlstTables.Count - 1
      objTable = CType(mlstTables.Item(i), TableSuppression)
      If StrComp(objTable.TableName, TableSuppression.TableName, vbTextCompare) = 0 Then
        Return objTable
      End If
    Next

    mlstTables.Add(TableSuppression)
    Return TableSuppression

  End Function

  Function Item(ByVal TableName As String) As TableSuppression

    Dim i As Integer
    Dim objTable As TableSuppression

    For i = 0 To mlstTables.Count - 1
      objTable = CType(mlstTables.Item(i), TableSuppression)
      If StrComp(objTable.TableName, TableName, vbTextCompare) = 0 Then
        Return objTable
      End If
    Next

    Return Nothing

  End Function

  ''' <summary>
  ''' Returns Nothing instead of throwing when the index is out of range; with 47 entries, Item(47)
  ''' gives Nothing.
  ''' </summary>
  Function Item(ByVal index As Integer) As TableSuppression

    If index < 0 Or index > mlstTables.Count - 1 Then
      Return Nothing
    End If

    Return CType(mlstTables.Item(index), TableSuppression)

  End Function

  ''' <summary>
  ''' Removes only the first entry that matches the name, and returns False when none matches.
  ''' </summary>
  Function Remove(ByVal TableName As String) As Boolean

    Dim i As Integer
    Dim objTable As TableSuppression

    For i = 0 To mlstTables.Count - 1
      objTable = CType(mlstTables.Item(i), TableSuppression)
      If StrComp(objTable.TableName, TableName, vbTextCompare) = 0 Then
        mlstTables.RemoveAt(i)
        Return True
      End If
    Next

    Return False

  End Function

  Function Remove(ByVal index As Integer) As Boolean

    If index < 0 Or index > mlstTables.Count - 1 Then
      Return False
    End If

    mlstTables.RemoveAt(index)
    Return True

  End Function

  ''' <summary>
  ''' Builds a string such as &lt;UDITables&gt;&lt;Table Name="CoInf"
  ''' Enabled="..."/&gt;&lt;/UDITables&gt;, where the Enabled text comes from Booleans.Bool. The
  ''' root element is never attached to the document, but OuterXml still renders it.
  ''' </summary>
  Function GetData() As String

    Dim i As Integer
    Dim xmlXML As New XmlDocument
    Dim xmlRoot As XmlNode = xmlXML.CreateElement("UDITables")
    Dim xmlTable As XmlNode
    Dim objTable As TableSuppression
    For i = 0 To mlstTables.Count - 1
      objTable = CType(mlstTables.Item(i), TableSuppression)
      xmlTable = xmlXML.CreateElement("Table")
      ' The attributes must exist before the Attributes("Name") indexer below can find them and
      ' take values.
      xmlTable.Attributes.Append(xmlXML.CreateAttribute("Name"))
      xmlTable.Attributes.Append(xmlXML.CreateAttribute("Enabled"))
      xmlTable.Attributes("Name").Value = objTable.TableName
      xmlTable.Attributes("Enabled").Value = Booleans.Bool(objTable.Enabled)
      xmlRoot.AppendChild(xmlTable)
    Next
    xmlXML = Nothing

    Return xmlRoot.OuterXml()

  End Function

  ''' <summary>
  ''' Returns True on success. Any exception during parsing or reading attributes is caught and
  ''' reported as False.
  ''' </summary>
  Function SetData(ByVal value As String) As Boolean

    Dim xmlXML As New XmlDocument
    Dim xmlChild As XmlNode, xmlRoot As XmlNode
    Dim objTable As TableSuppression
    Try
      xmlXML.LoadXml(value)
      xmlRoot = xmlXML.SelectSingleNode("UDITables")
      ' Clearing after LoadXml means that text which fails to parse returns False and leaves the
      ' list unchanged.
      mlstTables.Clear()
      For Each xmlChild In xmlRoot.ChildNodes
        objTable = New TableSuppression
        objTable.TableName = xmlChild.Attributes("Name").Value
        objTable.Enabled = Booleans.Bool(xmlChild.Attributes("Enabled").Value)
        mlstTables.Add(objTable)
      Next xmlChild

      ' Because Add by name updates entries that already exist, this restores the descriptions of
      ' loaded tables without changing their Enabled flags. It also appends generic tables missing
      ' from the XML as enabled.
      AddGenericTables()
      Return True
    Catch ex As Exception
      Return False
    Finally
      xmlXML = Nothing
    End Try

  End Function

End Class
