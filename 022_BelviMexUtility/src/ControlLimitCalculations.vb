''' <summary>
''' Holds the inputs and limits of the most recent Calculate call, so the read-only properties
''' always describe the last call made on this instance, whether or not it succeeded.
''' </summary>
Public Class ControlLimitCalculations

   Private Const dorverioDOCUMENT As String = "ControlLimitCalculations"

   Private mSuccess As Boolean

   ''' <summary>
   ''' Inputs of the last call. Sigma is stored as 0 by the NP, P, C and U calculations, and Mean is
   ''' stored as 0 by R and S.
   ''' </summary>
   Private mTarget As Double
   Private mSigma As Double
   Private mSize As Double

   ''' <summary>
   ''' Stay at zero after any call whose input fails its range check, because Initialize clears them
   ''' and only the success branch calls Update.
   ''' </summary>
   Private mUCL As Double
   Private mCL As Double
   Private mLCL As Double

   ''' <summary>
   ''' Calculates x control limits (UCL, CL, LCL) and stores the values.
   ''' </summary>
   ''' <param name="Mean">
   ''' Average sample mean (current spec target).</param>
   ''' <param name="Sigma">
   ''' Standard deviation (usually average sigma).</param>
   ''' <param name="Size">
   ''' Sample size.</param>
   ''' <param name="UCL">
   ''' Upper control limit.</param>
   ''' <param name="CL">
   ''' Centerline.</param>
   ''' <param name="LCL">
   ''' Lower control limit.</param>
   ''' <returns>
   ''' Returns True only when control limits successfully calculated and updated.</returns>
   Public Function CalculateX(ByVal Mean As Double, ByVal Sigma As Double, ByVal Size As Double, Optional ByRef UCL As Double = 0, Optional ByRef CL As Double = 0, Optional ByRef LCL As Double = 0) As Boolean

      ' Used with dorverioDOCUMENT to prefix the error source when an error is rethrown.
      Const dorverioTHIS As String = "CalculateX"

      Try

         ' Initialize control limits.
         Initialize(Mean, Sigma, Size)

         ' Calculate number of standard deviations from centerline, CL.
         If Size > 0 Then

            ' Set centerline to target (current value at this point).
            CL = Mean

            ' Calculate standard error, then calculate control limits.
            Dim stderror As Double
            ' The Size > 0 check keeps the square root and division defined. Example: Mean 10,
            ' Sigma 2, Size 4 gives 3 * (2 / 2) = 3, so UCL 13 and LCL 7.
            stderror = 3 * (Sigma / System.Math.Sqrt(Size))
            UCL = CL + stderror
            LCL = CL - stderror

            ' Set success flag.
            CalculateX = True

            ' Update control limits.
            Update(UCL, CL, LCL)

         End If

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         ' Builds "ControlLimitCalculations.CalculateX|" followed by the previous source, so
         ' nested failures keep the whole call chain while the number and description stay the
         ' same.
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   ''' <summary>
   ''' Calculates R control limits (UCL, CL, LCL) and stores the values.
   ''' </summary>
   ''' <param name="Sigma">
   ''' Standard deviation (usually average sigma).</param>
   ''' <param name="Size">
   ''' Sample size.</param>
   ''' <param name="UCL">
   ''' Upper control limit.</param>
   ''' <param name="CL">
   ''' Centerline.</param>
   ''' <param name="LCL">
   ''' Lower control limit.</param>
   ''' <returns>
   ''' Returns True only when control limits successfully calculated and updated.</returns>
   Public Function CalculateR(ByVal Sigma As Double, ByVal Size As Double, Optional ByRef UCL As Double = 0, Optional ByRef CL As Double = 0, Optional ByRef LCL As Double = 0) As Boolean

      Const dorverioTHIS As String = "CalculateR"

      Try

         ' Initialize control limits.
         Initialize(0, Sigma, Size)

         ' Calculate number of standard deviations from centerline, CL.
         If Size > 1 And Size < 26 Then

            ' Calculate centerline and use sigma and constant d2.
            CL = Sigma * dorverioMathInternal.Getd_2(Convert.ToInt32(Size, System.Globalization.CultureInfo.InvariantCulture))
            ' Only sizes 2 through 25 are computed; any other size returns False and leaves the
            ' ByRef arguments untouched. A fractional size is rounded to the nearest integer with
            ' ties to even, so 2.5 uses the factors for 2 and 3.5 uses those for 4. D4 and D3
            ' scale the centerline, not sigma.
            UCL = CL * dorverioMathInternal.GetD4(Convert.ToInt32(Size, System.Globalization.CultureInfo.InvariantCulture))
            LCL = CL * dorverioMathInternal.GetD3(Convert.ToInt32(Size, System.Globalization.CultureInfo.InvariantCulture))

            ' Set success flag.
            CalculateR = True

            ' Update control limits.
            Update(UCL, CL, LCL)

         End If

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   ''' <summary>
   ''' Calculates S control limits (UCL, CL, LCL) and stores the values.
   ''' </summary>
   ''' <param name="Sigma">
   ''' Standard deviation (usually average sigma).</param>
   ''' <param name="Size">
   ''' Sample size.</param>
   ''' <param name="UCL">
   ''' Upper control limit.</param>
   ''' <param name="CL">
   ''' Centerline.</param>
   ''' <param name="LCL">
   ''' Lower control limit.</param>
   ''' <returns>
   ''' Returns True only when control limits successfully calculated and updated.</returns>
   Public Function CalculateS(ByVal Sigma As Double, ByVal Size As Double, Optional ByRef UCL As Double = 0, Optional ByRef CL As Double = 0, Optional ByRef LCL As Double = 0) As Boolean

      Const dorverioTHIS As String = "CalculateS"

      Try

         ' Initialize control limits.
         Initialize(0, Sigma, Size)

         ' Calculate number of standard deviations from centerline, CL.
         If Size > 1 Then

            ' Calculate centerline and use sigma and constant c4.
            CL = Sigma * dorverioMathInternal.GetC4(Size)
            ' Size is passed as a Double with no upper bound here, so the accepted range past 1
            ' depends on GetB4 and GetB3.
            UCL = CL * dorverioMathInternal.GetB4(Size)
            LCL = CL * dorverioMathInternal.GetB3(Size)

            ' Set success flag.
            CalculateS = True

            ' Update control limits.
            Update(UCL, CL, LCL)

         End If

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   ''' <summary>
   ''' Calculates NP control limits (UCL, CL, LCL) and stores the values.
   ''' </summary>
   ''' <param name="Mean">
   ''' Average sample mean (current spec target).</param>
   ''' <param name="Size">
   ''' Sample size.</param>
   ''' <param name="UCL">
   ''' Upper control limit.</param>
   ''' <param name="CL">
   ''' Centerline.</param>
   ''' <param name="LCL">
   ''' Lower control limit.</param>
   ''' <returns>
   ''' Returns True only when control limits successfully calculated and updated.</returns>
   Public Function CalculateNp(ByVal Mean As Double, ByVal Size As Double, Optional ByRef UCL As Double = 0, Optional ByRef CL As Double = 0, Optional ByRef LCL As Double = 0) As Boolean

      Const dorverioTHIS As String = "CalculateNp"

      Try

         ' Initialize control limits.
         Initialize(Mean, 0, Size)

         ' Calculate number of standard deviations from centerline, CL.
         If Size > 0 And Mean >= 0 And Mean <= 1 Then

            ' Set centerline to target (current value at this point).
            CL = (Mean * Size)

            ' Calculate control limits based on proportion.
            Dim stderror As Double
            ' Mean is a proportion here, and the 0..1 check keeps (1 - Mean) non-negative under
            ' the root. Example: Mean 0.1, Size 100 gives CL 10 and 3 * Sqrt(9) = 9, so UCL 19 and
            ' LCL 1.
            stderror = 3 * System.Math.Sqrt(CL * (1 - Mean))
            UCL = CL + stderror
            LCL = CL - stderror

            ' Just in case our lower control limit goes below our bounds,
            ' don't let it go back any farther than zero.
            If LCL < 0 Then LCL = 0

            ' Set success flag.
            CalculateNp = True

            ' Update control limits.
            Update(UCL, CL, LCL)

         End If

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   ''' <summary>
   ''' Calculates P control limits (UCL, CL, LCL) and stores the values.
   ''' </summary>
   ''' <param name="Mean">
   ''' Average sample mean (current spec target).</param>
   ''' <param name="Size">
   ''' Sample size.</param>
   ''' <param name="UCL">
   ''' Upper control limit.</param>
   ''' <param name="CL">
   ''' Centerline.</param>
   ''' <param name="LCL">
   ''' Lower control limit.</param>
   ''' <returns>
   ''' Returns True only when control limits successfully calculated and updated.</returns>
   Public Function CalculateP(ByVal Mean As Double, ByVal Size As Double, Optional ByRef UCL As Double = 0, Optional ByRef CL As Double = 0, Optional ByRef LCL As Double = 0) As Boolean

      Const dorverioTHIS As String = "CalculateP"

      Try

         ' Initialize control limits.
         Initialize(Mean, 0, Size)

         ' Calculate number of standard deviations from centerline, CL.
         If Size > 0 And Mean >= 0 And Mean <= 1 Then

            ' Set centerline to target (current value at this point).
            CL = Mean

            ' Calculate control limits based on proportion.
            Dim stderror As Double
            ' Example: Mean 0.1, Size 100 gives 3 * Sqrt(0.0009) = 0.09, so UCL 0.19 and LCL 0.01.
            ' With Mean 0 or 1 the spread is 0 and all three limits equal Mean.
            stderror = 3 * System.Math.Sqrt(CL * (1 - Mean) / Size)
            UCL = CL + stderror
            LCL = CL - stderror

            ' Just in case our lower control limit goes below our bounds,
            ' don't let it go back any farther than zero.
            If LCL < 0 Then LCL = 0

            ' Set success flag.
            CalculateP = True

            ' Update control limits.
            Update(UCL, CL, LCL)

         End If

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   ''' <summary>
   ''' Calculates C control limits (UCL, CL, LCL) and stores the values.
   ''' </summary>
   ''' <param name="Mean">
   ''' Average sample mean (current spec target).</param>
   ''' <param name="Size">
   ''' Average sample size.</param>
   ''' <param name="UCL">
   ''' Upper control limit.</param>
   ''' <param name="CL">
   ''' Centerline.</param>
   ''' <param name="LCL">
   ''' Lower control limit.</param>
   ''' <returns>
   ''' Returns True only when control limits successfully calculated and updated.</returns>
   Public Function CalculateC(ByVal Mean As Double, ByVal Size As Double, Optional ByRef UCL As Double = 0, Optional ByRef CL As Double = 0, Optional ByRef LCL As Double = 0) As Boolean

      Const dorverioTHIS As String = "CalculateC"

      Try

         ' Initialize control limits.
         Initialize(Mean, 0, Size)

         ' Calculate number of standard deviations from centerline, CL.
         If Size > 0 And Mean >= 0 Then

            ' Set centerline to target (current value at this point).
            CL = Mean * Size

            ' Calculate control limits based on proportion.
            Dim stderror As Double
            ' Example: Mean 4, Size 1 gives CL 4 and spread 6, so UCL 10 and LCL -2, which the
            ' clamp below raises to 0.
            stderror = 3 * System.Math.Sqrt(CL)
            UCL = CL + stderror
            LCL = CL - stderror

            ' Just in case our lower control limit goes below our bounds,
            ' don't let it go back any farther than zero.
            If LCL < 0 Then LCL = 0

            ' Set success flag.
            CalculateC = True

            ' Update control limits.
            Update(UCL, CL, LCL)

         End If

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   ''' <summary>
   ''' Calculates U control limits (UCL, CL, LCL) and stores the values.
   ''' </summary>
   ''' <param name="Mean">
   ''' Average sample mean (current spec target).</param>
   ''' <param name="Size">
   ''' Sample size.</param>
   ''' <param name="UCL">
   ''' Upper control limit.</param>
   ''' <param name="CL">
   ''' Centerline.</param>
   ''' <param name="LCL">
   ''' Lower control limit.</param>
   ''' <returns>
   ''' Returns True only when control limits successfully calculated and updated.</returns>
   Public Function CalculateU(ByVal Mean As Double, ByVal Size As Double, Optional ByRef UCL As Double = 0, Optional ByRef CL As Double = 0, Optional ByRef LCL As Double = 0) As Boolean

      Const dorverioTHIS As String = "CalculateU"

      Try

         ' Initialize control limits.
         Initialize(Mean, 0, Size)

         ' Calculate number of standard deviations from centerline, CL.
         If Size > 0 And Mean >= 0 Then

            ' Set centerline to target (current value at this point).
            CL = Mean

            ' Calculate control limits based on proportion.
            Dim stderror As Double
            ' Example: Mean 4, Size 4 gives 3 * Sqrt(1) = 3, so UCL 7 and LCL 1. The Mean >= 0
            ' check keeps the root argument non-negative.
            stderror = 3 * System.Math.Sqrt(CL / Size)
            UCL = CL + stderror
            LCL = CL - stderror

            ' Just in case our lower control limit goes below our bounds,
            ' don't let it go back any farther than zero.
            If LCL < 0 Then LCL = 0

            ' Set success flag.
            CalculateU = True

            ' Update control limits.
            Update(UCL, CL, LCL)

         End If

      Catch ex As System.Exception

         ' Prepare to rethrow error.
         Dim dorverioERROR As String
         dorverioERROR = dorverioDOCUMENT & "." & dorverioTHIS & "|" & Err.Source

         ' Rethrow error.
         Err.Raise(Err.Number, dorverioERROR, Err.Description)

      End Try

   End Function

   ''' <summary>
   ''' Runs before validation, so the stored inputs reflect even a rejected call while the stored
   ''' limits read zero.
   ''' </summary>
   Private Sub Initialize(ByVal Mean As Double, ByVal Sigma As Double, ByVal Size As Double)

      mTarget = Mean
      mSigma = Sigma
      mSize = Size

      ' Initialize control limits.
      mUCL = 0
      mCL = 0
      mLCL = 0

   End Sub

   ''' <summary>
   ''' Called only after all three limits are computed, so the stored values never mix results from
   ''' two calls.
   ''' </summary>
   Private Sub Update(ByVal UCL As Double, ByVal CL As Double, ByVal LCL As Double)

      mUCL = UCL
      mCL = CL
      mLCL = LCL

   End Sub

   ''' <summary>
   ''' Returns the value passed on the last call, not the computed centerline. For NP and C those
   ''' differ by the factor Size.
   ''' </summary>
   Public ReadOnly Property Mean() As Double
      Get

         Return mTarget

      End Get
   End Property

   Public ReadOnly Property Sigma() As Double
      Get

         Return mSigma

      End Get
   End Property

   Public ReadOnly Property Size() As Double
      Get

         Return mSize

      End Get
   End Property

   ''' <summary>
   ''' After a failed call, this reads 0 even if the caller's own ByRef variables still hold older
   ''' limits.
   ''' </summary>
   Public ReadOnly Property UCL() As Double
      Get

         Return mUCL

      End Get
   End Property

   Public ReadOnly Property CL() As Double
      Get

         Return mCL

      End Get
   End Property

   Public ReadOnly Property LCL() As Double
      Get

         Return mLCL

      End Get
   End Property

End Class
