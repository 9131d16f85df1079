''' <summary>The rules that the spectra rest on, grouped.</summary>
Public Class RuleTests
    <Fact>
    Public Sub LimitStatePicksReturnPeriodAndGridColumnAndSldSloForceQTo1()
        Using s As New Session
            ' Each tuple holds the limit state, the return period, the grid column and the q
            ' expected after setting 3: SLO and SLD force 1, while SLV and SLC keep 3.
            For Each c In {("SLO", 30, 3, 1D), ("SLD", 50, 6, 1D), ("SLV", 475, 21, 3D), ("SLC", 975, 24, 3D)}
                s.Form.slsel.SelectedItem = c.Item1
                s.Form.fattq.Value = 3
                s.Form.calc.PerformClick()
                ' Param values are rounded to four decimals, so the interpolation is rounded the
                ' same way before comparing.
                Dim expected = Session.Ntc(c.Item3).Select(Function(v) Math.Round(v, 4)).Concat({c.Item2})
                Assert.Equal(expected, {s.Param(0), s.Param(1), s.Param(2), s.Param(3)})
                Assert.Equal(c.Item4, s.Form.fattq.Value)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SoilClassClampsSsAndScalesTcStar()
        ' Without coordinates F0 = 2.5 and TC* = 0.6; elastic Sa(1 s) = ag Ss 2.5 Tc with
        ' Tc = 0.6 times the soil's factor.
        Dim factor = {1, 1.1 * 0.6 ^ -0.2, 1.05 * 0.6 ^ -0.33, 1.25 * 0.6 ^ -0.5, 1.15 * 0.6 ^ -0.4}
        ' Each case pairs the ag typed at the prompt with the Ss expected for each soil; ag 0.5
        ' gives 1 for every soil except the fourth, which gives 0.9. Worked example for soil 1 at
        ' ag 0.01: 0.01 * 1.2 * 2.5 * 0.6 * 1.218 ≈ 0.0219.
        For Each c In {(0.5, {1, 1, 1, 0.9, 1}), (0.01, {1, 1.2, 1.5, 1.8, 1.6})}
            Using s As New Session(CStr(c.Item1))
                ' Clearing the latitude removes the coordinates, so calc asks for ag and the
                ' session's reply answers it.
                s.Form.lat.Text = ""
                For soil = 0 To 4
                    s.Form.suolo.SelectedIndex = soil
                    s.Form.calc.PerformClick()
                    Assert.Equal(c.Item2(soil), CDbl(s.Form.input.Rows(0).Cells(1).Value), 9)
                    Assert.Equal(c.Item1 * c.Item2(soil) * 2.5 * 0.6 * factor(soil), s.Y(100), 9)
                Next
            End Using
        Next
    End Sub

    <Fact>
    Public Sub ElasticLocksQTo1AndEc8LimitStatePicksTheDesign()
        Using s As New Session
            s.Form.spNTC.SelectedIndex = 1
            s.Form.fattq.Value = 3
            s.Form.spNTC.SelectedIndex = 0
            ' CDec turns Enabled = False into 0, so both checks fit in one decimal array.
            Assert.Equal({1D, 0D}, {s.Form.fattq.Value, CDec(s.Form.fattq.Enabled)})
            s.Form.limStEC8.SelectedItem = "SLC"
            ' Picking SLC is expected to switch the EC8 spectrum type to inelastic.
            Assert.Equal("inelastic", s.Form.sptype.Text)
            s.Form.Ec8fattq.Value = 3
            s.Form.limStEC8.SelectedItem = "SLO"
            ' SLO is expected to lock the EC8 q at 1, just as the elastic choice does for the NTC
            ' q.
            Assert.Equal({1D, 0D}, {s.Form.Ec8fattq.Value, CDec(s.Form.Ec8fattq.Enabled)})
        End Using
    End Sub

    <Fact>
    Public Sub Ec8Type2SldDividesAgBy25AndStartsAtTwoThirds()
        Using s As New Session
            s.Form.tb1.SelectedIndex = 1
            s.Form.tp2.Checked = True
            s.Form.ec8soil.SelectedItem = "C"
            s.Form.limStEC8.SelectedItem = "SLD"
            s.Form.sptype.SelectedIndex = 1
            Dim shown = s.Dialogs.Count
            s.Form.calcEC8.PerformClick()
            ' This calculation is expected to raise exactly one dialog, which Answer records.
            Assert.Equal(shown + 1, s.Dialogs.Count)
            ' Soil C type 2: S 1.5, TB 0.1, TC 0.25, TD 1.2; a = 0.35 / 2.5 = 0.14, plateau 0.525;
            ' past TD no 0.2 a floor (0.028): 0.525 * 0.25 * 1.2 / 9 = 0.0175.
            Dim expected = {0.14, 0.525, 0.13125, 0.0175}
            Assert.Equal(expected, {0, 20, 100, 300}.Select(Function(i) Math.Round(s.Y(i), 9)))
            ' Passing the lowercase "dls" and q 1 directly must give the same four ordinates as
            ' the form does.
            Dim outside = s.Form.spettroEC8(0.05, "C", 0.35, False, 1, "dls")
            Assert.Equal(expected, {0, 20, 100, 300}.Select(Function(i) Math.Round(outside(i).Y, 9)))
        End Using
    End Sub
End Class
