Imports Histograma.Histograma

Public Class DescriptiveTests

    <Fact>
    Public Sub FillSampleStatsPutsEachStatisticInItsLabel()
        LoadProject("five.txt")
        Using v As New StatsViewer
            FillSampleStats(v, prj.myStats)
            Assert.Equal("5", v.lblN.Text)
            Assert.Equal(FormatNumber2(10), v.lblMin.Text)
            Assert.Equal(FormatNumber2(60), v.lblMax.Text)
            Assert.Equal(FormatNumber2(32), v.lblMean.Text)
            Assert.Equal(FormatNumber2(30), v.lblMed.Text)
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
            g.cboTipoIntClasse.SelectedIndex = 2
            Dim freedman = New Histograma.Histograma(CType(prj.myStats.Data.Clone(), Double()), NumIntMeth.Freedman, ScaleX.Lin)
            Assert.Equal("(" & freedman.NumInterval & ")", g.lblNumInt.Text)
            g.cboTipoIntClasse.SelectedItem = "Custom"
            g.txtUserNumInterval.Text = "4"
            g.RefreshGraph()
            Assert.Equal("(4)", g.lblNumInt.Text)
            Assert.Equal(4, g.zed.GraphPane.CurveList(0).Points.Count)
        End Using
    End Sub

    <Fact>
    Public Sub TheCustomClassCountMustBeAPositiveInteger()
        ' cmdRefreshUserHisto_Click draws only for a positive integer of 2 or more.
        Assert.True(IsCommonIntegerNumber("2", True))
        Assert.False(IsCommonIntegerNumber("2.5", True))
        Assert.False(IsCommonIntegerNumber("abc", True))
        Assert.False(IsCommonIntegerNumber("-3", True))
    End Sub

End Class
