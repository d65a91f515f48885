Imports TypeDist = ALEA.DistributionMOD.IDistribution.TypeDist

''' <summary>
''' Each test builds the fit panel after a project load and checks its quantile grid, graph or
''' export against the fitted distributions.
''' </summary>
Public Class FrequencyAnalysisTests

    ''' <summary>
    ''' The panel as frmMain leaves it after a load, with the tables set to a fit, the 95% level,
    ''' MOM and Weibull.
    ''' </summary>
    Private Function TablesOf(ByVal file As String, ByVal dist As String) As ctlFitDist
        LoadProject(file)
        ' The fits are computed before the panel is built and initialised.
        prj.RecalcAll()
        Dim c As New ctlFitDist
        c.InitialiseForm()
        ' Selections are made by item text, so these strings must match the combo entries exactly.
        c.cboDistTable.SelectedItem = dist
        c.cboICTable.SelectedItem = "95"
        c.cboMethodTable.SelectedItem = "MOM"
        c.cboPlotPosTable.SelectedItem = "Weibull"
        Return c
    End Function

    <Fact>
    Public Sub TheQuantileGridShowsTheNotableQuantilesWithTheirInterval()
        Using c = TablesOf("skewed.txt", "Gumbel")
            Dim dist = prj.myDistributions.ItemByType(TypeDist.GUM)
            Dim i = Array.IndexOf(NotableRP, 100.0)
            ' The middle index 1 gives the quantile and 2 its standard error, as the interval
            ' check below uses them.
            Dim q As Double = dist.NotableQuantiles(1, 1, i), se As Double = dist.NotableQuantiles(1, 2, i)
            ' NotableRP is read from index 1 but grid rows start at 0, so entry i sits in row i -
            ' 1.
            Dim row = c.dgQuantis.Rows(i - 1)
            Assert.Equal(100.0, row.Cells(0).Value)
            Assert.Equal(FormatNumber2(q), row.Cells(1).Value)
            ' 1.959964 is the two-sided 95% standard normal quantile, matching the 95 level set in
            ' TablesOf, so the interval is q ± 1.96 · se.
            Assert.Equal("{" & FormatNumber2(q - 1.959964 * se) & "; " & FormatNumber2(q + 1.959964 * se) & "}", row.Cells(3).Value)
            ' The plotting-position grid must hold one row per observation.
            Assert.Equal(prj.myStats.n, c.dgAF.Rows.Count)
            Assert.True(c.cmdExport.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateGraphDrawsTheObservedPointsAndEachListedFitWithItsBand()
        Using c = TablesOf("skewed.txt", "Gumbel")
            c.lstUsedDist.Items.Add("Gumbel (MOM)")
            c.cboPlotPosition.SelectedIndex = 0
            c.chkPlotIC.Checked = True
            c.cboSignificanceLevel.SelectedItem = "95"
            c.RedrawGraph()
            Dim pane = c.zed.GraphPane
            ' Observed, the fit, and the two band lines.
            Assert.Equal(4, pane.CurveList.Count)
            Assert.Equal(prj.myStats.n, pane.CurveList(0).Points.Count)
            Dim fit = pane.CurveList("Gumbel (MOM)")
            Assert.Equal(100.0, fit.Points(5).X)
            ' Point 5 has X = 100, and NotableQuantiles takes the matching entry at index 6.
            Assert.Equal(CDbl(prj.myDistributions.ItemByType(TypeDist.GUM).NotableQuantiles(1, 1, 6)), fit.Points(5).Y, 9)
            Assert.Equal(ZedGraph.AxisType.Log, pane.XAxis.Type)
        End Using
    End Sub

    <Fact>
    Public Sub ExportWritesTheStatisticsTheParametersAndBothTables()
        ' The temporary file is deleted in Finally, even when an assert fails.
        Dim out = Path.GetTempFileName()
        Try
            Using c = TablesOf("skewed.txt", "Gumbel")
                c.ExportResults(out)
                Dim text = File.ReadAllText(out)
                ' Statistic lines are fixed-width: the label is padded to 30, then a 5-wide gap,
                ' then the value right-aligned in 15.
                Assert.Contains(String.Format("{0,-30}{1,5}{2,15}", "Sample size", "", "40"), text)
                ' The MOM row has three 10-wide value columns, and the third is "-" because Gumbel
                ' shows only position and scale.
                Assert.Contains(String.Format("{0,-15}{1,10}{2,10}{3,10}", "MOM", c.lblParValue_POSMOM.Text, c.lblParValue_SCAMOM.Text, "-"), text)
                Dim q = c.dgQuantis.Rows(5)
                Assert.Contains(String.Format("{0,10}{1,10}{2,15}{3,20}", q.Cells(0).Value, q.Cells(1).Value, q.Cells(2).Value, q.Cells(3).Value), text)
                ' The last row of the plotting-position grid is the one with rank n.
                Dim f = c.dgAF.Rows(prj.myStats.n - 1)
                Assert.Contains(String.Format("{0,10}{1,10}", prj.myStats.n, f.Cells(1).Value), text)
            End Using
        Finally
            File.Delete(out)
        End Try
    End Sub

    <Fact>
    Public Sub UpdateGraphDrawsMoreFitsThanColoursAndShowsThePlottingPositionItTakes()
        Using c = TablesOf("skewed.txt", "Gumbel")
            ' After a load no plotting position is chosen.
            Assert.Equal(-1, c.cboPlotPosition.SelectedIndex)
            For Each dist As DistributionMOD.IDistribution In prj.myDistributions
                For Each m In {"MOM", "MMV", "MML"}
                    ' The list is capped at nine fits, so with the observed series the pane holds
                    ' ten curves.
                    If c.lstUsedDist.Items.Count < 9 Then c.lstUsedDist.Items.Add(dist.Name & " (" & m & ")")
                Next
            Next
            c.RedrawGraph()
            Assert.Equal(10, c.zed.GraphPane.CurveList.Count)
            ' Curve 9, the ninth fit, must reuse the colour of curve 1, so the colours repeat
            ' after eight fits.
            Assert.Equal(c.zed.GraphPane.CurveList(1).Color, c.zed.GraphPane.CurveList(9).Color)
            ' With no position chosen beforehand, RedrawGraph is expected to select Weibull, the
            ' position set in TablesOf.
            Assert.Equal("Weibull", c.cboPlotPosition.SelectedItem)
        End Using
    End Sub
End Class
