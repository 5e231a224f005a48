''' <summary>
''' Each method returns one chart constant from dorverioMathInternal for the given sample size.
''' Errors are rethrown with "Factors." and the method name added to the source.
''' </summary>
Public Class Factors

   ''' <summary>
   ''' Each rethrown error's source starts with this name, so a failure reads
   ''' "Factors.&lt;method&gt;|&lt;earlier source&gt;". Callers that prefix their own name the same
   ''' way keep extending that one chain.
   ''' </summary>
   Private Const dorverioDOCUMENT As String = "Factors"

   ''' <summary>
   ''' CalculateR multiplies sigma by this same lookup to get its centerline. That method first
   ''' requires a size from 2 to 25, but here any Integer is passed straight through.
   ''' </summary>
   Public Function d_2(ByVal Size As Integer) As Double

      ' This name is the method part of the error source, so keep it matching the function name
      ' when renaming.
      Const dorverioTHIS As String = "d_2"

      Try

         ' Assigning to the function name sets the return value. If the lookup throws, nothing is
         ' returned, because the Catch raises the error again instead.
         d_2 = dorverioMathInternal.Getd_2(Size)

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         ' Err.Source still holds the source reported by the failing lookup, so prefixing it keeps
         ' the whole call path. Err.Number and Err.Description are passed on unchanged.
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   Public Function d_3(ByVal Size As Integer) As Double

      Const dorverioTHIS As String = "d_3"

      Try

         ' ControlLimitCalculations doesn't call this factor, nor A2 or A3; it uses only d_2, D3,
         ' D4, C4, B3 and B4.
         d_3 = dorverioMathInternal.Getd_3(Size)

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   Public Function A2(ByVal Size As Integer) As Double

      Const dorverioTHIS As String = "A2"

      Try

         A2 = dorverioMathInternal.GetA2(Size)

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   Public Function A3(ByVal Size As Integer) As Double

      Const dorverioTHIS As String = "A3"

      Try

         A3 = dorverioMathInternal.GetA3(Size)

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   ''' <summary>
   ''' B3, B4 and C4 take a Double size, matching CalculateS, which passes its Double Size
   ''' unconverted. The Integer factors are reached from CalculateR only after Convert.ToInt32.
   ''' </summary>
   Public Function B3(ByVal Size As Double) As Double

      Const dorverioTHIS As String = "B3"

      Try

         ' CalculateS multiplies its c4-based centerline by this factor to get the lower limit.
         B3 = dorverioMathInternal.GetB3(Size)

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   Public Function B4(ByVal Size As Double) As Double

      Const dorverioTHIS As String = "B4"

      Try

         ' CalculateS multiplies the same centerline by this factor to get the upper limit.
         B4 = dorverioMathInternal.GetB4(Size)

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   Public Function C4(ByVal Size As Double) As Double

      Const dorverioTHIS As String = "C4"

      Try

         C4 = dorverioMathInternal.GetC4(Size)

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   Public Function D3(ByVal Size As Integer) As Double

      Const dorverioTHIS As String = "D3"

      Try

         ' CalculateR multiplies its d_2-based centerline by this factor for the lower limit, and
         ' by D4 for the upper.
         D3 = dorverioMathInternal.GetD3(Size)

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   Public Function D4(ByVal Size As Integer) As Double

      Const dorverioTHIS As String = "D4"

      Try

         D4 = dorverioMathInternal.GetD4(Size)

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

End Class
