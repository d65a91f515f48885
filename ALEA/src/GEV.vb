' Fits a three-parameter generalized extreme value distribution to one sample in three ways: by
' moments (MOM), by closed formulas in the L-moments l1, l2 and tau3 (MML), and by iterative
' likelihood maximization (MMV). It then evaluates density, distribution, quantile, frequency
' factor and quantile standard error under any of the three. Parameter arrays hold the shape at
' index 1, the scale at 2 and the location at 3. PerformCalc estimates first and only then fills
' the quantile, standard-error and goodness-of-fit arrays, because those read the stored
' parameters and the covariance that the likelihood fit leaves in MLE_VCOV. Per-estimator status
' flags record failures along the way.
Imports System.Math
Module dist_GEV

    ''' <summary>
    ''' Holds the three parameter sets and every result derived from them, so an instance serves one
    ''' sample at a time; each PerformCalc call overwrites all result arrays.
    ''' </summary>
    Public Class GEV
        Implements DistributionMOD.IDistribution

#Region "Declarations"
        ''' <summary>
        ''' The constructor resizes these to indices 0 to 3. Index 1 is the shape k, 2 the scale and
        ''' 3 the location, as CDF, PDF and QUA read them, and index 0 is not used. A failed
        ''' estimate stores -1 in indices 1 to 3.
        ''' </summary>
        Private _ParMOM() As Double = New Double(0) {}
        Private _ParMML() As Double = New Double(0) {}
        Private _ParMMV() As Double = New Double(0) {}
        ''' <summary>
        ''' There is one flag per result kind and estimator, and the constructor sets every one
        ''' True. Failures clear them, and a success never sets one back to True. StatusPAR is the
        ''' exception: CalculateParameters reassigns it after each estimation.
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
        ''' Indexed as (row, method, value). Rows 1 to 5 hold the chi-squared results for the
        ''' interval methods chosen in PerformCalc, and row 1 also holds Kolmogorov-Smirnov. Methods
        ''' are 1 MOM, 2 MMV and 3 MML. Values 1 and 2 are the K-S statistic and p-value; values 3
        ''' to 5 are the chi-squared statistic, p-value and number of classes. -1 means not
        ''' available.
        ''' </summary>
        Private _GoodnessOfFit(5, 3, 5) As Double
        ''' <summary>
        ''' Packed symmetric covariance of the likelihood estimates, filled by MLEGEV at indices 1
        ''' to 6 in the order (location, location), (location, scale), (scale, scale), (location,
        ''' shape), (scale, shape), (shape, shape). StandardError reads it for MMV, so it reflects
        ''' the last CalculateParametersMMV call. It is left all zero when MLEGEV did not converge.
        ''' </summary>
        Private MLE_VCOV(6) As Double
        ''' <summary>
        ''' Upper-case GUID string set once in the constructor, so each instance gets its own.
        ''' </summary>
        Private _id As String
        ''' <summary>
        ''' Indexed as (estimator, value, return period): estimator 1 MOM, 2 MMV, 3 MML; value 1 is
        ''' the quantile and 2 its standard error. The initial size is a placeholder that
        ''' PerformCalc replaces.
        ''' </summary>
        Private _NotableQuantiles(3, 2, 0) As Double
        ''' <summary>
        ''' Indexed as (estimator, column, observation): columns 1 to 5 hold the quantile at each of
        ''' five plotting positions and columns 6 to 10 the matching standard errors. PerformCalc
        ''' resizes it to the sample size.
        ''' </summary>
        Private _ObservedQuantiles(3, 10, 0) As Double
#End Region

#Region "Properties"

#Region "Distribution Identification"

        Public ReadOnly Property ID() As String Implements DistributionMOD.IDistribution.ID
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property Name() As String Implements DistributionMOD.IDistribution.Name
            Get
                Return "Generalized extreme value"
            End Get
        End Property

#End Region

#Region "Parameters"
        ''' <summary>
        ''' Also sets the parameter array size in the constructor and bounds the finiteness check in
        ''' VerifyParameters.
        ''' </summary>
        Public ReadOnly Property NumPar() As Integer Implements DistributionMOD.IDistribution.NumPar
            Get
                Return 3
            End Get
        End Property

        ''' <summary>
        ''' The getter hands out the stored array itself, so callers that index into it, as the
        ''' estimation routines do with Me.Par(Method)(1), write straight into the field. A Method
        ''' outside the three cases returns Nothing.
        ''' </summary>
        Public Property Par(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As System.Array Implements DistributionMOD.IDistribution.Par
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
        ''' Index 0 is empty so that the names line up with the parameter indices 1 to 3 used
        ''' throughout the class.
        ''' </summary>
        Public ReadOnly Property ParName(Optional ByVal IsGreek As Boolean = False) As System.Array Implements DistributionMOD.IDistribution.ParName
            Get
                Dim res1(3) As String
                Dim res2(3) As String
                res1(0) = ""
                res1(1) = "Kappa"
                res1(2) = "Alpha"
                res1(3) = "Beta"

                res2(0) = ""
                res2(1) = "k"
                res2(2) = "a"
                res2(3) = "b"

                If IsGreek Then Return res2 Else Return res1

            End Get
        End Property

        ''' <summary>
        ''' CalculateParameters overwrites these flags from VerifyParameters after every estimation,
        ''' so a value set here lasts only until the next estimation. A Method outside the three
        ''' cases reads as False.
        ''' </summary>
        Public Property StatusPAR(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusPAR
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        StatusPAR = _StatusParMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        StatusPAR = _StatusParMMV
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        StatusPAR = _StatusParMML
                End Select
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        _StatusParMOM = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        _StatusParMMV = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        _StatusParMML = value
                End Select

            End Set
        End Property

#End Region

#Region "Estimation Error"

        ''' <summary>
        ''' Unlike the PDF, CDF, QUA and FRF flags, this one is also cleared for MOM, because
        ''' StandardError updates it for every estimator.
        ''' </summary>
        Public Property StatusSER(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusSER
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        StatusSER = _StatusSERMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        StatusSER = _StatusSERMMV
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        StatusSER = _StatusSERMML
                End Select
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        _StatusSERMOM = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        _StatusSERMMV = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        _StatusSERMML = value
                End Select
            End Set

        End Property

#End Region

#Region "Distribution Functions"

        ''' <summary>
        ''' Within this class only the MML and MMV flags of PDF, CDF, QUA and FRF are ever cleared;
        ''' the MOM ones change only through these setters.
        ''' </summary>
        Public Property StatusPDF(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusPDF
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        StatusPDF = _StatusPDFMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        StatusPDF = _StatusPDFMMV
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        StatusPDF = _StatusPDFMML
                End Select
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        _StatusPDFMOM = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        _StatusPDFMMV = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        _StatusPDFMML = value
                End Select
            End Set
        End Property

        Public Property StatusCDF(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusCDF
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        StatusCDF = _StatusCDFMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        StatusCDF = _StatusCDFMMV
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        StatusCDF = _StatusCDFMML
                End Select
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        _StatusCDFMOM = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        _StatusCDFMMV = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        _StatusCDFMML = value
                End Select
            End Set

        End Property

        Public Property StatusQUA(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusQUA
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        StatusQUA = _StatusQUAMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        StatusQUA = _StatusQUAMMV
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        StatusQUA = _StatusQUAMML
                End Select
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        _StatusQUAMOM = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        _StatusQUAMMV = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        _StatusQUAMML = value
                End Select
            End Set

        End Property

        Public Property StatusFRF(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusFRF
            Get
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        StatusFRF = _StatusFRFMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        StatusFRF = _StatusFRFMMV
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        StatusFRF = _StatusFRFMML
                End Select
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        _StatusFRFMOM = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        _StatusFRFMMV = value
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        _StatusFRFMML = value
                End Select
            End Set

        End Property

#End Region

        Public ReadOnly Property Type() As DistributionMOD.IDistribution.TypeDist Implements DistributionMOD.IDistribution.Type
            Get
                Type = DistributionMOD.IDistribution.TypeDist.GEV
            End Get
        End Property

        ''' <summary>
        ''' Returns the live array, so its shape and contents follow the last PerformCalc call.
        ''' </summary>
        Public ReadOnly Property NotableQuantiles() As Array Implements DistributionMOD.IDistribution.NotableQuantiles
            Get
                NotableQuantiles = _NotableQuantiles
            End Get
        End Property

        Public ReadOnly Property ObservedQuantiles() As Array Implements DistributionMOD.IDistribution.ObservedQuantiles
            Get
                ObservedQuantiles = _ObservedQuantiles
            End Get
        End Property

        Public ReadOnly Property GoodnessOfFit() As Array Implements DistributionMOD.IDistribution.GoodnessOfFit
            Get
                Return _GoodnessOfFit
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Sizes each parameter array with ReDim to the upper bound NumPar, giving indices 0 to 3.
        ''' Every status flag starts True, so a flag turns False only through a recorded failure.
        ''' </summary>
        Public Sub New()

            ReDim Me._ParMOM(NumPar)
            ReDim Me._ParMML(NumPar)
            ReDim Me._ParMMV(NumPar)

            'StatusParametros
            Me._StatusParMOM = True
            Me._StatusParMMV = True
            Me._StatusParMML = True

            Me._StatusCDFMML = True
            Me._StatusCDFMMV = True
            Me._StatusCDFMOM = True

            Me._StatusFRFMML = True
            Me._StatusFRFMMV = True
            Me._StatusFRFMOM = True

            Me._StatusPDFMML = True
            Me._StatusPDFMMV = True
            Me._StatusPDFMOM = True

            Me._StatusQUAMML = True
            Me._StatusQUAMMV = True
            Me._StatusQUAMOM = True

            Me._StatusSERMML = True
            Me._StatusSERMMV = True
            Me._StatusSERMOM = True

            Me._id = System.Guid.NewGuid().ToString().ToUpper()

        End Sub

        ''' <summary>
        ''' Runs the three estimators in turn, then sets each StatusPAR from VerifyParameters,
        ''' replacing any False the MML or MMV routines set themselves. A failed estimator stores -1
        ''' as the scale, so VerifyParameters still reports it as failed. CalculateParametersMMV
        ''' also refreshes MLE_VCOV here.
        ''' </summary>
        Private Sub CalculateParameters(ByVal Stats As DistributionMOD.BasicStats) Implements DistributionMOD.IDistribution.CalculateParameters

            CalculateParametersMOM(Stats)
            CalculateParametersMML(Stats)
            CalculateParametersMMV(Stats)

            Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) = VerifyParameters(Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM))
            Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) = VerifyParameters(Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV))
            Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) = VerifyParameters(Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML))

        End Sub

#Region "Distribution Functions"

        ''' <summary>
        ''' Uses the stored parameters for Method and passes Method on, so that estimator's flag can
        ''' be updated.
        ''' </summary>
        Public Function CDF(ByVal x As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.CDF
            CDF = CDF(x, Me.Par(Method), Method)
        End Function

        ''' <summary>
        ''' Evaluates F(x) = exp(-y^(1/k)) with y = 1 - k(x - location)/scale, or the Gumbel form
        ''' exp(-exp(-T)) when k is exactly 0. Returns -1 for parameters that VerifyParameters
        ''' rejects or on an exception. Example: k = 0.1, scale 1, location 0 and x = 0 give T = 0,
        ''' y = 1 and F = exp(-1) = 0.368.
        ''' </summary>
        Public Function CDF(ByVal x As Double, ByVal Parameters() As Double, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As System.Double Implements DistributionMOD.IDistribution.CDF
            ' Points with y at or below this are treated as outside the support, which also keeps
            ' Log away from zero and negative arguments.
            Const epsilon As Double = 0.000000000000001
            Dim Alpha, xi, k, y, T As Double
            Dim IsValid As Boolean = True

            ' Rejected parameters return -1 without evaluating; only MML and MMV record the
            ' failure in StatusCDF.
            If Not VerifyParameters(Parameters) Then
                CDF = -1
                If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                    Me.StatusCDF(Method) = False
                End If
            Else
                Try
                    xi = Parameters(2)
                    Alpha = Parameters(3)
                    k = Parameters(1)
                    T = (x - Alpha) / xi
                    If k = 0 Then
                        CDF = Exp(-Exp(-T))
                    Else
                        y = 1 - k * T
                        ' Rewriting T as -ln(y)/k turns the general case into the same double
                        ' exponential as the Gumbel branch.
                        If y > epsilon Then
                            T = -Math.Log(y) / k
                            CDF = Math.Exp(-Math.Exp(-T))
                        Else
                            ' Outside the support. With k < 0 the point lies at or below the lower
                            ' bound location + scale/k, so F is 0; with k > 0 it lies at or above
                            ' the upper bound, so F is 1. Example: k = 0.1, scale 1, location 0
                            ' and x = 10 give y = 0, hence F = 1.
                            If k < 0 Then
                                CDF = 0
                            End If
                            If k > 0 Then
                                CDF = 1
                            End If
                        End If
                    End If

                    ' Flags are not updated for MOM, nor for callers of this overload that omit
                    ' Method, since it defaults to MOM. IsValid is always True, so a success leaves
                    ' the flag as it was.
                    If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                        Me.StatusCDF(Method) = IsValid And Me.StatusCDF(Method)
                    End If


                    Return CDF
                Catch ex As Exception
                    CDF = -1
                    If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then Me.StatusCDF(Method) = False
                    Exit Function
                End Try
            End If

        End Function

        Public Function PDF(ByVal x As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.PDF
            PDF = PDF(x, Me.Par(Method), Method)
        End Function

        ''' <summary>
        ''' Density f(x) = exp(-(1 - k)T - exp(-T))/scale with T = -ln(y)/k, reducing to the Gumbel
        ''' density exp(-T - exp(-T))/scale when k is 0. Points outside the support get 0, so -1
        ''' signals only rejected parameters or an exception. Example: k = 0, scale 1, location 0
        ''' and x = 0 give exp(-1) = 0.368.
        ''' </summary>
        Public Function PDF(ByVal x As Double, ByVal Parameters() As Double, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As System.Double Implements DistributionMOD.IDistribution.PDF
            Const epsilon As Double = 0.000000000000001
            Dim Alpha, xi, k, y, T As Double
            Dim IsValid As Boolean = True

            If Not VerifyParameters(Parameters) Then
                PDF = -1
                If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                    Me.StatusPDF(Method) = False
                End If
            Else
                Try
                    xi = Parameters(2)
                    Alpha = Parameters(3)
                    k = Parameters(1)
                    T = (x - Alpha) / xi
                    If k = 0 Then
                        PDF = Exp(-T - Exp(-T)) / xi
                    Else
                        y = 1 - k * T
                        If y > epsilon Then
                            T = -Math.Log(y) / k
                            PDF = Math.Exp(-T * (1.0 - k) - Math.Exp(-T)) / xi
                        Else
                            PDF = 0
                        End If
                    End If
                    If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                        Me.StatusPDF(Method) = IsValid And Me.StatusPDF(Method)
                    End If

                    Return PDF
                Catch ex As Exception
                    PDF = -1
                    If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                        Me.StatusPDF(Method) = False
                    End If
                    Exit Function
                End Try
            End If
        End Function

        Public Function QUA(ByVal prob As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.QUA
            QUA = QUA(prob, Me.Par(Method), Method)
        End Function

        ''' <summary>
        ''' Inverts the distribution. The Gumbel reduced variate yk = -ln(-ln p) becomes (1 -
        ''' exp(-k*yk))/k when k is not 0, and the quantile is location + scale*yk. Example: p =
        ''' 0.99 gives yk = 4.600; with k = 0.1, scale 1 and location 0 the quantile is (1 -
        ''' 0.6313)/0.1 = 3.687, and with k = 0 it is 4.600.
        ''' </summary>
        Public Function QUA(ByVal prob As Double, ByVal Parameters() As Double, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As System.Double Implements DistributionMOD.IDistribution.QUA
            Dim Alpha, xi, k, yk As Double
            Dim IsValid As Boolean = True

            If Not VerifyParameters(Parameters) Then
                QUA = -1
                If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then Me.StatusQUA(Method) = False
            Else
                Try
                    xi = Parameters(2)
                    Alpha = Parameters(3)
                    k = Parameters(1)
                    If xi <= 0 Then
1000:                   QUA = -1
                        If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then Me.StatusQUA(Method) = False
                    Else
                        ' Probabilities 0 and 1 have a finite quantile only at a finite end of the
                        ' support: p = 0 with k < 0 and p = 1 with k > 0 both give location +
                        ' scale/k. Any other p outside the open interval (0, 1) returns -1 and
                        ' clears the flag for MML and MMV.
                        If (prob <= 0.0 Or prob >= 1.0) Then
10:                         If (prob = 0.0 And k < 0.0) Or (prob = 1.0 And k > 0.0) Then
20:                             If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then Me.StatusQUA(Method) = IsValid And Me.StatusQUA(Method)

                                QUA = Alpha + xi / k
                            Else
                                QUA = -1
                                If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then Me.StatusQUA(Method) = False
                            End If
                        Else
                            ' This is the reduced variate of the Gumbel distribution, which the k
                            ' = 0 case uses unchanged.
                            yk = -Math.Log(-Math.Log(prob))
                            If k <> 0 Then
                                ' exp(-k*yk) equals (-ln p)^k, the same term that FrequencyFactor
                                ' and StandardError write as aux^k or tildeY^k.
                                yk = (1 - Math.Exp(-k * yk)) / k
                            End If

                            If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then Me.StatusQUA(Method) = IsValid And Me.StatusQUA(Method)

                            QUA = Alpha + xi * yk
                        End If
                    End If
                Catch ex As Exception
                    QUA = -1
                    If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then Me.StatusQUA(Method) = False
                    Exit Function
                End Try
            End If
        End Function

#End Region

#Region "FrequencyFactor"

        Public Function FrequencyFactor(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, ByVal Stats As DistributionMOD.BasicStats) As System.Double Implements DistributionMOD.IDistribution.FrequencyFactor
            FrequencyFactor = FrequencyFactor(T, Me.Par(Method), Stats, Method)
        End Function

        ''' <summary>
        ''' Returns the standardized quantile K = (x_T - mean)/sd for return period T, built from r1
        ''' = Gamma(1 + k) and r2 = Gamma(1 + 2k); location and scale cancel, so only the shape is
        ''' read. T must exceed 1. Example: T = 100 and k = 0.1 give aux = 0.01005, aux^k = 0.6313,
        ''' r1 = 0.9514, r2 = 0.9182, sd2 = 0.0131 and K = 0.3201/0.1145 = 2.80.
        ''' </summary>
        Public Function FrequencyFactor(ByVal T As Double, ByVal Parameters() As Double, ByVal Stats As DistributionMOD.BasicStats, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As System.Double Implements DistributionMOD.IDistribution.FrequencyFactor
            Dim k, signo, r1, r2, sd2, aux As Double
            Dim IsValid As Boolean = True

            If T <= 1 Then
                FrequencyFactor = -1
                If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                    Me.StatusFRF(Method) = False
                End If
            Else
                If Not VerifyParameters(Parameters) Then
                    FrequencyFactor = -1
                    If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                        Me.StatusFRF(Method) = False
                    End If
                Else
                    Try
                        k = Parameters(1)
                        ' The standard deviation carries |k| and the quantile offset carries k, so
                        ' their ratio leaves only sign(k), which replaces a division by k.
                        signo = Math.Sign(k)
                        r1 = gr(1, k)
                        r2 = gr(2, k)
                        sd2 = r2 - r1 * r1
                        ' Equals -ln p with p = 1 - 1/T, the non-exceedance probability of the
                        ' return period. T <= 1 is rejected above because it would make p zero or
                        ' negative.
                        aux = -Math.Log(1 - 1 / T)

                        If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then
                            Me.StatusFRF(Method) = IsValid And Me.StatusFRF(Method)
                        End If

                        Return signo * (r1 - aux ^ k) / sd2 ^ 0.5
                    Catch ex As Exception
                        FrequencyFactor = -1
                        If Method <> DistributionMOD.IDistribution.EstimationMethod.MOM Then Me.StatusFRF(Method) = False
                        Exit Function
                    End Try
                End If
            End If
        End Function

#End Region

#Region "Standard Error"

        Public Function StandardError(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, ByVal Stats As DistributionMOD.BasicStats) As System.Double Implements DistributionMOD.IDistribution.StandardError
            StandardError = StandardError(T, Method, Me.Par(Method), Stats)
        End Function

        ''' <summary>
        ''' Standard error of the T-year quantile, with its own formula per estimator. MOM uses a
        ''' closed expression in the standardized moments of the fitted shape; MML interpolates a
        ''' coefficient table and MMV reads MLE_VCOV, both propagated by the delta method. Returns
        ''' -1 and clears StatusSER for rejected parameters, T &lt;= 1, a shape outside the method's
        ''' range, or an exception.
        ''' </summary>
        Public Function StandardError(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, ByVal Parameters() As Double, ByVal Stats As DistributionMOD.BasicStats) As Double Implements DistributionMOD.IDistribution.StandardError
            Dim k, xi, signo, q, aux As Double
            Dim Varm2 As Double
            Dim IsValid As Boolean = True
            If Not VerifyParameters(Parameters) Then
                StandardError = -1
                Me.StatusSER(Method) = False
                Exit Function
            End If

            If T <= 1 Then
                StandardError = -1
                Me.StatusSER(Method) = False
                Exit Function
            End If

            Try
                k = Parameters(1)
                xi = Parameters(2)


                signo = Math.Sign(k)


                ' Each estimator has its own variance formula; a Method outside the three cases
                ' leaves Varm2 at 0.
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        Dim m1, m2, m3 As Double
                        Dim m4, m5, m6 As Double

                        ' m6 needs Gamma(1 + 6k), whose argument reaches zero at k = -1/6, so
                        ' shapes below that are refused.
                        If k < -1 / 6 Then
                            StandardError = -1
                            Me.StatusSER(Method) = False
                            Exit Function
                        End If

                        ' m_r = Gamma(1 + r*k) are the raw moment factors of the reduced variable.
                        ' Combined below, they give the variance factor y2 and the standardized
                        ' third to sixth central moments y3 to y6.
                        m1 = gr(1, k)
                        m2 = gr(2, k)
                        m3 = gr(3, k)

                        m4 = gr(4, k)
                        m5 = gr(5, k)
                        m6 = gr(6, k)

                        Dim dm1, dm2, dm3 As Double
                        ' dr(r, k) omits the factor r of the true derivative r*Gamma(1 +
                        ' rk)*digamma(1 + rk), so the expressions below supply it, for example
                        ' -3*dm3 and 6*m1*dm2 in dy3.
                        dm1 = dr(1, k)
                        dm2 = dr(2, k)
                        dm3 = dr(3, k)


                        Dim y2, y3, y4, y5, y6 As Double
                        Dim dy2, dy3 As Double
                        Dim tildeY As Double

                        y2 = m2 - m1 * m1

                        ' This is the skewness of the fitted distribution, the same signed
                        ' expression FuncNewton matches against the sample skewness. The odd
                        ' moment y5 is sign-adjusted the same way.
                        y3 = signo * (-m3 + 3 * m1 * m2 - 2 * m1 * m1 * m1) / y2 ^ 1.5
                        y4 = (m4 - 4 * m1 * m3 + 6 * m2 * m1 * m1 - 3 * m1 ^ 4) / y2 ^ 2
                        y5 = (-m5 + 5 * m4 * m1 - 10 * m3 * m1 * m1 + 10 * m2 * m1 ^ 3 - 4 * m1 ^ 5) / y2 ^ 2.5
                        y5 = signo * y5
                        y6 = (m6 - 6 * m5 * m1 + 15 * m4 * m1 * m1 - 20 * m3 * m1 ^ 3 + 15 * m2 * m1 ^ 4 - 5 * m1 ^ 6) / y2 ^ 3

                        ' Derivative of the skewness with respect to k by the quotient rule on the
                        ' numerator and y2^1.5; FuncNewton computes the same derivative for its
                        ' Newton steps.
                        dy3 = (-3 * dm3 + 3 * dm1 * m2 + 6 * m1 * dm2 - 6 * m1 * m1 * dm1) / y2 ^ 1.5
                        dy3 = dy3 - _
                            1.5 * (-m3 + 3 * m1 * m2 - 2 * m1 * m1 * m1) * (2 * dm2 - 2 * m1 * dm1) / y2 ^ 2.5
                        dy3 = signo * dy3


                        ' tildeY = -ln(1 - 1/T). tildeY^k drives the quantile, and logtildeY
                        ' enters its derivative with respect to k.
                        tildeY = -Math.Log(1 - 1 / T)

                        Dim logtildeY As Double
                        logtildeY = Math.Log(tildeY)
                        ' dy2 is the derivative of the frequency factor aux with respect to k. By
                        ' the chain rule, q = dy2/dy3 turns it into the rate of change of the
                        ' frequency factor with respect to skewness.
                        dy2 = (dm1 - tildeY ^ k * logtildeY) / y2 ^ 0.5 - _
                                0.5 * ((m1 - tildeY ^ k) * (2 * dm2 - 2 * m1 * dm1) / y2 ^ 1.5)
                        dy2 = dy2 * signo

                        q = dy2 / dy3

                        ' aux is the frequency factor that FrequencyFactor returns for this T and
                        ' k.
                        aux = signo * (m1 - tildeY ^ k) / y2 ^ 0.5

                        ' Dimensionless variance factor built from the frequency factor, skewness,
                        ' kurtosis and the fifth and sixth standardized moments. The q terms carry
                        ' the effect of k being set from the skewness.
                        Varm2 = 1 + _
                                aux * y3 + _
                        aux * aux * (y4 - 1) / 4 + _
                        q * (2 * y4 - 3 * y3 * y3 - 6 + _
                            aux * (y5 - 6 * y3 * y4 / 4 - 10 * y3 / 4)) + _
                        q * q * (y6 - 3 * y5 * y3 - 6 * y4 - 9 * y3 * y3 * y4 / 4 + 35 * y3 * y3 / 4 + 9)

                        ' Multiplying by the sample variance over N converts the factor to the
                        ' quantile variance in data units.
                        Varm2 = Varm2 * Stats.VAR / Stats.N

                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        Dim kappa(9) As Double
                        Dim coef_VarT(6, 9) As Double
                        Dim rel_VarT(6, 9) As Double


                        ' The table below covers k from -0.4 to 0.4 in steps of 0.1. A k outside it
                        ' is rejected here.
                        If k > 0.4 Or k < -0.4 Then
                            StandardError = -1
                            Me.StatusSER(Method) = False
                            Exit Function
                        End If

                        ' Nodes of the table: column c of coef_VarT belongs to kappa(c). Rows 1 to
                        ' 6 are the six entries of the scaled parameter covariance, mapped to
                        ' Var_mml below.
                        kappa(1) = -0.4
                        kappa(2) = -0.3
                        kappa(3) = -0.2
                        kappa(4) = -0.1
                        kappa(5) = 0.0
                        kappa(6) = 0.1
                        kappa(7) = 0.2
                        kappa(8) = 0.3
                        kappa(9) = 0.4

                        coef_VarT(1, 1) = 1.6637
                        coef_VarT(1, 2) = 1.4153
                        coef_VarT(1, 3) = 1.3322
                        coef_VarT(1, 4) = 1.2915
                        coef_VarT(1, 5) = 1.2686
                        coef_VarT(1, 6) = 1.2551
                        coef_VarT(1, 7) = 1.2474
                        coef_VarT(1, 8) = 1.2438
                        coef_VarT(1, 9) = 1.2433

                        coef_VarT(2, 1) = 1.3355
                        coef_VarT(2, 2) = 0.8912
                        coef_VarT(2, 3) = 0.6727
                        coef_VarT(2, 4) = 0.5104
                        coef_VarT(2, 5) = 0.3704
                        coef_VarT(2, 6) = 0.2411
                        coef_VarT(2, 7) = 0.1177
                        coef_VarT(2, 8) = -0.0023
                        coef_VarT(2, 9) = -0.1205

                        coef_VarT(3, 1) = 1.1405
                        coef_VarT(3, 2) = 0.564
                        coef_VarT(3, 3) = 0.3926
                        coef_VarT(3, 4) = 0.3245
                        coef_VarT(3, 5) = 0.2992
                        coef_VarT(3, 6) = 0.2966
                        coef_VarT(3, 7) = 0.3081
                        coef_VarT(3, 8) = 0.3297
                        coef_VarT(3, 9) = 0.3592

                        coef_VarT(4, 1) = 1.8461
                        coef_VarT(4, 2) = 1.2574
                        coef_VarT(4, 3) = 1.0013
                        coef_VarT(4, 4) = 0.844
                        coef_VarT(4, 5) = 0.739
                        coef_VarT(4, 6) = 0.6708
                        coef_VarT(4, 7) = 0.633
                        coef_VarT(4, 8) = 0.6223
                        coef_VarT(4, 9) = 0.6368

                        coef_VarT(5, 1) = 1.1628
                        coef_VarT(5, 2) = 0.4442
                        coef_VarT(5, 3) = 0.2697
                        coef_VarT(5, 4) = 0.224
                        coef_VarT(5, 5) = 0.2247
                        coef_VarT(5, 6) = 0.2447
                        coef_VarT(5, 7) = 0.2728
                        coef_VarT(5, 8) = 0.3033
                        coef_VarT(5, 9) = 0.3329

                        coef_VarT(6, 1) = 2.9092
                        coef_VarT(6, 2) = 1.409
                        coef_VarT(6, 3) = 0.9139
                        coef_VarT(6, 4) = 0.6815
                        coef_VarT(6, 5) = 0.5633
                        coef_VarT(6, 6) = 0.5103
                        coef_VarT(6, 7) = 0.5021
                        coef_VarT(6, 8) = 0.5294
                        coef_VarT(6, 9) = 0.588


                        Dim i As Integer

                        ' Linear interpolation in k between the bracketing nodes kappa(i) and
                        ' kappa(i + 1). Exit For leaves i on the bracket so that rel_VarT(., i)
                        ' can be read after the loop, and the range check above guarantees a
                        ' bracket. Example: k = 0.15 gives i = 6, and row 1 becomes 1.2551 +
                        ' (1.2474 - 1.2551)*0.05/0.1 = 1.2512.
                        For i = 1 To 8
                            If k >= kappa(i) And k <= kappa(i + 1) Then
                                rel_VarT(1, i) = ((coef_VarT(1, i + 1) - coef_VarT(1, i)) * (k - kappa(i)) / _
                                        (kappa(i + 1) - kappa(i))) + coef_VarT(1, i)
                                rel_VarT(2, i) = ((coef_VarT(2, i + 1) - coef_VarT(2, i)) * (k - kappa(i)) / _
                                        (kappa(i + 1) - kappa(i))) + coef_VarT(2, i)
                                rel_VarT(3, i) = ((coef_VarT(3, i + 1) - coef_VarT(3, i)) * (k - kappa(i)) / _
                                        (kappa(i + 1) - kappa(i))) + coef_VarT(3, i)
                                rel_VarT(4, i) = ((coef_VarT(4, i + 1) - coef_VarT(4, i)) * (k - kappa(i)) / _
                                        (kappa(i + 1) - kappa(i))) + coef_VarT(4, i)
                                rel_VarT(5, i) = ((coef_VarT(5, i + 1) - coef_VarT(5, i)) * (k - kappa(i)) / _
                                        (kappa(i + 1) - kappa(i))) + coef_VarT(5, i)
                                rel_VarT(6, i) = ((coef_VarT(6, i + 1) - coef_VarT(6, i)) * (k - kappa(i)) / _
                                        (kappa(i + 1) - kappa(i))) + coef_VarT(6, i)
                                Exit For
                            End If
                        Next

                        Dim tildeY As Double
                        Dim mldU As Double
                        Dim Var_mml(6) As Double
                        Dim dcd_k, dcd_psi, dcd_mi As Double

                        ' Entries that pair two of location and scale are scaled by scale^2/N,
                        ' those pairing one of them with the shape by scale/N, and the shape
                        ' variance by 1/N.
                        mldU = xi * xi / Stats.N

                        ' Var_mml follows the packed order of MLE_VCOV: in the sum below, index 1
                        ' pairs with the location derivative, 3 with the scale derivative and 6
                        ' with the shape derivative, while 2, 4 and 5 are cross terms. This is why
                        ' row 4 supplies index 3 and row 3 supplies index 4.
                        Var_mml(1) = rel_VarT(1, i) * mldU 'var_k
                        Var_mml(2) = rel_VarT(2, i) * mldU 'cov_k,psi
                        Var_mml(3) = rel_VarT(4, i) * mldU ' var_psi
                        Var_mml(4) = rel_VarT(3, i) * xi / Stats.N
                        Var_mml(5) = rel_VarT(5, i) * xi / Stats.N
                        Var_mml(6) = rel_VarT(6, i) / Stats.N


                        ' Partial derivatives of the quantile location + scale*(1 - tildeY^k)/k
                        ' with respect to location (dcd_mi), scale (dcd_psi) and k (dcd_k).
                        tildeY = -Math.Log(1 - 1 / T)
                        dcd_mi = 1
                        dcd_psi = (1 / k) * (1.0 - tildeY ^ k)
                        dcd_k = (-xi / (k * k)) * (1 - tildeY ^ k) - xi / k * (tildeY ^ k * Math.Log(tildeY))


                        ' Delta method: the quantile variance is g'Vg for the gradient g and the
                        ' symmetric covariance V, with each off-diagonal entry counted twice.
                        Varm2 = dcd_mi ^ 2 * Var_mml(1) + _
                                 dcd_psi ^ 2 * Var_mml(3) + _
                                 dcd_k ^ 2 * Var_mml(6) + _
                                 2 * dcd_mi * dcd_psi * Var_mml(2) + _
                                 2 * dcd_mi * dcd_k * Var_mml(4) + _
                                 2 * dcd_psi * dcd_k * Var_mml(5)

                    ' Applies the same gradient as the MML branch to the covariance MLEGEV left in
                    ' MLE_VCOV. If MLEGEV did not converge, MLE_VCOV is all zero and Varm2 comes
                    ' out 0.
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV

                        Dim tildeY As Double
                        Dim dcd_k, dcd_psi, dcd_mi As Double

                        tildeY = -Math.Log(1 - 1 / T)
                        dcd_mi = 1
                        dcd_psi = (1 / k) * (1 - tildeY ^ k)
                        dcd_k = (-xi / (k * k)) * (1 - tildeY ^ k) - xi / k * (tildeY ^ k * Math.Log(tildeY))


                        Varm2 = dcd_mi ^ 2 * MLE_VCOV(1) + _
                                 dcd_psi ^ 2 * MLE_VCOV(3) + _
                                 dcd_k ^ 2 * MLE_VCOV(6) + _
                                 2 * dcd_mi * dcd_psi * MLE_VCOV(2) + _
                                 2 * dcd_mi * dcd_k * MLE_VCOV(4) + _
                                 2 * dcd_psi * dcd_k * MLE_VCOV(5)

                End Select

                ' IsValid is always True, so a success leaves the flag unchanged and an earlier
                ' failure stays recorded.
                Me.StatusSER(Method) = IsValid And Me.StatusSER(Method)
                StandardError = Math.Sqrt(Varm2)

            Catch ex As Exception
                StandardError = -1
                Me.StatusSER(Method) = False
                Exit Function
            End Try
        End Function

#End Region

#Region "Goodness of Fit"

        ''' <summary>
        ''' Runs the full analysis for one sample. Estimation comes first because QUA, StandardError
        ''' and the tests read the stored parameters and MLE_VCOV. Nothing is computed for an
        ''' estimator whose StatusPAR is False: its quantile entries stay 0 after ReDim, and its
        ''' goodness-of-fit entries are set to -1.
        ''' </summary>
        Public Sub PerformCalc(ByVal st As DistributionMOD.BasicStats) Implements DistributionMOD.IDistribution.PerformCalc
            ' Globals.NotableRP is read from index 1, so its index 0 is skipped.
            Dim nRP As Integer = Globals.NotableRP.GetUpperBound(0)
            Dim n As Integer = st.N
            Me.CalculateParameters(st)
            ' ReDim without Preserve also resets every entry to 0.
            ReDim _NotableQuantiles(3, 2, nRP)
            Dim i, j As Integer
            Dim prob As Double
            Dim StatTest, pValue As Double
            Dim NumInt As Integer

            For i = 1 To nRP
                ' Non-exceedance probability of the return period; for example T = 100 gives 0.99.
                prob = 1 - 1 / Globals.NotableRP(i)
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                    _NotableQuantiles(1, 1, i) = QUA(prob, DistributionMOD.IDistribution.EstimationMethod.MOM)
                    _NotableQuantiles(1, 2, i) = StandardError(Globals.NotableRP(i), DistributionMOD.IDistribution.EstimationMethod.MOM, st)
                End If
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                    _NotableQuantiles(2, 1, i) = QUA(prob, DistributionMOD.IDistribution.EstimationMethod.MMV)
                    _NotableQuantiles(2, 2, i) = StandardError(Globals.NotableRP(i), DistributionMOD.IDistribution.EstimationMethod.MMV, st)
                End If
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                    _NotableQuantiles(3, 1, i) = QUA(prob, DistributionMOD.IDistribution.EstimationMethod.MML)
                    _NotableQuantiles(3, 2, i) = StandardError(Globals.NotableRP(i), DistributionMOD.IDistribution.EstimationMethod.MML, st)
                End If
            Next

            ' The third index runs over observations 1 to n, and index 0 stays 0.
            ReDim _ObservedQuantiles(3, 10, n)
            For i = 1 To n
                For j = 0 To 4
                    ' Each plotting position j = 0 to 4 gives a probability for rank i. The code
                    ' treats that probability as exceedance, so prob is its complement and 1/(1 -
                    ' prob) is the matching return period for StandardError. For example, 0.1
                    ' gives prob 0.9 and T = 10.
                    prob = 1 - Globals.EmpiricalProbability(CType(j, Globals.PlotPosition), i, n)
                    If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                        _ObservedQuantiles(1, j + 1, i) = QUA(prob, DistributionMOD.IDistribution.EstimationMethod.MOM)
                        _ObservedQuantiles(1, j + 6, i) = StandardError(1 / (1 - prob), DistributionMOD.IDistribution.EstimationMethod.MOM, st)
                    End If
                    If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                        _ObservedQuantiles(2, j + 1, i) = QUA(prob, DistributionMOD.IDistribution.EstimationMethod.MMV)
                        _ObservedQuantiles(2, j + 6, i) = StandardError(1 / (1 - prob), DistributionMOD.IDistribution.EstimationMethod.MMV, st)
                    End If
                    If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                        _ObservedQuantiles(3, j + 1, i) = QUA(prob, DistributionMOD.IDistribution.EstimationMethod.MML)
                        _ObservedQuantiles(3, j + 6, i) = StandardError(1 / (1 - prob), DistributionMOD.IDistribution.EstimationMethod.MML, st)
                    End If
                Next
            Next

            ' Rows 1 to 5 of _GoodnessOfFit correspond, in order, to the Sturges, Scott, Freedman,
            ' Knuth and Shimazaki-Shinomoto class counts.
            Dim meth As Histograma.Histograma.NumIntMeth
            For i = 1 To 5
                Select Case i
                    Case 1
                        meth = Histograma.Histograma.NumIntMeth.Sturges
                    Case 2
                        meth = Histograma.Histograma.NumIntMeth.Scott
                    Case 3
                        meth = Histograma.Histograma.NumIntMeth.Freedman
                    Case 4
                        meth = Histograma.Histograma.NumIntMeth.Knuth
                    Case 5
                        meth = Histograma.Histograma.NumIntMeth.Shimazaki_Shinomoto
                End Select

                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                    Try
                        ' The tests read the sample from Globals.prj.myStats.Data, not from st, so
                        ' the two must describe the same data. pValue, StatTest and NumInt are
                        ' written by the call, and an exception stores -1 in all three slots.
                        StatTests.ChiSquared(meth, Globals.prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MOM, pValue, StatTest, NumInt)
                        _GoodnessOfFit(i, 1, 3) = StatTest
                        _GoodnessOfFit(i, 1, 4) = pValue
                        _GoodnessOfFit(i, 1, 5) = NumInt
                    Catch ex As Exception
                        _GoodnessOfFit(i, 1, 3) = -1
                        _GoodnessOfFit(i, 1, 4) = -1
                        _GoodnessOfFit(i, 1, 5) = -1
                    End Try
                Else
                    _GoodnessOfFit(i, 1, 3) = -1
                    _GoodnessOfFit(i, 1, 4) = -1
                    _GoodnessOfFit(i, 1, 5) = -1
                End If

                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                    Try
                        StatTests.ChiSquared(meth, Globals.prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MMV, pValue, StatTest, NumInt)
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

                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                    Try
                        StatTests.ChiSquared(meth, Globals.prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MML, pValue, StatTest, NumInt)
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

            ' Kolmogorov-Smirnov does not depend on the class count, so it runs once per estimator
            ' and is stored in row 1 only.
            If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                Try
                    StatTests.KolmogorovSmirnov(Globals.prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MOM, pValue, StatTest)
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

            If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                Try
                    StatTests.KolmogorovSmirnov(Globals.prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MMV, pValue, StatTest)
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

            If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                Try
                    StatTests.KolmogorovSmirnov(Globals.prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MML, pValue, StatTest)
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

        ''' <summary>
        ''' Accepts a parameter array when indices 1 to NumPar are finite and the scale at index 2
        ''' is positive; index 0 is not checked. Every failing estimator writes -1 into all three
        ''' slots, so its scale fails here.
        ''' </summary>
        Private Function VerifyParameters(ByVal par() As Double) As Boolean

            Dim i As Integer

            For i = 1 To NumPar

                If Double.IsNaN(par(i)) Then Return False
                If Double.IsInfinity(par(i)) Then Return False

            Next

            If par(2) <= 0 Then Return False


            Return True

        End Function

#Region "Parameter Estimation"

        ''' <summary>
        ''' Moment fit: Newton-Raphson finds the shape k whose theoretical skewness equals the
        ''' sample skewness Stats.CS. The scale then follows from the sample variance and the
        ''' location from the sample mean. Any exception stores -1 in all three slots.
        ''' </summary>
        Private Sub CalculateParametersMOM(ByVal Stats As DistributionMOD.BasicStats)
            'Metodo de los momentos
            Dim sgn As Boolean = False 'Variable para controlar el cambio de signo en el Newton-Raphson
            Dim its As Integer = 0 ' iteraciones en el Newton-Raphson

            Dim FuncionNewtom As Double
            Dim DerivadaNewton As Double

            Dim k As Double 'parámetro de forma
            Dim Dif_X_k As Double 'incrmento entre iteraciones en Newton-Raphson
            Dim bet As Double
            Dim psi As Double

            Dim Gevp_skewness As Double

            Gevp_skewness = Stats.CS

            Try

                'Obtención de k 
                its = 0

                ' Polynomial starting values for k are chosen by the range of the skewness. A
                ' skewness in no range, such as exactly 1.14 or -2, or outside the open interval
                ' (-10, 10), leaves k at its default 0 as the start.
                If Gevp_skewness < 10 And Gevp_skewness > 1.14 Then
                    k = 0.2858221 - 0.357983 * Gevp_skewness + 0.116659 * Gevp_skewness ^ 2 - 0.022725 * Gevp_skewness ^ 3 + 0.002604 * Gevp_skewness ^ 4 - 0.000161 * Gevp_skewness ^ 5 + 0.000004 * Gevp_skewness ^ 6
                ElseIf Gevp_skewness > -2 And Gevp_skewness < 1.14 Then
                    k = 0.277648 - 0.322016 * Gevp_skewness + 0.060278 * Gevp_skewness ^ 2 + 0.016759 * Gevp_skewness ^ 3 - 0.005873 * Gevp_skewness ^ 4 - 0.00244 * Gevp_skewness ^ 5 - 0.00005 * Gevp_skewness ^ 6
                ElseIf Gevp_skewness > -10 And Gevp_skewness < -2 Then
                    k = -0.50405 - 0.00861 * Gevp_skewness + 0.015497 * Gevp_skewness ^ 2 + 0.005613 * Gevp_skewness ^ 3 + 0.00087 * Gevp_skewness ^ 4 + 0.000065 * Gevp_skewness ^ 5
                End If


                Do While sgn = False

                    Call FuncNewton(Gevp_skewness, k, FuncionNewtom, DerivadaNewton)
                    Dif_X_k = -FuncionNewtom / DerivadaNewton
                    k = k + Dif_X_k

                    its = its + 1

                    ' And binds tighter than Or, so the loop ends when both the step and the
                    ' residual fall below 1e-6, or after 1000 iterations whether or not it
                    ' converged. This routine records no failure itself in the second case.
                    If (System.Math.Abs(Dif_X_k) < 0.000001) And _
                            (System.Math.Abs(FuncionNewtom) < 0.000001) Or _
                           (its > 1000) Then

                        sgn = True


                    End If
                Loop

                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(1) = k
                ' The GEV variance is scale^2*(Gamma(1 + 2k) - Gamma(1 + k)^2)/k^2, solved here
                ' for the scale. bet and psi first hold the two gamma terms and are then reused.
                bet = Math.Exp(GammaBeta.gammln(1 + 2 * k))
                psi = Math.Pow(Math.Exp(GammaBeta.gammln(1 + k)), 2)
                bet = Math.Sqrt(Stats.VAR * k * k / (bet - psi))


                'Obtención de beta 
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(2) = bet
                ' The mean is location + scale*(1 - Gamma(1 + k))/k, so once the scale is known
                ' the location follows from the sample mean.
                psi = Math.Exp(GammaBeta.gammln(1 + k))

                'Obtención de Psi 
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(3) = Stats.Mean - (bet / k) * (1 - psi)

            Catch ex As Exception

                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(1) = -1
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(2) = -1
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(3) = -1

            End Try
        End Sub

        ''' <summary>
        ''' L-moment fit from l1, l2 and the L-skewness tau3. Rational approximations give k
        ''' directly, and Newton iteration refines it only when tau3 is below -0.8. Scale and
        ''' location then follow in closed form. Example: k = 0.1, l1 = 100 and l2 = 10 give scale =
        ''' 10*0.1/(0.9514*0.0670) = 15.70 and location = 100 - 15.70*0.4865 = 92.36.
        ''' </summary>
        Private Sub CalculateParametersMML(ByVal Stats As DistributionMOD.BasicStats)
            ' Parámetros para el algoritmo de Newton
            Const e1 As Double = 0.00001
            Const e2 As Double = 0.000001
            Const IT_MAX As Integer = 20

            Const FALSE_LIMIT As Double = -0.8
            Const EULERS_CONST As Double = 0.57721566
            Const LN2 As Double = 0.69314718
            Const LN3 As Double = 1.0986123

            Dim betaValue As Double, piValue As Double, kParm As Double
            Dim tmpKParm As Double
            Dim eta As Double, tildeY As Double, TAO3 As Double
            Dim cap_G As Double, xx As Double, ex As Double, ai As Double, ui As Double
            Dim A0 As Double
            Dim its As Integer
            Const A1 As Double = 0.2837753 '0.2837753
            Const A2 As Double = -1.21096399 '-1.21096399
            Const A3 As Double = -2.50728214 '-2.50728214
            Const A4 As Double = -1.13455566 '-1.13455566
            Const A5 As Double = -0.07138022 '-0.07138022

            Const B1 As Double = 2.06189696 '2.06189696
            Const B2 As Double = 1.31912239 '1.31912239
            Const B3 As Double = 0.25077104 '0.25077104

            Const C1 As Double = 1.59921491 '1.59921491
            Const C2 As Double = -0.48832213 '-0.48832213
            Const C3 As Double = 0.01573152 '0.01573152

            Const D1 As Double = -0.64363929 '-0.64363929
            Const D2 As Double = 0.08985247 '0.08985247


            TAO3 = Stats.tau3

            ' Only |tau3| < 1 and a positive l2 are accepted; anything else stores -1 in all
            ' slots.
            If Stats.l2 <= 0 Or Math.Abs(TAO3) >= 1 Then
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(1) = -1
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(2) = -1
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(3) = -1
                Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) = False
                Exit Sub
            Else
                If TAO3 <= 0 Then
                    ' Rational approximation of k for non-positive tau3. It is used as is down to
                    ' tau3 = -0.8 (FALSE_LIMIT); below that it only seeds the Newton loop after
                    ' the If block.
                    kParm = (A1 + TAO3 * (A2 + TAO3 * (A3 + TAO3 * (A4 + TAO3 * A5)))) / _
                            (1 + TAO3 * (B1 + TAO3 * (B2 + TAO3 * B3)))

                    If TAO3 >= FALSE_LIMIT Then
                        cap_G = Math.Exp(GammaBeta.gammln(1 + kParm))

                        ' Inverts l2 = scale*(1 - 2^-k)*Gamma(1 + k)/k for the scale and l1 =
                        ' location + scale*(1 - Gamma(1 + k))/k for the location.
                        betaValue = (Stats.l2 * kParm) / (cap_G * (1 - 2 ^ (-1 * kParm)))
                        piValue = Stats.l1 - (betaValue * (1 - cap_G) / kParm)
                        Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(1) = kParm
                        Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(2) = betaValue
                        Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(3) = piValue

                        Exit Sub
                    End If
                Else
                    ui = 1.0 - TAO3

                    ' Rational approximation in 1 - tau3 for positive tau3; every path of this
                    ' branch returns without Newton refinement.
                    kParm = (-1 + ui * (C1 + ui * (C2 + ui * C3))) / (1 + ui * (D1 + ui * D2))

                    ' A k near 0 switches to the Gumbel limits scale = l2/ln 2 and location = l1 -
                    ' 0.5772*scale, which avoids dividing by k. Example: l1 = 100 and l2 = 10 give
                    ' scale 14.43 and location 91.67.
                    If System.Math.Abs(kParm) < e1 Then
                        kParm = 0
                        betaValue = Stats.l2 / LN2
                        piValue = Stats.l1 - EULERS_CONST * betaValue
                        Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(1) = kParm
                        Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(2) = betaValue
                        Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(3) = piValue
                        Exit Sub
                    Else
                        cap_G = Math.Exp(GammaBeta.gammln(1 + kParm))
                        betaValue = (Stats.l2 * kParm) / (cap_G * (1 - 2 ^ (-1 * kParm)))
                        piValue = Stats.l1 - (betaValue * (1 - cap_G) / kParm)
                        Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(1) = kParm
                        Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(2) = betaValue
                        Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(3) = piValue
                        Exit Sub
                    End If
                End If
            End If

            ' For tau3 at or below -0.97, the start 1 - ln(1 + tau3)/ln 2 replaces the rational
            ' approximation.
            If (TAO3 <= -0.97) Then kParm = 1 - Math.Log(1 + TAO3) / LN2
            ' Newton solves (1 - 3^-k)/(1 - 2^-k) = (tau3 + 3)/2, the GEV relation between k and
            ' tau3. eta is the left side and ai its derivative in k.
            tildeY = (TAO3 + 3) * 0.5
            For its = 1 To IT_MAX
                xx = 2 ^ (-1 * kParm)
                ex = 3 ^ (-1 * kParm)
                A0 = 1 - xx
                cap_G = 1 - ex
                eta = cap_G / A0
                ai = (A0 * ex * LN3 - cap_G * xx * LN2) / (A0 * A0)
                tmpKParm = kParm
                kParm = kParm - (eta - tildeY) / ai
                ' Stops once the step is within e2 times k. If IT_MAX iterations pass without
                ' that, the code after the loop records failure with -1 in all slots.
                If (Math.Abs(kParm - tmpKParm) <= e2 * kParm) Then
                    cap_G = Math.Exp(GammaBeta.gammln(1 + kParm))
                    betaValue = (Stats.l2 * kParm) / (cap_G * (1 - 2 ^ (-1 * kParm)))
                    piValue = Stats.l1 - (betaValue * (1 - cap_G) / kParm)
                    Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(1) = kParm
                    Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(2) = betaValue
                    Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(3) = piValue
                    Exit Sub
                End If
            Next its

            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(1) = -1
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(2) = -1
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(3) = -1
            Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) = False

        End Sub

        ''' <summary>
        ''' Maximum-likelihood fit. It starts from the Gumbel moment values scale = SD*sqrt(6)/pi
        ''' and location = mean - 0.5772*scale with shape 0.001, and MLEGEV refines them and
        ''' refreshes MLE_VCOV. MLEGEV works in the order location, scale, shape, so the result goes
        ''' back into Par reversed. Example: SD = 10 gives a starting scale of 7.797 and a location
        ''' of mean - 4.50.
        ''' </summary>
        Private Sub CalculateParametersMMV(ByVal Stats As DistributionMOD.BasicStats)
            Dim ifault As Integer = 0
            Dim a(3) As Double


            a(2) = Stats.SD * Math.Sqrt(6) / Math.PI
            a(1) = Stats.Mean - 0.57721566 * a(2)
            a(3) = 0.001
            MLEGEV(Stats, a, MLE_VCOV, ifault)

            If ifault = 0 Then
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(1) = a(3)
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(2) = a(2)
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(3) = a(1)
            Else
                Dim mssg As String = ""
                ' Fault codes follow MLEGEV: 1 too few observations, 2 the iteration limit, 3 the
                ' likelihood-evaluation limit, 4 the step-reduction limit. Whatever the code, the
                ' estimate is replaced by -1 in all slots.
                Select Case ifault
                    Case 1
                        mssg = "Stas.n <=2 (MLEGEV)"
                    Case 2
                        mssg = "Maximum number of iterations reached (MLEGEV)"
                    Case 3
                        mssg = "Maximum number of avaliations of Log-likelihood reached (MLEGEV)"
                    Case 4
                        mssg = "Maximum number of steplength reductions reached (MLEGEV)"
                End Select
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(1) = -1
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(2) = -1
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(3) = -1
                Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) = False

            End If
        End Sub

#End Region

#Region "GoodnessOfFit"

        ''' <summary>
        ''' Computes Gamma(1 + r*ki) through the log-gamma routine; for r = 1 to 6 these are the
        ''' moment factors of the reduced GEV variable. Example: gr(2, 0.1) = Gamma(1.2) = 0.9182.
        ''' </summary>
        Private Function gr(ByVal r As Double, ByVal ki As Double) As Double
            gr = Math.Exp(GammaBeta.gammln(1 + r * ki))
        End Function

        ''' <summary>
        ''' Gamma(1 + r*ki)*digamma(1 + r*ki) is the derivative of Gamma at 1 + r*ki. The derivative
        ''' of gr with respect to ki is r times this, and callers multiply by r themselves.
        ''' </summary>
        Private Function dr(ByVal r As Double, ByVal ki As Double) As Double
            dr = Math.Exp(GammaBeta.gammln(1 + r * ki)) _
                        * GammaBeta.GammaFunction.DIGAMD(1 + r * ki)
        End Function

        ''' <summary>
        ''' Maximizes the GEV log-likelihood over location, scale and shape (PARA indices 1, 2, 3).
        ''' It takes Newton steps from second-derivative sums over the data and falls back to
        ''' steepest ascent when that matrix is not positive definite. Steps are capped in size, and
        ''' a step is shrunk when it leaves the support or lowers the likelihood. Convergence gives
        ''' IFAULT 0 and fills VCOV; otherwise IFAULT is 1 to 4.
        ''' </summary>
        Private Sub MLEGEV(ByVal Stats As DistributionMOD.BasicStats, ByRef PARA() As Double, ByRef VCOV() As Double, ByRef IFAULT As Integer)
            ' eps1 to eps3 are convergence tolerances for the location and scale steps, relative
            ' to the scale, and for the shape step. epsac, epscrt and epsrt cap one step at
            ' 0.5*scale, 0.25*scale and 0.2 in shape. lsh_max bounds likelihood evaluations per
            ' call, and lsh_try bounds step reductions per iteration.
            Const eps1 As Double = 0.00001
            Const eps2 As Double = 0.00001
            Const eps3 As Double = 0.00001
            Const epsac As Double = 0.5
            Const epscrt As Double = 0.25
            Const epsrt As Double = 0.2
            Const it_max As Integer = 30
            Const lsh_max As Integer = 50
            Const step_default As Double = 0.25
            Const lsh_try As Integer = 30
            Const low_bnd As Double = 0.001
            ' The starting best value lies far below any real log-likelihood, so the first finite
            ' evaluation counts as an improvement and goes to NEWTON.
            Const fupdat_default As Double = -1.0E+38
            Dim its As Integer
            Dim lstep As Integer
            Dim ihalf As Integer
            Dim ipt As Integer
            Dim IDIREC As Integer
            Dim XI As Double
            Dim BETA As Double
            Dim KAPPA As Double
            Dim DEL_XI As Double
            Dim DEL_BETA As Double
            Dim DEL_KAPPA As Double
            Dim XMIN As Double
            Dim XMAX As Double
            Dim ZZDUM5 As Double
            Dim FUNCT_VALUE As Double
            Dim NEW_FUNC_VALUE As Double
            Dim RBETA As Double
            Dim RKAPPA As Double
            Dim KAPPA_BETA As Double
            Dim RBK As Double
            Dim CKAPPA As Double
            Dim Y As Double
            Dim EY As Double
            Dim D As Double
            Dim YEY As Double
            Dim DEY As Double
            Dim DD As Double
            Dim SUM_Y As Double
            Dim SUM_EY As Double
            Dim SUM_YEY As Double
            Dim SUM_YYEY As Double
            Dim SUM_D As Double
            Dim SUM_DEY As Double
            Dim SUM_YDEY As Double
            Dim SUM_DDEY As Double
            Dim SUM_DD As Double
            Dim TEMP1 As Double
            Dim TEMP2 As Double
            Dim TEMP3 As Double
            Dim TEMP4 As Double
            Dim TEMP5 As Double
            Dim SCORE_XI As Double
            Dim SCORE_BETA As Double
            Dim SCORE_KAPPA As Double
            Dim W1 As Double
            Dim W2 As Double
            Dim W3 As Double
            Dim W4 As Double
            Dim W5 As Double
            Dim W6 As Double
            Dim W7 As Double
            Dim W8 As Double
            Dim H11 As Double
            Dim H12 As Double
            Dim H22 As Double
            Dim H13 As Double
            Dim H23 As Double
            Dim H33 As Double
            Dim RH33 As Double
            Dim TEMPA As Double
            Dim TEMPB As Double
            Dim LAMDA As Double

            ' VCOV starts at zero and IFAULT at 1, so the early exit for N <= 2 leaves both that
            ' way and PARA untouched.
            For ipt = 1 To 6
                VCOV(ipt) = 0
            Next
            IFAULT = 1

            'ERRORES
            If Stats.N <= 2 Then Exit Sub

            XMIN = Stats.Minimum
            XMAX = Stats.Maximum

            IFAULT = 0
            its = 0
            lstep = 0
            FUNCT_VALUE = fupdat_default
            XI = PARA(1)
            BETA = PARA(2)
            KAPPA = PARA(3)

            ' A non-positive starting scale is replaced by 1.
            If BETA <= 0 Then BETA = 1

            ' Moves the starting shape into the range where every observation satisfies 1 -
            ' KAPPA*(x - XI)/BETA > 0. For KAPPA > 0, XMAX is binding and KAPPA must stay below
            ' BETA/(XMAX - XI); otherwise XMIN is binding. Example: XI = 50, BETA = 10, XMAX = 80
            ' and KAPPA = 0.5 give the limit 0.333, so KAPPA becomes 0.332.
            If KAPPA > 0 Then
                If XMAX <= XI Then GoTo WELL_END
                ZZDUM5 = BETA / (XMAX - XI)
                If KAPPA < ZZDUM5 Then GoTo WELL_END
                KAPPA = ZZDUM5 - low_bnd
                If KAPPA < 0 Then KAPPA = 0.5 * ZZDUM5
            Else
                If XMIN >= XI Then GoTo WELL_END
                ZZDUM5 = BETA / (XMIN - XI)
                If KAPPA > ZZDUM5 Then GoTo WELL_END
                KAPPA = ZZDUM5 + low_bnd
                If KAPPA > 0 Then KAPPA = 0.5 * ZZDUM5
            End If
WELL_END:
            ' Each outer iteration evaluates the likelihood, takes one Newton or steepest-ascent
            ' step and tests convergence. ihalf is reset only here, so reductions made while
            ' re-evaluating within one iteration share the lsh_try limit.
            For its = 1 To it_max
                ihalf = 0
EVALUATE:
                ' lstep counts every likelihood evaluation in the call, and passing lsh_max ends
                ' with IFAULT 3.
                If lstep > lsh_max Then GoTo NORMAL_EXIT

                lstep = lstep + 1
                RBETA = 1 / BETA
                RKAPPA = 1 / KAPPA
                KAPPA_BETA = KAPPA * RBETA
                RBK = RBETA * RKAPPA
                CKAPPA = 1 - KAPPA
                SUM_Y = 0
                SUM_EY = 0
                SUM_YEY = 0
                SUM_YYEY = 0
                SUM_D = 0
                SUM_DEY = 0
                SUM_YDEY = 0
                SUM_DDEY = 0
                SUM_DD = 0

                For ipt = 1 To Stats.N
                    ' ZZDUM5 is 1 - k(x - location)/scale, positive inside the support, and Y =
                    ' -ln(ZZDUM5)/k is the reduced variate. The sums collect the terms needed by
                    ' the log-likelihood, the scores and the second derivatives.
                    ZZDUM5 = 1 - KAPPA_BETA * (Stats.Data(ipt) - XI)
                    Y = -RKAPPA * Math.Log(ZZDUM5)
                    EY = Math.Exp(-Y)
                    D = 1 / ZZDUM5
                    YEY = Y * EY
                    DEY = D * EY
                    DD = D * D
                    SUM_Y = SUM_Y + Y
                    SUM_EY = SUM_EY + EY
                    SUM_YEY = SUM_YEY + YEY
                    SUM_YYEY = SUM_YYEY + Y * YEY
                    SUM_D = SUM_D + D
                    SUM_DEY = SUM_DEY + DEY
                    SUM_YDEY = SUM_YDEY + Y * DEY
                    SUM_DDEY = SUM_DDEY + DD * EY
                    SUM_DD = SUM_DD + DD
                Next

                ' Log-likelihood -N*ln(scale) - (1 - k)*sum(Y) - sum(exp(-Y)); a value no better
                ' than the last means the last step overshot.
                NEW_FUNC_VALUE = -Stats.N * Math.Log(BETA) - CKAPPA * SUM_Y - SUM_EY

                If NEW_FUNC_VALUE > FUNCT_VALUE Then GoTo NEWTON

                'AQUI INICIAMOS EL LOOP DE STEP HALVING
                Do While ihalf < lsh_try
                    ' Replaces the last step by a quarter of itself and re-evaluates if the
                    ' reduced point keeps all data inside the support. After lsh_try reductions,
                    ' RESTORE undoes the step.
                    ihalf = ihalf + 1
                    XI = XI - DEL_XI
                    BETA = BETA - DEL_BETA
                    KAPPA = KAPPA - DEL_KAPPA
                    DEL_XI = step_default * DEL_XI
                    DEL_BETA = step_default * DEL_BETA
                    DEL_KAPPA = step_default * DEL_KAPPA
                    XI = XI + DEL_XI
                    BETA = BETA + DEL_BETA
                    KAPPA = KAPPA + DEL_KAPPA
                    If BETA > KAPPA * (XMIN - XI) And BETA > KAPPA * (XMAX - XI) And Not KAPPA = 0 Then GoTo EVALUATE
                Loop
RESTORE:
                XI = XI - DEL_XI
                BETA = BETA - DEL_BETA
                KAPPA = KAPPA - DEL_KAPPA
                ' If the failed step was a Newton step, steepest ascent is tried from the restored
                ' point with the scores computed there; a failed steepest step ends with IFAULT 4.
                If IDIREC = 1 Then GoTo STEEPEST
                IFAULT = 4
                GoTo RET

NEWTON:
                FUNCT_VALUE = NEW_FUNC_VALUE
                ' The scores are the first derivatives of the log-likelihood in location, scale
                ' and shape. H11 to H33 are used as the negated second-derivative matrix: the step
                ' H^-1*score ascends while H is positive definite, which the checks below test.
                TEMP1 = Stats.N - SUM_EY
                TEMP2 = SUM_DEY - CKAPPA * SUM_D
                TEMP3 = Stats.N - SUM_Y + SUM_YEY
                TEMP4 = TEMP1 + TEMP2
                TEMP5 = RKAPPA * TEMP4
                SCORE_XI = -RBETA * TEMP2
                SCORE_BETA = -RBK * TEMP4
                SCORE_KAPPA = -RKAPPA * (TEMP3 - TEMP5)
                W1 = -RBETA * SUM_DEY
                W2 = RKAPPA * W1 + RBK * SUM_EY
                W3 = CKAPPA * RBETA * (SUM_DDEY + KAPPA * SUM_DD)
                W4 = RBETA * (SUM_D - SUM_DEY + SUM_YDEY)
                W5 = RKAPPA * W4 - RBK * (Stats.N - SUM_EY + SUM_YEY)
                W6 = RKAPPA * (SUM_Y - SUM_YEY + SUM_YYEY - BETA * W5)
                W7 = RBETA * TEMP2 + RKAPPA * (W1 + W3)
                W8 = TEMP5 + BETA * (W5 - RKAPPA * (W2 + W7))
                H11 = RBETA * W3
                H12 = RBK * (W1 + W3)
                H22 = -RBK * (RBETA * TEMP4 - W2 - W7)
                H13 = RKAPPA * (W4 - RKAPPA * (W1 + W3))
                H23 = -RBK * (TEMP5 - W8)
                H33 = RKAPPA * (W6 - RKAPPA * (W8 + TEMP3 - TEMP5 - TEMP5))

                ' Inverts H in place by partitioning: the shape row is eliminated through H33, the
                ' remaining 2x2 block is inverted, and then the shape row and column are filled
                ' back in. A negative H33 or a non-positive later pivot sends the step to steepest
                ' ascent instead.
                If H33 < 0 Then GoTo STEEPEST

                RH33 = 1 / H33
                H11 = H11 - H13 * H13 * RH33
                H12 = H12 - H13 * H23 * RH33
                H22 = H22 - H23 * H23 * RH33
                If H22 <= 0 Then GoTo STEEPEST
                TEMPA = 1 / H22
                TEMPB = H11 * TEMPA
                H11 = H11 - H12 * H12 * TEMPA
                If H11 <= 0 Then GoTo STEEPEST
                H11 = 1 / H11
                H12 = -H12 * H11 * TEMPA
                H22 = TEMPB * H11
                TEMPA = H13
                TEMPB = H23
                H13 = -RH33 * (TEMPA * H11 + TEMPB * H12)
                H23 = -RH33 * (TEMPA * H12 + TEMPB * H22)
                H33 = RH33 * (1 - TEMPA * H13 - TEMPB * H23)
                ' IDIREC marks this step as a Newton step, which RESTORE checks.
                IDIREC = 1
                ' Newton step = inverse of H times the score vector.
                DEL_XI = H11 * SCORE_XI + H12 * SCORE_BETA + H13 * SCORE_KAPPA
                DEL_BETA = H12 * SCORE_XI + H22 * SCORE_BETA + H23 * SCORE_KAPPA
                DEL_KAPPA = H13 * SCORE_XI + H23 * SCORE_BETA + H33 * SCORE_KAPPA
                ' LAMDA is the largest ratio of a step component to its cap. When any cap is
                ' exceeded, the whole step is scaled by 1/LAMDA, which keeps its direction.
                ' Example: BETA = 10 and DEL_XI = 10 against a cap of 5 give LAMDA = 2, halving
                ' every component.
                LAMDA = Math.Max(Math.Max(Math.Abs(DEL_XI) / (epsac * BETA), _
                                          Math.Abs(DEL_BETA) / (epscrt * BETA)), _
                                 Math.Abs(DEL_KAPPA) / epsrt)
                If LAMDA < 1 Then GoTo UPDATE

                LAMDA = 1 / LAMDA
                DEL_XI = LAMDA * DEL_XI
                DEL_BETA = LAMDA * DEL_BETA
                DEL_KAPPA = LAMDA * DEL_KAPPA
                GoTo UPDATE

STEEPEST:
                IDIREC = 2
                ' Steepest ascent follows the score, with LAMDA chosen so that the component
                ' nearest its cap just meets it.
                LAMDA = Math.Min(Math.Min(epsac * BETA / Math.Abs(SCORE_XI), _
                                          epscrt * BETA / Math.Abs(SCORE_BETA)), _
                                 epsrt / Math.Abs(SCORE_KAPPA))
                DEL_XI = LAMDA * SCORE_XI
                DEL_BETA = LAMDA * SCORE_BETA
                DEL_KAPPA = LAMDA * SCORE_KAPPA
UPDATE:
                XI = XI + DEL_XI
                BETA = BETA + DEL_BETA
                KAPPA = KAPPA + DEL_KAPPA

                'Aqui se analiza si la direccion normal es admisible
                If Not (BETA > KAPPA * (XMIN - XI) And BETA > KAPPA * (XMAX - XI) And Not KAPPA = 0) Then
                    ' The step left the support or put KAPPA exactly on 0, where 1/KAPPA fails.
                    ' Checking XMIN and XMAX is enough because the support condition is linear in
                    ' x. The step is cut to a quarter repeatedly; a fitting step goes to the next
                    ' iteration without the convergence test, and if none fits, the previous point
                    ' is restored.
                    For ihalf = 1 To lsh_try
                        XI = XI - DEL_XI
                        BETA = BETA - DEL_BETA
                        KAPPA = KAPPA - DEL_KAPPA
                        DEL_XI = step_default * DEL_XI
                        DEL_BETA = step_default * DEL_BETA
                        DEL_KAPPA = step_default * DEL_KAPPA
                        XI = XI + DEL_XI
                        BETA = BETA + DEL_BETA
                        KAPPA = KAPPA + DEL_KAPPA
                        If BETA > KAPPA * (XMIN - XI) And BETA > KAPPA * (XMAX - XI) And Not KAPPA = 0 Then GoTo NEXT_ITER
                    Next
                    GoTo RESTORE
                End If

                ' Converged when all three steps are within tolerance; only then is VCOV filled,
                ' from H as this iteration left it.
                If Not Math.Abs(DEL_XI) > eps1 * BETA Then
                    If Math.Abs(DEL_BETA) > eps2 * BETA Then Continue For
                    If Math.Abs(DEL_KAPPA) > eps3 Then Continue For
                    'GUARDAR LA INFORMACION DETERMINADA
                    VCOV(1) = H11
                    VCOV(2) = H12
                    VCOV(3) = H22
                    VCOV(4) = H13
                    VCOV(5) = H23
                    VCOV(6) = H33
                    GoTo RET
                End If
NEXT_ITER:
            Next
            ' All it_max iterations were used without convergence.
            IFAULT = 2
            GoTo RET
NORMAL_EXIT:
            IFAULT = 3
' PARA receives the current point on every exit except N <= 2, including the fault exits.
RET:
            PARA(1) = XI
            PARA(2) = BETA
            PARA(3) = KAPPA

        End Sub

        ''' <summary>
        ''' Residual and derivative for the moment fit. Fx is the GEV skewness for shape ki minus
        ''' the sample skewness Css, and dFx is its derivative in ki; StandardError uses the same
        ''' expressions as y3 and dy3.
        ''' </summary>
        Private Sub FuncNewton(ByVal Css As Double, ByVal ki As Double, ByRef Fx As Double, ByRef dFx As Double)
            Dim r1, r2, r3 As Double
            Dim dr1, dr2, dr3 As Double
            Dim signo As Double

            Fx = 0
            dFx = 0

            r1 = gr(1, ki)
            r2 = gr(2, ki)
            r3 = gr(3, ki)

            dr1 = dr(1, ki)
            dr2 = dr(2, ki)
            dr3 = dr(3, ki)

            ' The sign of ki, written as ki/|ki|, makes the skewness expression apply to both
            ' signs of the shape.
            signo = ki / Math.Abs(ki)

            Fx = -Css + signo * (-r3 + 3 * r1 * r2 - 2 * r1 * r1 * r1) / (r2 - r1 * r1) ^ 1.5

            dFx = (-3 * dr3 + 3 * dr1 * r2 + 6 * r1 * dr2 - 6 * r1 * r1 * dr1) / (r2 - r1 * r1) ^ 1.5
            dFx = dFx - _
                1.5 * (-r3 + 3 * r1 * r2 - 2 * r1 * r1 * r1) * (2 * dr2 - 2 * r1 * dr1) / (r2 - r1 * r1) ^ 2.5
            dFx = signo * dFx

        End Sub

#End Region

#End Region

    End Class

End Module
