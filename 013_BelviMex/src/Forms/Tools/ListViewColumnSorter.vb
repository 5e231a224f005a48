Imports System.Collections
Imports System.Windows.Forms
Imports BelviMex.Utility

Namespace Forms.Tools

    ''' <summary>
    ''' Sorts ListView rows by the text of one column. Assign it as the ListView's sorter and set
    ''' SortColumn and Order before calling Sort.
    ''' </summary>
    Public Class ListViewColumnSorter
        Implements IComparer

        ' Specifies the column to be sorted 
        Private ColumnToSort As Int32

        ' Specifies the order in which to sort. 
        Private OrderOfSort As SortOrder

        ' Case insensitive comparer object 
        Private ObjectCompare As CaseInsensitiveComparer

        ' Class constructor. Initializes sort column to 0, sort 
        ' order to none, and initializes the case insensitive 
        ' comparer object.
        Public Sub New()
            ' Initialize the column to 0.
            ColumnToSort = 0

            ' Initialize the sort order to none.
            OrderOfSort = SortOrder.None

            ' Initialize the case insensitive comparer.
            ObjectCompare = New CaseInsensitiveComparer
        End Sub

        ' This method is inherited from the IComparer interface.
        ' Compare the test values of the selected column in the two ListView items.
        Public Function Compare( _
           ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

            ' A direct cast, so passing anything other than a ListViewItem throws
            ' InvalidCastException.
            Dim objListViewX As ListViewItem = x
            Dim objListViewY As ListViewItem = y

            ' A row without the sort column is treated as equal to every other row, instead of
            ' raising an index error.
            If objListViewX.SubItems.Count <= ColumnToSort Or _
               objListViewY.SubItems.Count <= ColumnToSort Then Return 0

            ' Compare the text entry in the selected column.
            Dim CompareResult As Integer = ObjectCompare.Compare( _
               objListViewX.SubItems(ColumnToSort).Text, _
               objListViewY.SubItems(ColumnToSort).Text)

            ' Calculate the return value based on the comparison value and sort order specified.
            If OrderOfSort = SortOrder.Ascending Then
                ' Text comparison only, so numbers sort as strings: "10" comes before "9".
                Return CompareResult
            ElseIf OrderOfSort = SortOrder.Descending Then
                Return -CompareResult
            Else
                ' With SortOrder.None every pair compares equal and no order is imposed.
                Return 0
            End If

        End Function

        ' Gets or sets the number of the column to 
        ' which to apply the sorting operation 
        ' (Defaults to '0').
        Public Property SortColumn() As Int32
            Get
                Return ColumnToSort
            End Get
            Set(ByVal Value As Int32)
                ColumnToSort = Value
            End Set
        End Property

        ' Gets or sets the order of sorting to apply 
        ' (for example, 'Ascending' or 'Descending').
        Public Property Order() As SortOrder
            Get
                Return OrderOfSort
            End Get
            Set(ByVal Value As SortOrder)
                OrderOfSort = Value
            End Set
        End Property

    End Class

End Namespace
