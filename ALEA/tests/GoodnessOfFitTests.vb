Imports Histograma.Histograma

Public Class GoodnessOfFitTests

    <Fact>
    Public Sub EachChiSquaredRowHoldsTheClassCountOfItsRule()
        LoadProject("skewed.txt")
        prj.RecalcAll()
        ' The order of ctlFitDist's class rule combo.
        Dim rules() As NumIntMeth = {NumIntMeth.Sturges, NumIntMeth.Scott, NumIntMeth.Freedman, NumIntMeth.Knuth, NumIntMeth.Shimazaki_Shinomoto}
        Dim expected = rules.Select(Function(r) New Histograma.Histograma(CType(prj.myStats.Data.Clone(), Double()), r, ScaleX.Lin).NumInterval).ToArray()
        Assert.Equal(5, expected.Distinct().Count())
        Assert.Equal(8, prj.myDistributions.Count)
        For Each dist As DistributionMOD.IDistribution In prj.myDistributions
            For k As Integer = 1 To 3
                If dist(CType(k - 1, DistributionMOD.IDistribution.EstimationMethod)) Then
                    For r As Integer = 1 To 5
                        Assert.True(expected(r - 1) = dist.GoodnessOfFit(r, k, 5), dist.Name & " method " & k & " row " & r & ": " & dist.GoodnessOfFit(r, k, 5))
                    Next
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The Goodness of fit tab as frmMain leaves it after a load, with the MOM node of a fit
    ''' selected and the first class rule, Sturges, chosen.
    ''' </summary>
    Private Function TestsOf(ByVal file As String, ByVal dist As String) As ctlFitDist
        LoadProject(file)
        prj.RecalcAll()
        Dim c As New ctlFitDist
        c.InitialiseForm()
        c.tvGoodnesOfFit.SelectedNode = c.tvGoodnesOfFit.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = dist).Nodes(0)
        c.cboTipoIntClasse.SelectedIndex = 0
        c.FillFormGoodnessOfFit()
        Return c
    End Function

    <Fact>
    Public Sub KolmogorovSmirnovShowsThePValueAndAcceptsAGoodFit()
        Using c = TestsOf("skewed.txt", "Gumbel")
            Dim pv As Double = prj.myDistributions.ItemByName("Gumbel").GoodnessOfFit(1, 1, 2)
            Assert.Equal("p-value = " & Math.Round(pv, 4), c.lblPValueKS.Text)
            Assert.True(pv > 0.05)
            Assert.StartsWith("ACCEPT", c.lblResultKS.Text)
        End Using
        ' No distance at all leaves no doubt.
        Assert.Equal(1.0, New GammaBeta.KSDist().qks(0))
    End Sub

    <Fact>
    Public Sub BothTestsRejectAFitToATwoPeakedSeries()
        ' Twenty values near 10 and twenty near 100: no exponential has that shape.
        Using c = TestsOf("bimodal.txt", "Exponential")
            Assert.StartsWith("REJECT", c.lblResultKS.Text)
            Assert.StartsWith("REJECT", c.lblResultX2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub TheChiSquaredPValueLosesADegreeOfFreedomToTheTotalAndOneToEachParameter()
        LoadProject("skewed.txt")
        prj.RecalcAll()
        Dim gum = prj.myDistributions.ItemByName("Gumbel")
        For r As Integer = 1 To 5
            ' Slot 3 holds the statistic, 4 the p-value and 5 the class count.
            Dim df As Integer = gum.GoodnessOfFit(r, 1, 5) - 1 - 2
            Assert.Equal(New GammaBeta.ChisqDist(df).gammq(df / 2, gum.GoodnessOfFit(r, 1, 3) / 2), gum.GoodnessOfFit(r, 1, 4), 9)
        Next
    End Sub

    <Fact>
    Public Sub AFitWithNoValidMethodHasNothingToTest()
        ' Negatively skewed: Pearson 3 has no valid method, so its node has no method child.
        LoadProject("negskew.txt")
        prj.RecalcAll()
        Using f As New Form, c As New ctlFitDist
            ' Shown on the Goodness of fit tab, so that selecting a node raises AfterSelect.
            f.Controls.Add(c)
            f.Show()
            c.TabControl1.SelectedTab = c.TabPage3
            c.InitialiseForm()
            Dim node = c.tvGoodnesOfFit.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Pearson-3")
            Assert.Equal(0, node.Nodes.Count)
            c.tvGoodnesOfFit.SelectedNode = node
            Assert.Same(node, c.tvGoodnesOfFit.SelectedNode)
        End Using
    End Sub
End Class
