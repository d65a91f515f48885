''' <summary>
''' Each test loads a series into a new prj with LoadProject, then checks the stats ReadFile
''' computed and how it handles a malformed file.
''' </summary>
Public Class LoadTests

    <Fact>
    Public Sub ReadFileFillsTheBasicStatsOfTheSeries()
        ' 30, 10, 60, 20, 40: sorted 10, 20, 30, 40, 60, so b1 = (20 + 60 + 120 + 240) / 20 = 22
        ' and l2 = 2 b1 - b0 = 44 - 32 = 12.
        LoadProject("five.txt")
        Assert.Equal(5, prj.myStats.n)
        ' The mean is 160 / 5 = 32, and the median is the third sorted value, 30.
        Assert.Equal(32.0, prj.myStats.Mean, 9)
        Assert.Equal(30.0, prj.myStats.Median, 9)
        Assert.Equal(12.0, prj.myStats.l2, 9)
    End Sub

    <Fact>
    Public Sub ANonNumericLineThrowsAndKeepsTheLoadedSeries()
        LoadProject("five.txt")
        Assert.ThrowsAny(Of Exception)(Sub() ReadFile(DataFile("bad.txt")))
        Assert.Equal(5, prj.myStats.n)
        Assert.Equal(32.0, prj.myStats.Mean, 9)
    End Sub

    <Fact>
    Public Sub ReadFileLetsGoOfTheFile()
        LoadProject("five.txt")
        Assert.ThrowsAny(Of Exception)(Sub() ReadFile(DataFile("bad.txt")))
        For Each name In {"five.txt", "bad.txt"}
            ' Opening with FileShare.None succeeds only if no handle is left on the file, even
            ' after ReadFile threw.
            Using New FileStream(DataFile(name), FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
        Next
    End Sub
End Class
