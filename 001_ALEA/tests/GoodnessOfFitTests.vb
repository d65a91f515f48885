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
    End Sub

    <Fact>
    Public Sub BothTestsRejectAFitToATwoPeakedSeries()
        ' Twenty values near 10 and twenty near 100: no exponential has that shape.
        Using c = TestsOf("bimodal.txt", "Exponential")
            Assert.StartsWith("REJECT", c.lblResultKS.Text)
            Assert.StartsWith("REJECT", c.lblResultX2.Text)
        End Using
    End Sub

End Class
