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

    <Fact>
    Public Sub LognormalThreeParameterMaximumLikelihoodFindsTheBoundJustBelowTheMinimum()
        ' Forty flows between 411 and 443; solved apart, the likelihood equation's root is 407.915.
        LoadProject("based.txt")
        prj.RecalcAll()
        Dim ln3 = prj.myDistributions.ItemByType(TypeDist.LN3)
        Assert.True(ln3(DistributionMOD.IDistribution.EstimationMethod.MMV))
        Dim p = ln3.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)
        Assert.Equal(407.9147, p(3), 4)
        Assert.Equal(2.346854, p(1), 6)
        Assert.Equal(0.551598, p(2), 6)
    End Sub

    <Fact>
    Public Sub APearsonMaximumLikelihoodFitThatFailsKeepsNoEarlierParameters()
        LoadProject("trend.txt")
        prj.RecalcAll()
        Dim pe3 = prj.myDistributions.ItemByType(TypeDist.PE3)
        Assert.True(pe3(DistributionMOD.IDistribution.EstimationMethod.MMV))
        ' A second series in the same project, as frmMain loads it: the Newton search fails on it.
        ReadFile(DataFile("bimodal.txt"))
        prj.RecalcAll()
        Assert.False(pe3(DistributionMOD.IDistribution.EstimationMethod.MMV))
    End Sub

    <Fact>
    Public Sub TheFrequencyFactorByMethodMarksThatMethod()
        LoadProject("skewed.txt")
        prj.RecalcAll()
        For Each dist As DistributionMOD.IDistribution In prj.myDistributions
            ' T = 1 has no frequency factor.
            Assert.Equal(-1.0, dist.FrequencyFactor(1, DistributionMOD.IDistribution.EstimationMethod.MMV, prj.myStats))
            Assert.False(dist.StatusFRF(DistributionMOD.IDistribution.EstimationMethod.MMV), dist.Name)
        Next
    End Sub

    <Fact>
    Public Sub GammaMaximumLikelihoodStandardErrorIsTheDeltaMethodOfItsQuantile()
        LoadProject("skewed.txt")
        Dim gam As New dist_GAM.Gama, p() As Double = {0, 20, 6}, T As Double = 100, n As Integer = prj.myStats.n
        ' Worked out apart: x_T = alpha (beta + K sqrt(beta)), K the frequency factor of skew
        ' 2 / sqrt(beta), and the covariance of (alpha, beta) is the inverse of n times the
        ' gamma's information {{beta / alpha^2, 1 / alpha}, {1 / alpha, trigamma(beta)}}.
        Dim xT = Function(a As Double, b As Double) a * (b + gam.FrequencyFactor(T, New Double() {0, a, b}, prj.myStats) * Math.Sqrt(b))
        Dim h = 0.000001
        Dim da = (xT(p(1) + h, p(2)) - xT(p(1) - h, p(2))) / (2 * h)
        Dim db = (xT(p(1), p(2) + h) - xT(p(1), p(2) - h)) / (2 * h)
        Dim tri = GammaBeta.GammaFunction.TRIGAMD(p(2)), det = (p(2) * tri - 1) / p(1) ^ 2
        Dim var = (da * da * tri - 2 * da * db / p(1) + db * db * p(2) / p(1) ^ 2) / (det * n)
        Assert.Equal(Math.Sqrt(var), gam.StandardError(T, DistributionMOD.IDistribution.EstimationMethod.MMV, p, prj.myStats), 4)
    End Sub

    <Fact>
    Public Sub AGevShapeOutsideTheLMomentTableHasNoStandardError()
        LoadProject("skewed.txt")
        ' The table runs from k = -0.4 to 0.4.
        Assert.Equal(-1.0, New dist_GEV.GEV().StandardError(100, DistributionMOD.IDistribution.EstimationMethod.MML, New Double() {0, -0.5, 30, 100}, prj.myStats))
    End Sub

    <Fact>
    Public Sub DensitiesAreZeroBelowTheLowerBound()
        ' Exponential: scale 10, origin 50; Pearson 3: scale 10, shape 2.5, origin 50.
        Assert.Equal(0.0, New dist_EXP.Exponential().PDF(40, New Double() {0, 10, 50}))
        Assert.Equal(0.0, New dist_PE3.PE3().PDF(40, New Double() {0, 10, 2.5, 50}))
    End Sub

    <Fact>
    Public Sub ACollectionCannotTakeATypeWithNoDistribution()
        Dim c As New DistributionMOD.DistributionCollection
        Assert.Throws(Of ArgumentException)(Sub() c.Add(TypeDist.NOR))
        Assert.Equal(0, c.Count)
    End Sub

End Class
