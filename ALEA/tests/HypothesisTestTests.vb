''' <summary>
''' Each test loads a data file into the shared prj through LoadProject, lets FillHypothesisTests
''' write into a HypothesisTests form's labels and checks their text; one form can be filled twice
''' in a row.
''' </summary>
Public Class HypothesisTestTests

    <Fact>
    Public Sub StationarityIsRejectedForATrendAndNotForItsShuffle()
        Using h As New HypothesisTests
            LoadProject("trend.txt")
            FillHypothesisTests(h)
            Assert.StartsWith("REJECT", h.lblResultEstacionariedade.Text)
            LoadProject("shuffled.txt")
            FillHypothesisTests(h)
            Assert.StartsWith("DO NOT REJECT", h.lblResultEstacionariedade.Text)
        End Using
    End Sub

    <Fact>
    Public Sub IndexxOrdersAndRankInvertsTheOrder()
        Dim x() As Double = {0, 30, 10, 60, 20, 40}
        Dim r() As Integer, tp() As Integer
        Sort.indexx(x, r)
        Sort.rank(r, tp)
        ' Sorted ascending, x reads 0, 10, 20, 30, 40, 60, found at indices 0, 2, 4, 1, 5, 3.
        Assert.Equal(New Integer() {0, 2, 4, 1, 5, 3}, r)
        ' The rank inverts that order, tp(r(j)) = j, so index 3, holding 60, gets rank 5.
        Assert.Equal(New Integer() {0, 3, 1, 5, 2, 4}, tp)
    End Sub

    <Fact>
    Public Sub TheRandomnessStatisticCountsTheTurningPoints()
        ' trend.txt rises but for one peak and one trough: 2 turning points against 2 (20 - 2) / 3
        ' = 12 expected, with variance (16 20 - 29) / 90.
        Using h As New HypothesisTests
            LoadProject("trend.txt")
            FillHypothesisTests(h)
            Assert.Equal("Test statistic = " & Math.Round((2 - 12) / Math.Sqrt(291 / 90), 4), h.lblStatTestAleatoriedade.Text)
        End Using
    End Sub
End Class
