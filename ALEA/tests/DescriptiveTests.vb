Imports Histograma.Histograma

Public Class DescriptiveTests

    <Fact>
    Public Sub FillSampleStatsPutsEachStatisticInItsLabel()
        ' The five values give minimum 10, maximum 60, mean 32 and median 30, as the asserts below
        ' expect.
        LoadProject("five.txt")
        Using v As New StatsViewer
            FillSampleStats(v, prj.myStats)
            Assert.Equal("5", v.lblN.Text)
            Assert.Equal(FormatNumber2(10), v.lblMin.Text)
            Assert.Equal(FormatNumber2(60), v.lblMax.Text)
            Assert.Equal(FormatNumber2(32), v.lblMean.Text)
            Assert.Equal(FormatNumber2(30), v.lblMed.Text)
            ' Tau2 is expected to be L2 over the mean: 12 / 32 = 0.375.
            Assert.Equal(FormatNumber2(12), v.lblL2.Text)
            Assert.Equal(FormatNumber2(12 / 32), v.lblTau2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub HistogramShowsTheClassCountOfTheChosenRuleOrTheCustomCount()
        LoadProject("skewed.txt")
        Using g As New SampleGraph
            g.SetSerie(prj.myStats.Data)
            g.rdbHistograma.Checked = True
            ' Index 2 of the rule list must give the same class count as the Freedman rule built
            ' below.
            g.cboTipoIntClasse.SelectedIndex = 2
            ' A clone is passed, so this histogram works on its own copy of the series.
            Dim freedman = New Histograma.Histograma(CType(prj.myStats.Data.Clone(), Double()), NumIntMeth.Freedman, ScaleX.Lin)
            Assert.Equal("(" & freedman.NumInterval & ")", g.lblNumInt.Text)
            g.cboTipoIntClasse.SelectedItem = "Custom"
            g.txtUserNumInterval.Text = "4"
            ' RefreshGraph runs after the count is typed, and then both the label and the bar
            ' count must read 4.
            g.RefreshGraph()
            Assert.Equal("(4)", g.lblNumInt.Text)
            ' The first curve has one point per class, so four classes give four points.
            Assert.Equal(4, g.zed.GraphPane.CurveList(0).Points.Count)
        End Using
    End Sub

    <Fact>
    Public Sub TheCustomClassCountMustBeAPositiveInteger()
        ' cmdRefreshUserHisto_Click draws only for a positive integer of 2 or more.
        Assert.True(IsCommonIntegerNumber("2", True))
        ' With the second argument True, fractions, letters and negatives are all rejected.
        Assert.False(IsCommonIntegerNumber("2.5", True))
        Assert.False(IsCommonIntegerNumber("abc", True))
        Assert.False(IsCommonIntegerNumber("-3", True))
    End Sub

    <Fact>
    Public Sub TheHistogramIsDrawnOnceWhenNoRuleIsChosenYet()
        LoadProject("skewed.txt")
        Using g As New SampleGraph
            g.SetSerie(prj.myStats.Data)
            g.rdbHistograma.Checked = True
            ' With index -1 no rule is chosen, yet one histogram curve is still expected.
            g.cboTipoIntClasse.SelectedIndex = -1
            Assert.Equal(1, g.zed.GraphPane.CurveList.Count)
            ' A custom count that is no whole number draws nothing until it is mended.
            g.cboTipoIntClasse.SelectedItem = "Custom"
            g.txtUserNumInterval.Text = ""
            ' The assert comes right after this radio change, so the change alone must redraw and
            ' find the empty count.
            g.rdbSerieFreqRel.Checked = True
            Assert.Equal(0, g.zed.GraphPane.CurveList.Count)
        End Using
    End Sub

    <Fact>
    Public Sub TheQuantilePlotsPutEachValueWhereItsAxisSays()
        ' 1 to 150: with Hazen the largest value has p = 149.5 / 150 and T = 300 years.
        Dim y(150) As Double
        For i As Integer = 1 To 150
            y(i) = i
        Next
        Using g As New SampleGraph
            g.SetSerie(y)
            g.rdbQQPlot.Checked = True
            Dim qq = g.zed.GraphPane.CurveList(0)
            Assert.Equal("Q theoretical", g.zed.GraphPane.XAxis.Title.Text)
            ' The smallest value sits at p = 1 / (n + 1) = 1 / 151, and X is the standard normal
            ' quantile there.
            Assert.Equal(New GammaBeta.Normaldist(0, 1).invcdf(1 / 151), qq.Points(0).X, 9)
            ' The largest value is standardised with mean 75.5 and SD sqrt(150 · 151 / 12), about
            ' 43.45, which are those of 1 to 150.
            Assert.Equal((150 - 75.5) / Math.Sqrt(150 * 151 / 12), qq.Points(149).Y, 9)
            g.rdbCurvaQuantis.Checked = True
            ' Index 2 of the plotting-position list is expected to be Hazen, (i - 0.5) / n.
            g.cboPlotPos.SelectedIndex = 2
            Dim T = g.zed.GraphPane.CurveList(0)
            ' T = 1 / (1 - p) = 1 / (0.5 / 150) = 300 for the largest value.
            Assert.Equal(300, T.Points(149).X, 6)
            ' Return periods must rise with rank.
            Assert.True(T.Points(148).X < T.Points(149).X)
        End Using
    End Sub
End Class
