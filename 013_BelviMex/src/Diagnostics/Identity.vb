' Builds and checks a machine fingerprint from fixed-disk volume serials, network adapters,
' processors, and the client machine name and IP. Each hardware set exposes a ":"-joined ID, an
' MD5 Hash of that ID and a one-character CheckSum of the hash. Identity folds these into a
' seven-part "-"-joined ID and a four-character SquashedID. The same data round-trips through
' nested XML via GetData and SetData, and each SetData re-verifies the hashes and checksums.
' Identity.Load caches the ID in secure INI values and rescans hardware only when the cache is
' over 14 days old or its hash no longer matches. IsMachine compares IDs by how many hardware
' groups they share.
Imports System.Xml
Imports System.Net.IPAddress
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Security
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Management
Imports BelviMex.Utility
Imports BelviMex.Utility.INI

Namespace Diagnostics
    ''' <summary>
    ''' Holds one disk ID string, which DiskRecords.Load forms as drive letter plus volume serial,
    ''' and serializes it as a single Disk element.
    ''' </summary>
    Friend Class DiskRecord
        Private mstrDiskID As String
        Friend Sub New()
            Clear()
        End Sub
        Friend Sub Clear()
            mstrDiskID = ""
        End Sub
        Friend Property DiskID() As String
            Get
                DiskID = mstrDiskID
            End Get
            Set(ByVal Value As String)
                If mstrDiskID = Value Then Exit Property
                mstrDiskID = Value
            End Set
        End Property
        ''' <summary>
        ''' Returns the element's outer XML only; the element is never added to the document.
        ''' InnerText escapes markup characters, so SetData reads the same text back.
        ''' </summary>
        Friend Function GetData() As String
            Dim xmlDoc As New XmlDocument
            Dim xmlNode As XmlNode

            xmlNode = xmlDoc.CreateElement("Disk")
            xmlNode.InnerText = mstrDiskID
            GetData = xmlNode.OuterXml

            xmlDoc = Nothing
        End Function
        ''' <summary>
        ''' Accepts XML whose root is Disk. On a parse error, or on another root (SelectSingleNode
        ''' gives Nothing, so InnerText throws), it returns False and leaves the stored ID
        ''' unchanged.
        ''' </summary>
        Friend Function SetData(ByVal value As String) As Boolean
            Dim xmlDoc As New XmlDocument
            Dim xmlNode As XmlNode

            Try
                xmlDoc.LoadXml(value)
                xmlNode = xmlDoc.SelectSingleNode("Disk")
                mstrDiskID = xmlNode.InnerText

                SetData = True

            Catch Ex As Exception
                SetData = False
            Finally
                xmlDoc = Nothing
            End Try
        End Function
    End Class
    ''' <summary>
    ''' Ordered set of DiskRecord objects in a 1-based VB Collection, filled from the local fixed
    ''' drives (Load), from a ":"-joined ID string, or from XML.
    ''' </summary>
    Friend Class DiskRecords
        Private mcolDisks As Collection
        Friend Sub New()
            Clear()
        End Sub
        Friend Sub Clear()
            mcolDisks = New Collection
        End Sub
        ''' <summary>
        ''' Joins every disk ID with ":" and upper-cases the result. For example, disks "C1234" and
        ''' "d99" give "C1234:D99", and an empty set gives "".
        ''' </summary>
        Friend Property ID() As String
            Get
                Dim objDisk As DiskRecord
                Dim lngPos As Integer
                ID = ""
                For lngPos = 1 To mcolDisks.Count
                    objDisk = mcolDisks(lngPos)
                    If ID <> "" Then ID = ID & ":"
                    ID = ID & objDisk.DiskID
                Next
                ID = ID.ToUpper
            End Get
            Set(ByVal Value As String)
                Dim objDisk As DiskRecord
                Dim arrDisks() As String
                Dim strDisk As String
                ' Split never yields zero parts, so an empty Value still adds one record with an
                ' empty ID; duplicate IDs are kept.
                arrDisks = Split(Value, ":")
                mcolDisks.Clear()
                For Each strDisk In arrDisks
                    objDisk = New DiskRecord
                    objDisk.DiskID = strDisk
                    mcolDisks.Add(objDisk)
                Next
            End Set
        End Property
        ''' <summary>
        ''' MD5 hex of the joined ID. Each read builds a new Identity, whose constructor also
        ''' creates fresh record sets and reads PID info.
        ''' </summary>
        Friend ReadOnly Property Hash() As String
            Get
                Dim objIdentity As Identity
                objIdentity = New Identity
                Hash = objIdentity.Hash(ID)
                objIdentity = Nothing
            End Get
        End Property
        ''' <summary>
        ''' Identity.CheckSum of the hash string; that function always returns 64 to 95, so Chr of
        ''' it is printable and is never ":" or "-".
        ''' </summary>
        Friend ReadOnly Property Checksum() As Integer
            Get
                Dim objIdentity As Identity
                objIdentity = New Identity
                Checksum = objIdentity.CheckSum(Hash)
                objIdentity = Nothing
            End Get
        End Property
        ''' <summary>
        ''' Counts how many ":"-separated IDs in DiskIDs exist in this set, case-insensitively. An
        ''' ID listed twice counts twice, and an empty string counts only if the set holds an empty
        ''' ID.
        ''' </summary>
        Friend Function MatchCount(ByVal DiskIDs As String) As Integer
            Dim arrDisks() As String
            Dim objDisk As DiskRecord
            Dim strDisk As String
            arrDisks = Split(DiskIDs, ":")
            For Each strDisk In arrDisks
                objDisk = Me.Item(strDisk)
                If Not objDisk Is Nothing Then MatchCount += 1
            Next
        End Function
        ''' <summary>
        ''' Linear, case-insensitive search. When no record matches, the function result is never
        ''' assigned, so it returns Nothing.
        ''' </summary>
        Friend Function Item(ByVal DiskID As String) As DiskRecord
            Dim lngPos As Integer
            Dim objDisk As DiskRecord
            For lngPos = 1 To mcolDisks.Count
                objDisk = mcolDisks(lngPos)
                If StrComp(DiskID, objDisk.DiskID, CompareMethod.Text) = 0 Then
                    Item = objDisk
                    Exit Function
                End If
            Next
        End Function
        ''' <summary>
        ''' Replaces the set with one record per fixed drive, in GetDrives order. Non-fixed drives
        ''' are skipped, as are drives whose serial cannot be read.
        ''' </summary>
        Friend Function Load() As Boolean
            Dim colDrives As System.IO.DriveInfo()
            Dim colDrive As System.IO.DriveInfo
            Dim strDriveID As String
            Dim strDiskID As String
            Dim objDisk As DiskRecord

            mcolDisks.Clear()

            colDrives = System.IO.DriveInfo.GetDrives
            For Each colDrive In colDrives
                If colDrive.DriveType = IO.DriveType.Fixed Then
                    ' Drive names look like "C:\", so the text before ":" is the bare letter "C".
                    strDriveID = Split(colDrive.Name, ":")(0)
                    strDiskID = Me.GetSingleID(strDriveID)
                    If strDiskID <> "" Then
                        objDisk = New DiskRecord
                        objDisk.DiskID = strDiskID
                        mcolDisks.Add(objDisk)
                    End If
                End If
            Next
            colDrive = Nothing
        End Function

        Private Function GetSingleID(ByVal value As String) As String
            Try
                ' Queries WMI for logical disk "C:" and appends its VolumeSerialNumber to the
                ' letter. Any failure (no such disk, a null serial, a WMI error) is swallowed and
                ' yields an empty string.
                Dim wmObject As New ManagementObject( _
                     "Win32_LogicalDisk.DeviceID=" & Chr(34) & value & ":" & Chr(34))
                Dim propValue As PropertyData
                propValue = wmObject.Properties("VolumeSerialNumber")
                Return value & propValue.Value.ToString
            Catch ex As Exception
            End Try

            Return String.Empty
        End Function

        ''' <summary>
        ''' Emits a Disks element carrying the set's Hash and Checksum as attributes, with one Disk
        ''' child per record in collection order.
        ''' </summary>
        Friend Function GetData() As String
            Dim lngPos As Integer
            Dim objDisk As DiskRecord
            Dim xmlAttrib As XmlAttribute
            Dim xmlNode As XmlNode
            Dim xmlChildNode As XmlNode
            Dim xmlDoc As New XmlDocument

            xmlChildNode = xmlDoc.CreateElement("Disks")
            xmlAttrib = xmlDoc.CreateAttribute("ID")
            xmlAttrib.Value = Me.Hash
            xmlChildNode.Attributes.Append(xmlAttrib)
            xmlAttrib = xmlDoc.CreateAttribute("Checksum")
            xmlAttrib.Value = Me.Checksum.ToString
            xmlChildNode.Attributes.Append(xmlAttrib)

            For lngPos = 1 To mcolDisks.Count
                objDisk = mcolDisks(lngPos)
                ' Each record's XML is parsed into the same document that created the Disks
                ' element, so the loaded node has the same owner and can be appended. Reloading
                ' replaces only the document's content, not the unattached Disks element.
                xmlDoc.LoadXml(objDisk.GetData)
                xmlNode = xmlDoc.SelectSingleNode("Disk")
                xmlChildNode.AppendChild(xmlNode)
            Next

            GetData = xmlChildNode.OuterXml

            xmlDoc = Nothing
        End Function
        Friend Function SetData(ByVal value As String) As Boolean
            Dim strHash As String
            Dim lngChecksum As Integer
            Dim xmlDoc As New XmlDocument
            Dim xmlNode As XmlNode
            Dim xmlChildNode As XmlNode
            Dim objDisk As DiskRecord

            ' The set is cleared before parsing, so on any failure it is left empty or partly
            ' filled.
            mcolDisks.Clear()

            Try
                xmlDoc.LoadXml(value)
                xmlChildNode = xmlDoc.SelectSingleNode("Disks")
                strHash = xmlChildNode.Attributes("ID").Value
                lngChecksum = Val(xmlChildNode.Attributes("Checksum").Value)

                For Each xmlNode In xmlChildNode.ChildNodes
                    objDisk = New DiskRecord
                    ' A child that is not a Disk element fails its own SetData but is still added
                    ' with an empty ID, which then changes the recomputed hash.
                    objDisk.SetData(xmlNode.OuterXml)
                    mcolDisks.Add(objDisk)
                Next

                ' The records stay loaded even when these checks fail. The result only reports
                ' whether the stored ID and Checksum attributes agree with values recomputed from
                ' the children.
                If strHash <> Me.Hash Then Return False
                If lngChecksum <> Me.Checksum Then Return False
                Return True

            Catch Ex As Exception
                Return False
            Finally
                xmlDoc = Nothing
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Combines the three hardware sets with the client IP and machine name from PID info. The
    ''' string and XML forms built here are what IsMachine and Load compare.
    ''' </summary>
    Public Class Identity
        Private moDiskRecords As DiskRecords
        Private moNICRecords As NICRecords
        Private moProcessorRecords As ProcessorRecords
        Private mstrClientMachineName As String
        Private mstrClientIP As String
        Private moPIDInfo As PIDInfo
        Public Sub New()
            Clear()
        End Sub
        Public Sub Clear()
            moDiskRecords = New DiskRecords
            moNICRecords = New NICRecords
            moProcessorRecords = New ProcessorRecords
            ' PID info is read once per Clear, and the name here comes from ClientName, whereas
            ' Load's rescan takes MachineName instead.
            moPIDInfo = (New PID).GetCurrentPIDInfo
            mstrClientIP = moPIDInfo.ClientIPAddress
            mstrClientMachineName = moPIDInfo.ClientName
        End Sub
        ''' <summary>
        ''' Reads the cached identity from secure INI values under BaseNode\IdentityLoad in the
        ''' local-machine hive. It rescans when the last update is over 14 days old, or when the
        ''' stored hash differs from the hash of stored machine name, domain and identity. Otherwise
        ''' the cached ID is applied through the ID setter without touching hardware.
        ''' </summary>
        Public Sub Load(Optional ByVal BaseNode As String = "Core")
            Dim blnReload As Boolean
            Dim dteCurrentUpdate As Date
            Dim strStartOfTime As String
            Dim lngCurrentPID As Integer
            Dim strCurrentDomain As String
            Dim strCurrentSID As String
            Dim strCurrentID As String
            Dim strCurrentHash As String
            Dim strCurrentMachineName As String
            Dim strSection As String
            strSection = BaseNode + "\IdentityLoad"
            blnReload = False
            ' 1970-01-01, formatted as a UTC string, is the default update time, so a first run
            ' always counts as stale.
            strStartOfTime = UTC(DateSerial(1970, 1, 1))
            lngCurrentPID = IniFile.GetSecureValue(Of Integer)(HiveConstants.LocalMachine, strSection, "CurrentPID", 0)
            strCurrentDomain = IniFile.GetSecureValue(Of String)(HiveConstants.LocalMachine, strSection, "CurrentDomain", "")
            strCurrentSID = IniFile.GetSecureValue(Of String)(HiveConstants.LocalMachine, strSection, "CurrentSID", "")
            dteCurrentUpdate = UTC(IniFile.GetSecureValue(Of String)(HiveConstants.LocalMachine, strSection, "CurrentUpdate", strStartOfTime))
            strCurrentID = IniFile.GetSecureValue(Of String)(HiveConstants.LocalMachine, strSection, "CurrentIdentity", "")
            strCurrentHash = IniFile.GetSecureValue(Of String)(HiveConstants.LocalMachine, strSection, "CurrentHash", "")
            strCurrentMachineName = IniFile.GetSecureValue(Of String)(HiveConstants.LocalMachine, strSection, "CurrentMachineName", "")
            ' For example, an update stored 15 days ago plus 14 days is still before Now, so the
            ' hardware is rescanned.
            If DateAdd(DateInterval.Day, 14, dteCurrentUpdate) < Now Then blnReload = True
            If strCurrentHash <> Me.Hash(strCurrentMachineName & strCurrentDomain & strCurrentID) Then blnReload = True
            If blnReload = False Then
                ' If the cached ID fails the setter's format checks, nothing is assigned and the
                ' record sets keep their current contents.
                Me.ID = strCurrentID
            Else
                dteCurrentUpdate = Now
                moDiskRecords.Load()
                moNICRecords.Load()
                moProcessorRecords.Load()
                mstrClientIP = moPIDInfo.ClientIPAddress
                mstrClientMachineName = moPIDInfo.MachineName
                ' The hash is taken over the freshly built ID, so Me.ID must be read only after
                ' the three Load calls and the name update above.
                strCurrentHash = Me.Hash(moPIDInfo.MachineName & moPIDInfo.Domain & Me.ID)
                IniFile.SetSecureValue(Of Integer)(HiveConstants.LocalMachine, strSection, "CurrentPID", moPIDInfo.PID)
                IniFile.SetSecureValue(Of String)(HiveConstants.LocalMachine, strSection, "CurrentDomain", moPIDInfo.Domain)
                IniFile.SetSecureValue(Of String)(HiveConstants.LocalMachine, strSection, "CurrentSID", moPIDInfo.SID)
                ' Written in the String form produced by the DateTime overload of UTC and read
                ' back through the String overload on the next Load.
                IniFile.SetSecureValue(Of String)(HiveConstants.LocalMachine, strSection, "CurrentUpdate", Me.UTC(dteCurrentUpdate))
                IniFile.SetSecureValue(Of String)(HiveConstants.LocalMachine, strSection, "CurrentIdentity", Me.ID)
                IniFile.SetSecureValue(Of String)(HiveConstants.LocalMachine, strSection, "CurrentHash", strCurrentHash)
                IniFile.SetSecureValue(Of String)(HiveConstants.LocalMachine, strSection, "CurrentMachineName", moPIDInfo.MachineName)
            End If
        End Sub
        Public Property ID() As String
            Get
                ' Seven parts joined with "-": processors, disks, adapters, name, IP, squashed ID
                ' and a two-digit checksum. The setter keeps a "-" inside the machine name; a "-"
                ' inside any other part shifts the split.
                ID = moProcessorRecords.ID & "-" & moDiskRecords.ID & "-" & moNICRecords.ID & "-" & mstrClientMachineName.Trim.ToUpper & "-" & mstrClientIP.Trim.ToUpper & "-" & SquashedID & "-" & CheckSum(SquashedID).ToString("00")
            End Get
            Set(ByVal Value As String)
                ' Parses the ID from the end: the checksum is last, then the squashed ID, then the
                ' IP, and everything from the fourth part up to the IP is rejoined as the machine
                ' name. For example, "P-D-N-MY-PC-IP-WXYZ-73" gives UBound 7, so the name is 7-5 =
                ' 2 parts from index 3, "MY-PC". Every format check exits before anything is
                ' assigned.
                Dim lngChecksum As Integer
                Dim strSquashedID As String
                Dim arrParts() As String
                arrParts = Split(Value, "-")
                If UBound(arrParts) < 6 Then Exit Property
                If arrParts(UBound(arrParts) - 1).Length <> 4 Then Exit Property
                If arrParts(UBound(arrParts)).Length <> 2 Then Exit Property
                mstrClientMachineName = String.Join("-", arrParts, 3, UBound(arrParts) - 5)
                mstrClientIP = arrParts(UBound(arrParts) - 2)
                strSquashedID = arrParts(UBound(arrParts) - 1)
                lngChecksum = Val(arrParts(UBound(arrParts)))
                moProcessorRecords.ID = arrParts(0)
                moDiskRecords.ID = arrParts(1)
                moNICRecords.ID = arrParts(2)
                Dim strNewSquashedID As String = Me.SquashedID
                ' The checksum is compared with the squashed ID as read from the string. On
                ' mismatch the hardware sets are emptied, but the parsed name and IP remain.
                If lngChecksum <> CheckSum(strSquashedID) Then
                    moProcessorRecords.Clear()
                    moDiskRecords.Clear()
                    moNICRecords.Clear()
                End If
            End Set
        End Property
        ''' <summary>
        ''' Four characters: CheckSum of the upper-cased name plus IP, then Chr of the processor,
        ''' disk and adapter checksums. The first and the disk characters fall in 64 to 95 ("@" to
        ''' "_").
        ''' </summary>
        Public ReadOnly Property SquashedID() As String
            Get
                SquashedID = Chr(CheckSum(mstrClientMachineName.Trim.ToUpper & mstrClientIP.Trim.ToUpper)) & Chr(moProcessorRecords.Checksum) & Chr(moDiskRecords.Checksum) & Chr(moNICRecords.Checksum)
            End Get
        End Property
        ''' <summary>
        ''' Builds an Identity element with Processors, Disks and MACS sections from each set's
        ''' GetData, reusing one XmlDocument so every node shares its owner. ID and Checksum
        ''' attributes carry the SquashedID and its CheckSum; PID, Domain and SID are added but not
        ''' read back by SetData.
        ''' </summary>
        Public Function GetData() As String
            Dim xmlAttrib As XmlAttribute
            Dim xmlIdentity As XmlNode
            Dim xmlDoc As New XmlDocument

            xmlIdentity = xmlDoc.CreateElement("Identity")

            Dim xmlProcessors As XmlNode
            xmlDoc.LoadXml(moProcessorRecords.GetData)
            xmlProcessors = xmlDoc.SelectSingleNode("Processors")
            xmlIdentity.AppendChild(xmlProcessors)

            Dim xmlDisks As XmlNode
            xmlDoc.LoadXml(moDiskRecords.GetData)
            xmlDisks = xmlDoc.SelectSingleNode("Disks")
            xmlIdentity.AppendChild(xmlDisks)

            Dim xmlNICS As XmlNode
            xmlDoc.LoadXml(moNICRecords.GetData)
            xmlNICS = xmlDoc.SelectSingleNode("MACS")
            xmlIdentity.AppendChild(xmlNICS)

            xmlAttrib = xmlDoc.CreateAttribute("ID")
            xmlAttrib.Value = Me.SquashedID
            xmlIdentity.Attributes.Append(xmlAttrib)
            xmlAttrib = xmlDoc.CreateAttribute("Checksum")
            xmlAttrib.Value = Me.CheckSum(Me.SquashedID).ToString
            xmlIdentity.Attributes.Append(xmlAttrib)

            xmlAttrib = xmlDoc.CreateAttribute("PID")
            xmlAttrib.Value = moPIDInfo.PID.ToString
            xmlIdentity.Attributes.Append(xmlAttrib)
            xmlAttrib = xmlDoc.CreateAttribute("Domain")
            xmlAttrib.Value = moPIDInfo.Domain
            xmlIdentity.Attributes.Append(xmlAttrib)
            xmlAttrib = xmlDoc.CreateAttribute("SID")
            xmlAttrib.Value = moPIDInfo.SID
            xmlIdentity.Attributes.Append(xmlAttrib)

            xmlDoc = Nothing
            Return xmlIdentity.OuterXml
        End Function
        ''' <summary>
        ''' Restores the three sets from an Identity element. Each section's own SetData must pass
        ''' its hash checks, and then the ID attribute must equal the SquashedID recomputed from
        ''' them. Name and IP are not in the XML, so that SquashedID uses whatever this instance
        ''' already holds.
        ''' </summary>
        Public Function SetData(ByVal xmlData As String) As Boolean

            Dim xmlDoc As New XmlDocument
            Dim xmlRoot As XmlNode
            Dim xmlProcessors As XmlNode
            Dim xmlDisks As XmlNode
            Dim xmlNICS As XmlNode

            Dim strHash As String
            Dim lngChecksum As Integer

            Try
                ' With no resolver, external DTDs or entities referenced by the input are not
                ' fetched while parsing.
                xmlDoc.XmlResolver = Nothing
                xmlDoc.LoadXml(xmlData)
                xmlRoot = xmlDoc.SelectSingleNode("Identity")

                strHash = xmlRoot.Attributes("ID").Value
                lngChecksum = Val(xmlRoot.Attributes("Checksum").Value)

                xmlProcessors = xmlRoot.SelectSingleNode("Processors")
                xmlDisks = xmlRoot.SelectSingleNode("Disks")
                xmlNICS = xmlRoot.SelectSingleNode("MACS")

                ' A missing section makes OuterXml throw on Nothing, which the Catch turns into
                ' False. Sets restored before a failing one keep their new data.
                If moProcessorRecords.SetData(xmlProcessors.OuterXml) = False Then Return False
                If moDiskRecords.SetData(xmlDisks.OuterXml) = False Then Return False
                If moNICRecords.SetData(xmlNICS.OuterXml) = False Then Return False

                If strHash <> Me.SquashedID Then Return False
                If lngChecksum <> Me.CheckSum(Me.SquashedID) Then Return False

                Return True

            Catch Ex As Exception
                Return False
            Finally
                xmlDoc = Nothing
            End Try
        End Function

        ''' <summary>
        ''' Counts how many of the three hardware groups share at least one ID with MachineID, then
        ''' forces the count to zero when IP or machine name are equal (case-insensitive). For
        ''' example, if disks and adapters match but processors, IP and name differ, that is 2
        ''' matches and True under the default MustMatch. Below the threshold the function falls
        ''' through and returns False.
        ''' </summary>
        Public Function IsMachine(ByVal MachineID As String, Optional ByVal MustMatch As Integer = 2) _
                            As Boolean
            Dim lngMatches As Integer
            Dim objTest As Identity
            objTest = New Identity
            ' If MachineID fails the ID setter's checks, objTest keeps empty sets and the IP and
            ' name its constructor read from PID info.
            objTest.ID = MachineID
            If moProcessorRecords.MatchCount(objTest.Processors.ID) > 0 Then lngMatches = lngMatches + 1
            If moDiskRecords.MatchCount(objTest.Disks.ID) > 0 Then lngMatches = lngMatches + 1
            If moNICRecords.MatchCount(objTest.NICS.ID) > 0 Then lngMatches = lngMatches + 1

            'Make sure IP & MachineName don't match
            If StrComp(objTest.ClientMachineIP, mstrClientIP, CompareMethod.Text) = 0 Then lngMatches = 0
            If StrComp(objTest.ClientMachineName, mstrClientMachineName, CompareMethod.Text) = 0 Then lngMatches = 0
            objTest = Nothing
            If lngMatches >= MustMatch Then Return True
        End Function

        ''' <summary>
        ''' Same test applied between two parsed IDs instead of this instance; the sets of
        ''' MachineID1 are searched for the IDs of MachineID2.
        ''' </summary>
        Public Function IsMachine(ByVal MachineID1 As String, ByVal MachineID2 As String, Optional ByVal MustMatch As Integer = 2) _
                            As Boolean
            Dim lngMatches As Integer
            Dim objTest1 As Identity
            Dim objTest2 As Identity
            objTest1 = New Identity
            objTest2 = New Identity
            objTest1.ID = MachineID1
            objTest2.ID = MachineID2
            If objTest1.Processors.MatchCount(objTest2.Processors.ID) > 0 Then lngMatches = lngMatches + 1
            If objTest1.Disks.MatchCount(objTest2.Disks.ID) > 0 Then lngMatches = lngMatches + 1
            If objTest1.NICS.MatchCount(objTest2.NICS.ID) > 0 Then lngMatches = lngMatches + 1

            'Make sure IP & MachineName don't match
            If StrComp(objTest1.ClientMachineIP, objTest2.ClientMachineIP, CompareMethod.Text) = 0 Then lngMatches = 0
            If StrComp(objTest1.ClientMachineName, objTest2.ClientMachineName, CompareMethod.Text) = 0 Then lngMatches = 0
            objTest1 = Nothing
            objTest2 = Nothing
            If lngMatches >= MustMatch Then Return True
        End Function

        ''' <summary>
        ''' Rotates a 16-bit value left one bit per character and XORs in the character's Asc code.
        ''' It then folds the two bytes together and mixes twice the high nibble into the low
        ''' nibble. Setting bit &amp;H40 keeps the result in 64 to 95. For example, "A" gives CRC
        ''' &amp;H41, fold &amp;H41, &amp;H40/8 = 8, 1 Xor 8 = 9, Or &amp;H40 = 73. An empty string
        ''' gives 64.
        ''' </summary>
        Public Function CheckSum(ByVal value As String) As Integer
            Dim intCrc As Integer
            Dim intHigh As Integer
            Dim intLow As Integer
            Dim intTemp As Integer
            Dim lngPos As Integer

            'Calculate CRC from V21 Spec
            For lngPos = 0 To value.Length - 1
                intCrc = intCrc * 2
                ' Multiplying by 2 pushed bit 15 into bit 16. Copying it back to bit 0 and masking
                ' to 16 bits makes this a rotate.
                If (intCrc And &H10000) > 0 Then intCrc = intCrc Or 1
                intCrc = intCrc And &HFFFF
                intCrc = intCrc Xor Asc(value.Substring(lngPos, 1))
            Next

            'Calculate Checksum from V21 Spec
            intHigh = Int(intCrc / &H100)
            intLow = intCrc - (intHigh * &H100)
            intTemp = intHigh Xor intLow
            ' The high nibble divided by 8 is an even value up to 30, so the XOR with the low
            ' nibble stays below 32.
            intCrc = (intTemp And &HF0) / &H8
            intTemp = (intTemp And &HF) Xor intCrc
            intTemp = intTemp Or &H40

            Return intTemp
        End Function
        ''' <summary>
        ''' Upper-cases the input, so hashes ignore case, then MD5s its UTF-8 bytes. Hex drops each
        ''' byte's leading zero (byte &amp;H0A adds "A"), so the result is 16 to 32 characters long.
        ''' </summary>
        Public Function Hash(ByVal HashData As String) As String

            Dim md5 As MD5CryptoServiceProvider
            Dim lngPos As Integer
            Dim bytEncoded() As Byte
            Dim strWork As String

            md5 = New MD5CryptoServiceProvider
            Hash = ""

            strWork = HashData.ToUpper
            bytEncoded = md5.ComputeHash(Encoding.UTF8.GetBytes(strWork))

            For lngPos = 0 To bytEncoded.Length - 1
                Hash = Hash & Hex(bytEncoded(lngPos)).ToUpper
            Next
        End Function

        ''' <summary>
        ''' Returns the live record set rather than a copy; IsMachine reads other instances' sets
        ''' through these properties.
        ''' </summary>
        Friend Property Disks() As DiskRecords
            Get
                Disks = moDiskRecords
            End Get
            Set(ByVal Value As DiskRecords)
                moDiskRecords = Value
            End Set
        End Property
        Friend Property Processors() As ProcessorRecords
            Get
                Processors = moProcessorRecords
            End Get
            Set(ByVal Value As ProcessorRecords)
                moProcessorRecords = Value
            End Set
        End Property
        Friend Property NICS() As NICRecords
            Get
                NICS = moNICRecords
            End Get
            Set(ByVal Value As NICRecords)
                moNICRecords = Value
            End Set
        End Property
        Friend Property ClientMachineIP() As String
            Get
                ClientMachineIP = mstrClientIP
            End Get
            Set(ByVal Value As String)
                mstrClientIP = Value
            End Set
        End Property
        Friend Property ClientMachineName() As String
            Get
                ClientMachineName = mstrClientMachineName
            End Get
            Set(ByVal Value As String)
                mstrClientMachineName = Value
            End Set
        End Property

        ''' <summary>
        ''' Parses with CDate under the current culture; unparsable text falls back to 1970-01-01,
        ''' which Load treats as stale.
        ''' </summary>
        Private Function UTC(ByVal value As String) As DateTime
            Try
                UTC = CDate(value)
            Catch e As Exception
                UTC = DateSerial(1970, 1, 1)
            End Try
        End Function
        ''' <summary>
        ''' Converts to UTC and formats as yyyy-MM-ddTHH:mm:ssZ, dropping fractions of a second; a
        ''' local time is shifted by the current zone offset.
        ''' </summary>
        Private Function UTC(ByVal value As DateTime) As String
            Dim objTime As DateTime = value.ToUniversalTime
            UTC = String.Concat(objTime.Year.ToString("0000"), "-", objTime.Month.ToString("00"), "-", objTime.Day.ToString("00"), "T", objTime.Hour.ToString("00"), ":", objTime.Minute.ToString("00"), ":", objTime.Second.ToString("00"), "Z")
        End Function

    End Class

    ''' <summary>
    ''' Same shape as DiskRecord for one network adapter ID, stored in a MAC element.
    ''' </summary>
    Friend Class NICRecord
        Private mstrMACID As String
        Friend Sub New()
            clear()
        End Sub
        Friend Sub clear()
            mstrMACID = ""
        End Sub
        Friend Property MACID() As String
            Get
                MACID = mstrMACID
            End Get
            Set(ByVal Value As String)
                If mstrMACID = Value Then Exit Property
                mstrMACID = Value
            End Set
        End Property
        Friend Function GetData() As String
            Dim xmlDoc As New XmlDocument
            Dim xmlNode As XmlNode

            xmlNode = xmlDoc.CreateElement("MAC")
            xmlNode.InnerText = mstrMACID
            GetData = xmlNode.OuterXml

            xmlDoc = Nothing
        End Function
        ''' <summary>
        ''' On a parse error or a root other than MAC, it returns False and leaves the ID unchanged.
        ''' </summary>
        Friend Function SetData(ByVal value As String) As Boolean
            Dim xmlDoc As New XmlDocument
            Dim xmlNode As XmlNode

            Try
                xmlDoc.LoadXml(value)
                xmlNode = xmlDoc.SelectSingleNode("MAC")
                mstrMACID = xmlNode.InnerText

                SetData = True

            Catch Ex As Exception
                SetData = False
            Finally
                xmlDoc = Nothing
            End Try
        End Function
    End Class
End Namespace
