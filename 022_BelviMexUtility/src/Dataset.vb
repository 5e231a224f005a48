Imports System.Windows.Forms

Public Class Dataset

#Region "Declarations"

   Private Const dorverioDOCUMENT As String = "Dataset"

#Region "Structures"

   Private Structure ColumnDefinition
      Dim Key As String
      Dim Label As String
   End Structure

#End Region

#Region "Enumerations"

   Private Enum SortOrderTypes
      Sort_Ascending = 1
      Sort_Descending = -1
   End Enum

#End Region
   ' Basic storage information
   Private mintMaxRows As Integer            ' Maximum number of rows in the dataset
   Private mintMaxCols As Integer            ' Maximum number of columns in the dataset
   Private mudtColDefs() As ColumnDefinition ' Array of column definitions holding the Key and Labels (0 to n)
   Private mlngSortedRows() As Integer       ' Array of rows (0 to n) such that the first element is pointer to the first row in the sorted dataset
   ' Data storage
   Private mvarDataset(,) As Object          ' Array holding the datset (0 to n, 0 to n)

#End Region

#Region "Properties"

   Public Property MaxRows() As Integer
      Get

         MaxRows = mintMaxRows

      End Get
      Set(value As Integer)

         Dim lngRow As Integer

         Try

            If (mintMaxRows <> value) Then

               ' need to dynamically adjust the number of rows

               If (mintMaxCols <> 0) Then

                  ' The data is stored as (column, row) so that rows sit in the last dimension,
                  ' the only one ReDim Preserve may resize. Rows can then grow or shrink without
                  ' copying.
                  ReDim Preserve mvarDataset(mintMaxCols - 1, value - 1)

               End If

               ' mlngSortedRows maps a visible row to its storage row. Every public row index goes
               ' through it in GetRowIndex.
               ReDim Preserve mlngSortedRows(value - 1)

               ' assign sorted rows
               For lngRow = IIf(value < mintMaxRows, 0, mintMaxRows) To (value - 1)
                  mlngSortedRows(lngRow) = lngRow
               Next lngRow

               mintMaxRows = value

            End If

         Catch excError As Exception

            Err.Raise(Err.Number, $"Dataset.MaxRows|{Err.Source}", Err.Description)

         End Try

      End Set
   End Property

   Public Property MaxCols() As Integer
      Get

         MaxCols = mintMaxCols

      End Get
      Set(value As Integer)

         Dim lngCol As Integer
         Dim lngRow As Integer

         Dim avarSwap(,) As Object

         Try

            If (mintMaxCols <> value) Then

               ' need to dynamically adjust the number of columns

               If (mintMaxRows <> 0) Then

                  ' ReDim Preserve cannot resize the first dimension, so columns are changed by
                  ' copying into a new array. With no rows yet, only the definitions are resized.
                  ReDim avarSwap(value - 1, mintMaxRows - 1)
                  For lngRow = 0 To (mintMaxRows - 1)
                     ' Copies the smaller of the old and new column counts, e.g. 3 to 5 copies
                     ' columns 0 to 2 and leaves 3 and 4 as Nothing.
                     For lngCol = 0 To (IIf(mintMaxCols < value, mintMaxCols, value) - 1)
                        avarSwap(lngCol, lngRow) = mvarDataset(lngCol, lngRow)
                     Next lngCol
                  Next lngRow
                  mvarDataset = avarSwap
               End If

               ReDim Preserve mudtColDefs(value - 1)

               mintMaxCols = value

            End If

         Catch excError As Exception

            Err.Raise(Err.Number, $"Dataset.MaxCols|{Err.Source}", Err.Description)

         End Try

      End Set
   End Property
   Public ReadOnly Property ColumnKey(ColIndexOrKey As Object) As String
      Get

         ColumnKey = mudtColDefs(GetColIndex(ColIndexOrKey)).Key

      End Get
   End Property

   Public ReadOnly Property ColumnLabel(ColIndexOrKey As Object) As String
      Get

         ColumnLabel = mudtColDefs(GetColIndex(ColIndexOrKey)).Label

      End Get
   End Property

   ''' <summary>
   ''' RowIndex is a position in the current sort order, not a storage row.
   ''' </summary>
   Default Public Property CellValue(RowIndex As Integer, ColIndexOrKey As Object) As Object
      Get

         ' Returns the value of a cell (Row, Col)
         CellValue = mvarDataset(GetColIndex(ColIndexOrKey), GetRowIndex(RowIndex))

      End Get
      Set(value As Object)

         Try
            ' Sets the value of a cell (Row, Col)
            mvarDataset(GetColIndex(ColIndexOrKey), GetRowIndex(RowIndex)) = value

         Catch excError As Exception

            Err.Raise(Err.Number, $"Dataset.CellValue|{Err.Source}", Err.Description)

         End Try
      End Set
   End Property


#End Region

#Region "Public Methods"

   ''' <summary>
   ''' A Key given here is used as the array index directly, without GetColIndex. With an empty Key
   ''' nothing is stored, and the call only checks that the column exists.
   ''' </summary>
   Public Function DefineColumn(ColumnIndexOrKey As Object, Optional ByVal Key As String = "", Optional ByVal Label As String = "") As Integer

      ' Define a column by adding either the KEY and LABEL or the LABEL using the
      ' column number/index

      Try

         If Len(Key) Then
            ' Keys are compared case-insensitively, so "Mean" and "MEAN" count as duplicates.
            If Not DoesKeyExist(Key) Then
               ' Was given a unique KEY value
               mudtColDefs(ColumnIndexOrKey).Key = Key
               mudtColDefs(ColumnIndexOrKey).Label = Label
            Else
               ' Code was given a duplicate KEY
               Err.Raise(vbObjectError, , "Duplicate Key: " & Key)
            End If
         Else
            ColumnIndexOrKey = GetColIndex(ColumnIndexOrKey)
         End If
         DefineColumn = ColumnIndexOrKey

      Catch excError As Exception
         Err.Raise(Err.Number, $"Dataset.DefineColumn|{Err.Source}", Err.Description)
      End Try

   End Function

   ''' <summary>
   ''' Sorting is descending unless OrderByAscending is True. Only the row pointers move; stored
   ''' data stays in place.
   ''' </summary>
   Public Function SortBy(ColIndexOrKey As Object, Optional OrderByAscending As Boolean = False) As Object
      ' Sorts the dataset according to the values in the column index or key

      Try

         ColIndexOrKey = GetColIndex(ColIndexOrKey)
         SortData(ColIndexOrKey, IIf(OrderByAscending, SortOrderTypes.Sort_Ascending, SortOrderTypes.Sort_Descending))

      Catch excError As Exception

         Err.Raise(Err.Number, "Dataset." & ColIndexOrKey & "|"c & Err.Source, Err.Description)

      End Try

      SortBy = Nothing

   End Function

#End Region

#Region "Private Methods"

   Private Function GetRowIndex(Value As Integer) As Integer
      ' Returns the row index

      Const strPROC_NAME As String = "GetRowIndex"

      Try

         ' An error raised inside this Try is caught below and raised again with
         ' "Dataset.GetRowIndex|" added to its source. This builds a call path.
         If (Value < 0) Or (Value >= mintMaxRows) Then
            ' Invalid Row Index given
            Err.Raise(vbObjectError, , "Invalid RowIndex")
         Else
            ' Return the sorted index
            GetRowIndex = mlngSortedRows(Value)
         End If

      Catch excError As Exception

         Err.Raise(Err.Number, "Dataset." & strPROC_NAME & "|" & Err.Source, Err.Description)

      End Try

   End Function

   Private Function GetColIndex(indexOrKey As Object) As Integer
      ' Returns the column index given a Key, the ColIndex is then validated.  The 
      ' column index has a lower limit of 0 and an upper of mintMaxCols (for StringTables)

      Const strPROC_NAME As String = "GetColIndex"

      Dim intColIndex As Integer

      Try

         ' A string is looked up as a column key, case-insensitively. Any other value is taken as
         ' a numeric index in 0 to mintMaxCols - 1.
         If VarType(indexOrKey) = vbString Then

            For intColIndex = 0 To mintMaxCols - 1
               If StrComp(indexOrKey, mudtColDefs(intColIndex).Key, vbTextCompare) = 0 Then
                  GetColIndex = intColIndex
                  ' Exit Try skips the "Invalid ColIndex" error below.
                  Exit Try
               End If
            Next intColIndex

         ElseIf (indexOrKey >= 0) And (indexOrKey < mintMaxCols) Then

            GetColIndex = indexOrKey
            Exit Try

         End If

         ' Invalid Col Index or Column Key specified
         Err.Raise(vbObjectError, , "Invalid ColIndex: " & indexOrKey)

      Catch excError As Exception

         Err.Raise(Err.Number, "Dataset." & strPROC_NAME & "|" & Err.Source, Err.Description)

      End Try

   End Function

   Private Function DoesKeyExist(Key As String) As Boolean
      ' Loops through the Keys to determine if a key exists

      Dim intColIndex As Integer
      Dim blnKeyExists As Boolean

      Try

         blnKeyExists = False

         If VarType(Key) = vbString Then

            For intColIndex = 0 To mintMaxCols - 1
               If StrComp(Key, mudtColDefs(intColIndex).Key, vbTextCompare) = 0 Then
                  blnKeyExists = True
                  Exit For
               End If
            Next intColIndex

         End If

         DoesKeyExist = blnKeyExists

      Catch excError As Exception

         Err.Raise(Err.Number, $"Dataset.DoesKeyExist|{Err.Source}", Err.Description)

      End Try

   End Function

   Private Sub SortData(ColIndex As Integer, Direction As SortOrderTypes)

      ' Simple bubble sort try to insert each element

      Dim lngRowIndex As Integer
      Dim lngRowCount As Integer
      Dim lngTemp As Integer
      Dim varValue As Object
      Dim varCurrent As Object

      Try

         ' Values are read through CellValue, so each comparison sees the order left by earlier
         ' swaps.
         For lngRowIndex = 0 To mintMaxRows - 1
            varCurrent = Me.CellValue(0, ColIndex)

            For lngRowCount = 0 To mintMaxRows - 2
               varValue = Me.CellValue(lngRowCount + 1, ColIndex)
               ' SortOrderTypes uses 1 and -1 so that the result of CompareValue can be matched
               ' against the direction directly. Equal values give 0 and are never swapped.
               If CompareValue(varCurrent, varValue) = Direction Then
                  lngTemp = mlngSortedRows(lngRowCount)
                  mlngSortedRows(lngRowCount) = mlngSortedRows(lngRowCount + 1)
                  mlngSortedRows(lngRowCount + 1) = lngTemp
               End If
               varCurrent = varValue
            Next lngRowCount
         Next lngRowIndex

      Catch excError As Exception

         Err.Raise(Err.Number, "Dataset.SortData|" & Err.Source, Err.Description)

      End Try

   End Sub

   Private Function CompareValue(Value1 As Object, Value2 As Object) As SortOrderTypes
      ' Compares two variants

      Try

         ' The comparison is late-bound on Object, so values of types that cannot be compared
         ' raise an error.
         If Value1 > Value2 Then
            CompareValue = SortOrderTypes.Sort_Ascending
            Exit Try
         ElseIf Value1 < Value2 Then
            CompareValue = SortOrderTypes.Sort_Descending
            Exit Try
         End If
         ' If Value1 is equal to Value2 then we do not want to have to do any extra 
         ' swapping so therefore a null result shall occur
      Catch excError As Exception

         Err.Raise(Err.Number, $"Dataset.Value1|{Err.Source}", Err.Description)

      End Try
   End Function

#End Region

End Class
