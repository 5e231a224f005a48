''' <summary>
''' Stateless wrappers. Each method passes its arguments unchanged to the matching
''' dorverioMathInternal routine and returns that result. They are instance members, so callers need
''' an object even though nothing is stored.
''' </summary>
Public Class MathFunctions

   Private Const dorverioDOCUMENT As String = "MathFunctions"

   ' *******************************************************************************
   ' Routine:       Acos
   '
   ' Description:   Calculates the Acos of the number
   '
   ' Parameters:    In       Double         Value
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Acos(ByVal Value As Double) As Double

      Try
         Acos = dorverioMathInternal.GetAcos(Value)

      Catch ex As Exception
         ' On failure the error number and text are kept, and "MathFunctions.Acos|" is put in
         ' front of the source. Every routine here uses the same pattern, so the source reads as a
         ' chain of routine names.
         Err.Raise(Err.Number, "MathFunctions.Acos|" & Err.Source, Err.Description)
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       Asin
   '
   ' Description:   Calculates the Asin of the number
   '
   ' Parameters:    In       Double         Value
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Asin(ByVal Value As Double) As Double

      Try
         Asin = dorverioMathInternal.GetAsin(Value)

      Catch ex As Exception
         Err.Raise(Err.Number, "MathFunctions.Asin|" & Err.Source, Err.Description)
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       Asinh
   '
   ' Description:   Calculates the Asinh of the number
   '
   ' Parameters:    In       Double         Value
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Asinh(ByVal Value As Double) As Double

      Try
         Asinh = dorverioMathInternal.GetAsinh(Value)

      Catch ex As Exception
         Err.Raise(Err.Number, "MathFunctions.Asinh|" & Err.Source, Err.Description)
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       Acosh
   '
   ' Description:   Calculates the Acosh of the number
   '
   ' Parameters:    In       Double         Value
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Acosh(ByVal Value As Double) As Double

      Try
         Acosh = dorverioMathInternal.GetAcosh(Value)

      Catch ex As Exception
         Err.Raise(Err.Number, "MathFunctions.Acosh|" & Err.Source, Err.Description)
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       Atnh
   '
   ' Description:   Calculates the Atnh of the number
   '
   ' Parameters:    In       Double         Value
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Atnh(ByVal Value As Double) As Double

      Try
         Atnh = dorverioMathInternal.GetAtnh(Value)

      Catch ex As Exception
         Err.Raise(Err.Number, "MathFunctions.Atnh|" & Err.Source, Err.Description)
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       Sign
   '
   ' Description:   Calculates the SIGN of X (-1, 0, or +1)
   '
   ' Parameters:    In       Double         Value
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Sign(ByVal Value As Double) As Double

      Try
         Sign = dorverioMathInternal.GetSign(Value)

      Catch ex As Exception
         Err.Raise(Err.Number, "MathFunctions.Sign|" & Err.Source, Err.Description)
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       Ceiling
   '
   ' Description:   Calculates the Ceiling.
   '
   ' Parameters:    In        Double      Value
   '                In        Double      Significance
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Ceiling(ByVal Value As Double, ByVal Significance As Double) As Double

      Try
         ' No check on Significance is made here. Zero, or a sign differing from Value, is handled
         ' only as far as GetCeiling handles it.
         Ceiling = dorverioMathInternal.GetCeiling(Value, Significance)

      Catch ex As Exception
         Err.Raise(Err.Number, "MathFunctions.Ceiling|" & Err.Source, Err.Description)
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       Floor
   '
   ' Description:   Calculates the Floor.
   '
   ' Parameters:    In        Double      Value
   '                In        Double      Significance
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Floor(ByVal Value As Double, ByVal Significance As Double) As Double

      Try
         ' As with Ceiling, Significance goes through unchecked to GetFloor.
         Floor = dorverioMathInternal.GetFloor(Value, Significance)

      Catch ex As Exception
         Err.Raise(Err.Number, "MathFunctions.Floor|" & Err.Source, Err.Description)
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       Degrees
   '
   ' Description:   Calculates the degrees from the value.
   '
   ' Parameters:    In       Double         Value
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Degrees(ByVal Value As Double) As Double

      Try
         ' Value is passed as given. Any unit conversion happens in GetDegrees.
         Degrees = dorverioMathInternal.GetDegrees(Value)

      Catch ex As Exception
         Err.Raise(Err.Number, "MathFunctions.Degrees|" & Err.Source, Err.Description)
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       Radians
   '
   ' Description:   Calculates the radians from the value.
   '
   ' Parameters:    In       Double         Value
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Radians(ByVal Value As Double) As Double

      Try
         ' Value is passed as given. Any unit conversion happens in GetRadians.
         Radians = dorverioMathInternal.GetRadians(Value)

      Catch ex As Exception
         Err.Raise(Err.Number, "MathFunctions.Radians|" & Err.Source, Err.Description)
      End Try
   End Function

   ' *******************************************************************************
   ' Routine:       Pi
   '
   ' Description:   Calculates the value of pi.
   '
   ' Parameters:    None
   '
   ' Returns:       Double
   ' *******************************************************************************
   Public Function Pi() As Double

      Try
         ' The result is not cached, so each call asks GetPI again.
         Pi = dorverioMathInternal.GetPI()

      Catch ex As Exception
         Err.Raise(Err.Number, "MathFunctions.Pi|" & Err.Source, Err.Description)
      End Try
   End Function

End Class
