' Provides math helpers for statistical control-chart factors: inverse trig and hyperbolic
' functions built from Atan, Log and Sqrt, floor and ceiling to a multiple, degree/radian
' conversion, a log-gamma series, and sample-size factors. GetA2, GetD3 and GetD4 read the md2 and
' md3 tables directly. GetA3, GetB3 and GetB4 go through GetC4, which relies on GammaLN. Most
' methods catch any exception and re-raise it with their own name prepended to the source, so a
' failure carries a pipe-separated trail of the methods it passed through.
Option Strict On
Option Explicit On

Imports System.Math

Friend Module dorverioMathInternal

#Region "Locals"

#Region "Variables"

	''' <summary>
	''' Indexed directly by sample size, so valid indexes run from 0 to 25, and entries 0 and 1 are
	''' zero; md3 follows the same layout.
	''' </summary>
	Public md2() As Double = {0, 0, 1.128, 1.693, 2.059, 2.326, 2.534, 2.704, 2.847, 2.97, _
		3.078, 3.173, 3.258, 3.336, 3.407, 3.472, 3.532, 3.588, 3.64, 3.689, _
		3.735, 3.778, 3.819, 3.858, 3.895, 3.931}
	Public md3() As Double = {0, 0, 0.8525, 0.8884, 0.8798, 0.8641, 0.848, 0.8332, 0.8198, 0.8078, _
		0.7971, 0.7873, 0.7785, 0.7704, 0.763, 0.7562, 0.7499, 0.7441, 0.7386, 0.7335, _
		0.7287, 0.7242, 0.7199, 0.7159, 0.7121, 0.7084}
	Private mdblPI As Double = 3.141592653589793
#End Region

#Region "Helper Methods"
	Private Const dorverioDOCUMENT As String = "dorverioMathInternal"
#End Region

#End Region

	Public Function GetPI() As Double


		Return mdblPI

	End Function

	Public Function GetAcos(ByVal Value As Double) As Double
		Try
			' Adding 2 * Atan(1), which is pi/2, turns the arctangent form into arccosine. At
			' Value = 1 the division gives negative infinity, Atan returns -pi/2, and the result
			' is 0. Values outside -1..1 give NaN rather than an exception.
			GetAcos = Atan(-Value / Sqrt(-Value * Value + 1)) + 2 * Atan(1)
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetAcos|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetAsin(ByVal Value As Double) As Double
		Try
			GetAsin = Atan(Value / Sqrt(-Value * Value + 1))
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetAsin|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetAsinh(ByVal Value As Double) As Double
		Try
			GetAsinh = Log(Value + Sqrt(Value * Value + 1))
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetAsinh|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetAcosh(ByVal Value As Double) As Double
		Try
			' Inputs below 1 make the square root NaN, so the result is NaN rather than a raised
			' error.
			GetAcosh = Log(Value + Sqrt(Value * Value - 1))
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetAcosh|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetAtnh(ByVal Value As Double) As Double
		Try
			GetAtnh = Log((1 + Value) / (1 - Value)) / 2
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetAtnh|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetSign(ByVal Value As Double) As Double
		Try
			' Zero matches neither branch, so the default result of 0 is returned.
			If Value > 0 Then
				GetSign = 1
			ElseIf Value < 0 Then
				GetSign = -1
			End If
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetSign|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetCeiling(ByVal Value As Double, ByVal Significance As Double) As Double
		Try
			GetCeiling = GetFloor(Value, Significance)
			' GetFloor truncates toward zero, so any remainder means one more step is needed. For
			' example, Value 7 and Significance 2 floor to 6 and return 8.
			If Abs(GetCeiling - Value) > 0 Then
				GetCeiling = GetCeiling + Significance
			End If
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetCeiling|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetFloor(ByVal Value As Double, ByVal Significance As Double) As Double
		Try
			Dim d As Double
			d = Value / Significance
			' Fix truncates toward zero. A quotient below 1, such as 0.5 / 2, leaves d at 0, and
			' the function returns its default of 0.
			d = Fix(d)
			If d > 0 Then
				GetFloor = d * Significance
			ElseIf d < 0 Then
				' A negative quotient means the signs differ. The raised error is caught by the
				' handler below and re-raised with this method's name added.
				Err.Raise(-2147221504, , "Inconsistent sign for Value and Significance")
			End If
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetFloor|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetDegrees(ByVal Value As Double) As Double
		Try
			GetDegrees = Value * 180 / GetPI()
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetDegrees|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetRadians(ByVal Value As Double) As Double
		Try
			GetRadians = Value * GetPI() / 180
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetRadians|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GammaLN(ByVal x As Double) As Double
		Try
			Dim cof(5) As Double
			Dim xx, tmp, ser As Double
			Dim j As Integer
			cof(0) = 76.1800917294715#
			cof(1) = -86.5053203294168#
			cof(2) = 24.0140982408309#
			cof(3) = -1.23173957246017#
			cof(4) = 0.00120865097386618#
			cof(5) = -0.000005395239384953#
			xx = x
			tmp = x + 5.5
			' The six coefficients are added to the series over x+1 through x+6 in the loop. The
			' result is the natural log of gamma for positive x.
			tmp = tmp - (x + 0.5) * Log(tmp)
			ser = 1.00000000019001#
			For j = 0 To 5
				xx = xx + 1
				ser = ser + cof(j) / xx
			Next j
			GammaLN = -tmp + Log(2.506628274631 * ser / x)
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GammaLN|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function Getd_2(ByVal Size As Integer) As Double
		Try
			' An index outside 0..25 throws, the exception is swallowed, and 0 is returned. Getd_3
			' behaves the same way.
			Getd_2 = md2(Size)
		Catch
		End Try
	End Function

	Public Function Getd_3(ByVal Size As Integer) As Double
		Try
			Getd_3 = md3(Size)
		Catch
		End Try
	End Function

	Public Function GetA2(ByVal Size As Integer) As Double
		Try
			' For example, size 5 gives 3 / (2.326 * Sqrt(5)), about 0.577; sizes outside 2..25
			' return 0.
			If Size > 1 And Size < 26 Then
				GetA2 = 3 / (md2(Size) * Sqrt(CDbl(Size)))
			End If
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetA2|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetA3(ByVal Size As Integer) As Double
		Dim dblReturn As Double
		Try
			If Size > 1# Then
				' The result depends on GetC4, so it returns 0 whenever GetC4 does.
				dblReturn = 3 / (GetC4(Size) * Sqrt(CDbl(Size)))
			End If
			If dblReturn > 0 Then
				GetA3 = dblReturn
			End If
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetA3|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetB3(ByVal Size As Double) As Double
		Dim dblReturn, c4 As Double
		Try
			If Size > 1 Then
				c4 = GetC4(Size)
				' For size 2, c4 is about 0.7979, which gives about -2.267 here. The check below
				' then turns that negative value into 0, while GetB4 gives about 3.267.
				If c4 <= 1 Then
					dblReturn = 1 - 3 / c4 * _
						Sqrt(1 - c4 ^ 2)
				End If
			End If
			If dblReturn > 0 Then
				GetB3 = dblReturn
			End If
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetB3|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetB4(ByVal Size As Double) As Double
		Dim dblReturn, c4 As Double
		Try
			If Size > 1 Then
				c4 = GetC4(Size)
				If c4 <= 1 Then
					dblReturn = 1 + 3 / c4 * _
						Sqrt(1 - c4 ^ 2)
				End If
			End If
			If dblReturn > 0 Then
				GetB4 = dblReturn
			End If
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetB4|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetC4(ByVal Size As Double) As Double
		Dim dblReturn As Double
		Try
			If Size > 1 Then _
				dblReturn = Sqrt(2 / (Size - 1)) * Exp(GammaLN(Size / 2) - GammaLN((Size - 1) / 2))
			If dblReturn > 0 Then
				GetC4 = dblReturn
			End If
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetC4|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetD3(ByVal Size As Integer) As Double
		Try
			' Only sizes 7 to 25 are computed, and smaller sizes return 0. For size 7 the result
			' is 1 - 3 * (0.8332 / 2.704), about 0.076.
			If Size > 6 And Size < 26 Then
				GetD3 = 1 - 3 * (md3(Size) / md2(Size))
			End If
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetD3|" & Err.Source, Err.Description)
		End Try
	End Function

	Public Function GetD4(ByVal Size As Integer) As Double
		Try
			If Size > 1 And Size < 26 Then
				GetD4 = 1 + 3 * (md3(Size) / md2(Size))
			End If
		Catch bug As System.Exception
			Err.Raise(Err.Number, dorverioDOCUMENT & ".GetD4|" & Err.Source, Err.Description)
		End Try
	End Function

End Module
