Imports System.Windows.Forms
Imports BelviMex.Utility
Imports Xunit

''' <summary>022: SPC calculations and the equation editor.</summary>
Public Class UtilityTests

    ''' <summary>
    ''' Marks all three limits (upper, lower and target) as present.
    ''' </summary>
    Private Const Flags As CapabilityCalculations.SpecLimFlags =
        CapabilityCalculations.SpecLimFlags.SLF_USL Or CapabilityCalculations.SpecLimFlags.SLF_LSL Or CapabilityCalculations.SpecLimFlags.SLF_TAR

    <Fact>
    Public Sub CapabilityOfKnownData()
        Dim data As New MathData
        For Each value As Double In {6.0, 8.0, 10.0}
            data.Add(value)
        Next
        ' For 6, 8 and 10 the mean is 8; the squared deviations 4 + 0 + 4 = 8 divided by n - 1 = 2
        ' give 4, and its root is 2.
        Assert.Equal(8.0, data.Average(), 10)
        Assert.Equal(2.0, data.Sigma(), 10)

        Dim capability As New CapabilityCalculations
        Dim cp, cpk, cpm, cpr As Double
        ' USL 17, target 9, LSL 2.
        Assert.True(capability.GetCP(17, 9, 2, Flags, data.Average(), data.Sigma(), cp))
        Assert.True(capability.GetCpk(17, 9, 2, Flags, data.Average(), data.Sigma(), cpk))
        Assert.True(capability.GetCpm(17, 9, 2, Flags, data.Average(), data.Sigma(), cpm))
        ' Cp = (17 - 2) / (6 * 2) = 15 / 12 = 1.25.
        Assert.Equal(1.25, cp, 10)
        ' Cpk takes the nearer limit: min(17 - 8, 8 - 2) / (3 * 2) = 6 / 6 = 1.0.
        Assert.Equal(1.0, cpk, 10)
        ' Cpm counts the offset from target: 15 / (6 * sqrt(2^2 + (8 - 9)^2)) = 15 / (6 * sqrt 5).
        Assert.Equal(15 / (6 * Math.Sqrt(5)), cpm, 10)

        ' Cpr with the upper limit and the target: 0 at the target, +1 at the upper limit.
        Assert.True(capability.GetCpr(17, 9, 2, CapabilityCalculations.SpecLimFlags.SLF_USL Or CapabilityCalculations.SpecLimFlags.SLF_TAR, 13, 2, cpr))
        ' For a mean of 13: (13 - 9) / (17 - 9) = 0.5.
        Assert.Equal(0.5, cpr, 10)

        ' No spread, or no limits: nothing to compute, and the result is left alone.
        cpr = -99
        ' A sigma of 0 gives False.
        Assert.False(capability.GetCP(17, 9, 2, Flags, 8, 0, cp))
        ' With only the target flag there is no limit, so the call fails and cpr keeps -99.
        Assert.False(capability.GetCr(17, 9, 2, CapabilityCalculations.SpecLimFlags.SLF_TAR, 8, 2, cpr))
        Assert.Equal(-99.0, cpr)
    End Sub

    <Fact>
    Public Sub RangeOfOneValueIsZero()
        Dim data As New MathData
        data.Add(7.0)
        Assert.Equal(0.0, data.Range())
        data.Add(10.0)
        Assert.Equal(3.0, data.Range())
        ' The equation function agrees: the range of a single argument is 0.
        Assert.Equal(0.0, New Equation().GetResult("RANGE(7)"))
    End Sub

    <Fact>
    Public Sub ControlLimitsOfKnownData()
        Dim limits As New ControlLimitCalculations
        Dim ucl, cl, lcl As Double
        ' Mean 10, sigma 2 and n 4 give 10 ± 3 * 2 / sqrt 4, that is 13, 10 and 7.
        Assert.True(limits.CalculateX(10, 2, 4, ucl, cl, lcl))
        Assert.Equal({13.0, 10.0, 7.0}, {ucl, cl, lcl})

        ' R chart, n = 5: CL = d2 * sigma, UCL = D4 * CL, and D3 is 0 below n = 7.
        Assert.True(limits.CalculateR(1, 5, ucl, cl, lcl))
        ' With sigma 1, CL is 2.326.
        Assert.Equal(2.326, cl, 10)
        ' UCL = CL + 3 * 0.8641 * sigma, and the last check confirms this equals D4(5) times CL.
        Assert.Equal(2.326 * (1 + 3 * 0.8641 / 2.326), ucl, 10)
        Assert.Equal(0.0, lcl)
        Assert.Equal(New Factors().D4(5), ucl / cl, 10)

        ' p chart: the lower limit is clamped at zero.
        Assert.True(limits.CalculateP(0.02, 50, ucl, cl, lcl))
        ' 0.02 ± 3 * sqrt(0.02 * 0.98 / 50) ≈ 0.02 ± 0.0594; the lower value is negative, so it
        ' becomes 0.
        Assert.Equal(0.02 + 3 * Math.Sqrt(0.02 * 0.98 / 50), ucl, 10)
        Assert.Equal(0.0, lcl)

        ' Out of range: False, and the stored limits are cleared.
        Assert.False(limits.CalculateR(1, 30))
        Assert.Equal(0.0, limits.UCL)
    End Sub

    <Fact>
    Public Sub HistogramBinsAreHalfOpen()
        Dim bins As New HistogramBins
        ' Four bins over 0 to 10 give a width of 2.5: [0, 2.5), [2.5, 5), [5, 7.5), [7.5, 10).
        bins.Initialize(0, 10, 4)
        ' 0 and 2.4999 fall in bin 1, 2.5 in bin 2 and 9.99 in bin 4; 10 counts as above, -0.1 as
        ' below, and the string "5" lands at the start of bin 3.
        bins.Add(New Double() {0, 2.4999, 2.5, 9.99, 10, -0.1})
        bins.Add("5")
        Assert.Equal({2, 1, 1, 1}, Enumerable.Range(1, 4).Select(Function(n) bins.GetBinFrequency(n)))
        Assert.Equal(1, bins.GetBelowFrequency())
        Assert.Equal(1, bins.GetAboveFrequency())
        Assert.Equal(5.0, bins.GetBinMaximum(2))
        ' Bin 5 does not exist with four bins, and a minimum equal to the maximum is rejected.
        Assert.ThrowsAny(Of Exception)(Sub() bins.GetBinFrequency(5))
        Assert.ThrowsAny(Of Exception)(Sub() bins.Initialize(10, 10, 4))
    End Sub

    <Fact>
    Public Sub HistogramBinsCountArraysOfLongDecimalAndByte()
        Dim bins As New HistogramBins
        bins.Initialize(0, 10, 4)
        ' 1 falls in bin 1, 6 in bin 3, 3.5 in bin 2 and 9 in bin 4, one count per bin.
        bins.Add(New Long() {1, 6})
        bins.Add(New Decimal() {3.5D})
        bins.Add(New Byte() {9})
        Assert.Equal({1, 1, 1, 1}, Enumerable.Range(1, 4).Select(Function(n) bins.GetBinFrequency(n)))
    End Sub

    <Fact>
    Public Sub EquationIsEvaluatedAndValidated()
        Dim equation As New Equation
        ' Parentheses are evaluated first: 2 * 7 = 14, and ErrorCode stays 0 on success.
        Assert.Equal(14.0, equation.GetResult("2 * (3 + 4)"))
        Assert.Equal(0, equation.ErrorCode)
        Assert.True(equation.Validate("MAX(1,2)"))
        ' An unclosed parenthesis fails validation and sets the description.
        Assert.False(equation.Validate("(1+2"))
        Assert.Equal("Parenthesis Mismatch", equation.ErrorDescription)
    End Sub

    <Fact>
    Public Sub EquationEditorShowsTheEquationAndKeepsItOnOk()
        ' Show is modal, so the dialog is driven from a timer whose ticks run on the dialog's
        ' message loop.
        Dim editor As New EquationEditor With {.Equation = "1+1", .HeaderTitle = "Control limits"}
        Dim seen As New List(Of String)
        Dim closedByOk As Boolean
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                ' The handler returns on each tick until the dialog with this name is open.
                Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Name = "dlgEquationEditor")
                If dialog Is Nothing Then Return
                ' The timer stops first so the handler acts only once.
                timer.Stop()
                ' Find with True also searches nested containers.
                Dim text As TextBox = CType(dialog.Controls.Find("txtEquation", True)(0), TextBox)
                seen.Add(text.Text)
                seen.Add(CType(dialog.Controls.Find("Header1", True)(0), BelviMex.Forms.Controls.Header).Header)
                text.Text = "2*(3+4)"
                ' OK with a valid equation closes the dialog by itself.
                Dim closing As Boolean
                AddHandler dialog.FormClosing, Sub() closing = True
                CType(dialog.Controls.Find("OKButton", True)(0), Button).PerformClick()
                closedByOk = closing
                ' If OK did not close the dialog, closing it here lets Show return so the test
                ' cannot hang.
                If Not closedByOk Then dialog.Close()
            End Sub
        timer.Start()
        ' Show returns True once the dialog has closed through OK.
        Assert.True(editor.Show())
        timer.Dispose()
        Assert.True(closedByOk)
        Assert.Equal({"1+1", "Control limits"}, seen)
        ' The text typed into the dialog becomes the editor's Equation after OK.
        Assert.Equal("2*(3+4)", editor.Equation)
    End Sub

End Class
