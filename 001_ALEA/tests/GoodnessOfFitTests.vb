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

End Class
