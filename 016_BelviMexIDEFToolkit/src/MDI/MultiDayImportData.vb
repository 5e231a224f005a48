' Holds multi-day import data in memory: characteristics (tests with optional limits), rows (each
' with a serial number, measurements and descriptors), components and comments. Each collection
' class wraps a VB Collection, so Item is 1-based and returns Nothing instead of throwing on a bad
' index. Measurements and comments point back to characteristics and rows by numeric Index rather
' than by object reference, so those Index values must stay stable for the links to hold.
' Constructors are Friend, so code outside the assembly gets new items only through the Add
' methods of the owning collections.
Namespace MDI

''' <summary>
''' Keeps group/item descriptor pairs, with at most one descriptor per group name when compared
''' without regard to case.
''' </summary>
Public Class MDIDescriptors
  Implements ICollection

  ''' <summary>
  ''' VB Collection: positions start at 1 and enumeration follows insertion order.
  ''' </summary>
  Private mcolDescriptors As New Collection
  Private mlngIndex As Long

  Friend Sub New()

  End Sub

  ''' <summary>
  ''' An empty or Nothing group returns Nothing and adds nothing. A group already present returns
  ''' the existing descriptor with its Item left as it was; for example, Add("Shift","A") and then
  ''' Add("shift","B") returns the first descriptor, whose Item is still "A".
  ''' </summary>
  Public Function Add(ByVal [Group] As String, ByVal Item As String) As MDIDescriptor

    If Len([Group]) = 0 Then
      Return Nothing
    End If

    ' Linear scan, so each Add costs time in proportion to the number of descriptors already held.
    For Each oDescriptor As MDIDescriptor In mcolDescriptors
      If StrComp([Group], oDescriptor.Group, CompareMethod.Text) = 0 Then
        Return oDescriptor
      End If
    Next

    Dim odescriptor2 As New MDIDescriptor([Group], Item)
    mcolDescriptors.Add(odescriptor2)

    Return odescriptor2

  End Function

  ''' <summary>
  ''' The position is 1-based; 0, a negative value or a value past Count raises inside the
  ''' Collection and is turned into Nothing.
  ''' </summary>
  Public Function Item(ByVal Index As Long) As MDIDescriptor

    Try
      Return CType(mcolDescriptors.Item(Index), MDIDescriptor)
    Catch ex As Exception
      Return Nothing
    End Try

  End Function

  Public Sub Clear()
    mcolDescriptors.Clear()
  End Sub
    Public ReadOnly Property Count As Integer Implements ICollection.Count
        Get
            Return mcolDescriptors.Count
        End Get
    End Property
  Private Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo

  End Sub

  Private ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
    Get

    End Get
  End Property

  Private ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
    Get
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Items come back in insertion order, typed as Object, so callers cast to MDIDescriptor.
  ''' </summary>
  Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
    ' Return the collection object's enumerator

    Return mcolDescriptors.GetEnumerator
  End Function
End Class

''' <summary>
''' Group is fixed at construction, while Item and DescriptorPrompt can be changed later.
''' </summary>
<DebuggerNonUserCodeAttribute()> _
Public Class MDIDescriptor

  Private mstrGroup As String
  Private mstrItem As String
  ''' <summary>
  ''' Not set by the constructor, so it stays Nothing until assigned.
  ''' </summary>
  Private mstrDescriptorPrompt As String

  Friend Sub New(ByVal [Group] As String, ByVal Item As String)
    mstrGroup = [Group]
    mstrItem = Item
  End Sub

  Public Property DescriptorPrompt() As String
    Get
      Return mstrDescriptorPrompt
    End Get
    Set(ByVal Value As String)
      mstrDescriptorPrompt = Value
    End Set
  End Property

  Public ReadOnly Property [Group]() As String
    Get
      Return mstrGroup
    End Get
  End Property

  Public Property Item() As String
    Get
      Return mstrItem
    End Get
    Set(ByVal Value As String)
      mstrItem = Value
    End Set
  End Property
End Class

''' <summary>
''' Unlike MDIDescriptors, no duplicate check is made: every Add appends a new component, even one
''' identical to an existing entry.
''' </summary>
<DebuggerNonUserCodeAttribute()> _
Public Class MDIComponents
  Implements ICollection

  Private mcolComponents As New Collection
  Private mlngIndex As Long

  Friend Sub New()

  End Sub

  Public Function Add(ByVal PartGroup As String, ByVal PartItem As String, ByVal PartLot As String) As MDIComponent

    Dim oComponent As New MDIComponent(PartGroup, PartItem, PartLot)
    mcolComponents.Add(oComponent)

    Return oComponent
  End Function

  ''' <summary>
  ''' Same 1-based lookup as the other collections: any failure returns Nothing.
  ''' </summary>
  Public Function Item(ByVal Index As Long) As MDIComponent

    Try
      Return CType(mcolComponents.Item(Index), MDIComponent)
    Catch ex As Exception
      Return Nothing
    End Try

  End Function

  Public Sub Clear()
    mcolComponents.Clear()
  End Sub
    Public ReadOnly Property Count As Integer Implements ICollection.Count
        Get
            Return mcolComponents.Count
        End Get
    End Property
    Private Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo

    End Sub

  Private ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
    Get

    End Get
  End Property

  Private ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
    Get
      Return Nothing
    End Get
  End Property

  Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
    ' Return the collection object's enumerator

    Return mcolComponents.GetEnumerator
  End Function
End Class

''' <summary>
''' PartGroup is fixed once created; the part name and lot can be reassigned.
''' </summary>
<DebuggerNonUserCodeAttribute()> _
Public Class MDIComponent

  Private mstrPartGroup As String
  Private mstrPart As String
  Private mstrLot As String

  Friend Sub New(ByVal PartGroup As String, ByVal Part As String, ByVal Lot As String)
    mstrPartGroup = PartGroup
    mstrPart = Part
    mstrLot = Lot
  End Sub

  Public ReadOnly Property PartGroup() As String
    Get
      Return mstrPartGroup
    End Get
  End Property

  Public Property PartName() As String
    Get
      Return mstrPart
    End Get
    Set(ByVal Value As String)
      mstrPart = Value
    End Set
  End Property

  Public Property PartLot() As String
    Get
      Return mstrLot
    End Get
    Set(ByVal Value As String)
      mstrLot = Value
    End Set
  End Property
End Class

''' <summary>
''' Characteristic definitions, each carrying the Index that measurements and comments use to refer
''' to it.
''' </summary>
<DebuggerNonUserCodeAttribute()> _
Public Class MDICharacteristics
  Implements ICollection

  Private mcolCharacteristics As New Collection

  Friend Sub New()

  End Sub

  ''' <summary>
  ''' Test names are matched without regard to case. A match returns the existing characteristic
  ''' unchanged, even when group, type or defect group differ. A new one gets the highest index + 1.
  ''' </summary>
  Public Function Add(ByVal TestGroup As String, ByVal TestName As String, ByVal TestType As MDIMeasurementTypes, Optional ByVal Reserved As String = "", Optional ByVal DefectGroup As String = "") As MDICharacteristic

    ' Tracks the highest Index seen. For example, with indexes 1, 2 and 5 and no name match, the
    ' new characteristic gets 6, so gaps are never filled.
    Dim lngIndex As Long = 0
    For Each Characteristic As MDICharacteristic In mcolCharacteristics
      If String.Compare(Characteristic.TestName, TestName, True) = 0 Then
        Return Characteristic
      End If
      If Characteristic.Index > lngIndex Then lngIndex = Characteristic.Index
    Next

    ' No key is passed, so characteristics added through this overload are stored without a
    ' Collection key.
    Return Add(lngIndex + 1, TestGroup, TestName, TestType, , DefectGroup)
  End Function

  ''' <summary>
  ''' Matches on Index, not on name: if a characteristic with this Index already exists, it is
  ''' returned unchanged even when the name or type differ. A non-empty Key becomes the Collection
  ''' key, and a key already in use makes Collection.Add throw an ArgumentException.
  ''' </summary>
  Friend Function Add(ByVal CharacteristicIndex As Long, ByVal TestGroup As String, ByVal TestName As String, ByVal TestType As MDIMeasurementTypes, Optional ByVal Key As String = "", Optional ByVal DefectGroup As String = "") As MDICharacteristic

    For Each oColumn As MDICharacteristic In mcolCharacteristics
      If oColumn.Index = CharacteristicIndex Then
        Return oColumn
      End If
    Next

    Dim oCharacteristic As New MDICharacteristic(CharacteristicIndex, TestGroup, TestName, TestType, DefectGroup)
    If (Key.Length > 0) Then
      mcolCharacteristics.Add(oCharacteristic, Key)
    Else
      mcolCharacteristics.Add(oCharacteristic)
    End If

    Return oCharacteristic
  End Function

  ''' <summary>
  ''' Looks up by position in the collection, not by Characteristic.Index. The two differ when the
  ''' Friend Add was given indexes out of order; for example, adding Index 3 and then Index 1 makes
  ''' Item(1) return the one with Index 3.
  ''' </summary>
  Public Function Item(ByVal Index As Long) As MDICharacteristic

    Try
      Return CType(mcolCharacteristics.Item(Index), MDICharacteristic)
    Catch ex As Exception
      Return Nothing
    End Try

  End Function

  ''' <summary>
  ''' Returns Nothing for any key, even one used when the characteristic was added.
  ''' </summary>
  <Obsolete("Key argument is no longer supported.")> _
  Public Function Item(ByVal Key As String) As MDICharacteristic
    Return Nothing
  End Function

  Public Sub Clear()
    mcolCharacteristics.Clear()
  End Sub

  Private Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo

  End Sub

    Public ReadOnly Property Count As Integer Implements ICollection.Count
        Get
            Return mcolCharacteristics.Count
        End Get
    End Property
    Private ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
    Get

    End Get
  End Property

  Private ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
    Get
      Return Nothing
    End Get
  End Property

  Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
    ' Return the collection object's enumerator

    Return mcolCharacteristics.GetEnumerator
  End Function
End Class

''' <summary>
''' Index, TestGroup and TestName are fixed at construction; the type, defect group and limits can
''' be changed. The limits are nullable, so an unset limit is distinct from a limit of 0.
''' </summary>
<DebuggerNonUserCodeAttribute()> _
Public Class MDICharacteristic

  Private mstrTestGroup As String
  Private mstrTest As String
  Private menumTestType As MDIMeasurementTypes
  Private mstrDefectGroup As String
  Private mlngIndex As Long

  Private mdblTarget As Nullable(Of Double)
  Private mdblUSL As Nullable(Of Double)
  Private mdblUWL As Nullable(Of Double)
  Private mdblLSL As Nullable(Of Double)
  Private mdblLWL As Nullable(Of Double)

  ''' <summary>
  ''' All five limits start as Nothing, and each stays that way until its own property is set.
  ''' </summary>
  Friend Sub New(ByVal CharacteristicsIndex As Long, ByVal TestGroup As String, ByVal TestName As String, ByVal TestType As MDIMeasurementTypes, Optional ByVal DefectGroup As String = "")
    mlngIndex = CharacteristicsIndex
    mstrTestGroup = TestGroup
    mstrDefectGroup = DefectGroup
    mstrTest = TestName
    menumTestType = TestType
  End Sub

  ''' <summary>
  ''' Measurements and comments store this number, so it must not be reused for a different
  ''' characteristic within the same data.
  ''' </summary>
  Public ReadOnly Property Index() As Long
    Get
      Return CType(mlngIndex, System.Int64)
    End Get
  End Property

  Public ReadOnly Property TestGroup() As String
    Get
      Return mstrTestGroup
    End Get
  End Property

  Public ReadOnly Property TestName() As String
    Get
      Return mstrTest
    End Get
  End Property

  Public Property TestType() As MDIMeasurementTypes
    Get
      Return menumTestType
    End Get
    Set(ByVal Value As MDIMeasurementTypes)
      menumTestType = Value
    End Set
  End Property

  Public Property DefectGroup() As String
    Get
      Return mstrDefectGroup
    End Get
    Set(ByVal Value As String)
      mstrDefectGroup = Value
    End Set
  End Property

  Public Property Target() As Nullable(Of Double)
    Get
      Return mdblTarget
    End Get
    Set(ByVal Value As Nullable(Of Double))
      mdblTarget = Value
    End Set
  End Property

  Public Property USL() As Nullable(Of Double)
    Get
      Return mdblUSL
    End Get
    Set(ByVal Value As Nullable(Of Double))
      mdblUSL = Value
    End Set
  End Property

  Public Property UWL() As Nullable(Of Double)
    Get
      Return mdblUWL
    End Get
    Set(ByVal Value As Nullable(Of Double))
      mdblUWL = Value
    End Set
  End Property

  Public Property LSL() As Nullable(Of Double)
    Get
      Return mdblLSL
    End Get
    Set(ByVal Value As Nullable(Of Double))
      mdblLSL = Value
    End Set
  End Property

  Public Property LWL() As Nullable(Of Double)
    Get
      Return mdblLWL
    End Get
    Set(ByVal Value As Nullable(Of Double))
      mdblLWL = Value
    End Set
  End Property
End Class

''' <summary>
''' The rows of the data set; each row's Index is its 1-based position when it is added.
''' </summary>
<DebuggerNonUserCodeAttribute()> _
Public Class MDIRows
  Implements ICollection

  Private mcolItems As New Collection

  Friend Sub New()

  End Sub

  ''' <summary>
  ''' The row number is Count + 1 at the time of the call, so rows added only through these methods
  ''' are numbered 1, 2, 3 in step with their positions. After Clear, numbering starts again at 1.
  ''' </summary>
  Public Function Add(Optional ByVal SerialNumber As String = "") As MDIRow

    Dim oItem As New MDIRow(CLng(mcolItems.Count + 1))
    oItem.SerialNumber = SerialNumber
    mcolItems.Add(oItem)

    Return oItem
  End Function

  ''' <summary>
  ''' A row number of 0 or less returns Nothing. A row number beyond Count pads with blank rows
  ''' first; for example, with Count 2 and RowNumber 5, rows 3 and 4 are added with "" and then row
  ''' 5 gets SerialNumber. An existing row is returned, and its serial number is replaced only when
  ''' a non-empty one is given.
  ''' </summary>
  Public Function Add(ByVal RowNumber As Long, Optional ByVal SerialNumber As String = "") As MDIRow

    If RowNumber <= 0 Then
      Return Nothing
    End If

    If RowNumber > mcolItems.Count Then
      ' The loop stops one short of RowNumber so that the final Add creates the requested row
      ' itself, with the requested serial number.
      Do While mcolItems.Count < (RowNumber - 1)
        Add("")
      Loop
      Return Add(SerialNumber)
    End If

    ' In range, and rows are numbered by position, so position RowNumber holds the row whose Index
    ' is RowNumber.
    Dim oRow As MDIRow = CType(mcolItems.Item(RowNumber), MDIRow)
    If SerialNumber.Length > 0 Then oRow.SerialNumber = SerialNumber
    Return oRow
  End Function

  Private Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo

  End Sub

    Public ReadOnly Property Count As Integer Implements ICollection.Count
        Get
            Return mcolItems.Count
        End Get
    End Property

  Private ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
    Get

    End Get
  End Property

  Private ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
    Get
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' Each row's measurements and descriptors are emptied before the rows are dropped, so any caller
  ''' still holding a row object sees it with empty child collections.
  ''' </summary>
  Public Sub Clear()

    For Each oRow As MDIRow In mcolItems
      oRow.Clear()
    Next

    mcolItems.Clear()
  End Sub

  ''' <summary>
  ''' 1-based position, which equals the row's Index; a failed lookup returns Nothing.
  ''' </summary>
  Public Function Item(ByVal Index As Long) As MDIRow

    Try
      Return CType(mcolItems.Item(Index), MDIRow)
    Catch ex As Exception
      Return Nothing
    End Try

  End Function

  Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
    ' Return the collection object's enumerator

    Return mcolItems.GetEnumerator
  End Function
End Class

''' <summary>
''' A row owns its own measurement and descriptor collections, created along with it; the properties
''' are read-only, so callers change the contents but never replace the collections.
''' </summary>
<DebuggerNonUserCodeAttribute()> _
Public Class MDIRow
  Private mstrSerialNumber As String
  Private moMeasurements As New MDIMeasurements
  Private moDescriptors As New MDIDescriptors
  Private mlngIndex As Long

  ''' <summary>
  ''' The Index is supplied by MDIRows.Add from the row's position.
  ''' </summary>
  Friend Sub New(ByVal Index As Long)
    mlngIndex = Index
  End Sub

  Public ReadOnly Property Index() As Long
    Get
      Return mlngIndex
    End Get
  End Property

  Public Property SerialNumber() As String
    Get
      Return mstrSerialNumber
    End Get
    Set(ByVal Value As String)
      mstrSerialNumber = Value
    End Set
  End Property

  Public ReadOnly Property Measurements() As MDIMeasurements
    Get
      Return moMeasurements
    End Get
  End Property

  Public ReadOnly Property Descriptors() As MDIDescriptors
    Get
      Return moDescriptors
    End Get
  End Property

  ''' <summary>
  ''' Empties the children but keeps the serial number and Index.
  ''' </summary>
  Public Sub Clear()
    moMeasurements.Clear()
    moDescriptors.Clear()
  End Sub
End Class

''' <summary>
''' Measurements for one row, each tagged with a characteristic Index. Repeated readings of one
''' characteristic are subtests, told apart only by their order among the entries for that
''' characteristic.
''' </summary>
<DebuggerNonUserCodeAttribute()> _
Public Class MDIMeasurements
  Implements ICollection

  Private mcolMeasurements As New Collection

  Friend Sub New()

  End Sub

  ''' <summary>
  ''' A Double converts to a nullable that holds a value, so this overload always stores a value. A
  ''' Nothing characteristic fails at the Index access.
  ''' </summary>
  Public Function Add(ByVal Characteristic As MDICharacteristic, ByVal Value As Double, Optional ByVal Defect As String = "", Optional ByVal Subtest As Long = 0) As MDIMeasurement

    Return Add(Characteristic.Index, Value, Defect, Subtest)
  End Function

  ''' <summary>
  ''' Subtest numbers start at 1, and 0 (the default) always appends a new entry. For Subtest &gt;
  ''' 0, the entries for this characteristic are counted in order: the Nth match has its value and
  ''' defect overwritten in place, otherwise gaps are padded. For example, with two entries for
  ''' characteristic 4 and Subtest 5, the loop ends at 2, two empty entries are added, and the new
  ''' value becomes the fifth.
  ''' </summary>
  Friend Function Add(ByVal CharacteristicIndex As Long, ByVal Value As Nullable(Of Double), Optional ByVal Defect As String = "", Optional ByVal Subtest As Long = 0) As MDIMeasurement

    If Subtest > 0 Then
      Dim OldSubtest As Long = 0
      For Each oMeasurement As MDIMeasurement In mcolMeasurements
        If oMeasurement.CharacteristicIndex = CharacteristicIndex Then
          OldSubtest += 1
          If OldSubtest = Subtest Then
            oMeasurement.Defect = Defect
            oMeasurement.Value = Value
            Return oMeasurement
          End If
        End If
      Next

      ' Reuses OldSubtest as the loop counter, starting just after the last existing subtest and
      ' stopping one before the requested one.
      For OldSubtest = (OldSubtest + 1) To (Subtest - 1)
        ' Add empty subtest to offset indexes
        Dim oEmptyMeasurement As New MDIMeasurement(CharacteristicIndex)
        mcolMeasurements.Add(oEmptyMeasurement)
      Next
    End If

    Dim oItem As MDIMeasurement
    ' A null value creates a measurement with no value and an empty defect, so the Defect argument
    ' is not stored in this case.
    If Not Value.HasValue Then
      oItem = New MDIMeasurement(CharacteristicIndex)
    Else
      oItem = New MDIMeasurement(CharacteristicIndex, Value, Defect)
    End If
    mcolMeasurements.Add(oItem)

    Return oItem
  End Function

  ''' <summary>
  ''' 1-based position across all characteristics, not the subtest number; a failed lookup returns
  ''' Nothing.
  ''' </summary>
  Public Function Item(ByVal Index As Long) As MDIMeasurement

    Try
      Return CType(mcolMeasurements.Item(Index), MDIMeasurement)
    Catch ex As Exception
      Return Nothing
    End Try

  End Function

  Public Sub Clear()
    mcolMeasurements.Clear()
  End Sub

  Private Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo

  End Sub

    Public ReadOnly Property Count As Integer Implements ICollection.Count
        Get
            Return mcolMeasurements.Count
        End Get
    End Property

  Private ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
    Get

    End Get
  End Property

  Private ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
    Get
      Return Nothing
    End Get
  End Property

  Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
    ' Return the collection object's enumerator

    Return mcolMeasurements.GetEnumerator
  End Function
End Class

''' <summary>
''' Constructors that take a Double store a value and a defect; the index-only constructors leave
''' Value as Nothing and Defect as "".
''' </summary>
<DebuggerNonUserCodeAttribute()> _
Public Class MDIMeasurement

  Private mlngCharacteristicIndex As Long = 0
  Private mdblValue As Nullable(Of Double)
  Private mstrDefect As String = ""
  Private mlngSubtest As Long = 0

  Friend Sub New(ByVal Characteristic As MDICharacteristic, ByVal Value As Double, Optional ByVal Defect As String = "")
    Me.New(Characteristic.Index, Value, Defect)
  End Sub

  Friend Sub New(ByVal CharacteristicIndex As Long, ByVal Value As Double, Optional ByVal Defect As String = "")

    mlngCharacteristicIndex = CharacteristicIndex
    mdblValue = Value
    mstrDefect = Defect
  End Sub

  Friend Sub New(ByVal Characteristic As MDICharacteristic)
    Me.New(Characteristic.Index)
  End Sub

  Friend Sub New(ByVal CharacteristicIndex As Long)
    mlngCharacteristicIndex = CharacteristicIndex
  End Sub

  ''' <summary>
  ''' Refers to MDICharacteristic.Index, not to a position in MDICharacteristics.
  ''' </summary>
  Public ReadOnly Property CharacteristicIndex() As Long
    Get
      Return mlngCharacteristicIndex
    End Get
  End Property

  Public Property Value() As Nullable(Of Double)
    Get
      Return mdblValue
    End Get
    Set(ByVal Value As Nullable(Of Double))
      mdblValue = Value
    End Set
  End Property

  Public Property Defect() As String
    Get
      Return mstrDefect
    End Get
    Set(ByVal Value As String)
      mstrDefect = Value
    End Set
  End Property
End Class

''' <summary>
''' Notes that can be tied to a characteristic, a row, both or neither, with 0 standing for "not
''' tied".
''' </summary>
<DebuggerNonUserCodeAttribute()> _
Public Class MDIComments
  Implements ICollection

  Private mcolComments As New Collection

  Friend Sub New()

  End Sub

  Public Function Add(ByVal CharacteristicIndex As Long, ByVal RowIndex As Long, ByVal Note As String, ByVal DateTimeLocal As Date, Optional ByVal Employee As String = "") As MDIComment

    'Note: DateTimeLocal is a local time, but immediately converted to UTC
    ' The DateTimeUTC will be unique, careful duplicate datetimes will cause the second to be changed
    '   to next second  

    Dim DateTimeStamp As Date = DateTimeLocal.ToUniversalTime
    ' ToUniversalTime treats a Date of kind Unspecified as local time and leaves one of kind Utc
    ' unchanged.
    Dim bUnique As Boolean
    ' The scan restarts after each bump, because the moved time can collide with a comment already
    ' passed. For example, with existing comments at 10:00:00 and 10:00:01 UTC, a new one at
    ' 10:00:00 moves to :01, the rescan moves it to :02, and the third pass finds no clash.
    Do
      bUnique = True
      For Each OldComment As MDIComment In mcolComments
        If OldComment.DateTimeUTC = DateTimeStamp Then
          bUnique = False
          DateTimeStamp = DateAdd(DateInterval.Second, 1, DateTimeStamp)
          Exit For
        End If
      Next
    Loop Until bUnique

    Dim oComment As New MDIComment(CharacteristicIndex, RowIndex, Note, DateTimeStamp, Employee)
    mcolComments.Add(oComment)
    Return oComment
  End Function

  ''' <summary>
  ''' A Nothing characteristic or row becomes index 0, so the comment is not tied to that side.
  ''' </summary>
  Public Function Add(ByVal Characteristic As MDICharacteristic, ByVal Row As MDIRow, ByVal Note As String, ByVal DateTimeLocal As Date, Optional ByVal Employee As String = "") As MDIComment

    Dim CharacteristicIndex As Long = 0
    If Not Characteristic Is Nothing Then CharacteristicIndex = Characteristic.Index
    Dim RowNumber As Long = 0
    If Not Row Is Nothing Then RowNumber = Row.Index
    Return Add(CharacteristicIndex, RowNumber, Note, DateTimeLocal, Employee)
  End Function

  Public Function Add(ByVal Row As MDIRow, ByVal Note As String, ByVal DateTimeLocal As Date, Optional ByVal Employee As String = "") As MDIComment
    Return Add(Nothing, Row, Note, DateTimeLocal, Employee)
  End Function

  Public Function Add(ByVal Characteristic As MDICharacteristic, ByVal Note As String, ByVal DateTimeLocal As Date, Optional ByVal Employee As String = "") As MDIComment
    Return Add(Characteristic, Nothing, Note, DateTimeLocal, Employee)
  End Function

  ''' <summary>
  ''' The 0L literals choose the Long overload, so the comment is tied to neither a characteristic
  ''' nor a row.
  ''' </summary>
  Public Function Add(ByVal Note As String, ByVal DateTimeLocal As Date, Optional ByVal Employee As String = "") As MDIComment
    Return Add(0L, 0L, Note, DateTimeLocal, Employee)
  End Function

  Private Sub CopyTo(ByVal array As System.Array, ByVal index As Integer) Implements System.Collections.ICollection.CopyTo

  End Sub

  Public ReadOnly Property Count() As Integer Implements System.Collections.ICollection.Count
    Get
      Return mcolComments.Count
    End Get
  End Property

  Public Sub Clear()
    mcolComments.Clear()
  End Sub

  Private ReadOnly Property IsSynchronized() As Boolean Implements System.Collections.ICollection.IsSynchronized
    Get

    End Get
  End Property

  Private ReadOnly Property SyncRoot() As Object Implements System.Collections.ICollection.SyncRoot
    Get
      Return Nothing
    End Get
  End Property

  ''' <summary>
  ''' 1-based position in insertion order, not ordered by time; a failed lookup returns Nothing.
  ''' </summary>
  Public Function Item(ByVal Index As Long) As MDIComment

    Try
      Return CType(mcolComments.Item(Index), MDIComment)
    Catch ex As Exception
      Return Nothing
    End Try

  End Function

  Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
    ' Return the collection object's enumerator

    Return mcolComments.GetEnumerator
  End Function
End Class

''' <summary>
''' Only the UTC time is stored; DateTimeLocal converts on every get and set.
''' </summary>
<DebuggerNonUserCodeAttribute()> _
Public Class MDIComment

  Private mlngCharacteristicIndex As Long = 0
  Private mlngRowIndex As Long = 0
  Private mstrNote As String = ""
  Private mdatDateTimeUTC As Date
  Private mstrEmployee As String = ""

  Friend Sub New(ByVal CharacteristicIndex As Long, ByVal RowIndex As Long, ByVal Note As String, ByVal DateTimeUTC As Date, Optional ByVal Employee As String = "")
    mlngCharacteristicIndex = CharacteristicIndex
    mlngRowIndex = RowIndex
    mstrNote = Note
    mdatDateTimeUTC = DateTimeUTC
    mstrEmployee = Employee
  End Sub

  Public ReadOnly Property CharacteristicIndex() As Long
    Get
      Return mlngCharacteristicIndex
    End Get
  End Property

  ''' <summary>
  ''' Holds the row's Index, or 0 when the comment is not tied to a row.
  ''' </summary>
  Public ReadOnly Property RowNumber() As Long
    Get
      Return mlngRowIndex
    End Get
  End Property

  Public Property Note() As String
    Get
      Return mstrNote
    End Get
    Set(ByVal Value As String)
      mstrNote = Value
    End Set
  End Property

  ''' <summary>
  ''' Assigning here skips the clash check done in MDIComments.Add, so two comments can end up with
  ''' the same time.
  ''' </summary>
  Public Property DateTimeUTC() As Date
    Get
      Return mdatDateTimeUTC
    End Get
    Set(ByVal Value As Date)
      mdatDateTimeUTC = Value
    End Set
  End Property

  ''' <summary>
  ''' The setter converts to UTC the same way Add does, so a local time and its UTC form are stored
  ''' as the same value.
  ''' </summary>
  Public Property DateTimeLocal() As Date
    Get
      Return mdatDateTimeUTC.ToLocalTime
    End Get
    Set(ByVal Value As Date)
      mdatDateTimeUTC = Value.ToUniversalTime
    End Set
  End Property

  Public Property Employee() As String
    Get
      Return mstrEmployee
    End Get
    Set(ByVal value As String)
      mstrEmployee = value
    End Set
  End Property

End Class

End Namespace
