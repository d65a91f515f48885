''' <summary>
''' Holds the sample statistics that distribution fitting works from, a collection of fitted
''' distributions, and checks on their quantiles. Assigning an array to BasicStats.Data, directly or
''' through the array constructor, copies the sample (index 0 unused) and at once recomputes every
''' statistic: moments, median, extremes and L-moments. DistributionCollection stores IDistribution
''' objects, creates the concrete class for a TypeDist value, and looks items up by position, ID,
''' type or name. Below_0 and Below_i look only at the estimation methods whose default StatusPAR is
''' True, and read those methods' NotableQuantiles. The EstimationMethod values 0 to 2 are what the
''' k - 1 conversion in those checks relies on.
''' </summary>
Module DistributionMOD

    ''' <summary>
    ''' Holds basic statistic parameters for samples. 
    ''' </summary>
    Public Class BasicStats

#Region "Private Data"
        ''' <summary>
        ''' All fields are overwritten by CalculateStats on each Data assignment; VAR, SKEW and
        ''' KURTOSIS are bias-corrected sample moments, and CV, CS and CK scale them by Mean, SD
        ''' cubed and SD to the fourth.
        ''' </summary>
        Public Minimum As Double
        Public Maximum As Double
        Public Median As Double
        Public Mean As Double
        Public GeometricMean As Double
        Public SD As Double
        Public VAR As Double
        Public SKEW As Double
        Public KURTOSIS As Double
        Public CV As Double
        Public CS As Double
        Public CK As Double
        ''' <summary>
        ''' l1 to l5 are sample L-moments; tau2 is l2 / l1, while tau3 to tau5 divide by l2.
        ''' </summary>
        Public l1 As Double
        Public l2 As Double
        Public l3 As Double
        Public l4 As Double
        Public l5 As Double
        Public tau2 As Double
        Public tau3 As Double
        Public tau4 As Double
        Public tau5 As Double
        ''' <summary>
        ''' Count of observations, taken as the upper bound because index 0 is not part of the
        ''' sample: bounds 0 to 10 give n = 10.
        ''' </summary>
        Public n As Integer
        Public _Data() As Double
#End Region

        'Not private variable Data
        ''' <summary>
        ''' The data sample
        ''' </summary>
        ''' <returns>Dinamicaly returns that data sample and creates the statistical properties.</returns>
        Public Property Data() As Array
            Get
                Data = _Data
            End Get
            Set(ByVal Value As Array)
                x = Value
                ' n comes from the upper bound alone, so a zero-based array would lose its first
                ' value and count only the rest.
                n = Value.GetUpperBound(0)
                ReDim _Data(n)
                Dim i As Integer
                For i = 1 To n
                    _Data(i) = Value(i)
                Next i
                ' Runs on every assignment, so the fields always match the latest sample.
                CalculateStats()
            End Set
        End Property


        ''' <summary>
        ''' x is the array passed to Data itself, not the copy in _Data; CalculateStats reads and
        ''' sorts it in place.
        ''' </summary>
        Private x() As Double

        ''' <summary>
        ''' Calculates the statistical parameters of a sample dynamicaly each time the sample is assigned.
        ''' </summary>
        Private Sub CalculateStats()
            Dim i As Integer
            Dim cum As Double = 0
            Dim Sum3 As Double = 0
            Dim Sum4 As Double = 0
            Dim xMed As Double
            Dim dx As Double


            Dim vl(5) As Double
            Dim c As Double
            Dim im As Integer
            Dim m As Integer
            Dim p As Double, cc As Double, sm As Double


            'Calculates the mean
            Mean = 0 : GeometricMean = 0
            ' Averaging the logs gives the geometric mean after Exp; a zero value makes Math.Log
            ' return negative infinity and a negative one NaN.
            For i = 1 To n
                Mean += x(i) / n
                GeometricMean += Math.Log(x(i)) / n
            Next
            GeometricMean = Math.Exp(GeometricMean)

            'Calculates the variance, the skewness and the kurtosis.
            For i = 1 To n
                xMed = x(i) - Mean
                cum += Math.Pow(xMed, 2)
                Sum3 += Math.Pow(xMed, 3)
                Sum4 += Math.Pow(xMed, 4)
            Next
            ' Dividing by n - 1, (n - 1)(n - 2) and (n - 1)(n - 2)(n - 3) makes these unbiased
            ' estimates; n of 3 or less divides by zero and yields infinity or NaN.
            cum = cum / (n - 1)
            Sum3 = Sum3 * n / ((n - 1) * (n - 2))
            Sum4 = Sum4 / (n - 1)
            Sum4 = Sum4 / (n - 2)
            Sum4 = Sum4 / (n - 3)
            Sum4 = Sum4 * n * n

            VAR = cum
            SD = Math.Sqrt(VAR)
            SKEW = Sum3
            KURTOSIS = Sum4
            CV = SD / Mean
            CS = SKEW / Math.Pow(SD, 3)
            CK = KURTOSIS / Math.Pow(SD, 4)

            'Calculates the l-moments
            x(0) = Double.NegativeInfinity
            ' x(0) was set to negative infinity just before, so after this in-place sort it stays
            ' at index 0 and the sample fills 1 to n in ascending order, which the median,
            ' extremes and L-moments below assume.
            Array.Sort(x)

            'Calculates the median
            If n Mod 2 Then
                ' Odd n takes the middle value, n = 7 gives x(4); even n averages the two central
                ' ones, n = 6 gives (x(3) + x(4)) / 2.
                Median = x((n + 1) / 2)
            Else
                Median = (x(Fix(n / 2)) + x(Fix(n / 2) + 1)) / 2
            End If

            'Minimum and maximum
            Minimum = x(1)
            Maximum = x(n)

            ' For the i-th smallest value, p becomes x(i)(i - 1)(i - 2)... so vl(k) accumulates
            ' x(i) times the product of the k - 1 terms below i.
            For i = 1 To n
                dx = i
                p = x(i)
                vl(1) += p
                For im = 2 To 5
                    dx -= 1
                    p *= dx
                    vl(im) += p
                Next im
            Next i
            ' Dividing vl(k) by n(n - 1)...(n - k + 1) turns the sums into probability weighted
            ' moments b0 to b4; for the sample 1, 2, 3 this gives b0 = 2 and b1 = 8 / 6. The
            ' divisor is zero for vl(4) when n is 3 or less, and for vl(5) when n is 4 or less.
            cc = n : dx = n
            vl(1) /= dx
            For im = 2 To 5
                cc -= 1 : dx *= cc : vl(im) /= dx
            Next im
            ' Converts the weighted moments into L-moments, working from m = 5 down to 2 so that
            ' vl(1) to vl(m - 1) still hold b values when vl(m) is overwritten; the coefficients
            ' give l5 = b0 - 20b1 + 90b2 - 140b3 + 70b4 and l2 = 2b1 - b0, so the sample 1, 2, 3
            ' gets l2 = 2 * 8/6 - 2 = 0.667.
            m = 5 : sm = -1.0#
            For im = 2 To 5
                sm = -sm : p = sm : c = p * vl(1)
                For i = 1 To m - 1
                    p = -p * (m + i - 1) * (m - i) / (i * i)
                    c += p * vl(i + 1)
                Next i
                vl(m) = c : m -= 1
            Next im
            l1 = vl(1) : l2 = vl(2) : l3 = vl(3) : l4 = vl(4) : l5 = vl(5)

            tau2 = l2 / l1
            tau3 = l3 / l2
            tau4 = l4 / l2
            tau5 = l5 / l2

        End Sub

        ''' <summary>
        ''' Constructor that passes the values to the Data properties with its assignation.
        ''' </summary>
        Sub New(ByVal ix() As Double)
            ' Goes through the Data setter so the statistics are computed as soon as the object is
            ' built.
            Data = ix
        End Sub

        ''' <summary>
        ''' Leaves every field at zero and Data empty until a sample is assigned.
        ''' </summary>
        Public Sub New()
        End Sub

    End Class

    ''' <summary>
    ''' Holds a collection of Distribution classes.
    ''' </summary>
    Public Class DistributionCollection
        Inherits CollectionBase

        ''' <summary>
        ''' Adds a distribution class to the collection
        ''' </summary>
        ''' <param name="iDist">IDistribution &lt;object&gt;</param>
        Public Sub Add(ByVal iDist As IDistribution)
            List.Add(iDist)
        End Sub
        ''' <summary>
        ''' Creates a Distribution class and add it to the collection
        ''' </summary>
        ''' <param name="iType">TypeDist &lt;enumeration&gt;</param>
        Public Sub Add(ByVal iType As IDistribution.TypeDist)
            ' Only eight TypeDist values are mapped; NOR, GPA and GLO reach Case Else and throw.
            Dim d As IDistribution
            Select Case iType
                Case IDistribution.TypeDist.EXP
                    d = New dist_EXP.Exponential
                Case IDistribution.TypeDist.GAM
                    d = New dist_GAM.Gama
                Case IDistribution.TypeDist.GEV
                    d = New dist_GEV.GEV
                Case IDistribution.TypeDist.GUM
                    d = New dist_GUM.GUM
                Case IDistribution.TypeDist.LN2
                    d = New dist_LN2.LogNormal2
                Case IDistribution.TypeDist.LN3
                    d = New dist_LN3.LogNormal3
                Case IDistribution.TypeDist.LP3
                    d = New dist_LP3.LP3
                Case IDistribution.TypeDist.PE3
                    d = New dist_PE3.PE3
                Case Else
                    Throw New ArgumentException("There is no distribution of type " & iType.ToString & ".", "iType")
            End Select
            List.Add(d)
        End Sub
        ''' <summary>
        ''' Removes a specific Distribution class from the collection
        ''' </summary>
        ''' <param name="index">Index number of the Distribution class</param>
        Public Sub Remove(ByVal index As Integer)
            ' An out-of-range index shows a message box instead of throwing, and the list is left
            ' unchanged.
            If (index > Count - 1 Or index < 0) Then
                MessageBox.Show("Invalid index", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                List.RemoveAt(index)
            End If
        End Sub
        ''' <summary>
        ''' Removes a specific Distribution class from the collection
        ''' </summary>
        Public Sub Remove(ByVal ID As String)
            Dim iDist As IDistribution
            Dim i As Integer = 0
            ' i tracks the position of the current item because RemoveAt needs an index; the sub
            ' exits right after removing, so the enumeration over the changed list does not
            ' continue.
            For Each iDist In List
                If iDist.ID = ID Then
                    List.RemoveAt(i)
                    Exit Sub
                End If
                i += 1
                ' i exceeds Count - 1 only after the last item has failed to match, so the message
                ' appears once when no ID matches and never for an empty list.
                If (i > Count - 1) Then
                    MessageBox.Show("Error: deleting distribution.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Next
        End Sub


        Default Public ReadOnly Property Item(ByVal index As Integer) As IDistribution
            Get
                Item = List(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal ID As String) As IDistribution
            Get
                ' The counter mirrors the enumeration position to fetch the first match; with no
                ' match d stays Nothing and Nothing is returned, as in ItemByType and ItemByName.
                Dim d As IDistribution, i As Integer = -1
                For Each dist As IDistribution In List
                    i += 1
                    If dist.ID = ID Then
                        d = List(i)
                        Exit For
                    End If
                Next
                Item = d
            End Get
        End Property

        Public ReadOnly Property ItemByType(ByVal type As IDistribution.TypeDist) As IDistribution
            Get
                Dim d As IDistribution, i As Integer = -1
                For Each iD As IDistribution In List
                    i += 1
                    If iD.Type = type Then
                        d = List(i)
                        Exit For
                    End If
                Next
                ItemByType = d
            End Get
        End Property

        Public ReadOnly Property ItemByName(ByVal name As String) As IDistribution
            Get
                Dim d As IDistribution, i As Integer = -1
                For Each iD As IDistribution In List
                    i += 1
                    If iD.Name = name Then
                        d = List(i)
                        Exit For
                    End If
                Next
                ItemByName = d
            End Get
        End Property
    End Class

    ''' <summary>
    ''' True when a method with valid parameters has a notable quantile below zero.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function Below_0(ByVal d As IDistribution) As Boolean
        ' k runs 1 to 3 and k - 1 is cast to MOM, MMV and MML; d(...) is the default StatusPAR, so
        ' methods without valid parameters are skipped, and only index 1 of the second dimension
        ' is scanned across the third.
        For k As Integer = 1 To 3
            If d(CType(k - 1, IDistribution.EstimationMethod)) Then
                For i As Integer = 1 To d.NotableQuantiles.GetUpperBound(2)
                    If d.NotableQuantiles(k, 1, i) < 0 Then Return True
                Next
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when a method with valid parameters has a notable quantile below the one of the
    ''' previous, shorter, return period.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function Below_i(ByVal d As IDistribution) As Boolean
        For k As Integer = 1 To 3
            If d(CType(k - 1, IDistribution.EstimationMethod)) Then
                For i As Integer = 2 To d.NotableQuantiles.GetUpperBound(2)
                    If d.NotableQuantiles(k, 1, i) < d.NotableQuantiles(k, 1, i - 1) Then Return True
                Next
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Common interface of the probability distributions.
    ''' </summary>
    Public Interface IDistribution

        Function PDF(ByVal x As Double, ByVal Method As EstimationMethod) As Double
        Function PDF(ByVal x As Double, ByVal Parameters() As Double, Optional ByVal Method As EstimationMethod = EstimationMethod.MOM) As Double
        Function CDF(ByVal x As Double, ByVal Method As EstimationMethod) As Double
        Function CDF(ByVal x As Double, ByVal Parameters() As Double, Optional ByVal Method As EstimationMethod = EstimationMethod.MOM) As Double
        Function QUA(ByVal x As Double, ByVal Method As EstimationMethod) As Double
        Function QUA(ByVal x As Double, ByVal Parameters() As Double, Optional ByVal Method As EstimationMethod = EstimationMethod.MOM) As Double
        Function StandardError(ByVal T As Double, ByVal Method As EstimationMethod, ByVal Stats As BasicStats) As Double
        Function StandardError(ByVal T As Double, ByVal Method As EstimationMethod, ByVal Parameters() As Double, ByVal Stats As BasicStats) As Double
        Function FrequencyFactor(ByVal T As Double, ByVal Method As EstimationMethod, ByVal Stats As BasicStats) As Double
        Function FrequencyFactor(ByVal T As Double, ByVal Parameters() As Double, ByVal Stats As BasicStats, Optional ByVal Method As EstimationMethod = EstimationMethod.MOM) As Double

        ReadOnly Property Name() As String
        ''' <summary>
        ''' Being Default, d(method) reads this flag, as the extension functions above do.
        ''' </summary>
        Default Property StatusPAR(ByVal Method As EstimationMethod) As Boolean
        Property StatusPDF(ByVal Method As EstimationMethod) As Boolean
        Property StatusCDF(ByVal Method As EstimationMethod) As Boolean
        Property StatusQUA(ByVal Method As EstimationMethod) As Boolean
        Property StatusSER(ByVal Method As EstimationMethod) As Boolean
        Property StatusFRF(ByVal Method As EstimationMethod) As Boolean
        Property Par(ByVal Method As EstimationMethod) As Array
        ReadOnly Property ParName(Optional ByVal IsGreek As Boolean = False) As Array
        ReadOnly Property NumPar() As Integer
        ReadOnly Property Type() As TypeDist
        ReadOnly Property ID() As String
        ReadOnly Property NotableQuantiles() As Array
        ReadOnly Property ObservedQuantiles() As Array
        ReadOnly Property GoodnessOfFit() As Array

        Sub CalculateParameters(ByVal Stats As BasicStats)
        Sub PerformCalc(ByVal st As BasicStats)

        ''' <summary>
        ''' The numeric values are relied on by the k - 1 conversion in Below_0 and Below_i.
        ''' </summary>
        Enum EstimationMethod
            MOM = 0
            MMV = 1
            MML = 2
        End Enum

        Enum TypeDist
            NOR = 0
            LN2 = 1
            LN3 = 2
            EXP = 3
            GAM = 4
            PE3 = 5
            LP3 = 6
            GEV = 7
            GUM = 8
            GPA = 9
            GLO = 10
        End Enum

    End Interface
End Module
