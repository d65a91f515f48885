Module StatTests

    ''' <summary>
    ''' The runs test examines whether consecutive observations are statistically independent.
    ''' </summary>
    ''' <param name="x">Data series.</param>
    ''' <param name="pv">Probability level.</param>
    ''' <param name="StatTest">Test statistic.</param>
    Public Sub Randomness(ByVal x As Double(), ByRef pv As Double, ByRef StatTest As Double)
        Dim RunsSum As Integer = 0
        Dim Tm As Double

        ' Data are 1-based; element 0 is ignored.
        Dim n As Integer = x.GetUpperBound(0)
        ' Counts turning points, peaks and troughs; a value equal to a neighbour counts as
        ' neither.
        For i = 2 To n - 1
            If ((x(i) > x(i + 1)) And (x(i) > x(i - 1))) Then RunsSum = RunsSum + 1
            If ((x(i) < x(i + 1)) And (x(i) < x(i - 1))) Then RunsSum = RunsSum + 1
        Next i

        ' n = 20 gives an expected count of 12 and a variance of (320 - 29) / 90 = 3.23.
        Tm = (2 * (n - 2)) / 3
        Dim V2 As Double = (16 * n - 29) / 90
        Dim z As Double = (RunsSum - Tm) / Math.Sqrt(V2)
        ' pv is one tail of the standard normal at |z|.
        pv = 1 - New GammaBeta.Normaldist(0, 1).cdf(Math.Abs(z))
        StatTest = z
    End Sub

    ''' <summary>
    ''' The independence test examines whether there is a significant correlation between consecutive data.
    ''' </summary>
    ''' <param name="x">Data series.</param>
    ''' <param name="mean">Mean value.</param>
    ''' <param name="pv">Probability level.</param>
    ''' <param name="StatTest">Test statistic.</param>
    Public Sub Independence(ByVal x As Double(), ByVal mean As Double, ByRef pv As Double, ByRef StatTest As Double)
        Dim n As Integer = x.GetUpperBound(0)
        Dim tx(n) As Double
        Dim varAuto1 As Double = 0
        Dim varAuto2 As Double = 0
        Dim varAuto3 As Double = 0
        For i = 1 To n
            tx(i) = x(i) - mean
            ' varAuto1 sums squared deviations and varAuto3 sums fourth powers.
            varAuto1 += tx(i) ^ 2
            varAuto3 += tx(i) ^ 4
        Next i
        For i = 1 To n - 1
            varAuto2 += tx(i) * tx(i + 1)
        Next i
        ' The wrap-around term tx(1)·tx(n) makes this a circular lag-1 sum, which the mean and
        ' variance below assume.
        varAuto2 += tx(1) * tx(n)

        'Test statistics
        Dim r1 As Double = -varAuto1 / (n - 1)
        ' Needs n of at least 3 for the divisors.
        Dim V11 As Double = (varAuto1 * varAuto1 - varAuto3) / (n - 1) + (varAuto1 * varAuto1 - 2 * varAuto3) / ((n - 1) * (n - 2)) - varAuto1 * varAuto1 / (n - 1) ^ 2
        Dim z As Double = (varAuto2 - r1) / Math.Sqrt(V11)

        'Probability level
        pv = 1 - New GammaBeta.Normaldist(0, 1).cdf(Math.Abs(z))
        StatTest = z
    End Sub

    ''' <summary>
    ''' The homogeneity test examines whether the data come from the same distribution.
    ''' </summary>
    ''' <param name="x">Data series.</param>
    ''' <param name="pv">Probability level.</param>
    ''' <param name="StatTest">Test statistic.</param>
    Public Sub Homogeneity(ByVal x As Double(), ByRef pv As Double, ByRef StatTest As Double)
        Dim tp() As Integer, r() As Integer

        'Mann-Whitney test 'Order the data
        Sort.indexx(x, r)
        Sort.rank(r, tp)

        Dim n As Integer = x.GetUpperBound(0)
        ' The series is split in time into a first and a second half; n = 11 gives n1 = 5 and n2 =
        ' 6.
        Dim n1 As Integer = Int(n / 2)
        Dim n2 As Integer = n - n1
        Dim R2 As Integer = 0
        For i = 1 To n1
            R2 += tp(i)
        Next i

        ' R2 sums the tp values of the first n1 observations as their rank sum; u1 + u2 always
        ' equals n1·n2.
        Dim u1 As Double = n1 * n2 + n1 * (n1 + 1) / 2 - R2
        Dim u2 As Double = n1 * n2 - u1
        ' The smaller U is taken, so Z is never positive.
        Dim U As Double = CDbl(IIf((u1 <= u2), u1, u2))

        Dim E_U As Double = n1 * n2 / 2
        Dim V_U As Double = n1 * n2 * (n + 1) / 12

        'Test statistic
        Dim Z As Double = (U - E_U) / Math.Sqrt(V_U)
        'Probability level
        pv = 1 - New GammaBeta.Normaldist(0, 1).cdf(Math.Abs(Z))
        StatTest = Z
    End Sub

    ''' <summary>
    ''' The stationarity test examines whether the data come from a stationary system
    ''' </summary>
    ''' <param name="x">Data series.</param>
    ''' <param name="pv">Probability level.</param>
    ''' <param name="StatTest">Test statistic.</param>
    Public Sub Stationarity(ByVal x As Double(), ByRef pv As Double, ByRef StatTest As Double)
        '----------------------------------------------------------------------
        'Hipotesis Nula: Ho -> La muestra proviene de un proceso aleatorio estacionario.
        'H1-------------------------------------------------------------------
        'alfa-->Nivel de siginificacion.
        'pv-------------------------------------------------------------------
        'ClaveEstadisticaPrueba-----------------------------------------------
        'Valor esperado
        'E[Rs]
        'Varianza
        'Var[RS]
        'estadística de prueba
        'Z
        '--------------------------------------------------------------------

        Dim i As Integer

        'ordenar ------------------------------------------------------------
        Dim r() As Integer
        Dim tp() As Integer

        'Order the data
        Sort.indexx(x, r)
        Sort.rank(r, tp)
        '-------------------------------------------------------------------

        Dim n As Integer = x.GetUpperBound(0)
        Dim Sd As Double = 0
        For i = 1 To n
            ' Squared gap between each tp value and the time index.
            Sd += (tp(i) - i) ^ 2
        Next i

        ' Spearman's rho against time; n ^ 3 is worked out in Double, so large n does not overflow
        ' Integer.
        Sd = 1 - 6 * Sd / (n ^ 3 - n)
        Dim E_Sd As Double = 1 / (n - 1)
        ' E_Sd is 1/(n-1), so this scales rho by Sqrt(n - 1); n = 10 and rho = 0.5 give 1.5.
        Dim V_Sd As Double = Sd / Math.Sqrt(E_Sd)

        'Calculating PV
        pv = 1 - New GammaBeta.Normaldist(0, 1).cdf(Math.Abs(V_Sd))
        StatTest = V_Sd
    End Sub

    'Crear Con estadistico de Prueba  Chi Cuadrada

    ''' <summary>
    ''' ChiSquare method is used to reject a hypothesis that states that our data comes from a hypothetical distribution.
    ''' </summary>
    ''' <param name="data">Data series.</param>
    ''' <param name="d">Distribution class.</param>
    ''' <param name="method">Estimation method.</param>
    ''' <param name="pValue">Probability level.</param>
    ''' <param name="StatTest">Test statistic.</param>
    ''' <param name="NumInt">Number of intervals.</param>
    Public Sub ChiSquared(ByVal intClass As Histograma.Histograma.NumIntMeth, ByVal data() As Double, ByVal d As DistributionMOD.IDistribution, ByVal method As DistributionMOD.IDistribution.EstimationMethod, ByRef pValue As Double, ByRef StatTest As Double, ByRef NumInt As Integer)

        'Set number of data
        Dim n As Integer = data.GetUpperBound(0)
        ' 1-based copy for the histogram; element 0 is left at zero.
        Dim MyData(n) As Double
        For i As Integer = 1 To n
            MyData(i) = data(i)
        Next

        'Create and Histogram
        Dim th As New Histograma.Histograma(MyData, intClass, Histograma.Histograma.ScaleX.Lin)
        Dim m As Integer = th.NumInterval

        'EXPECTED COUNTS FROM THE DISTRIBUTION
        Dim Fo(m), Fe(m) As Double

        StatTest = 0

        Dim GDL As Integer = 0
        For i = 1 To m
            Fo(i) = th.Count(i)
            ' Interval i runs from bound i to bound i + 1, so IntervalBounds needs m + 1 entries.
            Fe(i) = n * (d.CDF(th.IntervalBounds(i + 1), method) - d.CDF(th.IntervalBounds(i), method))
            ' Classes with zero expected count are left out of the sum; if they are also empty, a
            ' degree of freedom is dropped.
            If Fe(i) <= 0 Then
                If Fo(i) <= 0 Then GDL -= 1
            Else
                StatTest += (Fo(i) - Fe(i)) ^ 2 / Fe(i)
            End If
        Next i

        ' Degrees of freedom: one is lost to the fixed total count and one to each fitted
        ' parameter.
        GDL = GDL + (m - 1 - d.NumPar)

        'Test statistics
        Dim di As New GammaBeta.ChisqDist(GDL) 'gl == grados de libertad
        ' pValue is the upper tail of the chi-squared distribution at the statistic, Q(GDL/2,
        ' StatTest/2), so it falls toward 0 as the fit worsens.
        pValue = di.gammq(0.5 * GDL, 0.5 * StatTest)
        NumInt = m

    End Sub

    'Prueba de bondad y ajuste Kolmogorov Smirnov

    ''' <summary>
    ''' KolmogorovSmirnov method is used to reject a hypothesis that states that our data comes from a hypothetical distribution. 
    ''' This method is great for small datasets.
    ''' </summary>
    ''' <param name="data">Data series.</param>
    ''' <param name="d">Distribution class.</param>
    ''' <param name="method">Estimation method.</param>
    ''' <param name="pv">Probability level.</param>
    ''' <param name="StatTest">Test statistic.</param>
    Public Sub KolmogorovSmirnov(ByVal data() As Double, ByVal d As DistributionMOD.IDistribution, ByVal method As DistributionMOD.IDistribution.EstimationMethod, ByRef pv As Double, ByRef StatTest As Double)
        Dim i As Integer
        Dim n As Integer = data.GetUpperBound(0)
        ' A 0-based copy, so the sort below leaves the caller's array in its order.
        Dim x(n - 1) As Double
        For i = 0 To n - 1
            x(i) = data(i + 1)
        Next i

        Dim fn_x As Double, sn_x As Double
        Dim d1 As Double
        Dim Fx As Double
        Dim Dn As Double = 0

        'Order the data
        Array.Sort(x)
        fn_x = n
        StatTest = 0

        'Test statistic
        For i = 0 To n - 1
            ' sn_x is the empirical CDF just after x(i), and Dn the step just before it; both
            ' sides of the jump are compared with F.
            sn_x = ((i + 1) / fn_x)
            Fx = d.CDF(x(i), method)

            'we find the diference between the distribution function
            'and the CDF calculated datum
            d1 = Math.Max(Math.Abs(Dn - Fx), Math.Abs(sn_x - Fx))

            'lets pick the max difference
            If d1 > StatTest Then StatTest = d1

            'this sn(x) will be the previous step in the next iteration
            Dn = sn_x
        Next i

        'compute probability
        fn_x = Math.Sqrt(fn_x)

        'Probability level
        Dim kds As New GammaBeta.KSDist()
        ' The scaling (sqrt(n) + 0.12 + 0.11 / sqrt(n)) · D is the Stephens approximation; n = 25
        ' gives a factor of 5.142.
        pv = kds.qks((fn_x + 0.12 + 0.11 / fn_x) * StatTest)

    End Sub

End Module
