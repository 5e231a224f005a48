Imports System.IO
Imports System.Xml
Imports System.Globalization

''' <summary>
''' The persisted values of one configuration (for example the reader's per-table last-edit
''' times LastEditTime_&lt;Table&gt; and table states State_&lt;Table&gt;). They are kept in
''' &lt;BelviMex International&gt;\IDEF\Settings\&lt;ConfigurationName&gt;.xml; every SetValue is
''' written at once, and Reload reads back what other instances wrote.
''' </summary>
Public Class Settings
    Implements IDisposable

    Private ReadOnly mstrFileName As String
    Private ReadOnly moValues As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly moLock As New Object
    Private mblnNewValue As Boolean

    Public Sub New(ByVal ConfigurationName As String)
        Dim lstrFolder As String = ""
        Utility.FileUtilities.GetSpecialDirectory(Utility.FileUtilities.SpecialDirectoryConstant.sdc_BelviMex, lstrFolder)
        Dim lstrName As String = If(ConfigurationName, "")
        For Each lchrInvalid As Char In Path.GetInvalidFileNameChars()
            lstrName = lstrName.Replace(lchrInvalid, "_"c)
        Next
        mstrFileName = Path.Combine(lstrFolder, "IDEF", "Settings", lstrName & ".xml")
        Reload()
    End Sub

    ''' <summary>True when the last GetValue found no stored value.</summary>
    Public ReadOnly Property NewValue() As Boolean
        Get
            Return mblnNewValue
        End Get
    End Property

    ''' <summary>The stored value, or the type's default (and NewValue True) when there is none.</summary>
    Public Function GetValue(Of T)(ByVal Key As String) As T
        SyncLock moLock
            Dim lstrValue As String = Nothing
            mblnNewValue = Not moValues.TryGetValue(Key, lstrValue)
            If mblnNewValue Then Return Nothing
            Try
                If GetType(T) Is GetType(DateTime) Then
                    Return CType(CObj(DateTime.Parse(lstrValue, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind)), T)
                End If
                Return CType(Convert.ChangeType(lstrValue, GetType(T), CultureInfo.InvariantCulture), T)
            Catch ex As FormatException
                ' A value that cannot be read counts as none.
                mblnNewValue = True
                Return Nothing
            End Try
        End SyncLock
    End Function

    Public Sub SetValue(Of T)(ByVal Key As String, ByVal Value As T)
        SyncLock moLock
            If TypeOf Value Is DateTime Then
                moValues(Key) = CDate(CObj(Value)).ToString("o", CultureInfo.InvariantCulture)
            Else
                moValues(Key) = Convert.ToString(Value, CultureInfo.InvariantCulture)
            End If
            Save()
        End SyncLock
    End Sub

    Public Sub Save()
        SyncLock moLock
            Dim loDocument As New XmlDocument
            Dim loRoot As XmlElement = loDocument.CreateElement("Settings")
            loDocument.AppendChild(loRoot)
            For Each loValue As KeyValuePair(Of String, String) In moValues
                Dim loElement As XmlElement = loDocument.CreateElement("Value")
                loElement.SetAttribute("Key", loValue.Key)
                loElement.InnerText = loValue.Value
                loRoot.AppendChild(loElement)
            Next
            Directory.CreateDirectory(Path.GetDirectoryName(mstrFileName))
            loDocument.Save(mstrFileName & ".tmp")
            If File.Exists(mstrFileName) Then File.Delete(mstrFileName)
            File.Move(mstrFileName & ".tmp", mstrFileName)
        End SyncLock
    End Sub

    ''' <summary>Drops the values held and reads the stored ones.</summary>
    Public Sub Reload()
        SyncLock moLock
            moValues.Clear()
            If Not File.Exists(mstrFileName) Then Return
            Dim loDocument As New XmlDocument
            loDocument.Load(mstrFileName)
            For Each loElement As XmlElement In loDocument.SelectNodes("Settings/Value")
                moValues(loElement.GetAttribute("Key")) = loElement.InnerText
            Next
        End SyncLock
    End Sub

    ''' <summary>Saves the values held.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Save()
    End Sub

End Class
