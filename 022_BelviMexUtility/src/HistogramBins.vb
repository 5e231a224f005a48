Option Explicit On

Imports System.Globalization

''' <summary>
''' Represents histogram bins used to classify data into matching ranges.
''' </summary>
''' <remarks>Used within dorveRioPlus to define histograms.</remarks>
Public Class HistogramBins

#Region " Full Source Attributes "

    Private Const dorverioDOCUMENT As String = "HistogramBins"

#End Region

#Region " Local Storage "

    ''' <summary>
    ''' Counts live in three places: below Minimum, bins 1..BinCount, and at or above Maximum. Each
    ''' value that is counted lands in exactly one of them.
    ''' </summary>
    Private mlngBelowFrequency As Integer
    Private mlngBinFrequency() As Integer
    Private mlngAboveFrequency As Integer
    Private mdblMinimum As Double
    Private mdblMaximum As Double
    Private mlngBinCount As Integer
    Private mdblBinWidth As Double

    Private Const InvalidInitializeText As String = "Initialize Error. Verify Initialize includes Minimum > Maximum and BinCount > 0."
    Private Const InvalidBinNumberText As String = "Invalid Bin Number Specified. Confirm BinNumber > 0 and BinNumber <= BinCount."

#End Region

#Region " Subs "

    ''' <summary>
    ''' Initializes objects before any operations are performed against that object.
    ''' </summary>
    ''' <param name="Minimum">The minimum value that may be placed within the object.</param>
    ''' <param name="Maximum">The maximum value that may be placed within the object.</param>
    ''' <param name="BinCount">The continuous bins within the object.</param>
    ''' <remarks>Initializes objects before any operations are performed against that object.</remarks>
    Public Sub Initialize(ByVal Minimum As Double, ByVal Maximum As Double, ByVal BinCount As Integer)

        Try
            ' Checked before any field changes, so a rejected call leaves the previous range and
            ' counts in place.
            If (BinCount < 1 Or Minimum >= Maximum) Then
                Err.Raise(dorverioHistogramErrors.InvalidInitialize, Description:=InvalidInitializeText)
            End If

            'Redimension the collection
            mdblMinimum = Minimum
            mdblMaximum = Maximum
            mlngBinCount = BinCount
            ' Allocates indexes 0..BinCount and clears all counts. Index 0 is never used, so bin n
            ' sits at index n and UBound equals BinCount; BinCount 4 gives five elements.
            ReDim mlngBinFrequency(mlngBinCount)
            mlngBelowFrequency = 0
            mlngAboveFrequency = 0
            ' Always positive, because Maximum > Minimum and BinCount >= 1. For example, Minimum
            ' 0, Maximum 10 and BinCount 4 give 2.5.
            mdblBinWidth = (mdblMaximum - mdblMinimum) / mlngBinCount
        Catch ex As Exception
            Err.Raise(Err.Number, "HistogramBins.Initialize|" & Err.Source, Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Adds measurements to the collection.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)

        Try

            ' VarType of an array is VariantType.Array (8192) plus the element type. Subtracting
            ' Array leaves the element code: 2 Short, 3 Integer, 4 Single, 5 Double, 8 String, 9
            ' Object.
            Dim valueIsAryOrObj As VariantType = VarType(Value)
            If valueIsAryOrObj And VariantType.Array Then
                Select Case (valueIsAryOrObj - CInt(VariantType.Array))

                    Case 2, 3, 4, 5, 14, 17, 20 'Integer, Long, Single, Double, Decimal, Byte

                        For i As Integer = LBound(Value) To UBound(Value)
                            ' Conversion uses the invariant culture, so a string such as "2.5"
                            ' reads the same under any machine culture. A value that fails to
                            ' convert raises inside the loop, and elements already added stay
                            ' counted.
                            AddValue(Convert.ToDouble(Value(i), CultureInfo.InvariantCulture))
                        Next

                    Case 8 'String

                        For i As Integer = LBound(Value) To UBound(Value)
                            AddValue(Convert.ToDouble(Value(i), CultureInfo.InvariantCulture))
                        Next

                    ' Object arrays are checked element by element; only numeric and string
                    ' elements are accepted.
                    Case 9

                        For i As Integer = LBound(Value) To UBound(Value)
                            Select Case VarType(Value(i))

                                Case 2, 3, 4, 5 'Integer, Long, Single, Double
                                    AddValue(Convert.ToDouble(Value(i), CultureInfo.InvariantCulture))
                                Case 8 'string
                                    AddValue(Convert.ToDouble(Value(i), CultureInfo.InvariantCulture))
                                Case Else
                                    ' 13 is the Visual Basic type-mismatch error number. Earlier
                                    ' elements of the array remain counted.
                                    Err.Raise(13, Description:="Type mismatch. Datatype not supported.")

                            End Select
                        Next

                End Select
            Else
                Select Case VarType(Value)

                    Case 2, 3, 4, 5 'Integer, Long, Single, Double
                        AddValue(Convert.ToDouble(Value, CultureInfo.InvariantCulture))
                    Case 8 'String
                        AddValue(Convert.ToDouble(Value, CultureInfo.InvariantCulture))
                    Case Else
                        Err.Raise(13, Description:="Type mismatch. Datatype not supported.")
                End Select
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, "HistogramBins.Add|" & Err.Source, Err.Description)
        End Try

    End Sub

#End Region

#Region " Properties "

    Public ReadOnly Property Minimum() As Double
        Get
            Minimum = mdblMinimum
        End Get
    End Property

    Public ReadOnly Property Maximum() As Double
        Get
            Maximum = mdblMaximum
        End Get
    End Property

    Public ReadOnly Property BinCount() As Integer
        Get
            BinCount = mlngBinCount
        End Get
    End Property

    Public ReadOnly Property BinWidth() As Double
        Get
            BinWidth = mdblBinWidth
        End Get
    End Property

    Public Function GetBinMinimum(ByVal BinNumber As Integer) As Double
        Try
            ' UBound equals BinCount after Initialize. Before Initialize the array is Nothing and
            ' UBound raises, which is re-raised here.
            If (BinNumber < 1 Or BinNumber > UBound(mlngBinFrequency)) Then
                Err.Raise(dorverioHistogramErrors.InvalidBinNumber, Description:=InvalidBinNumberText)
            Else
                ' Bins are 1-based: with Minimum 0 and width 2.5, bin 2 starts at 2.5.
                GetBinMinimum = mdblMinimum + mdblBinWidth * (BinNumber - 1)
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, "HistogramBins.GetBinMinimum|" & Err.Source, Err.Description)
        End Try
    End Function

    Public Function GetBinMaximum(ByVal BinNumber As Integer) As Double
        Try
            If (BinNumber < 1 Or BinNumber > UBound(mlngBinFrequency)) Then
                Err.Raise(dorverioHistogramErrors.InvalidBinNumber, Description:=InvalidBinNumberText)
            Else
                ' In the same example bin 2 ends at 5.0. The top bin ends at Maximum, up to
                ' floating-point rounding.
                GetBinMaximum = mdblMinimum + mdblBinWidth * BinNumber
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, "HistogramBins.GetBinMaximum|" & Err.Source, Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Gets the frequency associated with the given histogram <paramref name="BinNumber"/>.
    ''' </summary>
    ''' <param name="BinNumber">The one-based integer index for retrieval</param>
    ''' <returns>Returns the count stored in the bin specified by <paramref name="BinNumber"/>.</returns>
    ''' <exception cref="dorverioHistogramErrors.InvalidBinNumber">Raised when <paramref name="BinNumber"/> is less than one or 
    ''' greater than the value returned by the 
    ''' <seealso cref="HistogramBins.BinCount"/> property.</exception>
    Public Function GetBinFrequency(ByVal BinNumber As Integer) As Integer
        Try
            If (BinNumber < 1 Or BinNumber > UBound(mlngBinFrequency)) Then
                Err.Raise(dorverioHistogramErrors.InvalidBinNumber, Description:=InvalidBinNumberText)
            Else
                Return mlngBinFrequency(BinNumber)
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, "HistogramBins.GetBinFrequency|" & Err.Source, Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Gets the maximum frequency stored for any bin within this object.
    ''' </summary>
    Public Function GetMaximumFrequency() As Integer
        Try
            Dim iBin As Short
            Dim lngMaximumCount As Integer

            ' Starts at index 1, skipping unused element 0. Returns 0 when every bin is empty, and
            ' ignores the below and above counts.
            For iBin = 1 To UBound(Me.mlngBinFrequency)
                If Me.mlngBinFrequency(iBin) > lngMaximumCount Then
                    lngMaximumCount = Me.mlngBinFrequency(iBin)
                End If
            Next

            Return lngMaximumCount
        Catch ex As Exception
            Err.Raise(Err.Number, "HistogramBins.GetMaximumFrequency|" & Err.Source, Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Gets the frequency associated with all values below the overall lower bound.
    ''' </summary>
    Public Function GetBelowFrequency() As Integer
        Return Me.mlngBelowFrequency
    End Function

    ''' <summary>
    ''' Gets the frequency associated with all values above the overall upper bound.
    ''' </summary>
    Public Function GetAboveFrequency() As Integer
        Return Me.mlngAboveFrequency
    End Function

    Private Sub AddValue(ByVal Value As Double)


        Try
            ' Width is 0 only while Initialize has not run, so adding a value before Initialize
            ' raises InvalidInitialize.
            If mdblBinWidth <> 0 Then
                Dim iBin As Double
                ' Int floors, so bins are half-open [lower, upper). With Minimum 0 and width 2.5:
                ' 0 goes to bin 1, 4.99 to bin 2, 5.0 to bin 3, -0.1 gives 0 (below), and 10, the
                ' Maximum, gives 5 and is counted above. iBin is a Double so a far-out value is
                ' compared before any integer conversion.
                iBin = Int((Value - mdblMinimum) / mdblBinWidth + 1)
                If (iBin < 1) Then
                    mlngBelowFrequency += 1
                ElseIf (iBin > UBound(mlngBinFrequency)) Then
                    mlngAboveFrequency += 1
                Else
                    ' Reached only for 1..BinCount, so CInt stays in range.
                    mlngBinFrequency(CInt(iBin)) += 1
                End If
            Else
                Err.Raise(dorverioHistogramErrors.InvalidInitialize, Description:=InvalidInitializeText)
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, "HistogramBins.AddValue|" & Err.Source, Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Defines errors unique to the <see cref="HistogramBins"/> class.
    ''' </summary>
    Enum dorverioHistogramErrors
        ''' <summary>
        ''' Equals vbObjectError, the base for application-defined error numbers; InvalidBinNumber
        ''' is the next number.
        ''' </summary>
        InvalidInitialize = -2147221504
        InvalidBinNumber = -2147221503
    End Enum

#End Region

End Class
