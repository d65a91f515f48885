''' <summary>
''' Fits a log-Pearson type III distribution to positive data in three ways, MOM, MML and MMV, and
''' evaluates it for each one. PerformCalc drives the work: it calls CalculateParameters, which runs
''' the three estimators and then sets StatusPAR from VerifyParameters, so the parameters must exist
''' before any quantile or test is computed. PerformCalc then fills the notable quantiles, the
''' observed quantiles for each rank and five plotting positions, and the chi-squared and
''' Kolmogorov-Smirnov results, skipping any method whose StatusPAR is False. CDF, PDF, QUA,
''' FrequencyFactor and StandardError each return −1 on failure and clear a per-method status flag.
''' They share the per-method parameter arrays and flags held by the class.
''' </summary>
Module dist_LP3

    Public Class LP3
        Implements DistributionMOD.IDistribution
        ''' <summary>
        ''' Per-method parameter arrays, resized by New to indices 0..NumPar. Slot 0 is unused, and
        ''' slots 1, 2 and 3 hold ALFA, BETA and GAMA in the order ParName lists them. The
        ''' estimators fill these arrays in place by indexing the array that Par returns.
        ''' </summary>
        Private _ParMOM(0) As Double
        Private _ParMML(0) As Double
        Private _ParMMV(0) As Double
        ''' <summary>
        ''' There is one flag per method and per computed quantity. New sets them all True. After
        ''' that the evaluation functions only AND a flag with True or assign False, so a False
        ''' stays until a caller sets the flag again. StatusPAR is the exception, because
        ''' CalculateParameters reassigns it on every run.
        ''' </summary>
        Private _StatusParMOM As Boolean
        Private _StatusParMML As Boolean
        Private _StatusParMMV As Boolean
        Private _StatusSERMOM As Boolean
        Private _StatusSERMML As Boolean
        Private _StatusSERMMV As Boolean
        Private _StatusPDFMOM As Boolean
        Private _StatusPDFMML As Boolean
        Private _StatusPDFMMV As Boolean
        Private _StatusCDFMOM As Boolean
        Private _StatusCDFMML As Boolean
        Private _StatusCDFMMV As Boolean
        Private _StatusQUAMOM As Boolean
        Private _StatusQUAMML As Boolean
        Private _StatusQUAMMV As Boolean
        Private _StatusFRFMOM As Boolean
        Private _StatusFRFMML As Boolean
        Private _StatusFRFMMV As Boolean
        ''' <summary>
        ''' Indexed as (binning row 1–5, method 1–3 in MOM, MMV, MML order, column). Columns 3–5
        ''' receive chi-squared results in every row, and columns 1–2 receive the Kolmogorov-Smirnov
        ''' statistic and p-value in row 1 only. PerformCalc never resizes this array, so each run
        ''' overwrites the same slots.
        ''' </summary>
        Private _GoodnessOfFit(5, 3, 5) As Double
        Private _id As String
        ''' <summary>
        ''' Indexed as (method row, 1 = quantile or 2 = standard error, return-period index).
        ''' PerformCalc resizes the last dimension to the upper bound of Globals.NotableRP.
        ''' </summary>
        Private _NotableQuantiles(3, 2, 0) As Double
        ''' <summary>
        ''' Indexed as (method row, columns 1–5 for quantiles and 6–10 for standard errors per
        ''' plotting position, rank 1..n). PerformCalc resizes the last dimension to the sample
        ''' size.
        ''' </summary>
        Private _ObservedQuantiles(3, 10, 0) As Double


        Public ReadOnly Property ID As String Implements DistributionMOD.IDistribution.ID
            Get
                ID = _id
            End Get
        End Property

        Public ReadOnly Property Name As String Implements DistributionMOD.IDistribution.Name
            Get
                Name = "LogPearson-3"
            End Get
        End Property
        Public ReadOnly Property NumPar As Integer Implements DistributionMOD.IDistribution.NumPar
            Get
                NumPar = 3
            End Get
        End Property
        ''' <summary>
        ''' The getter returns the stored array object itself, because arrays are reference types,
        ''' so writing Par(m)(i) changes this instance's parameters. A replacement array given to
        ''' the setter needs indices up to 3, since VerifyParameters reads elements 1..3. A Method
        ''' outside the three cases reads Nothing, and setting it does nothing.
        ''' </summary>
        Public Property Par(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Array Implements DistributionMOD.IDistribution.Par
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        Par = _ParMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        Par = _ParMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        Par = _ParMMV
                End Select
            End Get
            Set(ByVal value As Array)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        _ParMOM = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        _ParMML = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        _ParMMV = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' Both name arrays keep an empty slot 0, so each name lines up with the 1-based parameter
        ''' index it labels.
        ''' </summary>
        Public ReadOnly Property ParName(Optional ByVal IsGreek As Boolean = False) As Array Implements DistributionMOD.IDistribution.ParName
            Get
                Dim str1(3) As String
                Dim str2(3) As String

                str1(0) = "" : str1(1) = "Alpha" : str1(2) = "Beta" : str1(3) = "Gama"
                str2(0) = "" : str2(1) = "a" : str2(2) = "b" : str2(3) = "g"

                If IsGreek Then
                    ParName = str2 : Exit Property
                Else
                    ParName = str1 : Exit Property
                End If

            End Get
        End Property
        ''' <summary>
        ''' This property and the five after it use the same pattern. Select Case has no Case Else,
        ''' so a Method outside the three cases reads False and a write to it is dropped.
        ''' </summary>
        Public Property StatusPAR(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusPAR
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        StatusPAR = _StatusParMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        StatusPAR = _StatusParMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        StatusPAR = _StatusParMMV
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
                        StatusSER = _StatusSERMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        StatusSER = _StatusSERMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        StatusSER = _StatusSERMMV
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
                        StatusPDF = _StatusPDFMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        StatusPDF = _StatusPDFMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        StatusPDF = _StatusPDFMMV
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
                        StatusCDF = _StatusCDFMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        StatusCDF = _StatusCDFMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        StatusCDF = _StatusCDFMMV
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
                        StatusQUA = _StatusQUAMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        StatusQUA = _StatusQUAMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        StatusQUA = _StatusQUAMMV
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
                        StatusFRF = _StatusFRFMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        StatusFRF = _StatusFRFMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        StatusFRF = _StatusFRFMMV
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
        Public ReadOnly Property Type As DistributionMOD.IDistribution.TypeDist Implements DistributionMOD.IDistribution.Type
            Get
                Type = DistributionMOD.IDistribution.TypeDist.LP3
            End Get
        End Property
        ''' <summary>
        ''' Returns the live array. PerformCalc's ReDim creates a new array, so a reference taken
        ''' before a run keeps the old values.
        ''' </summary>
        Public ReadOnly Property NotableQuantiles As Array Implements DistributionMOD.IDistribution.NotableQuantiles
            Get
                NotableQuantiles = _NotableQuantiles
            End Get
        End Property
        Public ReadOnly Property ObservedQuantiles As Array Implements DistributionMOD.IDistribution.ObservedQuantiles
            Get
                ObservedQuantiles = _ObservedQuantiles
            End Get
        End Property
        Public ReadOnly Property GoodnessOfFit As Array Implements DistributionMOD.IDistribution.GoodnessOfFit
            Get
                GoodnessOfFit = _GoodnessOfFit
            End Get
        End Property
        ''' <summary>
        ''' ReDim to NumPar gives each parameter array indices 0..3 filled with zeros. Every status
        ''' flag starts True, and each instance gets a fresh GUID string in upper case as its ID.
        ''' </summary>
        Public Sub New()

            ReDim _ParMOM(NumPar), _ParMML(NumPar), _ParMMV(NumPar)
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
            _id = Guid.NewGuid().ToString.ToUpper

        End Sub
        ''' <summary>
        ''' The three estimators do not depend on one another. The status lines must come after
        ''' them, because they check whatever the estimators left in the arrays, including the −1
        ''' sentinels of a failed fit.
        ''' </summary>
        Private Sub CalculateParameters(ByVal Stats As DistributionMOD.BasicStats) Implements DistributionMOD.IDistribution.CalculateParameters
            CalculateParametersMOM(Stats)
            CalculateParametersMML(Stats)
            CalculateParametersMMV(Stats)
            ' A failed estimator writes −1 into every slot, and VerifyParameters rejects par(1) =
            ' −1 ≤ 0. The status therefore ends up False whether or not the estimator had already
            ' cleared it.
            Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) = Me.VerifyParameters(Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM))
            Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) = Me.VerifyParameters(Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV))
            Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) = Me.VerifyParameters(Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML))
        End Sub
        ''' <summary>
        ''' The short overloads pass the stored parameters and the method, so they can update status
        ''' flags. The Parameters overloads default Method to MOM, and MOM never touches any flag.
        ''' </summary>
        Public Function CDF(ByVal x As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.CDF
            CDF = CDF(x, Me.Par(Method), Method)
        End Function
        Public Function CDF(ByVal x As Double, ByVal Parameters() As Double, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.CDF
            Dim IsValid As Boolean = True
            If Not VerifyParameters(Parameters) Then
                ' −1 marks failure, a value no probability takes. Status flags are touched only
                ' for a Method other than MOM.
                CDF = -1 : If Method <> EstimationMethod.MOM Then Me.StatusCDF(Method) = False
                Exit Function
            End If

            Try
                Dim ALFA As Double = Parameters(1)
                Dim BETA As Double = Parameters(2)
                Dim GAMA As Double = Parameters(3)
                ' W is the log of x, standardized by GAMA and ALFA. Feeding U = 2W into a
                ' chi-squared distribution with 2·BETA degrees of freedom gives the gamma CDF with
                ' shape BETA at W. Example: ALFA = 1, BETA = 1, GAMA = 0 and x = e give W = 1 and
                ' U = 2, and the chi-squared(2) CDF at 2 is 1 − e^−1 ≈ 0.632.
                Dim W As Double = (Math.Log(x) - GAMA) / ALFA
                Dim U As Double = 2 * W
                Dim V As Double = 2 * BETA
                Dim Chi2 As GammaBeta.ChisqDist = New GammaBeta.ChisqDist(V)

                ' IsValid is always True at this point, so the line leaves the flag as it was. A
                ' failure recorded earlier for this method stays recorded after a later success.
                If Method <> EstimationMethod.MOM Then Me.StatusCDF(Method) = IsValid And Me.StatusCDF(Method)
                CDF = Chi2.cdf(U)
            Catch ex As Exception
                CDF = -1 : If Method <> EstimationMethod.MOM Then Me.StatusCDF(Method) = False
                Exit Function
            End Try
        End Function
        Public Function PDF(ByVal x As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.PDF
            PDF = PDF(x, Me.Par(Method), Method)
        End Function
        Public Function PDF(ByVal x As Double, ByVal Parameters() As Double, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.PDF
            Dim IsValid As Boolean = True
            If Not VerifyParameters(Parameters) Then
                PDF = -1 : If Method <> EstimationMethod.MOM Then Me.StatusPDF(Method) = False
                Exit Function
            End If

            Try 'no es 1/(x*alpha...)
                Dim ALFA As Double = Parameters(1)
                Dim BETA As Double = Parameters(2)
                Dim GAMA As Double = Parameters(3)
                Dim W As Double = (Math.Log(x) - GAMA) / ALFA
                If Method <> EstimationMethod.MOM Then Me.StatusPDF(Method) = IsValid And Me.StatusPDF(Method)
                ' The negated sum gives W^(BETA−1)·e^(−W)/(x·|ALFA|), multiplied by
                ' exp(−gammln(BETA)). Math.Log(W) needs W > 0, which means x > exp(GAMA) for the
                ' positive ALFA that VerifyParameters requires. Example: ALFA = 1, BETA = 2, GAMA
                ' = 0 and x = e² give W = 2 and a leading factor of 2·e^−4 ≈ 0.0366.
                PDF = Math.Exp(-(Math.Log(x) + Math.Log(Math.Abs(ALFA)) + GammaBeta.gammln(BETA) + W + (1 - BETA) * Math.Log(W)))
            Catch ex As Exception
                PDF = -1 : If Method <> EstimationMethod.MOM Then Me.StatusPDF(Method) = False
                Exit Function
            End Try
        End Function
        Public Function QUA(ByVal prob As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.QUA
            QUA = QUA(prob, Me.Par(Method), Method)
        End Function
        Public Function QUA(ByVal prob As Double, ByVal Parameters() As Double, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.QUA
            Dim IsValid As Boolean = True
            If Not VerifyParameters(Parameters) Then
                QUA = -1 : If Method <> EstimationMethod.MOM Then Me.StatusQUA(Method) = False
                Exit Function
            End If

            Try
                Dim Znor As GammaBeta.Normaldist = New GammaBeta.Normaldist(0, 1)
                Dim mu, sigma2, gamma, z, k, k2, k3, k4, k5 As Double
                ' These are the mean ALFA·BETA + GAMA, the variance BETA·ALFA² and the skew
                ' 2/√BETA of ln X. The skew comes out positive for any positive BETA. For example,
                ' BETA = 4 gives gamma = 1.
                mu = Parameters(3) + Parameters(1) * Parameters(2) 'media
                sigma2 = Parameters(2) * Parameters(1) ^ 2  'var
                gamma = 2 / Math.Sqrt(Parameters(2)) 'coeficiente de sesgo
                k = Znor.invcdf(prob)
                k2 = (k ^ 2 - 1) / 6
                k3 = 2 * (k ^ 3 - 6 * k) / 216
                k4 = (k ^ 2 - 1) / 216
                k5 = k / 1296
                ' The correction is a series in powers of gamma/6: k2·gamma = (k²−1)·(gamma/6),
                ' k5·gamma⁴ = k·(gamma/6)⁴, and the last constant equals 1/23328 = (1/3)·(1/6)⁵.
                ' Example: prob = 0.5 and BETA = 4 give k = 0 and z = −1/6 + 1/216 + 0.0000429 ≈
                ' −0.162. The median of ln X therefore sits 0.162 standard deviations below its
                ' mean.
                z = k + k2 * gamma + k3 * gamma ^ 2 - k4 * gamma ^ 3 + k5 * gamma ^ 4 + (4.286694101508916E-05) * gamma ^ 5
                If Method <> EstimationMethod.MOM Then Me.StatusQUA(Method) = IsValid And Me.StatusQUA(Method)
                ' The quantile is computed in log space and then exponentiated back to data units.
                ' Example: ALFA = 1, BETA = 4 and GAMA = −3 give mu = 1 and a standard deviation
                ' of 2, so the median is exp(1 − 0.162·2) ≈ 1.966.
                QUA = Math.Exp(mu + z * Math.Sqrt(sigma2))
            Catch ex As Exception
                QUA = -1 : If Method <> EstimationMethod.MOM Then Me.StatusQUA(Method) = False
                Exit Function
            End Try
        End Function
        ''' <summary>
        ''' Returns only the series value z for return period T, with no mu, no sigma and no
        ''' exponent. For example, T = 2 gives a non-exceedance probability of 0.5, so BETA = 4
        ''' yields the same −0.162 as QUA.
        ''' </summary>
        Public Function FrequencyFactor(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, ByVal Stats As DistributionMOD.BasicStats) As Double Implements DistributionMOD.IDistribution.FrequencyFactor
            FrequencyFactor = FrequencyFactor(T, Me.Par(Method), Stats, Method)
        End Function
        Public Function FrequencyFactor(ByVal T As Double, ByVal Parameters() As Double, ByVal Stats As DistributionMOD.BasicStats, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.FrequencyFactor
            Dim IsValid As Boolean = True
            ' T must exceed 1 so that 1 − 1/T lies in (0, 1); T = 1 would ask invcdf for
            ' probability 0.
            If T <= 1 Then
                FrequencyFactor = -1 : If Method <> EstimationMethod.MOM Then Me.StatusFRF(Method) = False
                Exit Function
            End If

            If Not VerifyParameters(Parameters) Then
                FrequencyFactor = -1 : If Method <> EstimationMethod.MOM Then Me.StatusFRF(Method) = False
                Exit Function
            End If

            Try
                Dim Znor As GammaBeta.Normaldist = New GammaBeta.Normaldist(0, 1)
                Dim gamma, k, k2, k3, k4, k5 As Double
                gamma = 2 / Math.Sqrt(Parameters(2)) 'coeficiente de sesgo

                ' Exceedance 1/T becomes non-exceedance; T = 100 gives k = invcdf(0.99) ≈ 2.326.
                k = Znor.invcdf(1 - 1 / T)
                k2 = (k ^ 2 - 1) / 6
                k3 = 2 * (k ^ 3 - 6 * k) / 216
                k4 = (k ^ 2 - 1) / 216
                k5 = k / 1296
                If Method <> EstimationMethod.MOM Then Me.StatusFRF(Method) = IsValid And Me.StatusFRF(Method)
                FrequencyFactor = k + k2 * gamma + k3 * gamma ^ 2 - k4 * gamma ^ 3 + k5 * gamma ^ 4 + (4.286694101508916E-05) * gamma ^ 5
            Catch ex As Exception
                FrequencyFactor = -1 : If Method <> EstimationMethod.MOM Then Me.StatusFRF(Method) = False
                Exit Function
            End Try

        End Function
        ''' <summary>
        ''' The argument order differs from the other short overloads: here Method comes before the
        ''' parameters.
        ''' </summary>
        Public Function StandardError(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, ByVal Stats As DistributionMOD.BasicStats) As Double Implements DistributionMOD.IDistribution.StandardError
            StandardError = StandardError(T, Method, Me.Par(Method), Stats)
        End Function
        ''' <summary>
        ''' Unlike the other evaluators, this function writes StatusSER for every method, MOM
        ''' included. It checks the parameters before it checks T.
        ''' </summary>
        Public Function StandardError(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, ByVal Parameters() As Double, ByVal Stats As DistributionMOD.BasicStats) As Double Implements DistributionMOD.IDistribution.StandardError
            Dim IsValid As Boolean = True
            If Not VerifyParameters(Parameters) Then
                StandardError = -1 : Me.StatusSER(Method) = False
                Exit Function
            End If
            If T <= 1 Then
                StandardError = -1 : Me.StatusSER(Method) = False
                Exit Function
            End If


            Try

                Dim Znor As GammaBeta.Normaldist = New GammaBeta.Normaldist(0, 1)
                Dim mu, sigma2, gamma, z, xt As Double
                Dim ALFA As Double = Parameters(1)
                Dim BETA As Double = Parameters(2)
                Dim GAMA As Double = Parameters(3)
                Dim n As Integer = Stats.n
                mu = GAMA + (ALFA * BETA) 'media
                sigma2 = BETA * ALFA ^ 2  'var
                gamma = 2 / Math.Sqrt(BETA) 'coeficiente de sesgo
                Dim k, k2, k3, k4, k5 As Double
                ' All three methods share the same k, which is the standard-normal quantile of the
                ' non-exceedance probability 1 − 1/T. The check above ensures T > 1.
                k = Znor.invcdf(1 - 1 / T)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        k2 = (k ^ 2 - 1) / 6
                        k3 = 2 * (k ^ 3 - 6 * k) / 216
                        k4 = (k ^ 2 - 1) / 216
                        k5 = k / 1296
                        z = k + k2 * gamma + k3 * gamma ^ 2 - k4 * gamma ^ 3 + k5 * gamma ^ 4 + (4.286694101508916E-05) * gamma ^ 5
                        ' dK is the term-by-term derivative of z with respect to gamma, so each
                        ' coefficient gains its power of gamma as a factor: 2·k3·gamma,
                        ' 3·k4·gamma² and so on.
                        Dim dK As Double = k2 + k3 * 2 * gamma - k4 * 3 * gamma ^ 2 + k5 * 4 * gamma ^ 3 + (4.286694101508916E-05) * 5 * gamma ^ 4
                        Dim a11 As Double = 1
                        Dim a12 As Double = gamma * z
                        Dim a22 As Double = (1 + 0.75 * gamma ^ 2) * (z ^ 2 / 2)
                        Dim a23 As Double = 3 * dK * z * (gamma + 0.25 * gamma ^ 3)
                        Dim a33 As Double = 3 * dK ^ 2 * (2 + 3 * gamma ^ 2 + (5 / 8) * gamma ^ 4)
                        ' FAC collects the variance terms in log space. VAR = sigma2·FAC/n, so the
                        ' standard error falls with √n: quadrupling n halves SIGMA.
                        Dim FAC As Double = a11 + a12 + a22 + a23 + a33
                        Dim xi As Double = Math.Exp(mu + z * Math.Sqrt(sigma2))
                        Dim VAR As Double = sigma2 * FAC / n
                        Dim SIGMA As Double = Math.Sqrt(VAR)
                        ' The log-space spread SIGMA is turned into distances above and below the
                        ' quantile in data units, and the two are averaged. Example: xi = 100 and
                        ' SIGMA = 0.1 give dupper ≈ 10.517 and dlower ≈ 9.516, so xt ≈ 10.017.
                        Dim dupper As Double = xi * (Math.Exp(SIGMA) - 1)
                        Dim dlower As Double = -xi * (Math.Exp(-SIGMA) - 1)
                        xt = (dlower + dupper) / 2
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        ' This Return leaves the function straight from inside the Select, so
                        ' StatusSER for MML is never updated. PerformCalc therefore stores −1 as
                        ' every MML standard error whenever the MML parameters are valid.
                        Return -1

                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        Dim c1 As Double = (BETA + 2)
                        ' A is an asymptotic trigamma series evaluated at BETA + 2. Adding
                        ' 1/(BETA+1)² and 1/BETA² steps it back two units, which gives the
                        ' trigamma value at BETA.
                        Dim A As Double = 1 / c1 + 1 / (2 * (c1 ^ 2)) + 1 / (6 * (c1 ^ 3)) - 1 / (30 * (c1 ^ 5)) + 1 / (42 * (c1 ^ 7)) - 1 / (30 * (c1 ^ 9)) + 1 / ((BETA + 1) ^ 2) + 1 / (BETA ^ 2)
                        Dim F1 As Double = (BETA - 2) * ALFA ^ 4
                        Dim Psi As Double = (2 * A - (2 * BETA - 3) / (BETA - 1) ^ 2)
                        Dim Fac As Double = Psi / F1
                        ' These are the entries of a symmetric parameter covariance, each scaled
                        ' by 1/n. Several of them divide by BETA − 2 and BETA − 1, so the
                        ' expressions hold for BETA > 2.
                        Dim Var11 As Double = 1 / (n * ALFA ^ 2 * Fac) * (A / (BETA - 2) - 1 / (BETA - 1) ^ 2)
                        Dim Var22 As Double = 2 / (n * Fac * (BETA - 2) * ALFA ^ 4)
                        Dim Var33 As Double = (BETA * A - 1) / (n * Fac * ALFA ^ 2)
                        Dim Var12 As Double = -1 / (n * Fac * ALFA ^ 3) * (1 / (BETA - 2) - 1 / (BETA - 1))
                        Dim Var13 As Double = 1 / (n * Fac * ALFA ^ 2) * (1 / (BETA - 1) - A)
                        Dim Var23 As Double = -1 / (n * Fac * ALFA ^ 3) * (BETA / (BETA - 1) - 1)
                        Dim K_ As Double = (BETA ^ (1 / 3)) - 1 / (9 * BETA ^ (2 / 3)) + k / (3 * BETA ^ (1 / 6))    ' A13      
                        ' dc_dgama is the derivative of K_ with respect to BETA, taken term by
                        ' term. For example, the derivative of BETA^(1/3) is 1/(3·BETA^(2/3)), and
                        ' the derivative of k/(3·BETA^(1/6)) is −k/(18·BETA^(7/6)).
                        Dim dc_dgama As Double = 1 / (3 * BETA ^ (2 / 3)) + 2 / (27 * BETA ^ (5 / 3)) - k / (18 * BETA ^ (7 / 6)) 'A18

                        ' mu is reused here. It now holds the quantile in data units, exp(ALFA·K_³
                        ' + GAMA), and replaces the log-space mean set earlier.
                        mu = Math.Exp(ALFA * K_ ^ 3 + GAMA)
                        ' These three values are the gradient of the exponent ALFA·K_³ + GAMA with
                        ' respect to ALFA, BETA and GAMA. SD is gradientᵀ·covariance·gradient,
                        ' with each off-diagonal product counted twice.
                        Dim dmu_dalfa As Double = K_ ^ 3
                        Dim dmu_dbeta As Double = 3 * ALFA * K_ ^ 2 * dc_dgama
                        Dim dmu_dgama As Double = 1
                        Dim SD As Double = Math.Sqrt(
                                            Var11 * dmu_dalfa ^ 2 +
                                            Var22 * dmu_dbeta ^ 2 +
                                            Var33 * dmu_dgama ^ 2 +
                                            2 * dmu_dalfa * dmu_dbeta * Var12 +
                                            2 * dmu_dalfa * dmu_dgama * Var13 +
                                            2 * dmu_dbeta * dmu_dgama * Var23)
                        ' The spread is turned back into data units and averaged exactly as in the
                        ' MOM branch.
                        Dim dupper As Double = mu * (Math.Exp(SD) - 1)
                        Dim dlower As Double = -mu * (Math.Exp(-SD) - 1)
                        xt = (dlower + dupper) / 2
                End Select

                ' Only the MOM and MMV branches reach this line.
                Me.StatusSER(Method) = IsValid And Me.StatusSER(Method)
                Return xt
            Catch ex As Exception
                StandardError = -1 : Me.StatusSER(Method) = False
                Exit Function
            End Try
        End Function
        ''' <summary>
        ''' Parameters must be estimated first, because every later block reads Par and is gated by
        ''' StatusPAR. Method rows are always 1 = MOM, 2 = MMV and 3 = MML across all three result
        ''' arrays.
        ''' </summary>
        Public Sub PerformCalc(ByVal st As DistributionMOD.BasicStats) Implements DistributionMOD.IDistribution.PerformCalc

            ' The loops below start at 1, so element 0 of NotableRP is never used.
            Dim jmaxRP As Integer = Globals.NotableRP.GetUpperBound(0)
            Dim i, j As Integer
            Dim prob, pValue, StatTest As Double
            Dim NumInt As Integer
            Dim NumIntMethod As Histograma.Histograma.NumIntMeth
            Dim iChi As Integer
            Dim n As Integer = st.n
            Dim Plotpos As Globals.PlotPosition

            'calcula los parametros
            CalculateParameters(st)

            'calcula los cuantiles y los errores estandar de VTs
            ReDim _NotableQuantiles(3, 2, jmaxRP)

            ' The ReDim above fills the new array with zeros. A method whose parameters failed
            ' therefore leaves zeros in its row, not −1. Example: NotableRP(i) = 100 gives prob =
            ' 0.99.
            For i = 1 To jmaxRP
                prob = 1 - 1.0# / Globals.NotableRP(i)

                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                    _NotableQuantiles(1, 1, i) = Me.QUA(prob, DistributionMOD.IDistribution.EstimationMethod.MOM)
                    _NotableQuantiles(1, 2, i) = Me.StandardError(Globals.NotableRP(i), DistributionMOD.IDistribution.EstimationMethod.MOM, st)
                End If
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                    _NotableQuantiles(2, 1, i) = Me.QUA(prob, DistributionMOD.IDistribution.EstimationMethod.MMV)
                    _NotableQuantiles(2, 2, i) = Me.StandardError(Globals.NotableRP(i), DistributionMOD.IDistribution.EstimationMethod.MMV, st)
                End If
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                    _NotableQuantiles(3, 1, i) = Me.QUA(prob, DistributionMOD.IDistribution.EstimationMethod.MML)
                    _NotableQuantiles(3, 2, i) = Me.StandardError(Globals.NotableRP(i), DistributionMOD.IDistribution.EstimationMethod.MML, st)
                End If
            Next

            'calcula cuantiles Observados
            ReDim _ObservedQuantiles(3, 10, n)

            ' Ranks run from 1 to n to match the 1-based data arrays.
            For i = 1 To n
                For j = 0 To 4
                    ' The values 0 to 4 are cast to PlotPosition, giving the five plotting
                    ' positions that fill columns 1–5 and 6–10.
                    Plotpos = CType(j, Globals.PlotPosition)
                    ' prob is 1 minus the empirical probability of rank i, and 1/(1 − prob)
                    ' recovers its return period. For example, 0.05 gives prob = 0.95 and T = 20.
                    prob = 1 - Globals.EmpiricalProbability(Plotpos, i, n)
                    If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                        ' Column j + 1 holds the quantile and j + 6 its standard error, for each
                        ' of the five plotting positions.
                        _ObservedQuantiles(1, j + 1, i) = Me.QUA(prob, DistributionMOD.IDistribution.EstimationMethod.MOM)
                        _ObservedQuantiles(1, j + 6, i) = Me.StandardError(1 / (1 - prob), DistributionMOD.IDistribution.EstimationMethod.MOM, st)
                    End If
                    If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                        _ObservedQuantiles(2, j + 1, i) = Me.QUA(prob, DistributionMOD.IDistribution.EstimationMethod.MMV)
                        _ObservedQuantiles(2, j + 6, i) = Me.StandardError(1 / (1 - prob), DistributionMOD.IDistribution.EstimationMethod.MMV, st)
                    End If
                    If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                        _ObservedQuantiles(3, j + 1, i) = Me.QUA(prob, DistributionMOD.IDistribution.EstimationMethod.MML)
                        _ObservedQuantiles(3, j + 6, i) = Me.StandardError(1 / (1 - prob), DistributionMOD.IDistribution.EstimationMethod.MML, st)
                    End If
                Next
            Next

            'bondad de ajuste
            For iChi = 1 To 5
                ' Row iChi holds the result for the binning picked by Case iChi.
                Select Case iChi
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


                'metodo momentos
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                    Try
                        ' The goodness-of-fit tests read prj.myStats.Data rather than the st
                        ' argument. This instance and the method are passed in as well.
                        StatTests.ChiSquared(NumIntMethod, prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MOM, pValue, StatTest, NumInt)
                        ' Column 3 holds the statistic, 4 the p-value and 5 the number of classes;
                        ' −1 marks a skipped or failed test.
                        _GoodnessOfFit(iChi, 1, 3) = StatTest : _GoodnessOfFit(iChi, 1, 4) = pValue : _GoodnessOfFit(iChi, 1, 5) = NumInt
                    Catch ex As Exception
                        _GoodnessOfFit(iChi, 1, 3) = -1 : _GoodnessOfFit(iChi, 1, 4) = -1 : _GoodnessOfFit(iChi, 1, 5) = -1
                        'resetea los valores
                    End Try
                Else
                    ' Invalid parameters produce the same −1 triple as an exception does, so a
                    ' skipped test and a failed test cannot be told apart.
                    _GoodnessOfFit(iChi, 1, 3) = -1 : _GoodnessOfFit(iChi, 1, 4) = -1 : _GoodnessOfFit(iChi, 1, 5) = -1
                End If
                'maxima verosimilitud
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                    Try
                        StatTests.ChiSquared(NumIntMethod, prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MMV, pValue, StatTest, NumInt)
                        _GoodnessOfFit(iChi, 2, 3) = StatTest : _GoodnessOfFit(iChi, 2, 4) = pValue : _GoodnessOfFit(iChi, 2, 5) = NumInt
                    Catch ex As Exception
                        _GoodnessOfFit(iChi, 2, 3) = -1 : _GoodnessOfFit(iChi, 2, 4) = -1 : _GoodnessOfFit(iChi, 2, 5) = -1
                    End Try
                Else
                    _GoodnessOfFit(iChi, 2, 3) = -1 : _GoodnessOfFit(iChi, 2, 4) = -1 : _GoodnessOfFit(iChi, 2, 5) = -1
                End If

                'metodo momentos lineales
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                    Try
                        StatTests.ChiSquared(NumIntMethod, prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MML, pValue, StatTest, NumInt)
                        _GoodnessOfFit(iChi, 3, 3) = StatTest : _GoodnessOfFit(iChi, 3, 4) = pValue : _GoodnessOfFit(iChi, 3, 5) = NumInt
                    Catch ex As Exception
                        _GoodnessOfFit(iChi, 3, 3) = -1 : _GoodnessOfFit(iChi, 3, 4) = -1 : _GoodnessOfFit(iChi, 3, 5) = -1
                    End Try
                Else
                    _GoodnessOfFit(iChi, 3, 3) = -1 : _GoodnessOfFit(iChi, 3, 4) = -1 : _GoodnessOfFit(iChi, 3, 5) = -1
                End If

            Next

            'bondad de ajuste kolmogorov smirnov
            'metodo momentos
            If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                Try
                    ' This test has no binning choice, so its result is written once, into row 1
                    ' columns 1–2, next to the chi-squared columns.
                    StatTests.KolmogorovSmirnov(prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MOM, pValue, StatTest)
                    _GoodnessOfFit(1, 1, 1) = StatTest : _GoodnessOfFit(1, 1, 2) = pValue
                Catch ex As Exception
                    _GoodnessOfFit(1, 1, 1) = -1 : _GoodnessOfFit(1, 1, 2) = -1
                End Try
            Else
                _GoodnessOfFit(1, 1, 1) = -1 : _GoodnessOfFit(1, 1, 2) = -1
            End If
            'maxima verosimilitud
            If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                Try
                    StatTests.KolmogorovSmirnov(prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MMV, pValue, StatTest)
                    _GoodnessOfFit(1, 2, 1) = StatTest : _GoodnessOfFit(1, 2, 2) = pValue
                Catch ex As Exception
                    _GoodnessOfFit(1, 2, 1) = -1 : _GoodnessOfFit(1, 2, 2) = -1
                End Try
            Else
                _GoodnessOfFit(1, 2, 1) = -1 : _GoodnessOfFit(1, 2, 2) = -1
            End If

            'metodo momentos lineales
            If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                Try
                    StatTests.KolmogorovSmirnov(prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MML, pValue, StatTest)
                    _GoodnessOfFit(1, 3, 1) = StatTest : _GoodnessOfFit(1, 3, 2) = pValue
                Catch ex As Exception
                    _GoodnessOfFit(1, 3, 1) = -1 : _GoodnessOfFit(1, 3, 2) = -1
                End Try
            Else
                _GoodnessOfFit(1, 3, 1) = -1 : _GoodnessOfFit(1, 3, 2) = -1
            End If

        End Sub
        ''' <summary>
        ''' Reads elements 1..NumPar, so the array needs an upper bound of at least 3. Besides
        ''' finiteness, only ALFA has a sign rule, since BETA and GAMA may be any finite value.
        ''' Example: (−1, −1, −1) returns False and (0.1, 5, 2) returns True.
        ''' </summary>
        Private Function VerifyParameters(ByVal par() As Double) As Boolean
            Dim i As Integer

            For i = 1 To NumPar

                If Double.IsNaN(par(i)) Or Double.IsInfinity(par(i)) Then Return False

            Next

            If par(1) <= 0 Then Return False
            Return True

        End Function
        ''' <summary>
        ''' Works from the raw moments of the untransformed data. It uses the identity E[X^r] =
        ''' exp(r·GAMA)·(1 − r·ALFA)^(−BETA) for ln X = GAMA + ALFA·G, where G is gamma with shape
        ''' BETA, which holds only while r·ALFA &lt; 1.
        ''' </summary>
        Private Sub CalculateParametersMOM(ByVal Stats As DistributionMOD.BasicStats)
            Dim n As Integer = Stats.n
            Dim i1 As Integer
            Dim mu, VAR, std1, cv, g As Double
            Dim xMay, m3, m2, m1, tt, zz, FF, ALFA13, ALFA23 As Double

            Dim b As Double = Math.Sqrt(n * (n - 1)) / (n - 2)
            Dim alfa3 As Double = 1 + 8.5 / n
            Dim gama As Double = n / (n - 1)

            m1 = 0 : m2 = 0 : m3 = 0
            ' Data is read from index 1 to n, adding up x, x² and x³.
            For i1 = 1 To n
                m1 += Stats.Data(i1)
                m2 += Stats.Data(i1) ^ 2
                m3 += Stats.Data(i1) ^ 3
            Next

            ' Despite their names, mu, VAR and std1 hold the first, second and third raw moments,
            ' the means of x, x² and x³.
            mu = m1 / n
            VAR = m2 / n
            std1 = m3 / n
            cv = m1 / n
            g = m2 / n - (m1 / n) ^ 2
            m3 = m3 / n + 2 * cv ^ 3 - 3 * cv * m2 / n
            g = m3 / g ^ (1.5)

            ' GAMA and BETA cancel in this ratio, so tt depends on ALFA alone, and the branches
            ' below invert it. For example, tt = 3.25 gives zz = 4 and xMay ≈ 7.5266.
            tt = (Math.Log(std1) - 3 * Math.Log(mu)) / (Math.Log(VAR) - 2 * Math.Log(mu))
            zz = 1 / (tt - 3)

            ' The case tt ≤ 3 reaches NoSolution, and so does tt > 6. So does NaN, which a
            ' non-positive moment's log produces, because every comparison is then false and
            ' control falls past End If into Init_NP1.
            If tt <= 3 Then
                GoTo Init_NP1
            ElseIf tt <= 3.5 Then
                'Punto de inicio basado en 0.5 <= P3 <= 2.0
                xMay = -0.47157 + 1.99955 * zz
                GoTo Init_NP2
            ElseIf tt <= 6 Then
                'Punto de inicial basado en el valor de P3
                xMay = -0.23019 + 1.65262 * zz + 0.20911 * zz ^ 2 - 0.04557 * zz ^ 3
                GoTo Init_NP2
            End If
Init_NP1:
            GoTo NoSolution

Init_NP2:
            'Realization approximate calculations by using the Muto method
            FF = 1 / (xMay + 3)
            ALFA13 = Math.Log(1 - FF)
            ALFA23 = Math.Log(1 - 2 * FF)
            ' From the moment identity, ln m2 − 2·ln m1 = BETA·(2·ln(1−ALFA) − ln(1−2·ALFA)), so
            ' cv is BETA, and ln m1 + BETA·ln(1−ALFA) recovers GAMA. ALFA23 needs 2·FF < 1, that
            ' is xMay > −1.
            cv = (Math.Log(VAR) - 2 * Math.Log(mu)) / (2 * ALFA13 - ALFA23)
            g = Math.Log(mu) + cv * ALFA13

            ' cv and g are stored as BETA and GAMA, in ALFA, BETA, GAMA order.
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(1) = FF
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(2) = cv
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(3) = g
            Exit Sub

NoSolution:
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(1) = -1
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(2) = -1
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(3) = -1
            Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) = False
        End Sub
        ''' <summary>
        ''' Fits the parameters from statistics of ln X, computed by a new BasicStats built on the
        ''' logged data, using its l1, l2 and tau3.
        ''' </summary>
        Private Sub CalculateParametersMML(ByVal Stats0 As DistributionMOD.BasicStats)
            Dim lnData(Stats0.n) As Double
            Dim Stats As DistributionMOD.BasicStats
            Dim ALFA, beta, GAMA As Double
            Dim sigma3 As Double, TAU2, TAU3, A0, A2, A4, EPS1, CTE1, CTE2, CTE3 As Double
            Dim ANP1, GNP1, ANP2, GAMMA2, ABS3 As Double
            Dim i As Integer

            ' Each data value must be positive: Math.Log returns negative infinity for 0 and NaN
            ' for negative input instead of throwing.
            For i = 1 To Stats0.n
                lnData(i) = Math.Log(Stats0.Data(i))
            Next
            Stats = New DistributionMOD.BasicStats(lnData)
            EPS1 = 0.000001
            'Valors de las constantes utilizadas en la aproximacion a la funcion gamma
            A0 = 0.2906 : A2 = 0.1882 : A4 = 0.0442 : CTE1 = 0.36067 : CTE2 = -0.59567
            CTE3 = 0.25361 : ANP1 = -2.78861 : ANP2 = 2.56096 : GNP1 = -0.77045
            ' The shape is taken from the size of tau3 alone, and tau3's sign is applied to ALFA
            ' further down.
            TAU2 = 9.424778 : TAU3 = 1.7724539 : ABS3 = System.Math.Abs(Stats.tau3)

            'chequear si existe solucion unica variables estáticas

            If Stats.l2 <= 0 Or ABS3 >= 1 Then
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(1) = -1
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(2) = -1
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(3) = -1
                Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) = False
                Exit Sub
            End If


            ' Two rational approximations split at |tau3| = 1/3. Example: |tau3| = 0.5 gives
            ' sigma3 = 0.5 and beta ≈ 0.0631/0.1496 ≈ 0.4218.
            If ABS3 >= 1 / 3 Then
                'calculos aproximados para utilizar el metodo MacLaurin's
                sigma3 = 1 - ABS3
                beta = sigma3 * (CTE1 + sigma3 * (CTE2 + sigma3 * CTE3)) / (1 + sigma3 * (ANP1 + sigma3 * (ANP2 + sigma3 * GNP1)))
            Else
                ' Example: |tau3| = 0.2 gives sigma3 ≈ 0.3770 and beta ≈ 1.1096/0.4061 ≈ 2.732, so
                ' a smaller skew gives a larger shape.
                sigma3 = TAU2 * ABS3 * ABS3
                beta = (1 + A0 * sigma3) / (sigma3 * (1 + sigma3 * (A2 + sigma3 * A4)))
            End If

            'calculos aproximados para las primeras tres variables estadísticas
            'al menos se pide que igual las tres primeras variables estadísticas

            GAMMA2 = Math.Exp(GammaBeta.gammln(beta) - (GammaBeta.gammln(beta + 0.5)))

            ALFA = (TAU3 * Stats.l2 * GAMMA2)
            ' ALFA takes tau3's sign. A negative tau3 therefore gives a negative ALFA, which
            ' VerifyParameters rejects. If tau3 = 0, Math.Sign returns 0, and beta is already
            ' infinite because sigma3 is 0.
            ALFA = Math.Sign(Stats.tau3) * Math.Abs(ALFA)
            ' GAMA is chosen so that ALFA·BETA + GAMA equals l1, the same mean formula QUA uses.
            GAMA = Stats.l1 - ALFA * beta

            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(1) = ALFA
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(2) = beta
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(3) = GAMA
        End Sub
        ''' <summary>
        ''' Runs Newton–Raphson on EPS1, a lower bound on ln X, recomputing every sum at each step.
        ''' It succeeds once a step moves less than 1e−8 of the new value, and gives up with the −1
        ''' sentinels after 250 iterations.
        ''' </summary>
        Private Sub CalculateParametersMMV(ByVal Stats As DistributionMOD.BasicStats)


            Dim LowerMark As Double = Double.PositiveInfinity ' Marca Inferior
            Dim n As Integer = Stats.n
            Dim y(n) As Double
            Dim i As Integer
            Dim sum1 As Double
            Dim sum2 As Double
            Dim sum3 As Double
            Dim sum12 As Double
            Dim c2 As Double
            Dim alfa As Double
            Dim beta As Double
            Dim gama As Double
            Dim xsi As Double
            Dim dl_dc As Double
            Dim A As Double
            Dim dA_dc As Double
            Dim campo As Double
            Dim Z1 As Double
            Dim Z2 As Double
            Dim Z3 As Double
            Dim B As Double
            Dim iter As Integer = 0
            Dim EPS1, dxsi As Double

            'Calcula el limite inferior
            For i = 1 To n
                ' The smallest log value bounds where EPS1 can start, because each y − EPS1 is
                ' both divided by and logged below.
                y(i) = Math.Log(Stats.Data(i))
                LowerMark = Math.Min(y(i), LowerMark)
            Next i

            ' For a positive minimum, 0.99 times it lies below every y, so each y − EPS1 is
            ' positive at the start. For example, a minimum of 2 gives EPS1 = 1.98.
            EPS1 = 0.99 * LowerMark
            Do
                'Iteration
                iter += 1
                'Calcula Estadisticos
                sum1 = 0
                sum2 = 0
                sum3 = 0
                sum12 = 0
                c2 = 0
                ' The sums are over d = y − EPS1: Σ1/d, Σd, Σln d and Σ1/d².
                For i = 1 To n
                    sum1 = sum1 + 1 / (y(i) - EPS1)
                    sum2 = sum2 + (y(i) - EPS1)
                    sum3 = sum3 + Math.Log(y(i) - EPS1)
                    sum12 = sum12 + 1 / (y(i) - EPS1) ^ 2
                Next i

                'Parametros
                c2 = 1 / (1 - n ^ 2 / (sum2 * sum1))
                alfa = sum2 / (n * c2)
                beta = (c2 + 2)
                ' This is an asymptotic digamma series at beta = c2 + 2. Subtracting 1/(c2+1) and
                ' 1/c2 steps it back to the digamma value at c2.
                gama = Math.Log(beta) - (1 / (2 * beta)) _
                - (1 / (12 * beta ^ 2)) + (1 / (120 * beta ^ 4)) _
                - (1 / (252 * beta ^ 6)) - (1 / (c2 + 1)) - (1 / c2)
                ' xsi is the quantity that the Newton step below drives to zero.
                xsi = -n * gama + sum3 - n * Math.Log(alfa)

                'Funcion de verosimilitud
                dl_dc = 1 / beta + 1 / (2 * beta ^ 2) + 1 / (6 * beta ^ 3) - 1 / (30 * beta ^ 5) + 1 / (42 * beta ^ 7) - 1 / (30 * beta ^ 9) + _
                1 / (c2 + 1) ^ 2 + 1 / c2 ^ 2
                A = sum1 - n ^ 2 / sum2
                dA_dc = sum1
                B = (sum2 / n) - n / sum1
                Z2 = sum12
                Z3 = sum12 - n ^ 3 / sum2 ^ 2
                campo = -1 + n * sum12 / sum1 ^ 2

                Z1 = ((A * Z2 - dA_dc * Z3) / A ^ 2)
                ' Z1 serves as the slope of xsi with respect to EPS1 in the Newton step.
                Z1 = -n * dl_dc * Z1 - sum1 - n * campo / B

                'Newton-Raphson
                dxsi = EPS1 - xsi / Z1
                ' xsi is reused here as the convergence tolerance, 1e−8 of the proposed EPS1.
                xsi = Math.Abs(0.00000001 * dxsi)
                ' The loop stops when the proposed EPS1 differs from the current one by less than
                ' that tolerance.
                If Math.Abs(dxsi - EPS1) < xsi Then Exit Do 'convergido
                ' The 250-iteration cap stops a loop that oscillates or diverges. It writes the
                ' same −1 sentinels that the other estimators use.
                If iter >= 250 Then
                    'no se consigue encontrar la solución
                    Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(1) = -1
                    Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(2) = -1
                    Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(3) = -1
                    Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) = False
                    Exit Sub
                End If
                ' The new EPS1 is accepted only after both exit checks have failed.
                EPS1 = dxsi
            Loop

            'Actualiza parámetros
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(1) = alfa
            ' alfa and c2 come from the sums at the last EPS1, which differs from the stored dxsi
            ' by less than the tolerance. c2 is stored as BETA, not beta = c2 + 2, and dxsi is
            ' stored as GAMA.
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(2) = c2
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(3) = dxsi

        End Sub

    End Class

End Module
