' Plots a numeric sample on a ZedGraph control, either as a series (raw values, standardized
' values, a normal Q-Q plot or a return-period curve) or as a histogram. SetSerie copies the
' 1-based input into 0-based arrays, computes the mean and sample standard deviation, and sorts a
' copy. It then calls RefreshGraph, so every derived array is filled before the first draw.
' RefreshGraph reads the radio buttons and combo boxes to choose the plot, and it rebuilds the
' curve list from scratch on each call. Every option control's event handler calls RefreshGraph
' again, after moving panels or enabling inputs where needed.
Imports System.Drawing.Drawing2D
Imports Histograma.Histograma
Imports GammaBeta
Imports ZedGraph

Public Class SampleGraph
    ' ###################################################
    ' ## Sample Graph section
    ' ##
    ' ## This to plot the time-series of a sample and
    ' ## histogram with different options.
    ' ##
    ' ###################################################
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Serie holds the sample in input order at indices 0 to N-1, SerieOrdered holds the same
    ''' values sorted ascending, and XAxisTime holds the positions 1 to N used as the time axis. All
    ''' start with one element until SetSerie resizes them.
    ''' </summary>
    Private Serie(0) As Double, SerieOrdered(0) As Double, XAxisTime(0) As Double
    ''' <summary>
    ''' Standardized copies, (x - Mean) / SD, of Serie and SerieOrdered, used by the dimensionless
    ''' series and by the Q-Q plot.
    ''' </summary>
    Private SerieAD(0) As Double, SerieOrderedAD(0) As Double
    Private Mean As Double, SD As Double
    ''' <summary>
    ''' Number of sample values, taken as the upper bound of the 1-based array passed to SetSerie.
    ''' </summary>
    Private N As Integer
    ''' <summary>
    ''' Set only at the end of SetSerie, after its RefreshGraph call, so it is still False during
    ''' that first draw.
    ''' </summary>
    Public Loaded As Boolean = False

    ''' <summary>
    ''' Expects y to be 1-based: y(0) is ignored and y(1) to y(N) are the sample. Example: y = {_,
    ''' 3, 1, 2} gives N = 3, Mean = 2, SD = sqrt(2/2) = 1, SerieOrdered = {1, 2, 3} and
    ''' SerieOrderedAD = {-1, 0, 1}.
    ''' </summary>
    Public Sub SetSerie(ByVal y() As Double)
        Dim i As Integer, SumSq As Double = 0
        N = y.GetUpperBound(0)
        Dim temp(N) As Double

        ' taking a temp array to don't modify the original array
        For i = 1 To N
            temp(i) = y(i)
        Next
        ' ReDim without Preserve discards any previous sample, so each call fully replaces every
        ' array.
        ReDim Serie(N - 1), XAxisTime(N - 1), SerieAD(N - 1), SerieOrdered(N - 1), SerieOrderedAD(N - 1)
        ' getting mean and standard deviation
        Mean = 0
        For i = 1 To N
            Serie(i - 1) = temp(i)
            XAxisTime(i - 1) = i
            ' Each term is divided by N as it is added, so the running sum ends as the mean.
            Mean += temp(i) / N
        Next
        For i = 1 To N
            SumSq += (temp(i) - Mean) ^ 2
        Next
        ' Sample standard deviation, dividing the sum of squares by N - 1.
        SD = Math.Sqrt(SumSq / (N - 1))

        ' sort to establish the empirical function
        temp(0) = Double.NegativeInfinity
        ' temp(0) still holds 0 from its Dim. Setting it to negative infinity keeps that unused
        ' slot first after the sort, so temp(1) to temp(N) are the sample in ascending order
        ' whatever the signs of the values.
        Array.Sort(temp)

        ' Shifts the sorted values down one index to match the 0-based arrays.
        For i = 0 To N - 1
            SerieAD(i) = (Serie(i) - Mean) / SD
            SerieOrderedAD(i) = (temp(i + 1) - Mean) / SD
            SerieOrdered(i) = temp(i + 1)
        Next

        ' Refresh the graph
        Call RefreshGraph()

        Loaded = True
    End Sub

    ''' <summary>
    ''' Redraws from the current state of the option controls and the arrays built by SetSerie, and
    ''' never changes the sample. The outer choice is series versus histogram; the inner radio
    ''' buttons or combo box then pick the plot.
    ''' </summary>
    Public Sub RefreshGraph()
        Dim GraphP As GraphPane, i As Integer
        GraphP = Me.zed.GraphPane
        With GraphP
            ' Clearing first means only this call's curves remain, since every branch adds its
            ' own.
            .CurveList.Clear()

            ' Graph properties
            .Title.IsVisible = False
            .Legend.IsVisible = False
            .XAxis.Type = AxisType.Linear
            ' Time Serie
            If rdbSerie.Checked Then
                If rdbDadosBrutos.Checked Then
                    .XAxis.Title.Text = "Time (years)"
                    .YAxis.Title.Text = "Q (m³/s)"
                    Dim list As New PointPairList
                    ' Pairs XAxisTime(i) with Serie(i), so the x axis counts observations 1 to N.
                    list.Add(XAxisTime, Serie)
                    Dim curve As LineItem = .AddCurve("Observed", list, Color.Black)
                    ' A bit smoother
                    curve.Symbol.IsVisible = False
                    curve.Line.Width = 1.0F
                ElseIf rdbDadosAdim.Checked Then
                    .XAxis.Title.Text = "Time (years)"
                    .YAxis.Title.Text = "q (ad)"
                    Dim list As New PointPairList
                    list.Add(XAxisTime, SerieAD)
                    Dim curve As LineItem = .AddCurve("Observed", list, Color.Black)
                    ' A bit smoother
                    curve.Symbol.IsVisible = False
                    curve.Line.Width = 1.0F
                ElseIf rdbQQPlot.Checked Then
                    ' SerieAD2 will hold theoretical quantiles from the normal distribution object
                    ' built with 0 and 1, matched point by point against the sorted standardized
                    ' sample.
                    Dim SerieAD2(N - 1) As Double, NormalD As New GammaBeta.Normaldist(0, 1), MaxX As Double = Double.NegativeInfinity
                    For i = 0 To N - 1
                        ' The plotting position (i+1)/(N+1) stays strictly between 0 and 1, which
                        ' keeps the inverse CDF finite. For N = 3, the positions are 0.25, 0.5 and
                        ' 0.75.
                        SerieAD2(i) = (i + 1) / (N + 1)
                        SerieAD2(i) = NormalD.invcdf(SerieAD2(i))
                    Next
                    For i = 0 To N - 1
                        If Math.Abs(SerieAD2(i)) >= MaxX Then MaxX = Math.Abs(SerieAD2(i))
                        If Math.Abs(SerieOrderedAD(i)) >= MaxX Then MaxX = Math.Abs(SerieOrderedAD(i))
                    Next
                    ' MaxX is the largest absolute value on either axis, rounded and padded by
                    ' 0.5, so that the reference line spans the points. For example, 2.3 rounds to
                    ' 2 and gives 2.5. Math.Round sends halves to the even integer.
                    MaxX = Math.Round(MaxX) + 0.5

                    ' These two endpoints draw the line y = x, on which points lie when the sample
                    ' matches the theoretical quantiles.
                    Dim x() As Double = {-MaxX, MaxX}
                    Dim y() As Double = {-MaxX, MaxX}

                    .XAxis.Title.IsVisible = False
                    .YAxis.Title.IsVisible = False
                    Dim list1 As New PointPairList
                    list1.Add(SerieAD2, SerieOrderedAD)
                    Dim list2 As New PointPairList
                    list2.Add(x, y)

                    Dim curve1 As LineItem = .AddCurve("Observed", list1, Color.Black)
                    curve1.Symbol.Type = SymbolType.Plus
                    curve1.Symbol.Size = 8.0F
                    curve1.Symbol.IsVisible = True
                    curve1.Line.IsVisible = False
                    Dim curve2 As LineItem = .AddCurve("Reta", list2, Color.Gray)
                    curve2.Symbol.IsVisible = False
                    curve2.Line.IsVisible = True
                    curve2.Line.Width = 1
                    curve2.Line.Style = Drawing2D.DashStyle.Dash
                    .XAxis.Title.Text = "Q theoretical"
                    .YAxis.Title.Text = "Q observed"
                ElseIf rdbCurvaQuantis.Checked Then
                    ' For the return-period curve, an empty combo box falls back to Weibull.
                    Dim SerieAR(N - 1) As Double, EPos As PlotPosition
                    Select Case cboPlotPos.SelectedIndex
                        Case -1
                            ' Setting SelectedIndex raises cboPlotPos_SelectedIndexChanged, which
                            ' calls RefreshGraph again before this call finishes drawing; its curve
                            ' is cleared so that this call draws the only one.
                            cboPlotPos.SelectedIndex = 0
                            .CurveList.Clear()
                            EPos = PlotPosition.Weibull
                        Case 0
                            EPos = PlotPosition.Weibull
                        Case 1
                            EPos = PlotPosition.Gringorten
                        Case 2
                            EPos = PlotPosition.Hazen
                        Case 3
                            EPos = PlotPosition.Blom
                        Case 4
                            EPos = PlotPosition.Cunnane
                    End Select
                    For i = 0 To N - 1
                        ' The probability of rank i+1 out of N is turned into a return period T =
                        ' 1/(1-p); for example, p = 0.90 gives T = 10 years.
                        SerieAR(i) = EmpiricalProbability(EPos, (i + 1), N)
                        SerieAR(i) = 1 / (1 - SerieAR(i))
                    Next
                    .XAxis.Title.Text = "Return period (years)"
                    .YAxis.Title.Text = "Q (m³/s)"
                    ' A logarithmic x axis gives equal spacing to each tenfold rise in return
                    ' period, for example 10 to 100 years.
                    .XAxis.Type = AxisType.Log
                    Dim list1 As New PointPairList
                    ' SerieOrdered is ascending, so the smallest value pairs with rank 1 and the
                    ' largest with rank N.
                    list1.Add(SerieAR, SerieOrdered)
                    Dim curve1 As LineItem = .AddCurve("Observed", list1, Color.Black)
                    curve1.Symbol.Type = SymbolType.Plus
                    curve1.Symbol.Size = 8.0F
                    curve1.Symbol.IsVisible = True
                    curve1.Line.IsVisible = False
                End If
                ' Histogram
            ElseIf rdbHistograma.Checked Then
                Dim temp(N) As Double, Intervalo As Histograma.Histograma
                ' taking a temp array because the class Histograma don't accept 0:Double
                For i = 0 To N - 1
                    ' Restores the 1-based layout that SetSerie received; temp(0) stays 0.
                    temp(i + 1) = Serie(i)
                Next
                ' Xo fixes a linear class scale, and MethIntClasses takes the rule for the number
                ' of classes from combo indices 0 to 5.
                Dim Xo As ScaleX = Histograma.Histograma.ScaleX.Lin, MethIntClasses As NumIntMeth
                ' Setting the index here raises cboTipoIntClasse_SelectedIndexChanged, and for
                ' Sturges that handler calls RefreshGraph again; its bars are cleared so that
                ' this call draws the only ones.
                If cboTipoIntClasse.SelectedIndex < 0 Then
                    cboTipoIntClasse.SelectedIndex = 0
                    .CurveList.Clear()
                End If
                If cboTipoIntClasse.SelectedIndex = 0 Then
                    MethIntClasses = NumIntMeth.Sturges
                ElseIf cboTipoIntClasse.SelectedIndex = 1 Then
                    MethIntClasses = NumIntMeth.Scott
                ElseIf cboTipoIntClasse.SelectedIndex = 2 Then
                    MethIntClasses = NumIntMeth.Freedman
                ElseIf cboTipoIntClasse.SelectedIndex = 3 Then
                    MethIntClasses = NumIntMeth.Knuth
                ElseIf cboTipoIntClasse.SelectedIndex = 4 Then
                    MethIntClasses = NumIntMeth.Shimazaki_Shinomoto
                ElseIf cboTipoIntClasse.SelectedIndex = 5 Then
                    MethIntClasses = NumIntMeth.Custom
                End If
                If MethIntClasses = NumIntMeth.Custom Then
                    ' Until the box holds a whole number of 2 or more, which cmdRefreshUserHisto_Click
                    ' asks for, no histogram is drawn.
                    If Not IsCommonIntegerNumber(txtUserNumInterval.Text, True) OrElse CInt(txtUserNumInterval.Text) < 2 Then
                        ' After the earlier Clear, this repaints an empty pane without calling
                        ' AxisChange.
                        Me.zed.Refresh()
                        Exit Sub
                    End If
                    ' Custom passes the typed number of classes, while the other rules pass only
                    ' the method.
                    Intervalo = New Histograma.Histograma(temp, CInt(txtUserNumInterval.Text), Xo)
                Else
                    Intervalo = New Histograma.Histograma(temp, MethIntClasses, Xo)
                End If
                ' Shows the number of classes actually used, which the Histograma object reports
                ' once it is built.
                lblNumInt.Text = "(" & Intervalo.NumInterval & ")"
                ' Histograma's per-class accessors are indexed from 1, so class i goes to array
                ' index i - 1. If none of the three y-type buttons is checked, yaxis stays all
                ' zeros and the label stays "Title".
                Dim j As Integer = Intervalo.NumInterval, xaxis(j - 1) As Double, yaxis(j - 1) As Double, YLabel As String = "Title"
                If rdbSerieDens.Checked Then
                    YLabel = "Density"
                    For i = 1 To j
                        xaxis(i - 1) = Intervalo.IntervalCenter(i)
                        yaxis(i - 1) = Intervalo.Dens(i)
                    Next
                ElseIf rdbSerieFreqRel.Checked Then
                    YLabel = "Relative freq. "
                    For i = 1 To j
                        xaxis(i - 1) = Intervalo.IntervalCenter(i)
                        yaxis(i - 1) = Intervalo.Freq(i)
                    Next
                ElseIf rdbSerieFreqAbs.Checked Then
                    YLabel = "Absolute freq."
                    For i = 1 To j
                        xaxis(i - 1) = Intervalo.IntervalCenter(i)
                        yaxis(i - 1) = Intervalo.Count(i)
                    Next
                End If
                ' Cumulative?
                If rdbDadosAcum.Checked Then
                    ' The running sum turns per-class values into cumulative ones; for example,
                    ' counts {2, 3, 1} become {2, 5, 6}.
                    For i = 1 To j - 1
                        yaxis(i) += yaxis(i - 1)
                    Next
                End If

                Dim list1 As New PointPairList
                .XAxis.Title.Text = "Class (m³/s)"
                .YAxis.Title.Text = YLabel
                list1.Add(xaxis, yaxis)
                .AddBar("x", list1, Color.Black)
                .XAxis.MajorTic.IsBetweenLabels = True
                ' LinearAsOrdinal spaces the bars evenly by their order and labels them with the
                ' class centers, and IsBetweenLabels puts the tics between the bars.
                .XAxis.Type = ZedGraph.AxisType.LinearAsOrdinal
            End If
            ' Shows the axis titles for every plot, including the ones the Q-Q branch set
            ' invisible, so "Q theoretical" and "Q observed" appear.
            .XAxis.Title.IsVisible = True
            .YAxis.Title.IsVisible = True
        End With
        ' Refreshing
        Me.zed.AxisChange()
        ' Axis scales were recomputed for the new curves just above, and this call repaints the
        ' control.
        Me.zed.Refresh()
    End Sub
    ''' <summary>
    ''' Both view buttons share this logic: the options panel for the hidden view moves to Left =
    ''' -1000, out of sight, and the other moves to Left = 0. Unchecking and checking a button each
    ''' raise an event, so one switch can redraw more than once.
    ''' </summary>
    Private Sub rdbSerie_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbSerie.CheckedChanged
        If rdbSerie.Checked Then
            pnHisto.Left = -1000
            pnSerie.Left = 0
        ElseIf rdbHistograma.Checked Then
            pnHisto.Left = 0
            pnSerie.Left = -1000
        End If
        Call RefreshGraph()
    End Sub

    ''' <summary>
    ''' Same logic as rdbSerie_CheckedChanged, so whichever event arrives, the panels end up
    ''' matching the checked button.
    ''' </summary>
    Private Sub rdbHistograma_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbHistograma.CheckedChanged
        If rdbSerie.Checked Then
            pnHisto.Left = -1000
            pnSerie.Left = 0
        ElseIf rdbHistograma.Checked Then
            pnHisto.Left = 0
            pnSerie.Left = -1000
        End If
        Call RefreshGraph()
    End Sub

    ''' <summary>
    ''' Redraws only while one of the four series plot types is checked.
    ''' </summary>
    Private Sub rdbTypeSerie_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbDadosBrutos.CheckedChanged, _
                                                                                                               rdbDadosAdim.CheckedChanged, _
                                                                                                                 rdbQQPlot.CheckedChanged, _
                                                                                                             rdbCurvaQuantis.CheckedChanged
        If rdbDadosBrutos.Checked Then
            RefreshGraph()
        ElseIf rdbDadosAdim.Checked Then
            RefreshGraph()
        ElseIf rdbQQPlot.Checked Then
            RefreshGraph()
        ElseIf rdbCurvaQuantis.Checked Then
            RefreshGraph()
        End If
    End Sub
    ''' <summary>
    ''' Redraws on any plotting-position change, and RefreshGraph maps the index to its method.
    ''' </summary>
    Private Sub cboPlotPos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPlotPos.SelectedIndexChanged
        RefreshGraph()
    End Sub
    ''' <summary>
    ''' Choosing Custom enables the interval inputs but does not redraw; drawing waits for
    ''' cmdRefreshUserHisto. Any other choice disables those inputs and redraws at once.
    ''' </summary>
    Private Sub cboTipoIntClasse_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTipoIntClasse.SelectedIndexChanged
        If cboTipoIntClasse.SelectedItem = "Custom" Then
            lblPersonalInt.Enabled = True
            txtUserNumInterval.Enabled = True
            cmdRefreshUserHisto.Enabled = True
        Else
            lblPersonalInt.Enabled = False
            txtUserNumInterval.Enabled = False
            cmdRefreshUserHisto.Enabled = False
            RefreshGraph()
        End If
    End Sub
    ''' <summary>
    ''' Checks the typed interval count before redrawing. Non-integers and values below 2 show an
    ''' error and leave the graph unchanged.
    ''' </summary>
    Private Sub cmdRefreshUserHisto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefreshUserHisto.Click
        If IsCommonIntegerNumber(txtUserNumInterval.Text, True) Then
            If CInt(txtUserNumInterval.Text) < 2 Then
                Call MessageBox.Show("The number of intervals must be greater than 2.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' Refresh the graph
                RefreshGraph()
            End If
        Else
            Call MessageBox.Show("Incorrect value for the number of intervals. The number of intervals must be an integer greater than 2.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    ''' <summary>
    ''' Switching between density, relative frequency and absolute frequency redraws the histogram.
    ''' </summary>
    Private Sub rdbSerieHist_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbSerieDens.CheckedChanged, _
                                                                                                                rdbSerieFreqAbs.CheckedChanged, _
                                                                                                                rdbSerieFreqRel.CheckedChanged
        If rdbSerieDens.Checked Then
            RefreshGraph()
        ElseIf rdbSerieFreqAbs.Checked Then
            RefreshGraph()
        ElseIf rdbSerieFreqRel.Checked Then
            RefreshGraph()
        End If
    End Sub
    ''' <summary>
    ''' rdbDadosAcum makes the histogram cumulative, while rdbDadosRel draws plain per-class values.
    ''' </summary>
    Private Sub rdbDadosHist_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbDadosRel.CheckedChanged, _
                                                                                                                 rdbDadosAcum.CheckedChanged
        If rdbDadosRel.Checked Then
            RefreshGraph()
        ElseIf rdbDadosAcum.Checked Then
            RefreshGraph()
        End If
    End Sub

End Class
