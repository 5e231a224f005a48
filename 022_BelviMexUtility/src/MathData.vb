''' <summary>
''' Collects Double values and computes statistics over the first Count slots of a growable array.
''' Median and Percentile sort that array in place, so after either call the stored order is
''' ascending rather than the order of Add. Every statistic returns 0 when no values are stored.
''' </summary>
Public Class MathData

   Private Const dorverioDOCUMENT As String = "MathData"

   ' *******************************************************************************
   ' Declarations
   ' *******************************************************************************

   Public Tag As Object

   ' Count of objects in the collection.
   Private mlngCount As Integer

   ' Upper Bound of Array
   Private mlngUBound As Integer

   ' Array of values
   Private mdblValues() As Double

   ' Flag to determine if the array is already sorted
   Private mboolHeapSorted As Boolean

   ' *******************************************************************************
   ' Routine:       Clear
   '
   ' Description:   Clears everything out of a MathData object.
   '
   ' Parameters:    None
   '
   ' Returns:       None
   ' *******************************************************************************
   Public Sub Clear()

      ' Only the count is reset. The array keeps its size and old contents, and later Add calls
      ' overwrite those slots in place.
      mlngCount = 0

   End Sub

   ' *******************************************************************************
   ' Routine:       Add
   '
   ' Description:   Add a value to the math array for calcuating.
   '
   ' Parameters:    ByRef         In        Double           Value
   '
   ' Returns:       None
   ' *******************************************************************************
   Public Sub Add(ByRef Value As Double)

      Try
         ' The array grows in steps of 1000 whenever Count reaches the upper bound, so it is not
         ' reallocated on every append. On the first Add the array is Nothing and ReDim Preserve
         ' creates it with slots 0 to 1000. Adding the value at count 1000 then grows it to slots
         ' 0 to 2000.
         If mlngCount >= mlngUBound Then
            mlngUBound = mlngUBound + 1000
            ReDim Preserve mdblValues(mlngUBound)
         End If

         ' mark the array unsortted so any future fnc that relies on it will sort it
         mboolHeapSorted = False

         ' Value is only read, so the ByRef argument is never changed for the caller.
         mdblValues(mlngCount) = Value
         mlngCount = mlngCount + 1

      Catch ex As Exception
         ' Re-raises with the same number and text, but puts the routine name in front of the
         ' source. The source then reads as a "|" separated chain of every routine the error
         ' passed through.
         Err.Raise(Err.Number, "MathData.Add|" & Err.Source, Err.Description) ' Pass to next level up
      End Try
   End Sub

   ' *******************************************************************************
   ' Routine:       GetDataAsSingle
   '
   ' Description:   Return the value
   '
   ' Parameters:    In       Long           Index      Base 1 number of position to get the data from
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function GetDataAsSingle(ByVal Index As Integer) As Double

      Try
         ' Index is 1-based, so 1 reads the first slot. After HeapSort, Median or Percentile has
         ' run, positions follow sorted order, not the order of Add.
         GetDataAsSingle = mdblValues(Index - 1)

      Catch ex As Exception
         Err.Raise(Err.Number, "MathData.GetDataAsSingle|" & Err.Source, Err.Description) ' Pass to next level up
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       GetDataAsDouble
   '
   ' Description:   Return the value as a Double
   '
   ' Parameters:    In       Long           Index      Base 1 number of position to get the data from
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function GetDataAsDouble(ByVal Index As Integer) As Double

      Try
         ' Same read as GetDataAsSingle. Both return Double.
         GetDataAsDouble = mdblValues(Index - 1)

      Catch ex As Exception
         Err.Raise(Err.Number, "MathData.GetDataAsDouble|" & Err.Source, Err.Description) ' Pass to next level up
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       Count
   '
   ' Description:   Count of items in the math array.
   '
   ' Parameters:    None
   '
   ' Returns:       Long
   ' *******************************************************************************
   Public ReadOnly Property Count() As Integer
      Get

         Count = mlngCount

      End Get
   End Property

   ' *******************************************************************************
   ' Routine:       Maximum
   '
   ' Description:   Returns the maximum of the data in the math array
   '
   ' Parameters:    None
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Maximum() As Double

      Dim iMath As Integer

      Try
         ' A nonzero count converts to True. With no values the function returns its default of 0.
         If mlngCount Then
            ' Starts from the first stored value rather than 0, so all-negative data still gives
            ' the right extreme.
            Maximum = mdblValues(0)
            For iMath = 1 To mlngCount - 1
               If mdblValues(iMath) > Maximum Then Maximum = mdblValues(iMath)
            Next
         End If

      Catch ex As Exception
         Err.Raise(Err.Number, "MathData.Maximum|" & Err.Source, Err.Description) ' Pass to next level up
      End Try

   End Function

   ' *******************************************************************************
   ' Routine:       Minimum
   '
   ' Description:   Returns the Minimum value of the math data array.
   '
   ' Parameters:    None
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Minimum() As Double

      Dim iMath As Integer

      Try
         ' Same pattern as Maximum. An empty set returns 0.
         If mlngCount Then
            Minimum = mdblValues(0)
            For iMath = 1 To mlngCount - 1
               If mdblValues(iMath) < Minimum Then Minimum = mdblValues(iMath)
            Next
         End If

      Catch ex As Exception
         Err.Raise(Err.Number, "MathData.Minimum|" & Err.Source, Err.Description) ' Pass to next level up
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       Sigma
   '
   ' Description:   Returns the Sigma of the math array
   '
   ' Parameters:    None
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Sigma() As Double

      Dim dblAverage As Double, dblSum As Double
      Dim iMath As Integer

      Try
         ' Sample standard deviation, dividing by Count - 1. Fewer than two values, or all values
         ' equal, return 0 without looping. Example: 2, 4, 6 give average 4, squared deviations 4
         ' + 0 + 4 = 8, 8 / 2 = 4, result 2.
         If mlngCount > 1 Then
            If Maximum() > Minimum() Then
               dblAverage = Average()
               For iMath = 0 To mlngCount - 1
                  dblSum = dblSum + (dblAverage - mdblValues(iMath)) ^ 2
               Next
               Sigma = Math.Sqrt(dblSum / (mlngCount - 1))
            End If
         End If

      Catch ex As Exception
         Err.Raise(Err.Number, "MathData.Sigma|" & Err.Source, Err.Description) ' Pass to next level up
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       AverageDeviation
   '
   ' Description:   Computes the AverageDeviation
   '
   ' Parameters:    None
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function AverageDeviation() As Double

      Dim dblAverage As Double, dblSum As Double
      Dim iMath As Integer

      Try
         ' Mean absolute deviation, dividing by Count, not Count - 1. It has the same zero cases
         ' as Sigma. Example: 2, 4, 6 give 2 + 0 + 2 = 4, and 4 / 3 is about 1.333.
         If mlngCount > 1 Then
            If Maximum() > Minimum() Then
               dblAverage = Average()
               For iMath = 0 To mlngCount - 1
                  dblSum = dblSum + Math.Abs(dblAverage - mdblValues(iMath))
               Next
               AverageDeviation = dblSum / mlngCount
            End If
         End If

      Catch ex As Exception
         Err.Raise(Err.Number, "MathData.AverageDeviation|" & Err.Source, Err.Description)   ' Pass to next level up
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       Average
   '
   ' Description:   Returns the average of the data in the math array
   '
   ' Parameters:    None
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Average() As Double

      Try
         ' A single value is returned directly. An empty set returns 0.
         If mlngCount = 1 Then
            Average = mdblValues(0)
         ElseIf mlngCount > 1 Then
            Average = Sum() / Convert.ToDouble(mlngCount, System.Globalization.CultureInfo.InvariantCulture)
         End If

      Catch ex As Exception
         Err.Raise(Err.Number, "MathData.Average|" & Err.Source, Err.Description)   ' Pass to next level up
      End Try

   End Function

   ' *******************************************************************************
   ' Routine:       Median
   '
   ' Description:   Computes the Median of a Math Array
   '
   ' Parameters:    None
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Median() As Double

      Try
         Dim llngPos As Integer

         If mlngCount = 1 Then
            Median = mdblValues(0)
         ElseIf mlngCount > 1 Then
            ' Sorts the stored values in place. The sort is skipped if nothing was added since the
            ' last one.
            HeapSort()
            ' Fix(Count / 2) is the upper-middle 0-based index. Example: Count 5 gives 2, the
            ' middle value. Count 4 gives 2, which is averaged with index 1.
            llngPos = Fix(mlngCount / 2)
            ' A nonzero remainder converts to True, so this branch handles odd counts.
            If mlngCount Mod 2 Then
               Median = mdblValues(llngPos)
            Else
               If mdblValues(llngPos) = mdblValues(llngPos - 1) Then
                  Median = mdblValues(llngPos)
               Else
                  Median = (mdblValues(llngPos) + mdblValues(llngPos - 1)) / 2
               End If
            End If
         End If

      Catch ex As Exception
         Err.Raise(Err.Number, "MathData.Median|" & Err.Source, Err.Description)   ' Pass to next level up
      End Try

   End Function

   ' *******************************************************************************
   ' Routine:       Range
   '
   ' Description:   Returns the Range of the math array
   '
   ' Parameters:    None
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Range() As Double

      Try
         Dim dblMaximum As Double, dblMinimum As Double

         If mlngCount = 1 Then
            Range = 0
         ElseIf mlngCount > 0 Then
            dblMaximum = Maximum()
            dblMinimum = Minimum()

            If dblMaximum <> dblMinimum Then Range = dblMaximum - dblMinimum
         End If

      Catch ex As Exception
         Err.Raise(Err.Number, "MathData.Range|" & Err.Source, Err.Description)   ' Pass to next level up
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       HeapSort
   '
   ' Description:
   ' This routine sorts the values stored in the mdblvalues array.
   '
   ' Parameters:    None
   '
   ' Returns:       None
   ' *******************************************************************************
   Public Sub HeapSort()

      Try
         Dim I, J, k, l, R As Integer
         Dim but As Double

         ' Offset that maps the 1-based heap positions used below onto the 0-based array, so
         ' position 1 is mdblValues(0).
         l = -1

         ' A count of 0 or 1 needs no work and leaves the flag unchanged.
         If Not mboolHeapSorted And mlngCount > 1 Then
            ' The first phase builds a max-heap by sifting nodes down from R - 1 to 1. The second
            ' phase swaps the root to the end of the shrinking heap, which gives ascending order.
            ' The / division yields a Double that is rounded on assignment, so R may start one
            ' above Count \ 2 + 1. The extra node sifted is then a leaf and moves nothing.
            R = (mlngCount / 2) + 1
            k = mlngCount
            Do
               If R > 1 Then
                  R = R - 1
                  but = mdblValues(l + R)
               Else
                  but = mdblValues(l + k)
                  mdblValues(l + k) = mdblValues(l + 1)
                  k = k - 1
                  ' With one element left, the held value goes to the first slot and the sort
                  ' ends.
                  If k = 1 Then
                     mdblValues(l + 1) = but
                     Exit Do
                  End If
               End If
               I = R
               J = R * 2
               Do While (J <= k)
                  ' Picks the larger child so the parent stays at least as large as both children.
                  If J < k Then If mdblValues(l + J) < mdblValues(l + J + 1) Then J = J + 1
                  If but < mdblValues(l + J) Then
                     mdblValues(l + I) = mdblValues(l + J)
                     I = J
                     J = J + I
                  Else
                     ' Setting J past k ends the sift, because the held value belongs at I.
                     J = k + 1
                  End If
               Loop
               mdblValues(l + I) = but
            Loop
            ' Set only after a full pass. Add clears it again.
            mboolHeapSorted = True
         End If

      Catch ex As Exception
         Err.Raise(Err.Number, "MathData.HeapSort|" & Err.Source, Err.Description)   ' Pass to next level up
      End Try
   End Sub

   ' *******************************************************************************
   ' Routine:       Sum
   '
   ' Description:   Returns the Sum of the values in the math array
   '
   ' Parameters:    None
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Sum() As Double

      Dim iMath As Integer

      Try
         Sum = 0
         For iMath = 0 To mlngCount - 1
            Sum = Sum + mdblValues(iMath)
         Next

      Catch ex As Exception
         Err.Raise(Err.Number, "MathData.Sum|" & Err.Source, Err.Description)   ' Pass to next level up
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       Percentile
   '
   ' Description:   Computes the percentile of a math array
   '
   ' Parameters:    ByVal    In   Double            Percent
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Percentile(ByVal Percent As Double) As Double

      Try
         Dim ldblPos As Double
         Dim lintPosBelow, lintPosRight As Integer

         If mlngCount = 1 Then
            Percentile = mdblValues(0)
         ElseIf mlngCount > 1 Then
            HeapSort()
            ' Percent is on a 0 to 100 scale. The position is a 1-based rank: Percent * Count /
            ' 100 + 0.5, where 1 / 2 is floating division. Example: sorted 10, 20, 30, 40 with
            ' Percent 50 give rank 2.5.
            ldblPos = (Percent * (mlngCount / 100)) + 1 / 2
            ' Ranks at or beyond either end clamp to the largest or smallest value. Example:
            ' Percent 10 of four values gives rank 0.9, which returns 10.
            If ldblPos >= mlngCount Then
               Percentile = mdblValues(mlngCount - 1)
            ElseIf ldblPos <= 1 Then
               Percentile = mdblValues(0)
            Else
               lintPosBelow = Fix(ldblPos)
               lintPosRight = Fix(ldblPos + 1)
               ' Linear interpolation between the floor of the rank and the next rank. Example:
               ' rank 2.5 gives 20 * 0.5 + 30 * 0.5 = 25. A whole rank puts all the weight on the
               ' lower value.
               Percentile = ((mdblValues(lintPosBelow - 1)) * (lintPosRight - ldblPos)) + ((mdblValues(lintPosRight - 1)) * (ldblPos - lintPosBelow))
            End If
         End If

      Catch ex As Exception
         Err.Raise(Err.Number, "MathData.Percentile|" & Err.Source, Err.Description)   ' Pass to next level up
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       CountAbove
   '
   ' Description:   Returns the number of items above a specified value
   '
   ' Parameters:    ByVal        In       Double        Value
   '
   ' Returns:       Integer
   ' *******************************************************************************
   Public Function CountAbove(ByVal Value As Double) As Integer

      Dim iMath As Integer

      Try
         CountAbove = 0

         For iMath = 0 To mlngCount - 1
            ' Strictly greater, so values equal to the limit are counted by neither CountAbove nor
            ' CountBelow.
            If mdblValues(iMath) > Value Then CountAbove = CountAbove + 1
         Next

      Catch ex As Exception
         Err.Raise(Err.Number, "MathData.CountAbove|" & Err.Source, Err.Description)   ' Pass to next level up
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       CountBelow
   '
   ' Description:   Returns the number of items below a specified value
   '
   ' Parameters:    ByVal   In    Double        Value
   '
   ' Returns:       Integer
   ' *******************************************************************************
   Public Function CountBelow(ByVal Value As Double) As Integer

      Dim iMath As Integer

      Try
         CountBelow = 0

         For iMath = 0 To mlngCount - 1
            ' Strictly less, the mirror of CountAbove.
            If mdblValues(iMath) < Value Then CountBelow = CountBelow + 1
         Next

      Catch ex As Exception
         Err.Raise(Err.Number, "MathData.CountBelow|" & Err.Source, Err.Description)   ' Pass to next level up
      End Try

   End Function

End Class
