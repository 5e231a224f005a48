' Orders tab-separated event lines for any sort that takes an IComparer. SortColumn picks which
' field is compared and how, and Order turns the case-insensitive result into ascending,
' descending or no ordering. Both are plain settings read on every Compare call, so they must be
' set before sorting starts.
Imports System.Collections
Imports System.Windows.Forms

Friend Class EventArraySorter
    Implements System.Collections.IComparer

    Private ColumnToSort As Integer = 0
    Private OrderOfSort As SortOrder = SortOrder.None
    Private ObjectCompare As CaseInsensitiveComparer

    '''<summary>
    ''' Creates the sorter with a case-insensitive comparer and no sort order.
    '''</summary>
    Public Sub New()
        ObjectCompare = New CaseInsensitiveComparer()
    End Sub

    '''<summary>
    ''' Compare
    ''' DateTime and all other data type
    ''' </summary>
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim compareResult As Integer
        Dim listviewX As String = CStr(x)
        Dim listviewY As String = CStr(y)

        Dim Date1CompareStr As String
        Dim Date2CompareStr As String

        Dim Date1 As DateTime
        Dim Date2 As DateTime

        ' Each item is split on tabs and padded or cut to exactly five fields, so a missing field
        ' becomes Nothing rather than an index error, and text after the fifth field is dropped.
        Dim DateArray1 As String() = Split(listviewX, Chr(9))
        Dim DateArray2 As String() = Split(listviewY, Chr(9))
        ReDim Preserve DateArray1(4)
        ReDim Preserve DateArray2(4)

        Try
            ' Columns 0 and 2 both compare field 1, column 1 compares field 0 as a date, columns 3
            ' and 4 compare fields 2 and 3, and any other column compares the first line of field
            ' 4.
            Select Case ColumnToSort
                Case 0
                    Date1CompareStr = DateArray1(1)
                    Date2CompareStr = DateArray2(1)
                    compareResult = ObjectCompare.Compare(Date1CompareStr, Date2CompareStr)
                Case 1
                    ' CDate uses the current culture; text that does not parse throws and is
                    ' caught below.
                    Date1 = CDate(DateArray1(0))
                    Date2 = CDate(DateArray2(0))
                    compareResult = ObjectCompare.Compare(Date1, Date2)
                Case 2
                    Date1CompareStr = DateArray1(1)
                    Date2CompareStr = DateArray2(1)
                    compareResult = ObjectCompare.Compare(Date1CompareStr, Date2CompareStr)
                Case 3
                    Date1CompareStr = DateArray1(2)
                    Date2CompareStr = DateArray2(2)
                    compareResult = ObjectCompare.Compare(Date1CompareStr, Date2CompareStr)
                Case 4
                    Date1CompareStr = DateArray1(3)
                    Date2CompareStr = DateArray2(3)
                    compareResult = ObjectCompare.Compare(Date1CompareStr, Date2CompareStr)
                Case Else
                    Date1CompareStr = Split(DateArray1(4), vbCrLf)(0)
                    Date2CompareStr = Split(DateArray2(4), vbCrLf)(0)
                    compareResult = ObjectCompare.Compare(Date1CompareStr, Date2CompareStr)
            End Select
        Catch ex As Exception
            ' Any failure, such as an unparseable date, makes the pair compare equal instead of
            ' stopping the sort.
            compareResult = 0
        End Try

        ' With SortOrder.None every pair compares equal, so a new sorter imposes no order until
        ' Order is set.
        If (OrderOfSort = SortOrder.Ascending) Then
            Return compareResult
        ElseIf (OrderOfSort = SortOrder.Descending) Then
            Return -compareResult
        Else
            Return 0
        End If

    End Function

    '''<summary>
    ''' Gets or sets the number of the column to which to apply the sorting operation (Defaults to '0').
    '''</summary>
    Public Property SortColumn() As Integer
        Set(ByVal Value As Integer)
            ColumnToSort = Value
        End Set
        Get
            Return ColumnToSort
        End Get
    End Property

    '''<summary>
    ''' Gets or sets the order of sorting to apply (for example, 'Ascending' or 'Descending').
    '''</summary>
    Public Property Order() As SortOrder
        Set(ByVal Value As SortOrder)
            OrderOfSort = Value
        End Set
        Get
            Return OrderOfSort
        End Get
    End Property

End Class
