Imports System.Xml
Imports System.Management
Imports System.Net.NetworkInformation

Namespace Diagnostics
    ''' <summary>
    ''' The network adapters of a machine, kept the same way as DiskRecords: IDs joined with ":",
    ''' serialised as a MACS element of MAC elements with the hash and checksum as attributes.
    ''' </summary>
    Friend Class NICRecords
        ''' <summary>
        ''' Holds NICRecord objects in the order they were added. ID, Hash and GetData all follow
        ''' this order, so the same adapters added in another order give a different ID and hash.
        ''' </summary>
        Private mcolNICs As Collection
        Friend Sub New()
            ' Creates the collection, since every other member assumes it exists.
            Clear()
        End Sub
        Friend Sub Clear()
            ' Clear swaps in a new collection, while Load, SetData and the ID setter empty the
            ' existing one.
            mcolNICs = New Collection
        End Sub
        Friend Property ID() As String
            Get
                Dim objNIC As NICRecord
                ' Joins the MACIDs with ":" and upper-cases the result, so MACIDs 00aa11 and
                ' 00BB22 give "00AA11:00BB22"; an empty list gives an empty string.
                ID = ""
                For Each objNIC In mcolNICs
                    If ID <> "" Then ID = ID & ":"
                    ID = ID & objNIC.MACID
                Next
                ID = ID.ToUpper
            End Get
            Set(ByVal Value As String)
                Dim objNIC As NICRecord
                mcolNICs.Clear()
                ' Stored IDs keep the case they were given; only the getter upper-cases. Splitting
                ' an empty Value still yields one record with an empty MACID.
                For Each strNIC As String In Split(Value, ":")
                    objNIC = New NICRecord
                    objNIC.MACID = strNIC
                    mcolNICs.Add(objNIC)
                Next
            End Set
        End Property
        Friend ReadOnly Property Hash() As String
            Get
                ' Recomputed from ID on every read, so it reflects the current list; Checksum is
                ' in turn derived from this hash.
                Hash = New Identity().Hash(ID)
            End Get
        End Property
        Friend ReadOnly Property Checksum() As Integer
            Get
                Checksum = New Identity().CheckSum(Hash)
            End Get
        End Property
        ''' <summary>
        ''' MatchCount starts at 0 as the function's implicit return value and gains one for each
        ''' listed ID that Item finds. Duplicates in the argument count each time, so "AA:BB:AA"
        ''' against a list holding only AA gives 2.
        ''' </summary>
        Friend Function MatchCount(ByVal MACIDs As String) As Integer
            For Each strNIC As String In Split(MACIDs, ":")
                If Not Me.Item(strNIC) Is Nothing Then MatchCount += 1
            Next
        End Function
        Friend Function Item(ByVal MACID As String) As NICRecord
            Dim objNIC As NICRecord
            For Each objNIC In mcolNICs
                ' Text comparison ignores case, so "00aa11" finds "00AA11".
                If StrComp(MACID, objNIC.MACID, CompareMethod.Text) = 0 Then Return objNIC
            Next
            Return Nothing
        End Function
        ''' <summary>
        ''' Takes the physical address of every adapter that has one (loopback and tunnels have
        ''' none).
        ''' </summary>
        Friend Function Load() As Boolean
            Dim objNIC As NICRecord
            mcolNICs.Clear()
            Try
                For Each objInterface As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                    ' The physical address comes back as hex digits with no separators, or empty
                    ' when the adapter has none.
                    Dim strMAC As String = objInterface.GetPhysicalAddress().ToString()
                    ' Skips empty and all-zero addresses (trimming zeros from "000000000000"
                    ' leaves nothing) and any address already in the list.
                    If strMAC <> "" AndAlso strMAC.Trim("0"c) <> "" AndAlso Me.Item(strMAC) Is Nothing Then
                        objNIC = New NICRecord
                        objNIC.MACID = strMAC
                        mcolNICs.Add(objNIC)
                    End If
                Next
                ' Returns True even when no adapter qualified; it returns False only when
                ' enumeration throws, and records added before the throw stay in the list.
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        Friend Function GetData() As String
            Dim objNIC As NICRecord
            Dim xmlDoc As New XmlDocument
            Dim xmlChildNode As XmlElement = xmlDoc.CreateElement("MACS")
            ' Hash and checksum are taken from the list as it stands, and SetData checks them
            ' against the list it rebuilds.
            xmlChildNode.SetAttribute("ID", Me.Hash)
            xmlChildNode.SetAttribute("Checksum", Me.Checksum.ToString)
            For Each objNIC In mcolNICs
                ' Each child is parsed into the same xmlDoc that created MACS. The MAC element
                ' therefore shares its owner document, and AppendChild can move it out before the
                ' next LoadXml replaces the content.
                xmlDoc.LoadXml(objNIC.GetData)
                xmlChildNode.AppendChild(xmlDoc.SelectSingleNode("MAC"))
            Next
            GetData = xmlChildNode.OuterXml
        End Function
        Friend Function SetData(ByVal value As String) As Boolean
            Dim xmlDoc As New XmlDocument
            Dim xmlChildNode As XmlNode
            Dim objNIC As NICRecord
            ' The list is emptied first and rebuilt as it is read. On a hash or checksum mismatch,
            ' or an exception part-way, False is returned but the records already read stay.
            mcolNICs.Clear()
            Try
                xmlDoc.LoadXml(value)
                xmlChildNode = xmlDoc.SelectSingleNode("MACS")
                ' Every child node is turned into a record, and the result of NICRecord.SetData is
                ' not checked.
                For Each xmlNode As XmlNode In xmlChildNode.ChildNodes
                    objNIC = New NICRecord
                    objNIC.SetData(xmlNode.OuterXml)
                    mcolNICs.Add(objNIC)
                Next
                If xmlChildNode.Attributes("ID").Value <> Me.Hash Then Return False
                ' Val reads the leading number, so a non-numeric attribute becomes 0; a missing ID
                ' or Checksum attribute throws and ends in the catch.
                If Val(xmlChildNode.Attributes("Checksum").Value) <> Me.Checksum Then Return False
                Return True
            Catch Ex As Exception
                Return False
            End Try
        End Function
    End Class

    ''' <summary>
    ''' One processor identifier, serialised as a Processor element.
    ''' </summary>
    Friend Class ProcessorRecord
        ''' <summary>
        ''' Starts empty, so GetData on a fresh record writes an empty Processor element.
        ''' </summary>
        Private mstrProcessorID As String = ""
        Friend Sub Clear()
            mstrProcessorID = ""
        End Sub
        Friend Property ProcessorID() As String
            Get
                ProcessorID = mstrProcessorID
            End Get
            Set(ByVal Value As String)
                mstrProcessorID = Value
            End Set
        End Property
        Friend Function GetData() As String
            Dim xmlNode As XmlNode = New XmlDocument().CreateElement("Processor")
            xmlNode.InnerText = mstrProcessorID
            GetData = xmlNode.OuterXml
        End Function
        Friend Function SetData(ByVal value As String) As Boolean
            Dim xmlDoc As New XmlDocument
            Try
                xmlDoc.LoadXml(value)
                ' A document without a Processor root throws here and returns False, leaving the
                ' earlier ID unchanged.
                mstrProcessorID = xmlDoc.SelectSingleNode("Processor").InnerText
                Return True
            Catch Ex As Exception
                Return False
            End Try
        End Function
    End Class

    ''' <summary>
    ''' The processors of a machine, kept the same way as DiskRecords: IDs joined with ":",
    ''' serialised as a Processors element of Processor elements.
    ''' </summary>
    Friend Class ProcessorRecords
        Private mcolProcessors As Collection
        Friend Sub New()
            Clear()
        End Sub
        Friend Sub Clear()
            mcolProcessors = New Collection
        End Sub
        Friend Property ID() As String
            Get
                Dim objProcessor As ProcessorRecord
                ID = ""
                For Each objProcessor In mcolProcessors
                    If ID <> "" Then ID = ID & ":"
                    ID = ID & objProcessor.ProcessorID
                Next
                ID = ID.ToUpper
            End Get
            Set(ByVal Value As String)
                Dim objProcessor As ProcessorRecord
                mcolProcessors.Clear()
                For Each strProcessor As String In Split(Value, ":")
                    objProcessor = New ProcessorRecord
                    objProcessor.ProcessorID = strProcessor
                    mcolProcessors.Add(objProcessor)
                Next
            End Set
        End Property
        Friend ReadOnly Property Hash() As String
            Get
                Hash = New Identity().Hash(ID)
            End Get
        End Property
        Friend ReadOnly Property Checksum() As Integer
            Get
                Checksum = New Identity().CheckSum(Hash)
            End Get
        End Property
        Friend Function MatchCount(ByVal ProcessorIDs As String) As Integer
            For Each strProcessor As String In Split(ProcessorIDs, ":")
                If Not Me.Item(strProcessor) Is Nothing Then MatchCount += 1
            Next
        End Function
        Friend Function Item(ByVal ProcessorID As String) As ProcessorRecord
            Dim objProcessor As ProcessorRecord
            For Each objProcessor In mcolProcessors
                If StrComp(ProcessorID, objProcessor.ProcessorID, CompareMethod.Text) = 0 Then Return objProcessor
            Next
            Return Nothing
        End Function
        ''' <summary>
        ''' Reads ProcessorId of every Win32_Processor through WMI. Any WMI failure leaves the
        ''' list empty.
        ''' </summary>
        Friend Function Load() As Boolean
            Dim objProcessor As ProcessorRecord
            mcolProcessors.Clear()
            Try
                ' Processors that report no ProcessorId are skipped. Unlike the adapter list,
                ' duplicates are kept, so two processors reporting the same ID put that ID twice
                ' in the joined ID.
                Dim wmSearcher As New ManagementObjectSearcher("SELECT ProcessorId FROM Win32_Processor")
                For Each wmObject As ManagementObject In wmSearcher.Get()
                    If wmObject("ProcessorId") IsNot Nothing Then
                        objProcessor = New ProcessorRecord
                        objProcessor.ProcessorID = wmObject("ProcessorId").ToString
                        mcolProcessors.Add(objProcessor)
                    End If
                Next
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
        Friend Function GetData() As String
            Dim objProcessor As ProcessorRecord
            Dim xmlDoc As New XmlDocument
            Dim xmlChildNode As XmlElement = xmlDoc.CreateElement("Processors")
            xmlChildNode.SetAttribute("ID", Me.Hash)
            xmlChildNode.SetAttribute("Checksum", Me.Checksum.ToString)
            For Each objProcessor In mcolProcessors
                xmlDoc.LoadXml(objProcessor.GetData)
                ' Reusing xmlDoc keeps each Processor node in the owner document of the Processors
                ' element, as in NICRecords.GetData.
                xmlChildNode.AppendChild(xmlDoc.SelectSingleNode("Processor"))
            Next
            GetData = xmlChildNode.OuterXml
        End Function
        Friend Function SetData(ByVal value As String) As Boolean
            Dim xmlDoc As New XmlDocument
            Dim xmlChildNode As XmlNode
            Dim objProcessor As ProcessorRecord
            mcolProcessors.Clear()
            Try
                xmlDoc.LoadXml(value)
                xmlChildNode = xmlDoc.SelectSingleNode("Processors")
                For Each xmlNode As XmlNode In xmlChildNode.ChildNodes
                    objProcessor = New ProcessorRecord
                    objProcessor.SetData(xmlNode.OuterXml)
                    mcolProcessors.Add(objProcessor)
                Next
                If xmlChildNode.Attributes("ID").Value <> Me.Hash Then Return False
                ' As with the adapter list, a mismatch returns False but leaves the rebuilt
                ' records in place.
                If Val(xmlChildNode.Attributes("Checksum").Value) <> Me.Checksum Then Return False
                Return True
            Catch Ex As Exception
                Return False
            End Try
        End Function
    End Class
End Namespace
