Option Strict On

Imports BelviMex.Interop.quameTo
Imports BelviMex.Utility.INI
Imports System.Xml

Namespace ProFicient.PF4Support

''' <summary>
''' Cache of the signature records stored as DbInf rows of type _Typ. Item calls reload from the
''' database when the last read is older than the INI read interval. Indexes are 1-based. SyncLock
''' is re-entrant on the same thread, which Load relies on when it calls Item, and SetData relies on
''' when Item calls Load.
''' </summary>
Public Class Signatures
    Implements IEnumerable

    Private Const _Typ As Integer = 12001

    ''' <summary>
    ''' Raised only when an entry already in the cache gets a different reception flag, from Load or
    ''' SetData, and always while the lock is held.
    ''' </summary>
    Public Event SignatureStateChanged(ByVal oSignature As Signature)

    Private mcolSignatures As New Collection
    Private moSyncLockObject As New Object
    Private moDatabase As Database
    Private meErrorCode As IDEFStateManager.ErrorCodes
    Private mintReadInterval As Integer
    Private mdatLastReadTime As Date

    Public Sub New(ByVal database As Database)

        moDatabase = database
        meErrorCode = IDEFStateManager.ErrorCodes.None
        ' Seconds; defaults to 10 when the IDEF key is absent.
        mintReadInterval = IniFile.GetValue(HiveConstants.Local, "IDEF", "StateManagerReadInterval", 10)

    End Sub

    Public Sub Clear()
        SyncLock moSyncLockObject
            mcolSignatures.Clear()
        End SyncLock
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            SyncLock moSyncLockObject
                Return mcolSignatures.Count
            End SyncLock
        End Get
    End Property

    Public Function Item(ByVal index As Integer) As Signature

        ' Check to see if we need to read the data
        If DateDiff(DateInterval.Second, mdatLastReadTime, Now) > mintReadInterval Then
            Me.Load()
        End If

        SyncLock moSyncLockObject
            If index < 1 Or index > mcolSignatures.Count Then
                Return Nothing
            Else
                Return CType(mcolSignatures.Item(index), Signature)
            End If
        End SyncLock

    End Function

    ''' <summary>
    ''' Matches IDs ignoring case. An unknown ID never yields Nothing: it returns a new Signature
    ''' with Exists False that is not added to the cache.
    ''' </summary>
    Public Function Item(ByVal ID As String) As Signature

        ' Check to see if we need to read the data
        If DateDiff(DateInterval.Second, mdatLastReadTime, Now) > mintReadInterval Then
            Me.Load()
        End If

        SyncLock moSyncLockObject

            Dim i As Integer
            Dim iSignature As Signature

            For i = 1 To mcolSignatures.Count
                iSignature = CType(mcolSignatures.Item(i), Signature)
                If StrComp(iSignature.ID, ID, CompareMethod.Text) = 0 Then
                    Return iSignature
                End If
            Next

        End SyncLock

        ' Return a new Signature object
        Dim oSignature As New Signature
        oSignature.ID = ID
        ' If there isn't a single signature record, then we don't want to by default require signatures
        If mcolSignatures.Count = 0 Then
            oSignature.ReceptionFlag = Signature.ReceptionFlags.Accept
        Else
            ' There are other signature records, so default to require signatures
            oSignature.ReceptionFlag = Signature.ReceptionFlags.Decline
        End If
        Return oSignature

    End Function

    ''' <summary>
    ''' Removes from the cache only. Save never deletes rows, so a removed entry whose row is still
    ''' in the database returns on the next Load.
    ''' </summary>
    Public Function Remove(ByVal index As Integer) As Boolean
        SyncLock moSyncLockObject
            If index < 1 Or index > mcolSignatures.Count Then
                Return False
            Else
                mcolSignatures.Remove(index)
                Return True
            End If
        End SyncLock
    End Function

    Public Function Remove(ByVal ID As String) As Boolean
        SyncLock moSyncLockObject

            Dim i As Integer
            Dim iSignature As Signature

            For i = 1 To mcolSignatures.Count
                iSignature = CType(mcolSignatures.Item(i), Signature)
                If StrComp(iSignature.ID, ID, CompareMethod.Text) = 0 Then
                    mcolSignatures.Remove(i)
                    Return True
                End If
            Next

            Return False

        End SyncLock
    End Function

    ''' <summary>
    ''' An entry whose ID matches ignoring case is updated in place, Name and flag only and with no
    ''' event; otherwise the given object itself is stored. Always returns True.
    ''' </summary>
    Public Function Add(ByVal item As Signature) As Boolean
        SyncLock moSyncLockObject

            Dim i As Integer
            Dim iSignature As Signature

            For i = 1 To mcolSignatures.Count
                iSignature = CType(mcolSignatures.Item(i), Signature)
                If StrComp(iSignature.ID, item.ID, CompareMethod.Text) = 0 Then
                    ' Update the existing item
                    iSignature.Name = item.Name
                    iSignature.ReceptionFlag = item.ReceptionFlag
                    Return True
                End If
            Next

            ' Add a new entry
            mcolSignatures.Add(item)
            Return True

        End SyncLock
    End Function

    ''' <summary>
    ''' Unlike Save, Load does not try to connect. It only adds rows and refreshes flags: names of
    ''' cached entries are not refreshed, and entries whose rows are gone stay cached. Returns True
    ''' when no rows match.
    ''' </summary>
    Public Function Load() As Boolean
        SyncLock moSyncLockObject

            Dim iDbInf As DbInf
            Dim iSignature As Signature

            ' Set the last read time
            mdatLastReadTime = Now

            ' Initialize
            meErrorCode = IDEFStateManager.ErrorCodes.None

            ' Check for a valid database object
            If moDatabase Is Nothing Then
                meErrorCode = IDEFStateManager.ErrorCodes.NoDatabase
                Return False
            End If

            ' Check for an active database connection
            If Not moDatabase.IsConnected Then
                meErrorCode = IDEFStateManager.ErrorCodes.NoConnection
                Return False
            End If

            ' ----------------------------------------------------------------------
            ' Create an instance of the DbInf object
            ' ----------------------------------------------------------------------
            iDbInf = New DbInf

            ' ----------------------------------------------------------------------
            ' Attempt to read the database record
            ' ----------------------------------------------------------------------
            iDbInf.Typ = _Typ
            iDbInf.TypFlag = SQLFlagConstants.WhereEqual
            iDbInf.Buffer = 10000
            If iDbInf.Find(moDatabase) Then

                ' We received a record back from the database, update the Signature collection
                iDbInf.FirstRec()
                Do
                    iSignature = Item(iDbInf.Str1)
                    ' Exists False marks an ID that Item did not find in the cache.
                    If iSignature.Exists = False Then
                        ' This is a new item that has been added since the last read, so add it
                        iSignature = New Signature
                        iSignature.ID = iDbInf.Str1
                        iSignature.Name = iDbInf.Str2
                        iSignature.ReceptionFlag = CType(iDbInf.Var1, Signature.ReceptionFlags)
                        iSignature.Exists = True
                        ' Add the new item to the collection
                        mcolSignatures.Add(iSignature)
                    Else
                        If CType(iSignature.ReceptionFlag, Integer) <> iDbInf.Var1 Then
                            ' The state has changed, so update the record and raise the event
                            iSignature.ReceptionFlag = CType(iDbInf.Var1, Signature.ReceptionFlags)
                            RaiseEvent SignatureStateChanged(iSignature)
                        End If
                    End If
                Loop While iDbInf.NextRec

            Else

                ' Nothing to do, don't have any defined records

            End If

            Return True

        End SyncLock
    End Function

    ''' <summary>
    ''' Connects if needed, then writes every cached entry: a row found by ID is edited, otherwise a
    ''' row is added. A failed write does not stop the loop; meErrorCode keeps the failure and the
    ''' result is False. Each successful edit restarts the reload interval.
    ''' </summary>
    Public Function Save() As Boolean
        SyncLock moSyncLockObject

            Dim iDbInf As DbInf
            Dim iSignature As Signature

            ' Initialize
            meErrorCode = IDEFStateManager.ErrorCodes.None

            ' Check for a valid database object
            If moDatabase Is Nothing Then
                meErrorCode = IDEFStateManager.ErrorCodes.NoDatabase
                Return False
            End If

            ' Check for an active database connection
            If Not moDatabase.IsConnected Then
                If Not moDatabase.Connect = True Then
                    meErrorCode = IDEFStateManager.ErrorCodes.NoConnection
                    Return False
                End If
            End If

            ' ----------------------------------------------------------------------
            ' Create an instance of the DbInf object
            ' ----------------------------------------------------------------------
            iDbInf = New DbInf

            ' Save the values to the database
            For Each iSignature In mcolSignatures

                ' ----------------------------------------------------------------------
                ' Attempt to read the existing database record
                ' ----------------------------------------------------------------------
                iDbInf.Typ = _Typ
                iDbInf.TypFlag = SQLFlagConstants.WhereEqual
                iDbInf.Str1 = iSignature.ID
                iDbInf.Str1Flag = SQLFlagConstants.WhereEqual
                If iDbInf.Find(moDatabase) Then

                    ' Only changed fields are flagged UpdateField; this ID comparison is
                    ' case-sensitive.
                    If iDbInf.Str1 <> iSignature.ID Then
                        iDbInf.Str1 = iSignature.ID
                        iDbInf.Str1Flag = SQLFlagConstants.UpdateField
                    End If

                    If iDbInf.Str2 <> iSignature.Name Then
                        iDbInf.Str2 = iSignature.Name
                        iDbInf.Str2Flag = SQLFlagConstants.UpdateField
                    End If

                    If iDbInf.Var1 <> iSignature.ReceptionFlag Then
                        iDbInf.Var1 = CType(iSignature.ReceptionFlag, Integer)
                        iDbInf.Var1Flag = SQLFlagConstants.UpdateField
                    End If

                    If iDbInf.Edit(moDatabase) Then
                        ' Update the last read time
                        mdatLastReadTime = Now
                    Else
                        meErrorCode = IDEFStateManager.ErrorCodes.UpdateDBInfError
                    End If

                Else

                    ' ----------------------------------------------------------------------
                    ' Attempt to create a new database record
                    ' ----------------------------------------------------------------------
                    iDbInf.Str1 = iSignature.ID
                    iDbInf.Str2 = iSignature.Name
                    iDbInf.Var1 = CType(iSignature.ReceptionFlag, Integer)
                    If Not iDbInf.Add(moDatabase) Then
                        meErrorCode = IDEFStateManager.ErrorCodes.AddDBInfError
                    End If

                End If

            Next

            If meErrorCode = IDEFStateManager.ErrorCodes.None Then
                Return True
            Else
                ' Error Encountered
                Return False
            End If

        End SyncLock
    End Function

    ''' <summary>
    ''' Wraps each entry's XML in one Signatures element; an empty cache gives "&lt;Signatures
    ''' /&gt;".
    ''' </summary>
    Public Function GetData() As String

        Dim oSignature As Signature
        Dim oXmlDoc As New XmlDocument
        Dim oXmlNode As XmlNode
        Dim oSignaturesNode As XmlNode

        SyncLock moSyncLockObject

            ' Create the Signatures node
            oSignaturesNode = oXmlDoc.CreateElement("Signatures")
            For Each oSignature In mcolSignatures
                ' Load the current signature into XML
                oXmlDoc.LoadXml(oSignature.GetData)
                oXmlNode = oXmlDoc.SelectSingleNode("Signature")
                oSignaturesNode.AppendChild(oXmlNode)
            Next

            oXmlDoc = Nothing
            Return oSignaturesNode.OuterXml

        End SyncLock
    End Function

    ''' <summary>
    ''' Compares each node's Reception with the entry Item returns for its ID and raises
    ''' SignatureStateChanged when they differ; nothing is removed and Name is not copied. Item may
    ''' reload from the database first. Returns False on malformed XML, a missing Signatures root or
    ''' a missing ID or Reception attribute; nodes handled before the failure stay applied.
    ''' </summary>
    Public Function SetData(ByVal value As String) As Boolean

        Dim oSignature As Signature
        Dim oXmlDoc As New XmlDocument
        Dim oSignaturesNode, oSignatureNode As XmlNode

        SyncLock moSyncLockObject

            Try
                oXmlDoc.LoadXml(value)
                oSignaturesNode = oXmlDoc.SelectSingleNode("Signatures")
                For Each oSignatureNode In oSignaturesNode.ChildNodes
                    oSignature = Item(oSignatureNode.Attributes("ID").Value)
                    ' For an ID it did not find, Item returns an object outside the cache.
                    If Not mcolSignatures.Cast(Of Signature)().Contains(oSignature) Then
                        ' This is a new item that has been added since the last read, so add it
                        oSignature = New Signature
                        oSignature.SetData(oSignatureNode.OuterXml)
                        oSignature.Exists = True
                        mcolSignatures.Add(oSignature)
                    Else
                        If CType(oSignature.ReceptionFlag, Integer) <> CType(oSignatureNode.Attributes("Reception").Value, Integer) Then
                            ' The state has changed, so update the record and raise the event
                            oSignature.ReceptionFlag = CType(oSignatureNode.Attributes("Reception").Value, Signature.ReceptionFlags)
                            RaiseEvent SignatureStateChanged(oSignature)
                        End If
                    End If
                Next
                Return True

            Catch ex As Exception
                Return False

            Finally
                oXmlDoc = Nothing

            End Try

        End SyncLock
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mcolSignatures.GetEnumerator()
    End Function

End Class

End Namespace
