' Fits a two-parameter Gumbel distribution to a sample by three estimation routes (MOM, MML and
' MMV) and then evaluates it. Each route keeps its own parameter array, with scale at index 1 and
' location at index 2, and its own set of validity flags. PerformCalc drives the whole flow: it
' fits all three parameter sets, fills tables of quantiles and standard errors for the notable
' return periods and for each sorted observation, then runs chi-squared and Kolmogorov-Smirnov
' tests per route. The MMV fit needs the MOM scale already in place, because it uses that scale to
' start its root search.
Option Explicit On
Imports System.Math
Module dist_GUM

    ''' <summary>
    ''' Implements the shared distribution interface, so callers reach every route through the same
    ''' Method argument instead of separate methods.
    ''' </summary>
    Public Class GUM
        Implements DistributionMOD.IDistribution

        ''' <summary>
        ''' Sizes the three parameter arrays and sets every status flag to True, so a flag turns
        ''' False only when a later computation fails.
        ''' </summary>
        Sub New()

            ' NumPar is 2, so each array gets indexes 0 to 2; index 0 is left unused so that scale
            ' and location sit at 1 and 2.
            ReDim _ParMOM(NumPar)
            ReDim _ParMML(NumPar)
            ReDim _ParMMV(NumPar)

            ' The CDF, PDF, QUA, FRF and SER flags act as running results: the later lines "Status
            ' = IsValid And Status" keep a False once it has been set, so these True starting
            ' values are what allow them to pass.
            _StatusParMOM = True
            _StatusParMMV = True
            _StatusParMML = True

            _StatusCDFMML = True
            _StatusCDFMMV = True
            _StatusCDFMOM = True

            _StatusFRFMML = True
            _StatusFRFMMV = True
            _StatusFRFMOM = True

            _StatusPDFMML = True
            _StatusPDFMMV = True
            _StatusPDFMOM = True

            _StatusQUAMML = True
            _StatusQUAMMV = True
            _StatusQUAMOM = True

            _StatusSERMML = True
            _StatusSERMMV = True
            _StatusSERMOM = True

            ' Each instance gets its own upper-case GUID string, so two Gumbel fits in one project
            ' have different IDs.
            _id = Guid.NewGuid().ToString.ToUpper

        End Sub
        ''' <summary>
        ''' One parameter array per estimation route; Par hands out these arrays themselves, so
        ''' writing Par(m)(1) changes the field directly.
        ''' </summary>
        Dim _ParMOM(0), _ParMML(0), _ParMMV(0) As Double

        ''' <summary>
        ''' One flag per route for each kind of result; CalculateParameters sets the Par flags and
        ''' the other functions update the rest.
        ''' </summary>
        Private _StatusParMOM, _StatusParMML, _StatusParMMV As Boolean
        Private _StatusSERMOM, _StatusSERMML, _StatusSERMMV As Boolean
        Private _StatusPDFMOM, _StatusPDFMML, _StatusPDFMMV As Boolean
        Private _StatusCDFMOM, _StatusCDFMML, _StatusCDFMMV As Boolean
        Private _StatusQUAMOM, _StatusQUAMML, _StatusQUAMMV As Boolean
        Private _StatusFRFMOM, _StatusFRFMML, _StatusFRFMMV As Boolean

        ''' <summary>
        ''' Indexed (histogram rule 1..5, method 1..3, slot 1..5); the layout of the slots is given
        ''' where PerformCalc fills them.
        ''' </summary>
        Private _GoodnessOfFit(5, 3, 5) As Double
        Private _id As String
        ''' <summary>
        ''' Placeholder size only; PerformCalc re-creates it as (method, 1 = quantile or 2 =
        ''' standard error, return-period index).
        ''' </summary>
        Private _NotableQuantiles(3, 2, 0) As Double
        ''' <summary>
        ''' Placeholder size only; PerformCalc re-creates it as (method, slot 1..10, observation
        ''' index), with quantiles in slots 1 to 5 and standard errors in 6 to 10.
        ''' </summary>
        Private _ObservedQuantiles(3, 10, 0) As Double

        Public ReadOnly Property ID() As String Implements DistributionMOD.IDistribution.ID
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property Name() As String Implements DistributionMOD.IDistribution.Name
            Get
                Return "Gumbel"
            End Get
        End Property

        Public ReadOnly Property NumPar() As Integer Implements DistributionMOD.IDistribution.NumPar
            Get
                Return 2
            End Get
        End Property

        ''' <summary>
        ''' The getter returns the stored array and does not copy it, and the setter replaces the
        ''' reference. Any other Method value falls through the Select, so the getter returns
        ''' Nothing and the setter does nothing.
        ''' </summary>
        Public Property Par(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As System.Array Implements DistributionMOD.IDistribution.Par
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        Return _ParMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        Return _ParMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        Return _ParMMV
                End Select
            End Get
            Set(ByVal Value As System.Array)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        _ParMOM = Value
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        _ParMML = Value
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        _ParMMV = Value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Index 0 is empty so the names match the parameter indexes, Alpha at 1 (scale) and Beta
        ''' at 2 (location).
        ''' </summary>
        Public ReadOnly Property ParName(Optional ByVal IsGreek As Boolean = False) As System.Array Implements DistributionMOD.IDistribution.ParName
            Get
                Dim s() As String = {"", "Alpha", "Beta"}
                Dim g() As String = {"", "a", "b"}
                If IsGreek Then
                    Return g
                Else
                    Return s
                End If
            End Get
        End Property

        ''' <summary>
        ''' This property and the five below it share one pattern, routing each estimation method to
        ''' its own private flag; an unlisted method reads as False and its writes are ignored.
        ''' </summary>
        Public Property StatusPAR(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusPAR
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        Return _StatusParMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        Return _StatusParMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        Return _StatusParMMV
                End Select
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        _StatusParMOM = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        _StatusParMML = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        _StatusParMMV = value
                End Select
            End Set
        End Property

        Public Property StatusSER(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusSER
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        Return _StatusSERMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        Return _StatusSERMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        Return _StatusSERMMV
                End Select
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        _StatusSERMOM = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        _StatusSERMML = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        _StatusSERMMV = value
                End Select
            End Set
        End Property

        Public Property StatusPDF(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusPDF
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        Return _StatusPDFMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        Return _StatusPDFMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        Return _StatusPDFMMV
                End Select
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        _StatusPDFMOM = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        _StatusPDFMML = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        _StatusPDFMMV = value
                End Select
            End Set
        End Property

        Public Property StatusCDF(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusCDF
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        Return _StatusCDFMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        Return _StatusCDFMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        Return _StatusCDFMMV
                End Select
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        _StatusCDFMOM = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        _StatusCDFMML = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        _StatusCDFMMV = value
                End Select
            End Set
        End Property

        Public Property StatusQUA(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusQUA
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        Return _StatusQUAMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        Return _StatusQUAMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        Return _StatusQUAMMV
                End Select
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        _StatusQUAMOM = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        _StatusQUAMML = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        _StatusQUAMMV = value
                End Select
            End Set
        End Property

        Public Property StatusFRF(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusFRF
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        Return _StatusFRFMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        Return _StatusFRFMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        Return _StatusFRFMMV
                End Select
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        _StatusFRFMOM = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        _StatusFRFMML = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        _StatusFRFMMV = value
                End Select
            End Set
        End Property

        Public ReadOnly Property Type() As DistributionMOD.IDistribution.TypeDist Implements DistributionMOD.IDistribution.Type
            Get
                Return DistributionMOD.IDistribution.TypeDist.GUM
            End Get
        End Property

        Public ReadOnly Property NotableQuantiles() As System.Array Implements DistributionMOD.IDistribution.NotableQuantiles
            Get
                Return _NotableQuantiles
            End Get
        End Property

        Public ReadOnly Property ObservedQuantiles() As System.Array Implements DistributionMOD.IDistribution.ObservedQuantiles
            Get
                Return _ObservedQuantiles
            End Get
        End Property

        Public ReadOnly Property GoodnessOfFit() As System.Array Implements DistributionMOD.IDistribution.GoodnessOfFit
            Get
                Return _GoodnessOfFit
            End Get
        End Property

        ''' <summary>
        ''' Fits all three routes and then sets each StatusPAR flag only from the finiteness and
        ''' positive-scale check on the resulting numbers.
        ''' </summary>
        Private Sub CalculateParameters(ByVal Stats As DistributionMOD.BasicStats) Implements DistributionMOD.IDistribution.CalculateParameters

            'calcula parametros da função
            CalculateParametersMOM(Stats)
            CalculateParametersMML(Stats)
            ' Must come after the MOM fit, because it reads the MOM scale to build its starting
            ' interval.
            CalculateParametersMMV(Stats)

            'verifica se os parametros são válidos
            StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) = VerifyParameters(Par(DistributionMOD.IDistribution.EstimationMethod.MOM))
            ' This overwrites the False that a failed MMV fit has already set; the failed fit
            ' leaves -1 as the scale, so the check still gives False.
            StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) = VerifyParameters(Par(DistributionMOD.IDistribution.EstimationMethod.MMV))
            StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) = VerifyParameters(Par(DistributionMOD.IDistribution.EstimationMethod.MML))

        End Sub

        ''' <summary>
        ''' Evaluates at the parameters stored for Method and passes Method along, so the MML and
        ''' MMV flags get updated.
        ''' </summary>
        Public Function CDF(ByVal x As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.CDF
            Return CDF(x, Par(Method), Method)
        End Function

        ''' <summary>
        ''' Gumbel CDF exp(-exp(-(x - b) / a)), with a as scale and b as location. If the parameters
        ''' fail the check it returns -1, which no real probability can equal.
        ''' </summary>
        Public Function CDF(ByVal x As Double, ByVal Parameters As Double(), _
                            Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = _
                            DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.CDF

            Dim IsValid As Boolean = True

            If Not VerifyParameters(Parameters) Then
                CDF = -1
                ' MOM calls never touch the status flags; only MML and MMV calls record theirs.
                If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                    StatusCDF(Method) = False
                End If
                Exit Function
            End If

            'obtem parâmetros
            Dim b As Double = Parameters(2)
            Dim a As Double = Parameters(1)

            'calcula a variável reduzida
            Dim w As Double = (x - b) / a

            'calcula a função de probabilidade acumulada
            If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                ' IsValid is never changed in this function, so this line only keeps an earlier
                ' False.
                StatusCDF(Method) = IsValid And StatusCDF(Method)
            End If
            ' Example: a = 10, b = 50, x = 50 gives w = 0 and CDF = exp(-1) ≈ 0.3679; as x grows
            ' the result tends to 1.
            CDF = Exp(-Exp(-w))

        End Function

        ''' <summary>
        ''' Uses the parameters stored for Method, as the CDF wrapper does.
        ''' </summary>
        Public Function PDF(ByVal x As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.PDF
            Return PDF(x, Par(Method), Method)
        End Function

        ''' <summary>
        ''' Gumbel density (1/a)·exp(-w - exp(-w)) with w = (x - b)/a, and -1 when the parameters
        ''' fail the check.
        ''' </summary>
        Public Function PDF(ByVal x As Double, ByVal Parameters As Double(), _
                            Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = _
                            DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.PDF

            Dim IsValid As Boolean = True

            If Not VerifyParameters(Parameters) Then
                PDF = -1
                If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                    StatusPDF(Method) = False
                End If
                Exit Function
            End If

            'obtem parâmetros
            Dim a As Double = Parameters(1)
            Dim b As Double = Parameters(2)

            'calcula a variável reduzida
            Dim w As Double = (x - b) / a
            If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                StatusPDF(Method) = IsValid And StatusPDF(Method)
            End If
            ' Example: a = 10, b = 50, x = 50 gives w = 0 and PDF = 0.1·exp(-1) ≈ 0.0368, which is
            ' the peak, since the mode equals the location.
            PDF = 1 / a * Exp(-w - Exp(-w))

        End Function

        ''' <summary>
        ''' Uses the parameters stored for Method.
        ''' </summary>
        Public Function QUA(ByVal prob As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.QUA
            Return QUA(prob, Par(Method), Method)
        End Function

        ''' <summary>
        ''' Inverse of the CDF above: x = beta - alpha·ln(-ln p). It expects p inside (0, 1) but
        ''' does not check this.
        ''' </summary>
        Public Function QUA(ByVal prob As Double, ByVal Parameters As Double(), _
                            Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = _
                                    DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.QUA
            Dim IsValid As Boolean = True
            Dim alpha, beta As Double
            If Not VerifyParameters(Parameters) Then
                QUA = -1
                If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                    StatusQUA(Method) = False
                End If
                Exit Function
            End If

            'obtem parâmetros
            alpha = Parameters(1)
            beta = Parameters(2)

            'calcula a função quantil 
            If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                StatusQUA(Method) = IsValid And StatusQUA(Method)
            End If
            ' Example: alpha = 10, beta = 50, prob = 0.99 gives -ln(-ln 0.99) ≈ 4.600 and a
            ' quantile of ≈ 96.0. At prob = 1 the value becomes +Infinity, and at prob = 0 it
            ' becomes -Infinity.
            QUA = beta - alpha * Log(-Log(prob))

        End Function

        ''' <summary>
        ''' Passes the parameters stored for Method; the result does not depend on them or on Stats.
        ''' </summary>
        Public Function FrequencyFactor(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, _
                                        ByVal Stats As DistributionMOD.BasicStats) As Double Implements DistributionMOD.IDistribution.FrequencyFactor
            Return FrequencyFactor(T, Par(Method), Stats, Method)
        End Function

        ''' <summary>
        ''' Returns the Gumbel frequency factor K(T) = (√6/π)·(-γ - ln(-ln(1 - 1/T))). The
        ''' parameters are only checked for validity and are not used in the value.
        ''' </summary>
        Public Function FrequencyFactor(ByVal T As Double, ByVal Parameters() As Double, ByVal Stats As DistributionMOD.BasicStats, _
                                        Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = _
                                                 DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.FrequencyFactor
            Dim IsValid As Boolean = True

            ' A return period of 1 or less has a non-exceedance probability 1 - 1/T of 0 or below,
            ' which leaves the logarithm below undefined, so it is turned away here.
            If T <= 1 Then
                FrequencyFactor = -1
                If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                    StatusFRF(Method) = False
                End If
                Exit Function
            End If


            If Not VerifyParameters(Parameters) Then
                FrequencyFactor = -1
                If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                    StatusFRF(Method) = False
                End If
                Exit Function
            End If

            Dim EulerGamma As Double = -0.577215664901532860606512 ' Euler-Mascheroni constant, negated
            Dim alpha As Double = Sqrt(6) / PI
            If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                StatusFRF(Method) = IsValid And StatusFRF(Method)
            End If
            ' Example: T = 100 gives ln(-ln 0.99) ≈ -4.600, so K ≈ 0.7797·(-0.5772 + 4.600) ≈
            ' 3.137.
            FrequencyFactor = alpha * (EulerGamma - Log(-Log(1 - 1 / T)))

        End Function

        ''' <summary>
        ''' Note the argument order: unlike the other overloads, this one places Method before
        ''' Parameters.
        ''' </summary>
        Public Function StandardError(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, _
                                      ByVal Stats As DistributionMOD.BasicStats) As Double Implements DistributionMOD.IDistribution.StandardError
            Return StandardError(T, Method, Par(Method), Stats)
        End Function

        ''' <summary>
        ''' Standard error of the T-year quantile: √(alpha²/n · (c0 + c1·y + c2·y²)), where y is the
        ''' reduced variate and each route has its own coefficients. Unlike the other functions, it
        ''' also writes the status flag for MOM.
        ''' </summary>
        Public Function StandardError(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, _
                                      ByVal Parameters() As Double, ByVal Stats As DistributionMOD.BasicStats) As Double _
                                      Implements DistributionMOD.IDistribution.StandardError
            Dim IsValid As Boolean = True
            Dim K As Double
            If Not VerifyParameters(Parameters) Then
                StandardError = -1
                StatusSER(Method) = False
                Exit Function
            End If

            If T <= 1 Then
                StandardError = -1
                StatusSER(Method) = False
                Exit Function
            End If

            Try
                Dim alpha As Double = Parameters(1)
                ' Reduced variate for T; for example, T = 100 gives y ≈ 4.600.
                Dim yt As Double = -Log(-Log(1 - 1 / T))
                ' Only the scale is read; the location does not enter the standard error.
                Dim v1_v2 As Double = alpha * alpha / Stats.n

                ' A Method outside the three cases leaves K at 0, and the result is then 0.
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        K = v1_v2 * (1.15894 + 0.19187 * yt + 1.1 * yt * yt)
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        K = v1_v2 * (1.1128 + 0.4574 * yt + 0.8046 * yt * yt)
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        K = v1_v2 * (1.1087 + 0.514 * yt + 0.6079 * yt * yt)
                End Select
                StatusSER(Method) = IsValid And StatusSER(Method)
                ' Example: MOM, alpha = 10, n = 50, T = 100 gives v = 2, a bracket of 1.15894 +
                ' 0.88262 + 23.2770 ≈ 25.318, so K ≈ 50.64 and SE ≈ 7.12.
                StandardError = Sqrt(K)
            Catch ex As Exception
                ' Catches any failure inside the block, for example from reading Stats, and
                ' reports -1 with a False flag rather than throwing.
                StandardError = -1
                StatusSER(Method) = False
            End Try

        End Function

        ''' <summary>
        ''' Main entry point. It fits the parameters, then fills the notable-quantile table, the
        ''' observed-quantile table and the goodness-of-fit table, in that order. A route whose
        ''' StatusPAR is False is skipped, so its table entries keep the zeros left by ReDim (or -1
        ''' in the fit table).
        ''' </summary>
        Public Sub PerformCalc(ByVal st As ALEA.DistributionMOD.BasicStats) Implements DistributionMOD.IDistribution.PerformCalc

            ' Index 0 of NotableRP is not used; the loop below reads entries 1 to nRP.
            Dim nRP As Integer = (Globals.NotableRP.GetUpperBound(0))
            Dim n As Integer = st.n


            ' Must run first, because every block below is gated on the StatusPAR flags that it
            ' sets.
            CalculateParameters(st)

            'calcula quantis notaveis

            ReDim _NotableQuantiles(3, 2, nRP)
            Dim i As Integer
            Dim j As Integer
            Dim Prob, StatTest As Double
            ' Method index 1 is MOM, 2 is MMV and 3 is MML. This order is not the order in which
            ' CalculateParameters fits them.
            For i = 1 To nRP
                ' Turns a return period into a non-exceedance probability; for example, T = 100
                ' gives 0.99.
                Prob = 1 - 1 / Globals.NotableRP(i)
                If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                    _NotableQuantiles(1, 1, i) = QUA(Prob, DistributionMOD.IDistribution.EstimationMethod.MOM)
                    _NotableQuantiles(1, 2, i) = StandardError(Globals.NotableRP(i), DistributionMOD.IDistribution.EstimationMethod.MOM, st)
                End If
                If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                    _NotableQuantiles(2, 1, i) = QUA(Prob, DistributionMOD.IDistribution.EstimationMethod.MMV)
                    _NotableQuantiles(2, 2, i) = StandardError(Globals.NotableRP(i), DistributionMOD.IDistribution.EstimationMethod.MMV, st)
                End If
                If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                    _NotableQuantiles(3, 1, i) = QUA(Prob, DistributionMOD.IDistribution.EstimationMethod.MML)
                    _NotableQuantiles(3, 2, i) = StandardError(Globals.NotableRP(i), DistributionMOD.IDistribution.EstimationMethod.MML, st)
                End If
            Next

            ' ReDim without Preserve clears the previous run, and its third bound follows the
            ' current sample size.
            ReDim _ObservedQuantiles(3, 10, n)
            For i = 1 To n
                ' Five empirical probabilities are used for each observation, one for each j, and
                ' they fill slots 1 to 5 with quantiles and 6 to 10 with standard errors.
                For j = 0 To 4
                    ' QUA is given the complement of EmpiricalProbability.
                    Prob = 1 - Globals.EmpiricalProbability(j, i, n)
                    If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                        _ObservedQuantiles(1, j + 1, i) = QUA(Prob, DistributionMOD.IDistribution.EstimationMethod.MOM)
                        ' 1/(1 - Prob) equals 1/EmpiricalProbability(j, i, n); for example, an
                        ' empirical value of 0.02 gives T = 50.
                        _ObservedQuantiles(1, j + 6, i) = StandardError(1 / (1 - Prob), DistributionMOD.IDistribution.EstimationMethod.MOM, st)
                    End If
                    If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                        _ObservedQuantiles(2, j + 1, i) = QUA(Prob, DistributionMOD.IDistribution.EstimationMethod.MMV)
                        _ObservedQuantiles(2, j + 6, i) = StandardError(1 / (1 - Prob), DistributionMOD.IDistribution.EstimationMethod.MMV, st)
                    End If
                    If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                        _ObservedQuantiles(3, j + 1, i) = QUA(Prob, DistributionMOD.IDistribution.EstimationMethod.MML)
                        _ObservedQuantiles(3, j + 6, i) = StandardError(1 / (1 - Prob), DistributionMOD.IDistribution.EstimationMethod.MML, st)
                    End If
                Next
            Next

            'calcula ajustamento
            Dim pValue As Double
            Dim NumInt As Integer
            Dim NumIntMethod As Histograma.Histograma.NumIntMeth
            ' Rows 1 to 5 of _GoodnessOfFit match the five rules for choosing the histogram class
            ' count, in the order set by this Select.
            For i = 1 To 5
                'define o metodo de calculo do numero de intervalos
                Select Case i
                    Case 1
                        NumIntMethod = Histograma.Histograma.NumIntMeth.Sturges
                    Case 2
                        NumIntMethod = Histograma.Histograma.NumIntMeth.Scott
                    Case 3
                        NumIntMethod = Histograma.Histograma.NumIntMeth.Freedman
                    Case 4
                        NumIntMethod = Histograma.Histograma.NumIntMeth.Knuth
                    Case 5
                        NumIntMethod = Histograma.Histograma.NumIntMeth.Shimazaki_Shinomoto
                End Select
                'valida metodo para testes de aderencia
                If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                    Try
                        ' The test runs on Globals.prj.myStats.Data, not on the st passed in, and
                        ' reads the fitted distribution through Me. StatTest, pValue and NumInt
                        ' are read back after the call.
                        StatTests.ChiSquared(NumIntMethod, Globals.prj.myStats.Data, _
                                             Me, DistributionMOD.IDistribution.EstimationMethod.MOM, pValue, StatTest, NumInt)
                        ' Layout of _GoodnessOfFit(rule, method, slot): slots 3, 4 and 5 hold the
                        ' chi-squared statistic, p-value and number of classes. The method index
                        ' is 1 for MOM, 2 for MMV and 3 for MML.
                        _GoodnessOfFit(i, 1, 3) = StatTest
                        _GoodnessOfFit(i, 1, 4) = pValue
                        _GoodnessOfFit(i, 1, 5) = NumInt
                    Catch ex As Exception
                        ' A failed test stores -1 in all three slots, so a reader can tell it
                        ' apart from a real result, which is never negative.
                        _GoodnessOfFit(i, 1, 3) = -1
                        _GoodnessOfFit(i, 1, 4) = -1
                        _GoodnessOfFit(i, 1, 5) = -1
                    End Try
                Else
                    ' A route with invalid parameters gets the same -1 marker, so every cell for
                    ' rows 1 to 5 and slots 3 to 5 is written on each run.
                    _GoodnessOfFit(i, 1, 3) = -1
                    _GoodnessOfFit(i, 1, 4) = -1
                    _GoodnessOfFit(i, 1, 5) = -1
                End If
                'c.v.o. para metodo da maxima verosimilhança
                If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                    Try
                        StatTests.ChiSquared(NumIntMethod, Globals.prj.myStats.Data, _
                                             Me, DistributionMOD.IDistribution.EstimationMethod.MMV, pValue, StatTest, NumInt)
                        _GoodnessOfFit(i, 2, 3) = StatTest
                        _GoodnessOfFit(i, 2, 4) = pValue
                        _GoodnessOfFit(i, 2, 5) = NumInt
                    Catch ex As Exception
                        _GoodnessOfFit(i, 2, 3) = -1
                        _GoodnessOfFit(i, 2, 4) = -1
                        _GoodnessOfFit(i, 2, 5) = -1
                    End Try
                Else
                    _GoodnessOfFit(i, 2, 3) = -1
                    _GoodnessOfFit(i, 2, 4) = -1
                    _GoodnessOfFit(i, 2, 5) = -1
                End If
                'c.v.o. para metodo dos momentos-L
                If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                    Try
                        StatTests.ChiSquared(NumIntMethod, Globals.prj.myStats.Data, _
                                             Me, DistributionMOD.IDistribution.EstimationMethod.MML, pValue, StatTest, NumInt)
                        _GoodnessOfFit(i, 3, 3) = StatTest
                        _GoodnessOfFit(i, 3, 4) = pValue
                        _GoodnessOfFit(i, 3, 5) = NumInt
                    Catch ex As Exception
                        _GoodnessOfFit(i, 3, 3) = -1
                        _GoodnessOfFit(i, 3, 4) = -1
                        _GoodnessOfFit(i, 3, 5) = -1
                    End Try
                Else
                    _GoodnessOfFit(i, 3, 3) = -1
                    _GoodnessOfFit(i, 3, 4) = -1
                    _GoodnessOfFit(i, 3, 5) = -1
                End If
            Next

            'calcula teste de Kolmogorov-Smirnov
            'c.v.o. para metodo dos momentos
            If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                ' The Kolmogorov-Smirnov test does not depend on any histogram rule, so it runs
                ' once per method outside the loop above.
                Try
                    StatTests.KolmogorovSmirnov(Globals.prj.myStats.Data, _
                                                Me, DistributionMOD.IDistribution.EstimationMethod.MOM, pValue, StatTest)
                    ' Only row 1 carries Kolmogorov-Smirnov results, in slots 1 (statistic) and 2
                    ' (p-value).
                    _GoodnessOfFit(1, 1, 1) = StatTest
                    _GoodnessOfFit(1, 1, 2) = pValue
                Catch ex As Exception
                    _GoodnessOfFit(1, 1, 1) = -1
                    _GoodnessOfFit(1, 1, 2) = -1
                End Try
            Else
                _GoodnessOfFit(1, 1, 1) = -1
                _GoodnessOfFit(1, 1, 2) = -1
            End If
            'c.v.o. para metodo da maxima verosimilhança
            If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                Try
                    StatTests.KolmogorovSmirnov(Globals.prj.myStats.Data, _
                                                Me, DistributionMOD.IDistribution.EstimationMethod.MMV, pValue, StatTest)
                    _GoodnessOfFit(1, 2, 1) = StatTest
                    _GoodnessOfFit(1, 2, 2) = pValue
                Catch ex As Exception
                    _GoodnessOfFit(1, 2, 1) = -1
                    _GoodnessOfFit(1, 2, 2) = -1
                End Try
            Else
                _GoodnessOfFit(1, 2, 1) = -1
                _GoodnessOfFit(1, 2, 2) = -1
            End If
            'c.v.o. para metodo dos momentos-L
            If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                Try
                    StatTests.KolmogorovSmirnov(Globals.prj.myStats.Data, _
                                                Me, DistributionMOD.IDistribution.EstimationMethod.MML, pValue, StatTest)
                    _GoodnessOfFit(1, 3, 1) = StatTest
                    _GoodnessOfFit(1, 3, 2) = pValue
                Catch ex As Exception
                    _GoodnessOfFit(1, 3, 1) = -1
                    _GoodnessOfFit(1, 3, 2) = -1
                End Try
            Else
                _GoodnessOfFit(1, 3, 1) = -1
                _GoodnessOfFit(1, 3, 2) = -1
            End If

        End Sub

#Region " Metodos Privados "

        ''' <summary>
        ''' Checks only the entries at indexes 1 to NumPar and ignores index 0. It also requires a
        ''' positive scale, because the functions above divide by it.
        ''' </summary>
        Private Function VerifyParameters(ByVal par As Double()) As Boolean
            Dim i As Integer
            For i = 1 To NumPar
                If Double.IsNaN(par(i)) Then
                    Return False
                End If
                If Double.IsInfinity(par(i)) Then
                    Return False
                End If
            Next
            ' A zero or negative scale would make w infinite or flip the sign of the density, so
            ' it is rejected here.
            If par(1) <= 0 Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Method-of-moments fit: scale = √6/π · SD, and location = mean - γ·scale.
        ''' </summary>
        Private Sub CalculateParametersMOM(ByVal Stats As DistributionMOD.BasicStats)
            Dim a, u As Double
            a = Sqrt(6) / PI * Stats.SD
            ' Example: SD = 12.83 and Mean = 57.4 give a ≈ 10.0 and u ≈ 57.4 - 5.77 ≈ 51.6.
            u = Stats.Mean - 0.5772157 * a
            Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(1) = a
            Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(2) = u
        End Sub

        ''' <summary>
        ''' L-moment fit from the first two sample L-moments: scale = l2/ln 2, and location = l1 -
        ''' γ·scale.
        ''' </summary>
        Private Sub CalculateParametersMML(ByVal Stats As DistributionMOD.BasicStats)

            Dim l1, l2 As Double

            l2 = Stats.l2
            l1 = Stats.l1

            'calcula parametros pelo metodo MML
            Dim alpha, beta As Double
            ' Example: l2 = 6.931 gives alpha ≈ 10.0, and with l1 = 57.4 the location is beta ≈
            ' 51.6.
            alpha = l2 / Log(2)
            beta = l1 - 0.5772157 * alpha
            Par(DistributionMOD.IDistribution.EstimationMethod.MML)(1) = alpha
            Par(DistributionMOD.IDistribution.EstimationMethod.MML)(2) = beta

        End Sub

        ''' <summary>
        ''' Maximum-likelihood fit. It solves fpear's equation for the scale, then gets the location
        ''' in closed form from that scale. Any failure sets both parameters to -1 and the MMV flag
        ''' to False.
        ''' </summary>
        Private Sub CalculateParametersMMV(ByVal Stats As DistributionMOD.BasicStats)

            Dim alpha As Double = Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(1)
            Dim beta As Double
            Dim x1 As Double = 0.1 * alpha
            ' The search starts from [0.1 × MOM scale, 100 × MOM scale], so the MOM parameters
            ' must already exist. At 0 every Exp term underflows and f = 0, so the search would
            ' slide below 0. If the MOM scale is 0 (a constant sample), x1 = x2 and zbrac throws,
            ' which sends this fit to the Catch.
            Dim x2 As Double = 100 * alpha

            Try
                ' The True/False result is ignored. If no sign change is found, rtsafe's own sign
                ' test throws, and control moves to the Catch.
                zbrac(x1, x2, Stats)
                alpha = rtsafe(x1, x2, 0.00000000001, Stats)
            Catch ex As Exception
                Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(1) = -1
                Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(2) = -1
                StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) = False
                Exit Sub
            End Try

            Dim i As Integer
            Dim Sum As Double = 0
            ' Sums exp(-x/alpha) over observations 1 to n, the same sum fpear builds.
            For i = 1 To Stats.n
                Sum = Sum + Exp(-Stats.Data(i) / alpha)
            Next
            ' Closed-form location given the scale: beta = alpha·ln(n / Σ exp(-x/alpha)).
            beta = alpha * Log(Stats.n / Sum)

            Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(1) = alpha
            Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(2) = beta

        End Sub

        ''' <summary>
        ''' Root finder that mixes Newton steps with bisection. It keeps the root between xl (f &lt;
        ''' 0) and xh (f &gt; 0), and stops when a step is shorter than xacc or no longer changes
        ''' rt.
        ''' </summary>
        Private Function rtsafe(ByVal x1 As Double, ByVal x2 As Double, ByVal xacc As Double, _
                                ByVal t As DistributionMOD.BasicStats) As Double

            'Arguments: x1 and x2 are the bounder of the interval that contains the root. The value
            'of xacc indicates the decision of accuracy that the user wants to use.

            'This is an approach to newton method.

            Dim n As Integer = t.n

            Dim j As Integer
            Dim fl, fh, xl, xh, rt, f, df, dx, dxold, temp As Double

            ' Only the function values at the ends are needed here, so the df written by these
            ' calls is overwritten later.
            fpear(t, x1, fl, df)
            fpear(t, x2, fh, df)

            ' The ends must give values of opposite sign, or one of them must be an exact root.
            If (fl > 0 And fh > 0) Or (fl < 0 And fh < 0) Then
                Throw New Exception("erro (RTSAFE - GUM):  a raiz tem que se encontrar entre os limites")
            ElseIf fl = 0 Then
                Return x1
            ElseIf fh = 0 Then
                Return x2
            End If

            ' Orders the bracket by sign, not by position, so xl is the end where f is negative,
            ' even when that end is x2.
            If fl < 0 Then
                xl = x1
                xh = x2
            Else
                xh = x1
                xl = x2
            End If


            ' Starts from the midpoint, with the previous step set to the full width, so the first
            ' Newton step is measured against the whole interval.
            rt = 0.5 * (x1 + x2)
            dxold = Math.Abs(x2 - x1)
            dx = dxold
            fpear(t, rt, f, df)

            For j = 1 To 10000
                ' Falls back to bisection when the Newton point rt - f/df would land outside [xl,
                ' xh], or when the step would be more than half the previous one.
                If (((rt - xh) * df - f) * ((rt - xl) * df - f) >= 0.0 Or Math.Abs(2.0 * f) > Math.Abs(dxold * df)) Then
                    dxold = dx
                    dx = 0.5 * (xh - xl)
                    rt = xl + dx

                    ' When halving no longer moves rt in floating point, the root is as exact as
                    ' it can get.
                    If xl = rt Then
                        Return rt
                    End If  ' Change in root is negligible.
                Else
                    'Newton step acceptable.Take it.
                    dxold = dx
                    dx = f / df
                    temp = rt
                    rt = rt - dx

                    ' A Newton step too small to change rt also counts as convergence.
                    If temp = rt Then
                        Return rt
                    End If

                End If

                ' Stops when the last step, whether Newton or bisection, is below xacc;
                ' CalculateParametersMMV passes 1e-11.
                If Math.Abs(dx) < xacc Then
                    Return rt
                End If  ' Convergence criterion.

                fpear(t, rt, f, df)

                ' The one new function evaluation per iteration.
                If f < 0.0 Then  ' Maintain the bracket on the root.
                    xl = rt
                Else
                    xh = rt
                End If
            Next j

            ' Reached only after 10000 steps without meeting any stopping test;
            ' CalculateParametersMMV catches this exception.
            Throw New Exception("erro (RTSAFE - GUM): excedeu o numero maximo de iteracoes")

        End Function

        ''' <summary>
        ''' Evaluates the maximum-likelihood scale equation f(alpha) = Σ x·e^(-x/alpha) - (mean -
        ''' alpha)·Σ e^(-x/alpha). Its root satisfies alpha = mean - Σ x·e^(-x/alpha) / Σ
        ''' e^(-x/alpha).
        ''' </summary>
        Private Sub fpear(ByVal t As DistributionMOD.BasicStats, ByVal alpha As Double, ByRef f As Double, ByRef df As Double)
            Dim i As Integer
            Dim n As Integer = t.n

            Dim sum0, sum1, sum2, sum3 As Double
            sum0 = 0
            sum1 = t.Mean * n
            sum2 = 0
            sum3 = 0
            For i = 1 To n
                ' Data is read at indexes 1 to n. With a small alpha the exponentials can
                ' underflow to 0, which drives f toward 0.
                sum0 = sum0 + t.Data(i) * Exp(-t.Data(i) / alpha)
                sum2 = sum2 + Exp(-t.Data(i) / alpha)
                sum3 = sum3 + ((t.Data(i)) ^ 2) * Exp(-t.Data(i) / alpha)
            Next
            'calcula valores de f(beta) e a derivada de f(beta)
            f = (sum0 - (sum1 / n - alpha) * sum2)
            ' df is the slope that rtsafe uses both for its Newton steps and for its bracket test.
            df = (sum3 / alpha) + sum2 + sum0 / alpha

        End Sub

        ''' <summary>
        ''' Widens [x1, x2] until f changes sign between the ends, and writes the new ends back
        ''' through ByRef. It returns True if a sign change is found and False after 50 tries.
        ''' </summary>
        Private Function zbrac(ByRef x1 As Double, ByRef x2 As Double, _
                               ByVal t As DistributionMOD.BasicStats) As Boolean

            Const NTRY As Integer = 50
            Const FACTOR As Double = 1.6

            ' A zero-width start cannot be widened, because each step adds a multiple of x1 - x2.
            If x1 = x2 Then
                Throw New Exception("Bad initial range in ZBRAC - GUM")
            End If

            Dim f1, f2, df As Double
            Dim j As Integer

            fpear(t, x1, f1, df)
            fpear(t, x2, f2, df)

            For j = 1 To NTRY
                ' A product of exactly zero, meaning one end is a root, does not count as a
                ' bracket here.
                If f1 * f2 < 0 Then
                    Return True
                Else
                    If Math.Abs(f1) < Math.Abs(f2) Then
                        ' Moves the end whose |f| is smaller away from the other end by 1.6 times
                        ' the current width; for example, x1 = 1 and x2 = 1000 give a new x1 of 1
                        ' - 1598.4 = -1597.4.
                        x1 = x1 + FACTOR * (x1 - x2)
                        fpear(t, x1, f1, df)
                    Else
                        x2 = x2 + FACTOR * (x2 - x1)
                        fpear(t, x2, f2, df)
                    End If
                End If
            Next j
            ' After 50 widenings without a sign change, x1 and x2 hold the last widened ends, not
            ' the original ones.
            Return False

        End Function

#End Region

    End Class
End Module
