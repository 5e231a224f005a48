' Computes process-capability figures and rescales single measurements against specification
' limits. Every public method takes the limits together with a SpecLimFlags bit set saying which
' of upper limit, target and lower limit are defined, and uses the private Is* helpers to pick a
' formula. The index methods return True only when they wrote an answer into the ByRef Result;
' otherwise they return False and leave Result unchanged. No state is kept between calls, so the
' methods can be called in any order.
Option Explicit On
Option Strict On

Public Class CapabilityCalculations

#Region "Constants"

    Private Const dorverioDOCUMENT As String = "CapabilityCalculations"

#End Region

#Region "Enumerations"

    ''' <summary>
    ''' The values are separate bits (2, 8, 32), so they combine with Or; for example SLF_USL Or
    ''' SLF_LSL is &amp;H22, meaning both limits are defined.
    ''' </summary>
    Public Enum SpecLimFlags
        SLF_USL = &H2
        SLF_TAR = &H8
        SLF_LSL = &H20
    End Enum

#End Region

#Region "Methods (10 Public)"

    ''' <summary>
    ''' The target takes priority here: the offset is from the target when that bit is set,
    ''' otherwise from the midpoint of the limits. With Usl 10, Lsl 2, no target and Value 7, the
    ''' result is 7 - 6 = 1.
    ''' </summary>
    Public Function GetDFTValue(ByVal Usl As Double, ByVal Target As Double, ByVal Lsl As Double, _
                                ByVal SpecLimFlag As SpecLimFlags, ByVal Value As Double) As Double
        If IsTarget(SpecLimFlag) Then
            Return Value - Target
        ElseIf IsUslLsl(SpecLimFlag) Then
            Return Value - (Usl + Lsl) / 2
        Else
            Return Value
        End If
    End Function

    ''' <summary>
    ''' Uses the same formulas as GetDFTValue with the priority reversed, so when the target and
    ''' both limits are set this one measures from the midpoint instead.
    ''' </summary>
    Public Function GetNominalValue(ByVal Usl As Double, ByVal Target As Double, ByVal Lsl As Double, _
                                     ByVal SpecLimFlag As SpecLimFlags, ByVal Value As Double) As Double
        If IsUslLsl(SpecLimFlag) Then
            Return Value - (Usl + Lsl) / 2
        ElseIf IsTarget(SpecLimFlag) Then
            Return Value - Target
        Else
            Return Value
        End If
    End Function

    ''' <summary>
    ''' Divides by half the tolerance when both limits are set, otherwise by the distance from the
    ''' one limit to the target. With Usl 10, Lsl 2 and Value 1, the result is 1 / 4 = 0.25.
    ''' </summary>
    Public Function GetStandardizedValue(ByVal Usl As Double, ByVal Target As Double, ByVal Lsl As Double, _
                                         ByVal SpecLimFlag As SpecLimFlags, ByVal Value As Double) As Double
        If IsUslLsl(SpecLimFlag) Then
            Return Value / ((Usl - Lsl) / 2)
        ElseIf IsUsl(SpecLimFlag) And IsTarget(SpecLimFlag) Then
            Return Value / (Usl - Target)
        ElseIf IsLsl(SpecLimFlag) And IsTarget(SpecLimFlag) Then
            Return Value / (Target - Lsl)
        Else
            Return Value
        End If
    End Function

    ''' <summary>
    ''' With both limits, the average of the upper and lower parts equals (Usl - Lsl) / (6 *
    ''' StandardDeviation), because Mean cancels. With Usl 10, Lsl 2 and deviation 1, that gives
    ''' 1.333.
    ''' </summary>
    Public Function GetCP(ByVal Usl As Double, ByVal Target As Double, ByVal Lsl As Double, _
                           ByVal SpecLimFlag As SpecLimFlags, ByVal Mean As Double, ByVal StandardDeviation As Double, _
                           ByRef Result As Double) As Boolean
        Try
            If StandardDeviation > 0 Then
                Dim CpuValue As Double = (Usl - Mean) / (3 * StandardDeviation)
                Dim CplValue As Double = (Mean - Lsl) / (3 * StandardDeviation)
                If IsUslLsl(SpecLimFlag) Then
                    Result = (CpuValue + CplValue) / 2
                ElseIf IsUsl(SpecLimFlag) Then
                    Result = CpuValue
                ElseIf IsLsl(SpecLimFlag) Then
                    Result = CplValue
                Else
                    ' Exit Try skips Return True and falls through to Return False, which is how
                    ' "no limit defined" is reported.
                    Exit Try
                End If
                Return True
            End If
        Catch ex As Exception
            ' Raises the error again with this method's name put in front of the existing source,
            ' so a caller sees a chain of names separated by "|".
            Err.Raise(Err.Number, "CapabilityCalculations.GetCP|" & Err.Source, Err.Description)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns the reciprocal of the value GetCP would give. With Usl 10, Lsl 2 and deviation 1,
    ''' that is 1 / 1.333 = 0.75.
    ''' </summary>
    Public Function GetCr(ByVal Usl As Double, ByVal Target As Double, ByVal Lsl As Double, _
                          ByVal SpecLimFlag As SpecLimFlags, ByVal Mean As Double, ByVal StandardDeviation As Double, _
                          ByRef Result As Double) As Boolean
        Try
            If StandardDeviation > 0 Then
                Dim CpuValue As Double = (Usl - Mean) / (3 * StandardDeviation)
                Dim CplValue As Double = (Mean - Lsl) / (3 * StandardDeviation)
                If IsUslLsl(SpecLimFlag) Then
                    ' Cpu + Cpl works out to (Usl - Lsl) / (3 * StandardDeviation), so this guard
                    ' fails only when the two limits are equal.
                    If CpuValue + CplValue = 0 Then Exit Try
                    Result = 1 / ((CpuValue + CplValue) / 2)
                ElseIf IsUsl(SpecLimFlag) Then
                    If CpuValue = 0 Then Exit Try
                    Result = 1 / CpuValue
                ElseIf IsLsl(SpecLimFlag) Then
                    If CplValue = 0 Then Exit Try
                    Result = 1 / CplValue
                Else
                    Exit Try
                End If
                Return True
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, "CapabilityCalculations.GetCr|" & Err.Source, Err.Description)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' With both limits, the result is the nearer side. With Usl 10, Lsl 2, Mean 7 and deviation 1,
    ''' Cpu is 1 and Cpl is 1.667, so the result is 1.
    ''' </summary>
    Public Function GetCpk(ByVal Usl As Double, ByVal Target As Double, ByVal Lsl As Double, _
                           ByVal SpecLimFlag As SpecLimFlags, ByVal Mean As Double, ByVal StandardDeviation As Double, _
                           ByRef Result As Double) As Boolean
        Try
            If StandardDeviation > 0 Then
                Dim CpuValue As Double = (Usl - Mean) / (3 * StandardDeviation)
                Dim CplValue As Double = (Mean - Lsl) / (3 * StandardDeviation)
                If IsUslLsl(SpecLimFlag) Then
                    ' IIf evaluates both branches and returns Object, which is why CDbl is
                    ' applied.
                    Result = CDbl(IIf(CpuValue < CplValue, CpuValue, CplValue))
                ElseIf IsLsl(SpecLimFlag) Then
                    Result = CplValue
                ElseIf IsUsl(SpecLimFlag) Then
                    Result = CpuValue
                Else
                    Exit Try
                End If
                Return True
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, "CapabilityCalculations.GetCpk|" & Err.Source, Err.Description)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The result goes negative once Mean passes Usl; the call fails when the deviation is not
    ''' positive or the upper bit is clear.
    ''' </summary>
    Public Function GetCpu(ByVal Usl As Double, ByVal Target As Double, _
                           ByVal SpecLimFlag As SpecLimFlags, ByVal Mean As Double, ByVal StandardDeviation As Double, _
                           ByRef Result As Double) As Boolean
        Try
            If StandardDeviation > 0 AndAlso IsUsl(SpecLimFlag) Then
                Result = (Usl - Mean) / (3 * StandardDeviation)
                Return True
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, "CapabilityCalculations.GetCpu|" & Err.Source, Err.Description)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Mirrors GetCpu for the lower limit: Mean below Lsl gives a negative result.
    ''' </summary>
    Public Function GetCpl(ByVal Target As Double, ByVal Lsl As Double, _
                           ByVal SpecLimFlag As SpecLimFlags, ByVal Mean As Double, ByVal StandardDeviation As Double, _
                           ByRef Result As Double) As Boolean
        Try
            If StandardDeviation > 0 AndAlso IsLsl(SpecLimFlag) Then
                Result = (Mean - Lsl) / (3 * StandardDeviation)
                Return True
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, "CapabilityCalculations.GetCpl|" & Err.Source, Err.Description)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The target bit is required. Unlike the other index methods, this guard accepts a negative
    ''' deviation, since it is squared.
    ''' </summary>
    Public Function GetCpm(ByVal Usl As Double, ByVal Target As Double, ByVal Lsl As Double, _
                           ByVal SpecLimFlag As SpecLimFlags, ByVal Mean As Double, ByVal StandardDeviation As Double, _
                           ByRef Result As Double) As Boolean
        Try
            If StandardDeviation <> 0 AndAlso IsTarget(SpecLimFlag) Then
                If IsUslLsl(SpecLimFlag) Then
                    ' The square root adds the mean's offset from the target to the spread, so
                    ' drifting away from the target lowers the result. With Usl 10, Lsl 2, Target
                    ' 6 and deviation 1, Mean 6 gives 1.333 and Mean 7 gives 8 / (6 * 1.414) =
                    ' 0.943.
                    Result = (Usl - Lsl) / (6 * Math.Sqrt((StandardDeviation ^ 2) + ((Mean - Target) * (Mean - Target))))
                ElseIf IsUsl(SpecLimFlag) Then
                    Result = (Usl - Target) / (3 * Math.Sqrt((StandardDeviation ^ 2) + ((Mean - Target) * (Mean - Target))))
                ElseIf IsLsl(SpecLimFlag) Then
                    Result = (Target - Lsl) / (3 * Math.Sqrt((StandardDeviation ^ 2) + ((Mean - Target) * (Mean - Target))))
                Else
                    Exit Try
                End If
                Return True
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, "CapabilityCalculations.GetCpm|" & Err.Source, Err.Description)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' The deviation is not used here; only the mean's position relative to the limits matters.
    ''' </summary>
    Public Function GetCpr(ByVal Usl As Double, ByVal Target As Double, ByVal Lsl As Double, _
                           ByVal SpecLimFlag As SpecLimFlags, ByVal Mean As Double, ByVal StandardDeviation As Double, _
                           ByRef Result As Double) As Boolean
        Try
            If IsUslLsl(SpecLimFlag) Then
                If Usl - Lsl = 0 Then Exit Try
                ' Maps Lsl to -1, the midpoint to 0 and Usl to +1. With Usl 10, Lsl 2 and Mean 8,
                ' the result is 2 * 6 / 8 - 1 = 0.5.
                Result = 2 * (Mean - Lsl) / (Usl - Lsl) - 1
            ElseIf IsUsl(SpecLimFlag) And IsTarget(SpecLimFlag) Then
                If Usl - Target = 0 Then Exit Try
                ' A mean at the target gives 0 and a mean at Usl gives 1.
                Result = 1 - (Usl - Mean) / (Usl - Target)
            ElseIf IsLsl(SpecLimFlag) And IsTarget(SpecLimFlag) Then
                If Target - Lsl = 0 Then Exit Try
                ' A mean at the target gives 0 and a mean at Lsl gives -1.
                Result = (Mean - Lsl) / (Target - Lsl) - 1
            Else
                Exit Try
            End If
            Return True
        Catch ex As Exception
            Err.Raise(Err.Number, "CapabilityCalculations.GetCpr|" & Err.Source, Err.Description)
        End Try
        Return False
    End Function

#End Region

#Region "Methods (4 Private)"

    ''' <summary>
    ''' Masks out a single bit; CBool turns any nonzero remainder into True.
    ''' </summary>
    Private Function IsTarget(ByVal SpecLimFlag As SpecLimFlags) As Boolean

        Return CBool(SpecLimFlag And SpecLimFlags.SLF_TAR)

    End Function

    Private Function IsUsl(ByVal SpecLimFlag As SpecLimFlags) As Boolean

        Return CBool(SpecLimFlag And SpecLimFlags.SLF_USL)

    End Function

    Private Function IsLsl(ByVal SpecLimFlag As SpecLimFlags) As Boolean

        Return CBool(SpecLimFlag And SpecLimFlags.SLF_LSL)

    End Function

    Private Function IsUslLsl(ByVal SpecLimFlag As SpecLimFlags) As Boolean

        ' Both bits must be present, not just one. A flag of &H2 alone masks to &H2, which is not
        ' &H22, so the result is False.
        Return (SpecLimFlag And (SpecLimFlags.SLF_LSL Or SpecLimFlags.SLF_USL)) = (SpecLimFlags.SLF_LSL Or SpecLimFlags.SLF_USL)

    End Function

#End Region

End Class
