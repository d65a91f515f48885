Imports TypeDist = ALEA.DistributionMOD.IDistribution.TypeDist

Public Class FitTests

    <Fact>
    Public Sub RecalcAllKeepsAllEightFitsOfASkewedSeries()
        LoadProject("skewed.txt")
        prj.RecalcAll()
        Assert.Equal(8, prj.myDistributions.Count)
        For Each dist As DistributionMOD.IDistribution In prj.myDistributions
            Assert.True(dist(0) Or dist(1) Or dist(2), dist.Name)
        Next
    End Sub

    <Fact>
    Public Sub ExponentialAndGumbelMomentQuantilesMatchTheirClosedForms()
        LoadProject("skewed.txt")
        prj.RecalcAll()
        Dim s = prj.myStats, t100 = Array.IndexOf(NotableRP, 100.0)
        ' Exponential: scale SD, origin mean - SD, so Q(T) = mean - SD + SD ln T.
        Dim q = prj.myDistributions.ItemByType(TypeDist.EXP).NotableQuantiles(1, 1, t100)
        Assert.Equal(s.Mean - s.SD + s.SD * Math.Log(100), q, 6)
        ' Gumbel: scale a = SD sqrt(6) / pi, location u = mean - 0.5772157 a, Q = u - a ln(-ln 0.99).
        Dim a = s.SD * Math.Sqrt(6) / Math.PI
        q = prj.myDistributions.ItemByType(TypeDist.GUM).NotableQuantiles(1, 1, t100)
        Assert.Equal(s.Mean - 0.5772157 * a - a * Math.Log(-Math.Log(0.99)), q, 6)
    End Sub

    <Fact>
    Public Sub GumbelMaximumLikelihoodFitsASkewedSeries()
        LoadProject("skewed.txt")
        prj.RecalcAll()
        Dim gum = prj.myDistributions.ItemByType(TypeDist.GUM)
        Assert.True(gum(DistributionMOD.IDistribution.EstimationMethod.MMV))
        ' Solved apart: alpha = mean - sum(x e^(-x/alpha)) / sum(e^(-x/alpha)), u = alpha ln(n / sum(e^(-x/alpha))).
        Dim p = gum.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)
        Assert.Equal(36.798, p(1), 3)
        Assert.Equal(100.193, p(2), 3)
    End Sub

    <Fact>
    Public Sub AFitWithANegativeQuantileIsDropped()
        ' One flood of 1000 among 39 of 1: the exponential MOM origin, mean - SD, is far below 0.
        LoadProject("outlier.txt")
        prj.RecalcAll()
        Assert.Null(prj.myDistributions.ItemByType(TypeDist.EXP))
        Assert.NotNull(prj.myDistributions.ItemByType(TypeDist.LN2))
    End Sub

    <Fact>
    Public Sub AFitWhoseQuantilesFallAlongTheReturnPeriodsIsDropped()
        Dim kept() As Double = NotableRP
        Try
            ' Longer periods first: every fit's quantiles now fall from one entry to the next.
            NotableRP = New Double() {0, 100, 10}
            LoadProject("skewed.txt")
            prj.RecalcAll()
            Assert.Equal(0, prj.myDistributions.Count)
        Finally
            NotableRP = kept
        End Try
    End Sub

End Class
