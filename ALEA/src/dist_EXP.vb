''' <summary>
''' Fits a two-parameter exponential distribution, with scale Alpha and origin Epslon, to one sample
''' by three estimators: moments (MOM), L-moments (MML) and maximum likelihood (MMV). It serves the
''' CDF, density, quantiles, frequency factor and quantile standard errors through
''' DistributionMOD.IDistribution. PerformCalc drives the work. CalculateParameters fills the three
''' 1-based parameter arrays from BasicStats and marks each valid through VerifyParameters. Then
''' quantiles and standard errors are stored for the notable return periods and for every
''' observation's plotting positions, followed by chi-squared and Kolmogorov-Smirnov results. Each
''' evaluation function has one overload that takes the stored parameters of a method and one that
''' takes an explicit array. Both return -1 on bad input and, for MML and MMV, clear that method's
''' status flag.
''' </summary>
Module dist_EXP

    '''<summary>
    ''' Exponential distribution.
    '''</summary>
    Public Class Exponential
      Implements DistributionMOD.IDistribution

        ''' <summary>
        ''' The constructor replaces each parameter array with one of bounds 0 to NumPar. Index 0
        ''' stays unused, so index 1 is Alpha and index 2 is Epslon, matching ParName.
        ''' CalculateParametersMOM, MML and MMV write into these arrays in place through the Par
        ''' getter.
        ''' </summary>
        Private _ParMOM() As Double = New Double(0) {} 'Vector with the two parameters estimated by the method of moments:scale (_ParMOM["Alpha"]),location or origin(_ParMOM["Epslon"]).
        Private _ParMML() As Double = New Double(0) {} 'Vector with the two parameters estimated by the method of L-moments:scale (_ParMML["Alpha"]),location or origin(_ParMML["Epslon"]).
        Private _ParMMV() As Double = New Double(0) {} 'Vector with the two parameters estimated by the method of maximum likelihood: scale (_ParMMV["Alpha"]),location or origin(_ParMMV["Epslon"]).
        ''' <summary>
        ''' Each status group holds one flag per estimation method. CalculateParameters sets
        ''' StatusPAR from VerifyParameters, while the evaluation functions below only keep or clear
        ''' their own flag.
        ''' </summary>
        Private _StatusParMOM As Boolean    'Status of the parameters, estimated by the method of moments
        Private _StatusParMML As Boolean    'Status of the parameters, estimated by the method of L-moments
        Private _StatusParMMV As Boolean    'Status of the parameters, estimated by the method of maximum likelihood
        Private _StatusSERMOM As Boolean    'Status of the standard error associated to the parameters estimated by the method of moments
        Private _StatusSERMML As Boolean    'Status of the standard error associated to the parameters estimated by the method of L-moments
        Private _StatusSERMMV As Boolean    'Status of the standard error associated to the parameters estimated by the method of maximum likelihood
        Private _StatusPDFMOM As Boolean    'Status of the probability density function associated to the parameters estimated by the method of moments
        Private _StatusPDFMML As Boolean    'Status of the probability density function associated to the parameters estimated by the method of L-moments
        Private _StatusPDFMMV As Boolean    'Status of the probability density function associated to the parameters estimated by the method of maximum likelihood
        Private _StatusCDFMOM As Boolean    'Status of the cumulative density function associated to the parameters estimated by the method of moments
        Private _StatusCDFMML As Boolean    'Status of the cumulative density function associated to the parameters estimated by the method of L-moments
        Private _StatusCDFMMV As Boolean    'Status of the cumulative density function associated to the parameters estimated by the method of maximum likelihood
        Private _StatusQUAMOM As Boolean    'Status of the quantile function (Probability or return period) associated to the parameters estimated by the method of moments
        Private _StatusQUAMML As Boolean    'Status of the quantile function(Probability or return period) associated to the parameters estimated by the method of L-moments
        Private _StatusQUAMMV As Boolean    'Status of the quantile function (Probability or return period) associated to the parameters estimated by the method of maximum likelihood
        Private _StatusFRFMOM As Boolean    'Status of the reduced variable (or frequecy factor) associated to the parameters estimated by the method of moments 
        Private _StatusFRFMML As Boolean    'Status of the reduced variable (or frequecy factor) associated to the parameters estimated by the method of L-moments
        Private _StatusFRFMMV As Boolean    'Status of the reduced variable (or frequecy factor) associated to the parameters estimated by the method of maximum likelihood
        ''' <summary>
        ''' The bounds are used from 1. The first index is the class-count rule of the chi-squared
        ''' test (1 to 5), the second is the method slot (1 MOM, 2 MMV, 3 MML), and the third is the
        ''' result column. Columns 3 to 5 hold chi-squared output, and columns 1 and 2 of row 1 hold
        ''' Kolmogorov-Smirnov output; -1 marks a skipped or failed test. PerformCalc never
        ''' re-dimensions this array, so each run overwrites the same cells.
        ''' </summary>
        Private _GoodnessOfFit(,,) As Double = New Double(5, 3, 5) {}
        Private _id As String   'Holds the distribution's identifier.
        ''' <summary>
        ''' PerformCalc re-dimensions this array to (3, 2, number of notable return periods). The
        ''' first index is the method slot (1 MOM, 2 MMV, 3 MML). The second index is 1 for the
        ''' quantile and 2 for its standard error. The third is the return period's position in
        ''' NotableRP, from 1.
        ''' </summary>
        Private _NotableQuantiles(,,) As Double = New Double(3, 2, 0) {}
        ''' <summary>
        ''' PerformCalc re-dimensions this array to (3, 10, n), with the method slot as above.
        ''' Columns 1 to 5 hold the quantile and columns 6 to 10 the standard error for
        ''' plotting-position formulas 0 to 4. The third index is the observation rank, from 1 to n.
        ''' </summary>
        Private _ObservedQuantiles(,,) As Double = New Double(3, 10, 0) {}

        ''' <summary>
        ''' The constructor creates this GUID string once, so every instance carries its own ID even
        ''' when two fits are identical.
        ''' </summary>
        Public ReadOnly Property ID() As String Implements ALEA.DistributionMOD.IDistribution.ID
            Get
                Return Me._id
            End Get
        End Property
        Public ReadOnly Property Name() As String Implements ALEA.DistributionMOD.IDistribution.Name
            Get
                Return "Exponential"
            End Get
        End Property
        ''' <summary>
        ''' The constructor sizes the parameter arrays by this count, and VerifyParameters scans
        ''' indices 1 to this count.
        ''' </summary>
        ReadOnly Property NumPar() As Integer Implements ALEA.DistributionMOD.IDistribution.NumPar
            Get
                Return 2
            End Get
        End Property
        ''' <summary>
        ''' The getter returns the stored array itself, not a copy, so writing an element of the
        ''' result changes the fit; the setter likewise keeps the caller's array. For a Method
        ''' outside the three cases, the getter returns Nothing and the setter does nothing.
        ''' </summary>
        Property Par(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As System.Array Implements ALEA.DistributionMOD.IDistribution.Par
            Set(ByVal value As System.Array)
                Select Case Method
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                        _ParMOM = value
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                        _ParMML = value
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                        _ParMMV = value
                End Select
            End Set
            Get
                Dim output As Array

                Select Case Method
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                        output = Me._ParMOM
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                        output = Me._ParMML
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                        output = Me._ParMMV
                End Select
                Return output
            End Get
        End Property
        ''' <summary>
        ''' Index 0 is an empty placeholder, so each name lines up with the 1-based parameter index:
        ''' 1 is Alpha and 2 is Epslon.
        ''' </summary>
        ReadOnly Property ParName(Optional ByVal IsGreek As Boolean = False) As System.Array Implements ALEA.DistributionMOD.IDistribution.ParName
            Get
                Dim NewName() As String = {"", "Alpha", "Epslon"}
                Dim NewNameGreek() As String = {"", "a", "e"}
                If IsGreek Then
                    Return NewNameGreek
                Else
                    Return NewName
                End If
            End Get
        End Property
        ''' <summary>
        ''' All six status properties follow one pattern: for a Method outside MOM, MML and MMV, the
        ''' getter returns False and the setter ignores the value.
        ''' </summary>
        Property StatusPAR(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements ALEA.DistributionMOD.IDistribution.StatusPAR
            Get
                Dim output As Boolean
                Select Case Method
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                        output = Me._StatusParMOM
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                        output = Me._StatusParMML
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                        output = Me._StatusParMMV
                End Select
                Return output
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                        Me._StatusParMOM = value
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                        Me._StatusParMML = value
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                        Me._StatusParMMV = value
                End Select
            End Set
        End Property
        ''' <summary>
        ''' StandardError updates this flag for MOM too, whereas CDF, PDF, QUA and FrequencyFactor
        ''' leave their MOM flag untouched.
        ''' </summary>
        Property StatusSER(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements ALEA.DistributionMOD.IDistribution.StatusSER
            Get
                Dim output As Boolean
                Select Case Method
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                        output = Me._StatusSERMOM
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                        output = Me._StatusSERMML
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                        output = Me._StatusSERMMV
                End Select
                Return output
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                        Me._StatusSERMOM = value
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                        Me._StatusSERMML = value
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                        Me._StatusSERMMV = value
                End Select
            End Set
        End Property
        Property StatusPDF(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements ALEA.DistributionMOD.IDistribution.StatusPDF
            Get
                Dim output As Boolean
                Select Case Method
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                        output = Me._StatusPDFMOM
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                        output = Me._StatusPDFMML
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                        output = Me._StatusPDFMMV
                End Select
                Return output
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                        Me._StatusPDFMOM = value
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                        Me._StatusPDFMML = value
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                        Me._StatusPDFMMV = value
                End Select
            End Set
        End Property
        Property StatusCDF(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements ALEA.DistributionMOD.IDistribution.StatusCDF
            Get
                Dim output As Boolean
                Select Case Method
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                        output = Me._StatusCDFMOM
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                        output = Me._StatusCDFMML
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                        output = Me._StatusCDFMMV
                End Select
                Return output
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                        Me._StatusCDFMOM = value
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                        Me._StatusCDFMML = value
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                        Me._StatusCDFMMV = value
                End Select
            End Set
        End Property
        Property StatusQUA(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements ALEA.DistributionMOD.IDistribution.StatusQUA
            Get
                Dim output As Boolean
                Select Case Method
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                        output = Me._StatusQUAMOM
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                        output = Me._StatusQUAMML
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                        output = Me._StatusQUAMMV
                End Select
                Return output
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                        Me._StatusQUAMOM = value
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                        Me._StatusQUAMML = value
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                        Me._StatusQUAMMV = value
                End Select
            End Set
        End Property
        Property StatusFRF(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements ALEA.DistributionMOD.IDistribution.StatusFRF
            Get
                Dim output As Boolean
                Select Case Method
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                        output = Me._StatusFRFMOM
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                        output = Me._StatusFRFMML
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                        output = Me._StatusFRFMMV
                End Select
                Return output
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                        Me._StatusFRFMOM = value
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                        Me._StatusFRFMML = value
                    Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                        Me._StatusFRFMMV = value
                End Select
            End Set
        End Property
        ReadOnly Property Type() As DistributionMOD.IDistribution.TypeDist Implements ALEA.DistributionMOD.IDistribution.Type
            Get
                Return DistributionMOD.IDistribution.TypeDist.EXP
            End Get
        End Property
        ''' <summary>
        ''' Returns the live array, which holds zeros until PerformCalc runs and, afterwards,
        ''' wherever a method's parameters failed verification.
        ''' </summary>
        ReadOnly Property NotableQuantiles() As System.Array Implements DistributionMOD.IDistribution.NotableQuantiles
            Get
                Return Me._NotableQuantiles
            End Get
        End Property
        ReadOnly Property ObservedQuantiles() As System.Array Implements DistributionMOD.IDistribution.ObservedQuantiles
            Get
                Return Me._ObservedQuantiles
            End Get
        End Property
        ''' <summary>
        ''' Returns the live array that PerformCalc fills, where -1 entries mark a test that was
        ''' skipped or threw.
        ''' </summary>
        ReadOnly Property GoodnessOfFit() As System.Array Implements DistributionMOD.IDistribution.GoodnessOfFit
            Get
                Return Me._GoodnessOfFit
            End Get
        End Property
        'Subroutines
        Public Sub New()
            ' NumPar is 2, so each array gets indices 0 to 2, replacing the one-element arrays
            ' from the field initialisers. Without this, writing index 1 or 2 in
            ' CalculateParametersMOM, MML or MMV would throw.
            ReDim Me._ParMOM(NumPar)
            ReDim Me._ParMML(NumPar)
            ReDim Me._ParMMV(NumPar)
            Me._id = System.Guid.NewGuid.ToString().ToUpper
        End Sub
        ''' <summary>
        ''' The estimates run in the order MOM, MML, MMV, each independent of the others, and each
        ''' result is checked only afterwards. One method failing therefore does not stop the rest;
        ''' zero variance, for example, makes the MOM Alpha 0. Every call overwrites the StatusPAR
        ''' flag of all three methods.
        ''' </summary>
        Private Sub CalculateParameters(ByVal Stats As DistributionMOD.BasicStats) Implements ALEA.DistributionMOD.IDistribution.CalculateParameters
            Me.CalculateParametersMOM(Stats)
            Me.CalculateParametersMML(Stats)
            Me.CalculateParametersMMV(Stats)
            Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) = Me.VerifyParameters(Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM))
            Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) = Me.VerifyParameters(Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV))
            Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) = Me.VerifyParameters(Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML))
        End Sub


        'Functions
        Function CDF(ByVal x As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements ALEA.DistributionMOD.IDistribution.CDF
            ' Passes the array stored for Method; the explicit-parameter overload does the work
            ' and updates that method's CDF flag.
            Return CDF(x, Me.Par(Method), Method)
        End Function
        ''' <summary>
        ''' At or below Epslon the result is 0; above it, the result is 1 - exp(-(x -
        ''' Epslon)/Alpha). With Alpha = 10, Epslon = 5 and x = 15 this gives 1 - e^-1 ≈ 0.632.
        ''' Invalid parameters give -1. Method defaults to MOM for callers that pass their own
        ''' parameters, and MOM touches no flag.
        ''' </summary>
        Function CDF(ByVal x As Double, ByVal Parameters As Double(), Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements ALEA.DistributionMOD.IDistribution.CDF
            Dim output As Double
            Dim Flag As Boolean = True
            If Me.VerifyParameters(Parameters) = False Then
                output = -1
                If Method <> IDistribution.EstimationMethod.MOM Then
                    Me.StatusCDF(Method) = False
                End If
            Else
                Try
                    'Evaluate parameters
                    Dim Alpha As Double = Parameters(1)
                    Dim Epslon As Double = Parameters(2)
                    'Update function's status
                    If Method <> IDistribution.EstimationMethod.MOM Then
                        ' Flag is always True here, so this line leaves the flag as it was; only
                        ' the two failure branches change it, to False.
                        Me.StatusCDF(Method) = Flag And Me.StatusCDF(Method)
                    End If
                    'Calculate CDF
                    If x <= Epslon Then
                        output = 0
                        ' Exit Try leaves the block with 0 already stored, skipping the formula.
                        Exit Try
                    Else
                        output = 1 - Math.Exp(-(x - Epslon) / Alpha)
                    End If
                Catch ex As Exception
                    ' This runs only when an exception is thrown, such as Parameters having fewer
                    ' than three elements, and gives the same -1 as invalid parameters.
                    output = -1
                    If Method <> IDistribution.EstimationMethod.MOM Then
                        Me.StatusCDF(Method) = False
                    End If
                End Try
            End If
            Return output
        End Function
        Function PDF(ByVal x As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements ALEA.DistributionMOD.IDistribution.PDF
            Return PDF(x, Me.Par(Method), Method)
        End Function
        ''' <summary>
        ''' Unlike CDF, x equal to Epslon falls into the formula branch and gives 1/Alpha, the peak
        ''' density. Invalid parameters give -1, and MOM touches no flag.
        ''' </summary>
        Function PDF(ByVal x As Double, ByVal Parameters As Double(), Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements ALEA.DistributionMOD.IDistribution.PDF
            Dim output As Double
            Dim Flag As Boolean = True
            If Me.VerifyParameters(Parameters) = False Then
                output = -1
                If Method <> IDistribution.EstimationMethod.MOM Then
                    Me.StatusPDF(Method) = False
                End If
            Else
                Try
                    'Evaluate parameters
                    Dim Alpha As Double = Parameters(1)
                    Dim Epslon As Double = Parameters(2)
                    'Update function's status, except in MOM for numerical solution
                    If Method <> IDistribution.EstimationMethod.MOM Then
                        Me.StatusPDF(Method) = Flag And Me.StatusPDF(Method)
                    End If
                    ' For example, with Alpha=10, Epslon=5 and x=15, the density is 0.1 * e^-1 ≈
                    ' 0.0368. Below Epslon the density is 0, as the CDF is.
                    If x < Epslon Then
                        output = 0
                    Else
                        ' Operator precedence makes this (1/Alpha)·exp(...), not
                        ' 1/(Alpha·exp(...)).
                        output = 1 / Alpha * Math.Exp(-(x - Epslon) / Alpha)
                    End If
                Catch ex As Exception
                    output = -1
                    If Method <> IDistribution.EstimationMethod.MOM Then
                        Me.StatusPDF(Method) = False
                    End If
                End Try
            End If
            Return output
        End Function
        Function QUA(ByVal prob As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements ALEA.DistributionMOD.IDistribution.QUA
            Return QUA(prob, Me.Par(Method), Method)
        End Function
        ''' <summary>
        ''' Inverts the CDF as x = Epslon - Alpha·ln(1 - prob). With Alpha = 10, Epslon = 5 and prob
        ''' = 0.99, ln(0.01) ≈ -4.605, so x ≈ 51.05. prob = 0 returns Epslon itself.
        ''' </summary>
        Function QUA(ByVal prob As Double, ByVal Parameters As Double(), Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements ALEA.DistributionMOD.IDistribution.QUA
            Dim output As Double
            Dim Flag As Boolean = True
            If Me.VerifyParameters(Parameters) = False Then
                output = -1
                If Method <> IDistribution.EstimationMethod.MOM Then
                    Me.StatusQUA(Method) = False
                End If
            Else
                Try
                    'Evaluate parameters
                    Dim Alpha As Double = Parameters(1)
                    Dim Epslon As Double = Parameters(2)
                    'Update function's status
                    If Method <> IDistribution.EstimationMethod.MOM Then
                        Me.StatusQUA(Method) = Flag And Me.StatusQUA(Method)
                    End If
                    ' Math.Log does not throw here. prob = 1 gives ln 0 = -Infinity and so a
                    ' result of +Infinity, and prob above 1 gives NaN; neither becomes -1. prob
                    ' below 0 gives a value below Epslon.
                    output = Epslon - Alpha * Math.Log(1.0# - prob)
                Catch ex As Exception
                    output = -1
                    If Method <> IDistribution.EstimationMethod.MOM Then
                        Me.StatusQUA(Method) = False
                    End If
                End Try
            End If
            Return output
        End Function
        Function FrequencyFactor(ByVal T As Double, ByVal Method As ALEA.DistributionMOD.IDistribution.EstimationMethod, ByVal Stats As ALEA.DistributionMOD.BasicStats) As Double Implements ALEA.DistributionMOD.IDistribution.FrequencyFactor
            ' Delegates with the stored array for Method, so any failure updates that method's
            ' StatusFRF flag.
            Return FrequencyFactor(T, Me.Par(Method), Stats, Method)
        End Function
        ''' <summary>
        ''' Returns K = ln(T) - 1, which depends only on T: Parameters are only checked for validity
        ''' and Stats is not read. Under the MOM fit (Alpha = standard deviation, Epslon = Mean -
        ''' Alpha), QUA at p = 1 - 1/T is Epslon + Alpha·ln T = Mean + K·standard deviation. For T =
        ''' 100, K ≈ 4.605 - 1 = 3.605.
        ''' </summary>
        Function FrequencyFactor(ByVal T As Double, ByVal Parameters As Double(), ByVal Stats As ALEA.DistributionMOD.BasicStats, Optional ByVal Method As ALEA.DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements ALEA.DistributionMOD.IDistribution.FrequencyFactor
            Dim output As Double
            Dim Flag As Boolean = True
            ' T is a return period, and T = 1 means a non-exceedance probability of 0. At or below
            ' 1 the result is -1 before the parameters are checked.
            If T <= 1.0# Then
                output = -1
                If Method <> IDistribution.EstimationMethod.MOM Then
                    Me.StatusFRF(Method) = False
                End If
            ElseIf Me.VerifyParameters(Parameters) = False Then
                output = -1
                If Method <> IDistribution.EstimationMethod.MOM Then
                    Me.StatusFRF(Method) = False
                End If
            Else
                Try
                    If Method <> IDistribution.EstimationMethod.MOM Then
                        Me.StatusFRF(Method) = Flag And Me.StatusFRF(Method)
                    End If
                    output = Math.Log(T) - 1.0#
                Catch ex As Exception
                    output = -1
                    If Method <> IDistribution.EstimationMethod.MOM Then
                        Me.StatusFRF(Method) = False
                    End If
                End Try
            End If
            Return output
        End Function
        Function StandardError(ByVal T As Double, ByVal Method As ALEA.DistributionMOD.IDistribution.EstimationMethod, ByVal Stats As ALEA.DistributionMOD.BasicStats) As Double Implements ALEA.DistributionMOD.IDistribution.StandardError
            ' The argument order here puts Method before Parameters, matching this overload's
            ' signature, unlike the other delegations.
            Return StandardError(T, Method, Me.Par(Method), Stats)
        End Function
        ''' <summary>
        ''' Computes the standard error of the T-year quantile as Alpha·sqrt((1 + 2z + c·z²)/n),
        ''' where z is the frequency factor and c is 2 for MOM, 4/3 for MML and n/(n - 1) for MMV.
        ''' With Alpha = 10, n = 50, T = 100 and MOM: z ≈ 3.605, the sum ≈ 34.20, divided by 50 ≈
        ''' 0.684, root ≈ 0.827, giving ≈ 8.27. Failures return -1 and clear StatusSER for any
        ''' method, MOM included.
        ''' </summary>
        Function StandardError(ByVal T As Double, ByVal Method As ALEA.DistributionMOD.IDistribution.EstimationMethod, ByVal Parameters As Double(), ByVal Stats As ALEA.DistributionMOD.BasicStats) As Double Implements ALEA.DistributionMOD.IDistribution.StandardError
            Dim output As Double
            Dim Flag As Boolean = True
            ' Parameters are checked before T, the reverse of FrequencyFactor; either failure
            ' gives -1.
            If Me.VerifyParameters(Parameters) = False Then
                output = -1
                Me.StatusSER(Method) = False
            ElseIf T <= 1.0# Then
                output = -1
                Me.StatusSER(Method) = False
            Else
                Dim z, alpha As Double
                Try
                    ' Method is omitted, so FrequencyFactor runs with its MOM default and never
                    ' changes a StatusFRF flag from here. With T above 1 and valid parameters, z
                    ' is ln T - 1.
                    z = FrequencyFactor(T, Parameters, Stats)
                Catch ex As Exception
                    output = -1
                    Me.StatusSER(Method) = False
                    ' The GoTo skips straight to the final Return with -1 stored.
                    GoTo jump
                End Try
                alpha = Parameters(1)
                Try
                    Me.StatusSER(Method) = Flag And Me.StatusSER(Method)
                    ' A Method outside the three cases matches no branch, and output keeps its
                    ' default of 0.
                    Select Case Method
                        Case Is = DistributionMOD.IDistribution.EstimationMethod.MOM
                            output = alpha * Math.Sqrt(((1.0# + 2.0# * z + 2.0# * z * z) / Stats.n))
                            Exit Try
                        Case Is = DistributionMOD.IDistribution.EstimationMethod.MML
                            output = alpha * Math.Sqrt(((1.0# + 2.0# * z + (4.0# / 3.0#) * z * z) / Stats.n))
                            Exit Try
                        Case Is = DistributionMOD.IDistribution.EstimationMethod.MMV
                            ' n/(n - 1) falls toward 1 as n grows: at n = 2 it equals the MOM
                            ' coefficient 2, and at n = 4 it equals the MML coefficient 4/3.
                            output = alpha * Math.Sqrt(((1.0# + 2.0# * z + (Stats.n / (Stats.n - 1)) * z * z) / Stats.n))
                            Exit Try

                    End Select
                Catch ex As Exception
                    Me.StatusSER(Method) = False
                    output = -1
                End Try

            End If
' Every branch above reaches this single exit, including the GoTo from the frequency-factor
' failure.
jump:       Return output
        End Function

        ''' <summary>
        ''' Runs the whole fit for one sample: it estimates the parameters, then fills
        ''' _NotableQuantiles, _ObservedQuantiles and _GoodnessOfFit in that order. It reads st for
        ''' the parameters and for n, but prj.myStats.Data for the goodness-of-fit tests. Each
        ''' method's results are computed only where its StatusPAR flag is True.
        ''' </summary>
        Public Sub PerformCalc(ByVal st As DistributionMOD.BasicStats) Implements DistributionMOD.IDistribution.PerformCalc

            ' NotableRP is read from index 1, so its upper bound is the number of notable return
            ' periods and its index 0 is not used.
            Dim NumNotableRP As Integer = NotableRP.GetUpperBound(0)
            Dim n As Integer = st.n
            Dim i, j As Integer
            Dim p As Double
            Dim StatTest As Double
            Dim pValue As Double
            Dim NumInt As Integer

            'Calculate the parameters
            Me.CalculateParameters(st)

            'Notable quantiles
            ReDim Me._NotableQuantiles(3, 2, NumNotableRP)

            For i = 1 To NumNotableRP
                ' Converts a return period to a non-exceedance probability, p = 1 - 1/T, so T =
                ' 100 gives p = 0.99. QUA receives p while StandardError receives T itself.
                p = 1.0# - 1.0# / NotableRP(i)
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) = True Then
                    ' The slots are filled as 1 MOM, 2 MMV, 3 MML. Entries for a method whose
                    ' parameters failed verification stay 0 from the ReDim.
                    Me._NotableQuantiles(1, 1, i) = Me.QUA(p, DistributionMOD.IDistribution.EstimationMethod.MOM)
                    Me._NotableQuantiles(1, 2, i) = Me.StandardError(NotableRP(i), DistributionMOD.IDistribution.EstimationMethod.MOM, st)
                End If
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) = True Then
                    Me._NotableQuantiles(2, 1, i) = Me.QUA(p, DistributionMOD.IDistribution.EstimationMethod.MMV)
                    Me._NotableQuantiles(2, 2, i) = Me.StandardError(NotableRP(i), DistributionMOD.IDistribution.EstimationMethod.MMV, st)
                End If
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) = True Then
                    Me._NotableQuantiles(3, 1, i) = Me.QUA(p, DistributionMOD.IDistribution.EstimationMethod.MML)
                    Me._NotableQuantiles(3, 2, i) = Me.StandardError(NotableRP(i), DistributionMOD.IDistribution.EstimationMethod.MML, st)
                End If
            Next i


            'Observed quantiles:(0=WEIBULL,1=POS1,2=POS2,3=POS3,4=POS4)
            ReDim Me._ObservedQuantiles(3, 10, n)
            ' Observations run from rank 1 to n, so index 0 of the third dimension stays 0.
            For i = 1 To n
                For j = 0 To 4
                    ' The empirical value is taken as an exceedance probability, so p is its
                    ' complement. StandardError then gets the return period 1/(1 - p), the
                    ' reciprocal of that empirical value; for example, 0.1 gives p = 0.9 and T =
                    ' 10.
                    p = 1.0# - EmpiricalProbability(j, i, n)
                    If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) = True Then
                        Me._ObservedQuantiles(1, j + 1, i) = Me.QUA(p, DistributionMOD.IDistribution.EstimationMethod.MOM)
                        ' The standard error for formula j goes five columns after its quantile,
                        ' at column j + 6.
                        Me._ObservedQuantiles(1, j + 6, i) = Me.StandardError(1.0# / (1.0# - p), DistributionMOD.IDistribution.EstimationMethod.MOM, st)
                    End If
                    If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) = True Then
                        Me._ObservedQuantiles(2, j + 1, i) = Me.QUA(p, DistributionMOD.IDistribution.EstimationMethod.MMV)
                        Me._ObservedQuantiles(2, j + 6, i) = Me.StandardError(1.0# / (1.0# - p), DistributionMOD.IDistribution.EstimationMethod.MMV, st)
                    End If
                    If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) = True Then
                        Me._ObservedQuantiles(3, j + 1, i) = Me.QUA(p, DistributionMOD.IDistribution.EstimationMethod.MML)
                        Me._ObservedQuantiles(3, j + 6, i) = Me.StandardError(1.0# / (1.0# - p), DistributionMOD.IDistribution.EstimationMethod.MML, st)
                    End If
                Next
            Next

            'CHI-Square test
            For j = 1 To 5
                ' Every j from 1 to 5 matches exactly one branch below, so method is always set
                ' before the tests use it.
                Dim method As Histograma.Histograma.NumIntMeth
                ' Row j takes the j-th class rule, in the order of ctlFitDist's class rule combo.
                If j = 1 Then
                    method = Histograma.Histograma.NumIntMeth.Sturges
                ElseIf j = 2 Then
                    method = Histograma.Histograma.NumIntMeth.Scott
                ElseIf j = 3 Then
                    method = Histograma.Histograma.NumIntMeth.Freedman
                ElseIf j = 4 Then
                    method = Histograma.Histograma.NumIntMeth.Knuth
                ElseIf j = 5 Then
                    method = Histograma.Histograma.NumIntMeth.Shimazaki_Shinomoto
                End If

                'MOM
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) = True Then
                    Try
                        ' The series is read from prj.myStats.Data, not from st. Both must hold
                        ' the same sample for the test to match the fitted parameters. The local
                        ' pValue, StatTest and NumInt receive the outputs and are reused by every
                        ' later test call.
                        StatTests.ChiSquared(method, prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MOM, pValue, StatTest, NumInt)
                        ' Column 3 holds the statistic, column 4 the p-value, and column 5 the
                        ' number of classes.
                        Me._GoodnessOfFit(j, 1, 3) = StatTest
                        Me._GoodnessOfFit(j, 1, 4) = pValue
                        Me._GoodnessOfFit(j, 1, 5) = NumInt
                    Catch ex As Exception
                        Me._GoodnessOfFit(j, 1, 3) = -1.0#
                        Me._GoodnessOfFit(j, 1, 4) = -1.0#
                        Me._GoodnessOfFit(j, 1, 5) = -1.0#
                    End Try
                Else
                    ' A method with invalid parameters gets -1 in all three columns, the same
                    ' marker as a test that threw, so the two cases cannot be told apart from the
                    ' array.
                    Me._GoodnessOfFit(j, 1, 3) = -1.0#
                    Me._GoodnessOfFit(j, 1, 4) = -1.0#
                    Me._GoodnessOfFit(j, 1, 5) = -1.0#
                End If
                'MMV
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) = True Then
                    Try
                        StatTests.ChiSquared(method, prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MMV, pValue, StatTest, NumInt)
                        Me._GoodnessOfFit(j, 2, 3) = StatTest
                        Me._GoodnessOfFit(j, 2, 4) = pValue
                        Me._GoodnessOfFit(j, 2, 5) = NumInt
                    Catch ex As Exception
                        Me._GoodnessOfFit(j, 2, 3) = -1.0#
                        Me._GoodnessOfFit(j, 2, 4) = -1.0#
                        Me._GoodnessOfFit(j, 2, 5) = -1.0#
                    End Try

                Else
                    Me._GoodnessOfFit(j, 2, 3) = -1.0#
                    Me._GoodnessOfFit(j, 2, 4) = -1.0#
                    Me._GoodnessOfFit(j, 2, 5) = -1.0#
                End If
                'MML
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) = True Then
                    Try
                        StatTests.ChiSquared(method, prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MML, pValue, StatTest, NumInt)
                        Me._GoodnessOfFit(j, 3, 3) = StatTest
                        Me._GoodnessOfFit(j, 3, 4) = pValue
                        Me._GoodnessOfFit(j, 3, 5) = NumInt
                    Catch ex As Exception
                        Me._GoodnessOfFit(j, 3, 3) = -1.0#
                        Me._GoodnessOfFit(j, 3, 4) = -1.0#
                        Me._GoodnessOfFit(j, 3, 5) = -1.0#
                    End Try

                Else
                    Me._GoodnessOfFit(j, 3, 3) = -1.0#
                    Me._GoodnessOfFit(j, 3, 4) = -1.0#
                    Me._GoodnessOfFit(j, 3, 5) = -1.0#
                End If
            Next


            'Kolmogorov-Smirnov test
            'MOM
            If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) = True Then
                ' The Kolmogorov-Smirnov results go only in row 1, columns 1 (statistic) and 2
                ' (p-value).
                Try
                    ' This test takes no class rule, so it runs once per method instead of once
                    ' per row.
                    StatTests.KolmogorovSmirnov(prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MOM, pValue, StatTest)
                    Me._GoodnessOfFit(1, 1, 1) = StatTest
                    Me._GoodnessOfFit(1, 1, 2) = pValue
                Catch ex As Exception
                    Me._GoodnessOfFit(1, 1, 1) = -1.0#
                    Me._GoodnessOfFit(1, 1, 2) = -1.0#
                End Try
            Else
                Me._GoodnessOfFit(1, 1, 1) = -1.0#
                Me._GoodnessOfFit(1, 1, 2) = -1.0#
            End If
            'MMV
            If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) = True Then
                Try
                    StatTests.KolmogorovSmirnov(prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MMV, pValue, StatTest)
                    Me._GoodnessOfFit(1, 2, 1) = StatTest
                    Me._GoodnessOfFit(1, 2, 2) = pValue
                Catch ex As Exception
                    Me._GoodnessOfFit(1, 2, 1) = -1.0#
                    Me._GoodnessOfFit(1, 2, 2) = -1.0#
                End Try
            Else
                Me._GoodnessOfFit(1, 2, 1) = -1.0#
                Me._GoodnessOfFit(1, 2, 2) = -1.0#
            End If
            'MML
            If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) = True Then
                Try
                    StatTests.KolmogorovSmirnov(prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MML, pValue, StatTest)
                    Me._GoodnessOfFit(1, 3, 1) = StatTest
                    Me._GoodnessOfFit(1, 3, 2) = pValue
                Catch ex As Exception
                    Me._GoodnessOfFit(1, 3, 1) = -1.0#
                    Me._GoodnessOfFit(1, 3, 2) = -1.0#
                End Try
            Else
                Me._GoodnessOfFit(1, 3, 1) = -1.0#
                Me._GoodnessOfFit(1, 3, 2) = -1.0#
            End If

        End Sub

        'Private suboutines and functions
        Private Function VerifyParameters(ByVal par As Double()) As Boolean
            ' par must have at least NumPar + 1 elements, and index 0 is not checked. The loop
            ' returns False at the first NaN or infinite entry among Alpha and Epslon.
            Dim i As Integer
            For i = 1 To Me.NumPar
                'Verify NaN
                If Double.IsNaN(par(i)) Then
                    Return False
                End If
                'Verify Infinity
                If Double.IsInfinity(par(i)) Then
                    Return False
                End If
            Next i
            ' The scale Alpha must be strictly positive; Epslon may be any finite value, including
            ' a negative one.
            If par(1) <= 0.0# Then
                Return False
            Else
                Return True
            End If
        End Function
        ''' <summary>
        ''' An exponential with scale Alpha and origin Epslon has mean Epslon + Alpha and variance
        ''' Alpha², which gives Alpha = sqrt(VAR) and Epslon = Mean - Alpha. A mean of 20 with a
        ''' variance of 100 gives Alpha 10 and Epslon 10. Zero variance gives Alpha 0, and a
        ''' negative VAR gives NaN through Math.Sqrt; VerifyParameters rejects both.
        ''' </summary>
        Private Sub CalculateParametersMOM(ByVal Stats As ALEA.DistributionMOD.BasicStats)
            Me.Par(ALEA.DistributionMOD.IDistribution.EstimationMethod.MOM)(1) = Math.Sqrt(Stats.VAR)
            ' This reads Alpha back from the array just written, so the two lines must stay in
            ' this order.
            Me.Par(ALEA.DistributionMOD.IDistribution.EstimationMethod.MOM)(2) = Stats.Mean - Me.Par(ALEA.DistributionMOD.IDistribution.EstimationMethod.MOM)(1)
        End Sub
        ''' <summary>
        ''' The L-moment relations λ1 = Epslon + Alpha and λ2 = Alpha/2 give Alpha = 2·l2 and Epslon
        ''' = l1 - Alpha. For example, l1 = 20 and l2 = 5 give Alpha 10 and Epslon 10.
        ''' </summary>
        Private Sub CalculateParametersMML(ByVal Stats As ALEA.DistributionMOD.BasicStats)
            Me.Par(ALEA.DistributionMOD.IDistribution.EstimationMethod.MML)(1) = 2.0# * Stats.l2
            ' As in the MOM case, Epslon depends on the Alpha just stored, so the two lines must
            ' stay in this order.
            Me.Par(ALEA.DistributionMOD.IDistribution.EstimationMethod.MML)(2) = Stats.l1 - Me.Par(ALEA.DistributionMOD.IDistribution.EstimationMethod.MML)(1)
        End Sub
        ''' <summary>
        ''' Uses closed forms built on the sample minimum: Alpha = n(Mean - Minimum)/(n - 1) and
        ''' Epslon = (n·Minimum - Mean)/(n - 1). With n = 11, Mean 20 and Minimum 10, Alpha = 110/10
        ''' = 11 and Epslon = (110 - 20)/10 = 9. Algebraically, Epslon + Alpha equals Mean, as in
        ''' the other two methods, and Epslon lies Alpha/n below the minimum (10 - 9 = 11/11). A
        ''' sample of equal values gives Alpha 0, which VerifyParameters rejects.
        ''' </summary>
        Private Sub CalculateParametersMMV(ByVal Stats As ALEA.DistributionMOD.BasicStats)
            Me.Par(ALEA.DistributionMOD.IDistribution.EstimationMethod.MMV)(1) = (Stats.n * (Stats.Mean - Stats.Minimum)) / (Stats.n - 1)
            ' Epslon comes straight from Stats, not from the stored Alpha, so these two lines may
            ' run in either order.
            Me.Par(ALEA.DistributionMOD.IDistribution.EstimationMethod.MMV)(2) = ((Stats.n * Stats.Minimum) - Stats.Mean) / (Stats.n - 1)
        End Sub

    End Class

End Module
