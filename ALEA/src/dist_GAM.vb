' Fits a two-parameter Gamma model, with scale alpha and shape beta, to the statistics of one
' sample by three estimators: MOM from the mean and CV, MML from l1, l2 and tau2, and MMV from the
' log ratio of the mean to the geometric mean. Each estimator keeps its own parameter array with
' alpha in slot 1 and beta in slot 2. PerformCalc is the entry point. It calls
' CalculateParameters, fills the notable and observed quantile tables through QUA and
' StandardError for each estimator whose StatusPAR is True, and then runs chi-squared and
' Kolmogorov-Smirnov tests that call back into this object. CDF, PDF, QUA, FrequencyFactor and
' StandardError each come as a pair: one overload reads Par(Method), the other takes explicit
' Parameters, and both return -1 when VerifyParameters rejects the input. The class itself only
' ever lowers its status flags, except StatusPAR, which CalculateParameters recomputes from the
' stored values.
Imports ALEA.GammaBeta
Imports ALEA.DistributionMOD


''' <summary>
''' Wraps the Gamma class; the module declares no members of its own.
''' </summary>
Module dist_GAM


    '------------------------------------------------------------------------------------------
    ''' <summary>
    '''   La clase <c>Gamma</c> implementa un modelo de distribución Gamma 
    '''   El modelo está descrito por dos parámetros: "alpha" (Escala) y "beta" (Forma).
    ''' </summary>
    Public Class Gama
        Implements DistributionMOD.IDistribution

        ''' <summary>
        ''' Slot 0 is unused. Slots 1 and 2 hold alpha and beta once the constructor resizes the
        ''' array to NumPar. This matches the 1-based indexing in every formula below and the empty
        ''' first entry of ParName.
        ''' </summary>
        Private _ParMOM() As Double = New Double(0) {} 'Alpha, Beta
        ''' <summary>
        ''' Filled from Stats.l1 and Stats.tau2 by the rational approximation in
        ''' CalculateParametersMML, or set to -1 and -1 when l1 &gt; l2 &gt; 0 does not hold.
        ''' </summary>
        Private _ParMML() As Double = New Double(0) {} 'Alpha, Beta
        ''' <summary>
        ''' Filled from ln(Mean) - ln(GeometricMean) by CalculateParametersMMV, or set to -1 and -1
        ''' when that value lies outside 0 to 17 or is NaN.
        ''' </summary>
        Private _ParMMV() As Double = New Double(0) {} 'Alpha, Beta 

        ''' <summary>
        ''' Per-estimator flags. The constructor sets each one True, and each evaluation method ANDs
        ''' it with a local that is always True. A success therefore leaves a flag as it was, and a
        ''' failure sets it False until a caller writes it back.
        ''' </summary>
        Private _StatusParMOM As Boolean
        Private _StatusParMML As Boolean
        Private _StatusParMMV As Boolean

        ''' <summary>
        ''' Written by StandardError on every path, MOM included. The MML flag becomes False as soon
        ''' as StandardError is asked for MML.
        ''' </summary>
        Private _StatusSERMOM As Boolean
        Private _StatusSERMML As Boolean
        Private _StatusSERMMV As Boolean

        ''' <summary>
        ''' Lowered by PDF when parameters fail VerifyParameters or the density expression throws;
        ''' MOM calls never touch it.
        ''' </summary>
        Private _StatusPDFMOM As Boolean
        Private _StatusPDFMML As Boolean
        Private _StatusPDFMMV As Boolean

        ''' <summary>
        ''' Lowered by CDF under the same rules as the PDF flags.
        ''' </summary>
        Private _StatusCDFMOM As Boolean
        Private _StatusCDFMML As Boolean
        Private _StatusCDFMMV As Boolean

        ''' <summary>
        ''' Lowered by QUA when parameters are rejected or invgammp throws.
        ''' </summary>
        Private _StatusQUAMOM As Boolean
        Private _StatusQUAMML As Boolean
        Private _StatusQUAMMV As Boolean

        ''' <summary>
        ''' Lowered by FrequencyFactor when T is 1 or less, parameters are rejected, or the series
        ''' throws.
        ''' </summary>
        Private _StatusFRFMOM As Boolean
        Private _StatusFRFMML As Boolean
        Private _StatusFRFMMV As Boolean

        ''' <summary>
        ''' Indexed as (histogram rule k from 1 to 5, estimator 1 MOM / 2 MMV / 3 MML, slot). Slots
        ''' 3, 4 and 5 hold the chi-squared statistic, p-value and interval count for every k. Slots
        ''' 1 and 2 hold the Kolmogorov-Smirnov statistic and p-value only in row k = 1. Index 0 on
        ''' each axis and the KS slots for k &gt; 1 are never written and stay 0; -1 marks a test
        ''' that was skipped or threw.
        ''' </summary>
        Private _GoodnessOfFit(5, 3, 5) As Double 'KS y CHI2
        ''' <summary>
        ''' Set once in the constructor, so each instance carries its own value.
        ''' </summary>
        Private _id As String

        ''' <summary>
        ''' Indexed as (estimator, 1 = quantile / 2 = standard error, return-period index).
        ''' PerformCalc resizes the last axis to the bounds of Globals.NotableRP. ReDim zeroes the
        ''' table, so an estimator with invalid parameters keeps 0 here rather than -1.
        ''' </summary>
        Private _NotableQuantiles(,,) As Double = New Double(3, 2, 0) {} 'estimator, par-se; RP
        ''' <summary>
        ''' Uses the same estimator order as _NotableQuantiles (1 MOM, 2 MMV, 3 MML) and keeps a
        ''' single rank slot until PerformCalc resizes it to the sample size.
        ''' </summary>
        Private _ObservedQuantiles(,,) As Double = New Double(3, 10, 0) {} 'estimator, par-se; RP
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Identificador de la distribución.
        ''' </summary>
        ''' <returns>Cadena con el identificador de la distribución.</returns>
        Public ReadOnly Property ID() As String Implements DistributionMOD.IDistribution.ID
            Get
                Return _id
            End Get
        End Property
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Nombre de la distribucíón "Gamma"
        ''' </summary>
        ''' <returns>Cadena con el nombre de la distribución</returns>
        Public ReadOnly Property Name() As String Implements DistributionMOD.IDistribution.Name
            Get
                Return "Gamma"
            End Get
        End Property
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Número de parámetros de la distribución "Gamma": 2
        ''' </summary>
        ''' <returns>2</returns>
        Public ReadOnly Property NumPar() As Integer Implements DistributionMOD.IDistribution.NumPar
            Get
                ' Used by the constructor to size each parameter array to indices 0 to 2, and by
                ' VerifyParameters as the last index it checks.
                Return 2
            End Get
        End Property
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Arreglo de los parámetros de la distribución.
        ''' </summary>
        ''' <param name="Method">Enumeración del método de estimación del cual se requieren los parámetros</param>
        ''' <returns>Arreglo con los valores de los parámetros de la distribución ("alpha", "beta")</returns>
        Public Property Par(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As System.Array Implements DistributionMOD.IDistribution.Par
            Get
                ' The getter returns the field's array itself, not a copy. Indexing into the
                ' result, as the CalculateParameters routines do, therefore writes straight into
                ' this object's parameters. An unrecognised Method leaves P as Nothing.
                Dim P As System.Array

                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        P = _ParMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        P = _ParMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        P = _ParMMV
                End Select
                Return P
            End Get
            Set(ByVal Value As System.Array)
                ' Stores the given array reference as it is, with no length check, although every
                ' formula later reads indices 1 and 2.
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
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Arreglo con los nombres de los parámetros de la distribución
        ''' </summary>
        ''' <param name="IsGreek">Verdadero si se requieren los nombres griegos de los parámetros "alpha" y "beta"</param>
        ''' <returns>Arreglo de caracteres con los nombres de los parámetros</returns>
        ''' <remarks>Los nombres de los parámetros griegos son alpha y beta</remarks>
        Public ReadOnly Property ParName(Optional ByVal IsGreek As Boolean = False) As System.Array Implements DistributionMOD.IDistribution.ParName
            Get
                ' Index 0 is empty so that the names line up with the 1-based parameter slots.
                Dim parnames() As String = {"", "Alpha", "Beta"}
                Dim pargreek() As String = {"", "a", "b"}
                If IsGreek Then Return pargreek Else Return parnames
            End Get
        End Property
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Estado del cálculo de los parámetros de la distribución 
        ''' mediante un método en particular
        ''' </summary>
        ''' <param name="Method">
        ''' Método de estimación: MOM, MMV, MML
        ''' </param>
        ''' <returns> 
        ''' Retorna el estado de los parámetros calculados mediante un método:
        ''' <list type="bullet">
        ''' <item>Verdadero: Los parámetros son válidos -> Se calcularon exitosamente</item>
        ''' <item>Falso: Algunos o todos los parámetros son inválidos -> Error en el 
        ''' cálculo de los parámetros</item>
        ''' </list>
        ''' </returns>
        Public Property StatusPAR(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusPAR
            Get
                ' Unlike the other flags, CalculateParameters overwrites this one rather than
                ' ANDing into it, so a later estimation can turn it back True. An unrecognised
                ' Method returns False.
                Dim st As Boolean
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        st = _StatusParMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        st = _StatusParMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        st = _StatusParMMV
                End Select
                Return st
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
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Indica el estado del cálculo del error estándar del cuantil XT 
        ''' en un método de estimación en particular
        ''' </summary>
        ''' <param name="Method">
        ''' Método de estimación: MOM, MMV, MML
        ''' </param>
        Public Property StatusSER(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusSER
            Get
                ' As with every status getter here, an unrecognised Method falls through the
                ' Select and returns False.
                Dim st As Boolean
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        st = _StatusSERMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        st = _StatusSERMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        st = _StatusSERMMV
                End Select
                Return st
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
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Indica el estado del cálculo de la función de densidad de probabilidades
        ''' en un método de estimación en particular
        ''' </summary>
        ''' <param name="Method">
        ''' Método de estimación: MOM, MMV, MML
        ''' </param>
        Public Property StatusPDF(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusPDF
            Get
                Dim st As Boolean
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        st = _StatusPDFMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        st = _StatusPDFMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        st = _StatusPDFMMV
                End Select
                Return st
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
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Indica el estado del cálculo de la función de densidad de probabilidades acumuladas
        ''' en un método de estimación en particular
        ''' </summary>
        ''' <param name="Method">
        ''' Método de estimación: MOM, MMV, MML
        ''' </param>
        Public Property StatusCDF(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusCDF
            Get
                Dim st As Boolean
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        st = _StatusCDFMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        st = _StatusCDFMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        st = _StatusCDFMMV
                End Select
                Return st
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
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Indica el estado del cálculo de la función cuantílica
        ''' en un método de estimación en particular
        ''' </summary>
        ''' <param name="Method">
        ''' Método de estimación: MOM, MMV, MML
        ''' </param>
        Public Property StatusQUA(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusQUA
            Get
                Dim st As Boolean
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        st = _StatusQUAMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        st = _StatusQUAMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        st = _StatusQUAMMV
                End Select
                Return st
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
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Indica el estado del cálculo del factor de frecuencia
        ''' en un método de estimación en particular
        ''' </summary>
        ''' <param name="Method">
        ''' Método de estimación: MOM, MMV, MML
        ''' </param>
        Public Property StatusFRF(ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Boolean Implements DistributionMOD.IDistribution.StatusFRF
            Get
                Dim st As Boolean
                Select Case Method
                    Case DistributionMOD.IDistribution.EstimationMethod.MOM
                        st = _StatusFRFMOM
                    Case DistributionMOD.IDistribution.EstimationMethod.MML
                        st = _StatusFRFMML
                    Case DistributionMOD.IDistribution.EstimationMethod.MMV
                        st = _StatusFRFMMV
                End Select
                Return st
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
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Tipo de distribución
        ''' </summary>
        ''' <returns>Enumeración con el tipo de distribución</returns>
        ''' <seealso cref="DistributionMOD.IDistribution.TypeDist">TypeDist</seealso>
        Public ReadOnly Property Type() As DistributionMOD.IDistribution.TypeDist Implements DistributionMOD.IDistribution.Type
            Get
                Return DistributionMOD.IDistribution.TypeDist.GAM
            End Get
        End Property
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Retorna el nivel de confianza y presenta los intervalos de variación de un cuantil XT 
        ''' para un período de retorno prefijado
        ''' </summary>
        Public ReadOnly Property NotableQuantiles() As System.Array Implements DistributionMOD.IDistribution.NotableQuantiles
            Get
                ' Returns the current array object. PerformCalc replaces it through ReDim, so a
                ' reference taken earlier keeps the old values.
                Return _NotableQuantiles
            End Get
        End Property
        '------------------------------------------------------------------------------------------
        Public ReadOnly Property ObservedQuantiles() As System.Array Implements DistributionMOD.IDistribution.ObservedQuantiles
            Get
                ' Empty (one rank slot of zeros) until PerformCalc runs; afterwards the rank axis
                ' runs from 0 to the sample size, with rank 0 unused.
                Return _ObservedQuantiles
            End Get
        End Property
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Propiedad que almacena los resultados de las 3 pruebas de bondad y ajuste: ChiCuadrado, ChiGrafico, KS.
        ''' </summary>
        Public ReadOnly Property GoodnessOfFit() As System.Array Implements DistributionMOD.IDistribution.GoodnessOfFit
            Get
                ' KS results sit only in row 1 of the first axis; the chi-squared results for each
                ' histogram rule sit in rows 1 to 5.
                Return _GoodnessOfFit
            End Get
        End Property

        '*************** PROCEDIMIENTOS Y FUNCIONES DE LA DISTRIBUCION ***************

        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Constructor de la distribución
        ''' </summary>
        Public Sub New()
            ' Because NumPar is 2, each array gets indices 0 to 2. The field initialisers allocate
            ' only index 0, so writing alpha at index 1 without this resize would throw.
            ReDim _ParMOM(NumPar)
            ReDim _ParMML(NumPar)
            ReDim _ParMMV(NumPar)

            ' Each flag must start True because the evaluation methods either AND into it or set
            ' it False; a flag starting False could never read as success.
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

            ' A fresh GUID per instance, upper-cased, backs the ID property.
            _id = System.Guid.NewGuid.ToString.ToUpper()
        End Sub
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Calcula los parámetros de la distribución 
        ''' por diferentes métodos de estimación.
        ''' </summary>
        ''' <param name="Stats">Estadísticas calculadas de una muestra</param>
        Private Sub CalculateParameters(ByVal Stats As DistributionMOD.BasicStats) Implements DistributionMOD.IDistribution.CalculateParameters
            ' The three estimators run independently on the same statistics. Each may leave -1 in
            ' its own slots when its input is out of range, without affecting the others.
            Call CalculateParametersMOM(Stats)
            Call CalculateParametersMML(Stats)
            Call CalculateParametersMMV(Stats)
            ' The flags are recomputed from the stored arrays, which overrides the StatusPAR
            ' values the MML and MMV routines set on their error paths. Their -1 alpha fails the
            ' alpha > 0 test, so those cases still end False.
            Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) = VerifyParameters(Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM))
            Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) = VerifyParameters(Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV))
            Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) = VerifyParameters(Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML))
        End Sub
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Calcula la función de distribución acumulada F(x)
        ''' </summary>
        ''' <param name="x">Cuantil</param>
        ''' <param name="Method">Método de estimación: MOM, MML, MMV</param>
        ''' <returns>Retorna la probabilidad de no excedencia</returns>
        Public Function CDF(ByVal x As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.CDF
            ' Uses the array held for Method. Before CalculateParameters has run, slot 1 is still
            ' 0, VerifyParameters rejects it, and the result is -1.
            Return CDF(x, Me.Par(Method), Method)
        End Function
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Calcula la función de densidad de probabilidad acumulada F(x)
        ''' de una distribución GAMMMA 
        ''' </summary>
        ''' <param name="x">Cuantil</param>
        ''' <param name="Parameters">Arreglo de Parámetros</param>
        ''' <param name="Method">Método de Estimación de Parámetros</param>
        ''' <returns>Probabilidad de No Excedencia</returns>
        Public Function CDF(ByVal x As Double, ByVal Parameters() As Double, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.CDF
            ' IsValid stays True throughout, so the AND further down leaves the flag unchanged on
            ' success.
            Dim IsValid As Boolean = True
            If Not VerifyParameters(Parameters) Then
                CDF = -1
                ' A MOM Method leaves every status flag untouched, so such calls evaluate the
                ' given parameters without marking any estimator.
                If Method <> EstimationMethod.MOM Then
                    StatusCDF(Method) = False
                End If
            Else
                Try
                    Dim alpha As Double = Parameters(1)
                    Dim beta As Double = Parameters(2)
                    ' Uses the fact that 2x/alpha follows a chi-squared law with 2*beta degrees of
                    ' freedom when x is Gamma with scale alpha and shape beta. For example, alpha
                    ' = 25, beta = 4 and x = 100 give StandardX = 8 with 8 degrees of freedom, and
                    ' a CDF of about 0.567.
                    Dim StandardX As Double = (2.0# * x) / alpha
                    Dim gdof As Double = 2 * beta
                    ' An exception raised while building or evaluating the chi-squared object
                    ' lands in the Catch and yields -1.
                    Dim ChisquareDistribution As New GammaBeta.ChisqDist(gdof)
                    If Method <> EstimationMethod.MOM Then
                        StatusCDF(Method) = IsValid And StatusCDF(Method)
                    End If
                    Return ChisquareDistribution.cdf(StandardX)
                Catch ex As Exception
                    CDF = -1
                    If Method <> EstimationMethod.MOM Then
                        StatusCDF(Method) = False
                    End If
                End Try
            End If
        End Function
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Calcula la función de densidad de probabilidad F(x)
        ''' </summary>
        ''' <param name="x">Cuantil</param>
        ''' <param name="Method">Método de estimación: MOM, MML, MMV</param>
        ''' <returns>Función de densidad de probabilidad</returns>
        Public Function PDF(ByVal x As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.PDF
            ' Reads Par(Method), so the result tracks whatever CalculateParameters last stored for
            ' that estimator.
            Return PDF(x, Me.Par(Method), Method)
        End Function
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Calcula la función de densidad de probabilidad 
        ''' de una distribución GAMMA
        ''' </summary>
        ''' <param name="x">Cuantil</param>
        ''' <param name="Parameters">Arreglo de Parámetros</param>
        ''' <param name="Method">Método de Estimación de Parámetros</param>
        ''' <returns>F(x) Función de densidad de probabilidad</returns>
        Public Function PDF(ByVal x As Double, ByVal Parameters() As Double, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.PDF
            Dim IsValid As Boolean = True
            If Not VerifyParameters(Parameters) Then
                PDF = -1
                If Method <> EstimationMethod.MOM Then
                    StatusPDF(Method) = False
                End If
            Else
                Try
                    Dim alpha As Double = Parameters(1)
                    Dim beta As Double = Parameters(2)
                    If Method <> EstimationMethod.MOM Then
                        StatusPDF(Method) = IsValid And StatusPDF(Method)
                    End If
                    ' Evaluates x^(beta-1) e^(-x/alpha) / (alpha^beta Gamma(beta)), with
                    ' Gamma(beta) taken as Exp(gammln(beta)). For example, alpha = 25, beta = 4
                    ' and x = 100 give 100^3 e^-4 / (25^4 * 6), about 0.00781.
                    Return 1.0# / (alpha ^ beta) * (1.0# / System.Math.Exp(GammaBeta.gammln(beta))) * (x ^ (beta - 1.0#)) * System.Math.Exp(-x / alpha)
                Catch ex As Exception
                    PDF = -1
                    If Method <> EstimationMethod.MOM Then
                        StatusPDF(Method) = False
                    End If
                End Try
            End If
        End Function
        '-----------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Calcula la función cuantílica
        ''' </summary>
        ''' <param name="prob">Probabilidad de no excedencia</param>
        ''' <param name="Method">Método de estimación: MOM, MML, MMV</param>
        ''' <returns>Retorna el valor del cuantil</returns>
        Public Function QUA(ByVal prob As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.QUA
            ' Delegates with the stored parameters of Method; before any estimation the zero alpha
            ' makes this return -1.
            Return QUA(prob, Me.Par(Method), Method)
        End Function
        '-----------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Obtiene la función Cuantílica, XP 
        ''' de una distribución GAMMA
        ''' </summary>
        ''' <param name="prob">Probabilidad de No Excedencia</param>
        ''' <param name="Parameters">Arreglo de Parámetros</param>
        ''' <param name="Method">Método de Estimación de Parámetros</param>
        ''' <returns>Cuantil dada su probabilidad de No Excedencia</returns>
        Public Function QUA(ByVal prob As Double, ByVal Parameters() As Double, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.QUA
            Dim IsValid As Boolean = True

            If Not VerifyParameters(Parameters) Then
                QUA = -1
                If Method <> EstimationMethod.MOM Then
                    StatusQUA(Method) = False
                End If
            Else
                Try
                    Dim alpha As Double = Parameters(1)
                    Dim beta As Double = Parameters(2)
                    ' Only the inverse incomplete gamma routine of this object is used; the scale
                    ' is applied separately.
                    Dim GammaDistribution As New GammaBeta.GammaFunction
                    If Method <> EstimationMethod.MOM Then
                        StatusQUA(Method) = IsValid And StatusQUA(Method)
                    End If
                    ' invgammp(prob, beta) gives the unit-scale Gamma quantile for shape beta, and
                    ' alpha rescales it. For example, prob = 0.5, beta = 4 and alpha = 25 give
                    ' about 25 * 3.672, or 91.8.
                    Return alpha * GammaDistribution.invgammp(prob, beta)
                Catch ex As Exception
                    QUA = -1
                    If Method <> EstimationMethod.MOM Then
                        StatusQUA(Method) = False
                    End If
                End Try
            End If
        End Function
        '-----------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Calcula el factor de frecuencia KT
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <param name="Method">Método de estimación: MOM, MML, MMV</param>
        ''' <param name="Stats">Estadísticos</param>
        ''' <returns>Factor de frecuencia KT</returns>
        Public Function FrequencyFactor(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, ByVal Stats As DistributionMOD.BasicStats) As Double Implements DistributionMOD.IDistribution.FrequencyFactor
            ' Passes Stats through although the series below depends only on T and beta.
            Return FrequencyFactor(T, Me.Par(Method), Stats, Method)
        End Function
        '-----------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Calcula el factor de frecuencia KT
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <param name="Parameters">Parámetros de la distribución</param>
        ''' <param name="Stats">Estadísticos</param>
        ''' <param name="Method">Método de estimación: MOM, MML, MMV</param>
        ''' <returns>Factor de frecuencia KT</returns>
        Public Function FrequencyFactor(ByVal T As Double, ByVal Parameters() As Double, ByVal Stats As DistributionMOD.BasicStats, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.FrequencyFactor
            Dim IsValid As Boolean = True

            ' A return period of 1 or less has no non-exceedance probability inside (0, 1), since
            ' 1 - 1/T would be 0 or negative, so it is refused before any math.
            If T <= 1.0# Then
                FrequencyFactor = -1
                If Method <> EstimationMethod.MOM Then
                    StatusFRF(Method) = False
                End If
            ElseIf Not VerifyParameters(Parameters) Then
                FrequencyFactor = -1
                If Method <> EstimationMethod.MOM Then
                    StatusFRF(Method) = False
                End If
            Else
                Try
                    Dim yT As Double
                    Dim g6 As Double
                    Dim P As Double
                    Dim alpha As Double = Parameters(1)
                    Dim beta As Double = Parameters(2)
                    Dim kT As Double
                    ' VerifyParameters has already required alpha > 0, so Math.Sign(alpha) is 1
                    ' here and Cs is the Gamma skewness 2/sqrt(beta). For example, beta = 4 gives
                    ' Cs = 1.
                    Dim Cs As Double = (Math.Sign(alpha) * 2) / Math.Sqrt(beta)
                    Dim NormalDistribution As New GammaBeta.Normaldist(0.0#, 1.0#)
                    ' A negative skew uses the lower tail, P = 1/T, and scales the result at the
                    ' end. Otherwise P is the non-exceedance 1 - 1/T, so T = 100 gives 0.99.
                    If Cs < 0.0# Then
                        P = 1.0# / T
                    Else
                        P = 1.0# - (1.0# / T)
                    End If
                    ' yT is the standard normal quantile of P: about 2.3263 for P = 0.99, and
                    ' exactly 0 for P = 0.5 (T = 2).
                    yT = NormalDistribution.invcdf(P)
                    g6 = Cs / 6.0#
                    ' A series in g6 = Cs/6 with coefficients yT, yT^2 - 1, (yT^3 - 6yT)/3, -(yT^2
                    ' - 1), yT and 1/3, the same ones dKdg differentiates. For Cs = 1 and T = 100
                    ' it gives about 2.3263 + 0.7353 - 0.0127 - 0.0204 + 0.0018 + 0.00004, or
                    ' 3.031; for T = 2 it gives about -0.162.
                    kT = yT + ((yT ^ 2.0#) - 1.0#) * g6 + (1.0# / 3.0#) * ((yT ^ 3.0#) - 6.0# * yT) * (g6 ^ 2.0#) - ((yT ^ 2.0#) - 1.0#) * (g6 ^ 3.0#) + yT * (g6 ^ 4.0#) + (1.0# / 3.0#) * (g6 ^ 5.0#)
                    If Method <> EstimationMethod.MOM Then
                        StatusFRF(Method) = IsValid And StatusFRF(Method)
                    End If
                    ' In the negative-skew branch kT is multiplied by -Cs before it is returned;
                    ' otherwise kT is returned as computed.
                    If Cs < 0.0# Then
                        Return -Cs * kT
                    End If
                    Return kT
                Catch ex As Exception
                    FrequencyFactor = -1
                    If Method <> EstimationMethod.MOM Then
                        StatusFRF(Method) = False
                    End If
                End Try
            End If
        End Function
        '-----------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Calcula el error estándar del cuantil XT
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <param name="Method">Método de estimación: MOM, MML, MMV</param>
        ''' <param name="Stats">Estadísticos</param>
        ''' <returns>SE del cuantil XT</returns>
        Public Function StandardError(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, ByVal Stats As DistributionMOD.BasicStats) As Double Implements DistributionMOD.IDistribution.StandardError
            ' The argument order differs from the other overloads: T and Method come before
            ' Parameters and Stats.
            Return StandardError(T, Method, Me.Par(Method), Stats)
        End Function
        '-----------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Calcula el error estándar del cuantil XT
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <param name="Method">Método de estimación: MOM, MML, MMV</param>
        ''' <param name="Parameters">Parámetros de la distribución</param>
        ''' <param name="Stats">Estadísticos</param>
        ''' <returns>SE del cuantil XT</returns>
        Public Function StandardError(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, ByVal Parameters() As Double, ByVal Stats As DistributionMOD.BasicStats) As Double Implements DistributionMOD.IDistribution.StandardError
            ' Unlike CDF, PDF, QUA and FrequencyFactor, every path here writes StatusSER, MOM
            ' included.
            Dim IsValid As Boolean = True

            If Not VerifyParameters(Parameters) Then
                StandardError = -1
                StatusSER(Method) = False

            Else
                ' T is checked after the parameters but before FrequencyFactor and dKdg, both of
                ' which need 1 - 1/T inside (0, 1).
                If T <= 1.0# Then
                    StandardError = -1
                    StatusSER(Method) = False
                    Exit Function
                End If
                Try
                    ' Both helpers run with the default MOM method, so they leave StatusFRF
                    ' untouched. Invalid T or parameters have already exited above, so kT can be
                    ' -1 here only if the series itself threw.
                    Dim kT As Double = FrequencyFactor(T, Parameters, Stats)
                    Dim dKT As Double = Me.dKdg(T, Parameters, Stats)
                    Dim alpha As Double = Parameters(1)
                    Dim beta As Double = Parameters(2)
                    ' The Gamma variance is alpha^2 * beta. For example, alpha = 25 and beta = 4
                    ' give 2500, a standard deviation of 50.
                    Dim Var As Double = alpha * alpha * beta
                    Dim VarCorFac As Double
                    Select Case Method
                        Case DistributionMOD.IDistribution.EstimationMethod.MOM
                            Dim CV As Double = Stats.CV
                            ' The variance factor combines the sample CV with kT and dK/dg. The
                            ' standard error is sqrt(Var * VarCorFac / n), so it falls with the
                            ' square root of the sample size, and n = 0 gives an infinite result
                            ' rather than an exception.
                            VarCorFac = ((1.0# + (kT * CV)) ^ 2.0#) + 0.5 * (1.0# + (CV * CV)) * (kT + (2.0# * CV * dKT)) ^ 2.0#
                            StatusSER(Method) = IsValid And StatusSER(Method)
                            Return Math.Sqrt((Var * VarCorFac) / Stats.n)

                        Case DistributionMOD.IDistribution.EstimationMethod.MML
                            ' No standard-error formula exists for the L-moment estimates, so each
                            ' MML call returns -1 and clears the flag.
                            StatusSER(Method) = False
                            StandardError = -1

                        Case DistributionMOD.IDistribution.EstimationMethod.MMV
                            ' Because alpha > 0 has already been enforced, z is 1 here, and the
                            ' skew terms t1 and t4 keep their positive sign.
                            Dim z As Double = Math.Abs(alpha) / alpha
                            Dim ftrigammaBeta As Double = GammaBeta.GammaFunction.TRIGAMD(beta)
                            Dim k As Double = ftrigammaBeta - (1 / beta)
                            Dim m As Double = 1 / (beta * k)
                            ' p equals beta * k algebraically, so m * p is 1 and the first term
                            ' reduces to t1 whenever k is nonzero.
                            Dim p As Double = (beta * ftrigammaBeta) - 1.0#
                            Dim t1 As Double = (1 + (z * kT) / Math.Sqrt(beta))
                            t1 *= t1
                            Dim t2 As Double = (kT * kT) / (4.0# * beta)
                            Dim t3 As Double = (dKT * dKT) / (beta * beta)
                            Dim t4 As Double = (z * kT * dKT) / (beta * Math.Sqrt(beta))
                            ' The factor sums the t1 to t4 terms in kT and dK/dg, weighted by m,
                            ' and enters the same sqrt(Var * VarCorFac / n) used by MOM.
                            VarCorFac = (m * ((p * t1) + t2 + t3 + t4))
                            StatusSER(Method) = IsValid And StatusSER(Method)
                            Return Math.Sqrt((Var * VarCorFac) / Stats.n)
                    End Select
                Catch ex As Exception
                    ' An exception in either helper or in the formulas also reports -1 and lowers
                    ' the flag for the requested Method.
                    StandardError = -1
                    StatusSER(Method) = False
                End Try
            End If
        End Function
        '-----------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Procedimiento que Realiza todos los Cálculos Asociados con La Distribución
        ''' </summary>
        ''' <param name="st">Estadísticos Básicos</param>
        Public Sub PerformCalc(ByVal st As DistributionMOD.BasicStats) Implements DistributionMOD.IDistribution.PerformCalc
            ''CALCULOS 
            '------------------------------
            'para T
            '------------------------------
            Dim n As Integer
            Dim k As Integer
            Dim j As Integer
            Dim NP As Double
            Dim StatTest As Double
            Dim NumInt As Integer
            Dim pValue As Double
            Dim IntMethodChi2 As Histograma.Histograma.NumIntMeth
            Dim NotableRPFirst As Integer
            ' The upper bound of Globals.NotableRP fixes the third axis of _NotableQuantiles.
            ' Index 0 of that array is skipped because NotableRPFirst is 1.
            Dim NotableRPEnd As Integer = Globals.NotableRP.GetUpperBound(0)
            Dim NAll As Integer = st.n
            ' Parameters and StatusPAR must be fresh before any table is filled, because every
            ' block below is gated on StatusPAR.
            Call CalculateParameters(st)
            ' ReDim without Preserve discards earlier results and zeroes the table, so rows for
            ' invalid estimators read 0.
            ReDim _NotableQuantiles(3, 2, NotableRPEnd)
            NotableRPFirst = 1

            For k = NotableRPFirst To NotableRPEnd
                ' Converts a return period to non-exceedance, for example 100 to 0.99, while
                ' StandardError receives the return period T unchanged.
                NP = 1.0# - (1.0# / Globals.NotableRP(k)) 'NO EXCEDENCIA
                ' Table rows go 1 MOM, 2 MMV, 3 MML, and this routine uses that row order in every
                ' table it fills.
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                    _NotableQuantiles(1, 1, k) = Me.QUA(NP, DistributionMOD.IDistribution.EstimationMethod.MOM)
                    _NotableQuantiles(1, 2, k) = Me.StandardError(Globals.NotableRP(k), DistributionMOD.IDistribution.EstimationMethod.MOM, st)
                End If
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                    _NotableQuantiles(2, 1, k) = Me.QUA(NP, DistributionMOD.IDistribution.EstimationMethod.MMV)
                    _NotableQuantiles(2, 2, k) = Me.StandardError(Globals.NotableRP(k), DistributionMOD.IDistribution.EstimationMethod.MMV, st)
                End If
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                    _NotableQuantiles(3, 1, k) = Me.QUA(NP, DistributionMOD.IDistribution.EstimationMethod.MML)
                    ' This slot always receives -1, because StandardError returns -1 for MML on
                    ' every call.
                    _NotableQuantiles(3, 2, k) = Me.StandardError(Globals.NotableRP(k), DistributionMOD.IDistribution.EstimationMethod.MML, st)
                End If
            Next
            '------------------------------
            'para XT 
            '------------------------------
            ' The second index holds quantiles in slots 1-5 for j = 0..4 and their standard errors
            ' in slots 6-10. The third index is the rank n, from 1 to the sample size.
            ReDim _ObservedQuantiles(3, 10, NAll)
            ' Ranks run from 1 to the sample size. A sample of 0 skips the loop and leaves only
            ' the zeroed rank slot 0.
            For n = 1 To NAll
                For j = 0 To 4
                    ' EmpiricalProbability(j, n, NAll) is taken as an exceedance probability for
                    ' plotting formula j, and NP is its complement. For example, 0.1 gives NP =
                    ' 0.9.
                    NP = 1.0# - (Globals.EmpiricalProbability(j, n, NAll)) 'NO EXCEDENCIA
                    If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                        _ObservedQuantiles(1, j + 1, n) = Me.QUA(NP, DistributionMOD.IDistribution.EstimationMethod.MOM)
                        ' 1/(1 - NP) turns the exceedance back into a return period, so 0.1 gives
                        ' T = 10. An exceedance of 1 gives T = 1, which StandardError refuses with
                        ' -1.
                        _ObservedQuantiles(1, j + 6, n) = Me.StandardError(1.0# / (1.0# - NP), DistributionMOD.IDistribution.EstimationMethod.MOM, st)
                    End If
                    If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                        _ObservedQuantiles(2, j + 1, n) = Me.QUA(NP, DistributionMOD.IDistribution.EstimationMethod.MMV)
                        _ObservedQuantiles(2, j + 6, n) = Me.StandardError(1.0# / (1.0# - NP), DistributionMOD.IDistribution.EstimationMethod.MMV, st)
                    End If
                    If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                        _ObservedQuantiles(3, j + 1, n) = Me.QUA(NP, DistributionMOD.IDistribution.EstimationMethod.MML)
                        _ObservedQuantiles(3, j + 6, n) = Me.StandardError(1.0# / (1.0# - NP), DistributionMOD.IDistribution.EstimationMethod.MML, st)
                    End If
                Next
            Next
            '------------------------------------------------------------------------------------------
            For k = 1 To 5
                ' k selects the histogram interval rule and doubles as the first index of
                ' _GoodnessOfFit.
                If k = 1 Then
                    IntMethodChi2 = Histograma.Histograma.NumIntMeth.Sturges
                ElseIf k = 2 Then
                    IntMethodChi2 = Histograma.Histograma.NumIntMeth.Scott
                ElseIf k = 3 Then
                    IntMethodChi2 = Histograma.Histograma.NumIntMeth.Freedman
                ElseIf k = 4 Then
                    IntMethodChi2 = Histograma.Histograma.NumIntMeth.Knuth
                ElseIf k = 5 Then
                    IntMethodChi2 = Histograma.Histograma.NumIntMeth.Shimazaki_Shinomoto
                End If
                'METODO DE LOS MOMENTOS ORDINARIOS
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                    Try
                        ' The test reads the project-wide data in Globals.prj.myStats.Data rather
                        ' than the st argument, and calls back into this object for the chosen
                        ' estimator. The values left in StatTest, pValue and NumInt are then
                        ' stored.
                        StatTests.ChiSquared(IntMethodChi2, Globals.prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MOM, pValue, StatTest, NumInt)
                        _GoodnessOfFit(k, 1, 3) = StatTest
                        _GoodnessOfFit(k, 1, 4) = pValue
                        _GoodnessOfFit(k, 1, 5) = NumInt
                    Catch ex As Exception
                        ' -1 in all three slots marks a test that threw; the Else branch writes
                        ' the same marker when the estimator's parameters are invalid.
                        _GoodnessOfFit(k, 1, 3) = -1
                        _GoodnessOfFit(k, 1, 4) = -1
                        _GoodnessOfFit(k, 1, 5) = -1
                    End Try
                Else
                    _GoodnessOfFit(k, 1, 3) = -1
                    _GoodnessOfFit(k, 1, 4) = -1
                    _GoodnessOfFit(k, 1, 5) = -1

                End If
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                    Try
                        ' The same project-wide data is tested against the MMV parameters through
                        ' Me.
                        StatTests.ChiSquared(IntMethodChi2, Globals.prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MMV, pValue, StatTest, NumInt)
                        _GoodnessOfFit(k, 2, 3) = StatTest
                        _GoodnessOfFit(k, 2, 4) = pValue
                        _GoodnessOfFit(k, 2, 5) = NumInt
                    Catch ex As Exception
                        _GoodnessOfFit(k, 2, 3) = -1
                        _GoodnessOfFit(k, 2, 4) = -1
                        _GoodnessOfFit(k, 2, 5) = -1
                    End Try
                Else
                    _GoodnessOfFit(k, 2, 3) = -1
                    _GoodnessOfFit(k, 2, 4) = -1
                    _GoodnessOfFit(k, 2, 5) = -1

                End If
                If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                    Try
                        ' As above, but for the MML parameters; this test depends only on
                        ' StatusPAR, not on the lowered StatusSER for MML.
                        StatTests.ChiSquared(IntMethodChi2, Globals.prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MML, pValue, StatTest, NumInt)
                        _GoodnessOfFit(k, 3, 3) = StatTest
                        _GoodnessOfFit(k, 3, 4) = pValue
                        _GoodnessOfFit(k, 3, 5) = NumInt
                    Catch ex As Exception
                        _GoodnessOfFit(k, 3, 3) = -1
                        _GoodnessOfFit(k, 3, 4) = -1
                        _GoodnessOfFit(k, 3, 5) = -1
                    End Try
                Else
                    _GoodnessOfFit(k, 3, 3) = -1
                    _GoodnessOfFit(k, 3, 4) = -1
                    _GoodnessOfFit(k, 3, 5) = -1
                End If
            Next
            '------------------------------------------------------------------------------------------
            If Me.StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                Try
                    ' Uses the same project-wide sample as the chi-squared tests; only StatTest
                    ' and pValue are read back.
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
                    ' Same call for the MMV estimates, written to the estimator-2 column of row 1.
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
                    ' Same call for the MML estimates, written to the estimator-3 column of row 1.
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

        '-----------------------------------------------------------------------------------------------
        Private Function VerifyParameters(ByVal par() As Double) As Boolean
            ' Checks indices 1 to NumPar for NaN or infinity, then requires alpha in slot 1 to be
            ' positive; beta is checked only for NaN and infinity. The array must hold at least
            ' three elements for the indexing to succeed.
            Dim k As Integer
            Dim primero As Integer = 1
            Dim ultimo As Integer = NumPar
            For k = primero To ultimo
                If Double.IsNaN(par(k)) Then Return False 'SI ES NAN
                If Double.IsInfinity(par(k)) Then Return False  'SI ES Infinito
            Next
            ' This test is what rejects the -1 markers the estimators write, and the zero alpha
            ' left in arrays that have not been estimated yet.
            If par(1) <= 0.0# Then Return False

            Return True
        End Function
        '-----------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Calcula los parámetros por el método MOM
        ''' y los almacena en el arreglo respectivo 
        ''' </summary>
        ''' <param name="Stats">Estadísticos de una muestra</param>
        Private Sub CalculateParametersMOM(ByVal Stats As DistributionMOD.BasicStats)
            ' Matches mean = alpha * beta and CV^2 = 1/beta. For example, mean 100 and CV 0.5 give
            ' alpha = 25 and beta = 4. A CV of 0 makes beta infinite and alpha 0, which
            ' VerifyParameters then rejects.
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(1) = Stats.Mean * (Stats.CV ^ 2.0#) 'alpha
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MOM)(2) = 1.0# / (Stats.CV ^ 2.0#) 'beta
        End Sub
        '-----------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Calcula los parámetros por el método MML
        ''' y los almacena en el arreglo respectivo 
        ''' </summary>
        ''' <param name="Stats">Estadísticos de una muestra</param>
        Private Sub CalculateParametersMML(ByVal Stats As DistributionMOD.BasicStats)

            ' Coefficients of two rational approximations of the shape from Stats.tau2: the a set
            ' serves tau2 below 0.5, the b set the rest.
            Dim a1 As Double = -0.308
            Dim a2 As Double = -0.05812
            Dim a3 As Double = 0.01765

            Dim b1 As Double = 0.7213
            Dim b2 As Double = -0.5947
            Dim b3 As Double = -2.1817
            Dim b4 As Double = 1.2113

            ' Requires l1 > l2 > 0. Otherwise both slots get -1, which VerifyParameters also
            ' rejects, so StatusPAR(MML) ends False after CalculateParameters.
            If ((Stats.l1 <= Stats.l2) Or (Stats.l2 <= 0.0#)) Then
                'error
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(2) = -1
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(1) = -1
                StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) = False
                Exit Sub
            End If

            ' -------- Locales -------------------
            Dim k As Double
            Dim z As Double
            ' ------------------------------------

            If Stats.tau2 < 0.5 Then

                ' The low-tau2 form uses z = pi * tau2^2. For example, tau2 = 0.25 gives z of
                ' about 0.1963 and k of about 0.9395 / 0.1942, or 4.84.
                z = Math.PI * (Stats.tau2 ^ 2.0#)
                k = (1.0# + (a1 * z)) / (z * (1.0# + (z * (a2 + (z * a3)))))

            Else

                ' The high-tau2 form uses z = 1 - tau2, which goes to 0 as tau2 approaches 1 and
                ' sends k towards 0.
                z = 1.0# - Stats.tau2
                k = (z * (b1 + (z * b2))) / (1.0# + (z * (b3 + (z * b4))))

            End If

            ' k is stored as the shape beta, and alpha = l1 / k keeps alpha * beta equal to l1.
            ' With l1 = 100 and k of about 4.84, alpha is about 20.7.
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(2) = k
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MML)(1) = Stats.l1 / k

        End Sub
        '-----------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Calcula los parámetros por el método MMV
        ''' y los almacena en el arreglo respectivo 
        ''' </summary>
        ''' <param name="Stats">Estadísticos de una muestra</param>
        Private Sub CalculateParametersMMV(ByVal Stats As DistributionMOD.BasicStats)
            Dim x1 As Double
            ' Coefficients of two rational approximations of the shape beta in x1: one for x1
            ' below 0.5772, the other for 0.5772 to 17.
            Dim aprox1 As Double = 0.5000876
            Dim aprox2 As Double = 0.1648852
            Dim aprox3 As Double = -0.054427
            Dim aprox4 As Double = 8.898919
            Dim aprox5 As Double = 9.05995
            Dim aprox6 As Double = 0.9775373
            Dim aprox7 As Double = 17.7928
            Dim aprox8 As Double = 11.968477
            ' x1 is ln(Mean / GeometricMean). Math.Log gives NaN for a negative argument and
            ' -Infinity for 0, and a NaN x1 fails both range tests and falls through to the error
            ' branch.
            x1 = Math.Log(Stats.Mean) - Math.Log(Stats.GeometricMean)
            Dim alpha As Double
            Dim beta As Double
            If ((x1 >= 0.0#) And (x1 < 0.5772)) Then
                ' For example, Mean 100 and GeometricMean 90 give x1 of about 0.1054 and beta of
                ' about 0.5169 / 0.1054, or 4.91. x1 = 0 divides by zero and gives an infinite
                ' beta, which VerifyParameters rejects.
                beta = (aprox1 + (aprox2 * x1) + (aprox3 * (x1 ^ 2.0#))) / x1
            ElseIf ((x1 >= 0.5772) And (x1 <= 17.0#)) Then
                beta = (aprox4 + (aprox5 * x1) + (aprox6 * (x1 ^ 2.0#))) / (x1 * (aprox7 + (aprox8 * x1) + (x1 ^ 2.0#)))
            Else
                ' A negative x1, an x1 above 17 or a NaN x1 has no approximation, so both slots
                ' get -1. CalculateParameters then recomputes StatusPAR(MMV), and the -1 alpha
                ' keeps it False.
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(2) = -1
                Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(1) = -1
                StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) = False
                Exit Sub
            End If
            ' alpha = Mean / beta keeps alpha * beta equal to the sample mean; 100 / 4.91 gives
            ' about 20.4.
            alpha = Stats.Mean / beta
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(1) = alpha
            Me.Par(DistributionMOD.IDistribution.EstimationMethod.MMV)(2) = beta
        End Sub
        '-----------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Calcula la derivada del factor de frecuencia dK/dg
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <param name="Parameters">Parámetros de la distribución</param>
        ''' <param name="Stats">Estadísticas</param>
        ''' <returns>dK/dg</returns>
        Private Function dKdg(ByVal T As Double, ByVal Parameters() As Double, ByVal Stats As DistributionMOD.BasicStats) As Double
            ' Differentiates FrequencyFactor's series with respect to the skew. It rebuilds the
            ' same yT and coefficients, evaluates the polynomial in x = Phi/6 together with its
            ' derivative, and divides by 6 by the chain rule. It verifies nothing itself;
            ' StandardError calls it only after VerifyParameters and the T > 1 check.
            Dim yT As Double
            Dim P As Double
            Dim alpha As Double
            Dim beta As Double
            Dim dKdGdum As Double
            Dim dKdGsum As Double
            Dim k() As Double = New Double(6) {}
            alpha = Parameters(1)
            beta = Parameters(2)
            Dim n As Integer
            ' This is the same skew as Cs in FrequencyFactor: 2/sqrt(beta) for a positive alpha.
            Dim Phi As Double = (Math.Sign(alpha) * 2) / Math.Sqrt(beta)
            Dim NormalDistribution As New GammaBeta.Normaldist(0.0#, 1.0#)
            If Phi < 0.0# Then
                P = 1.0# / T
            Else
                P = 1.0# - (1.0# / T)
            End If
            yT = NormalDistribution.invcdf(P)
            ' k(j) is the coefficient of x^(j-1), in the same order as the terms of
            ' FrequencyFactor's series; k(0) is unused.
            k(1) = yT
            k(2) = (yT ^ 2.0#) - 1.0#
            k(3) = (1.0# / 3.0#) * ((yT ^ 3.0#) - 6.0# * yT)
            k(4) = -((yT ^ 2.0#) - 1.0#)
            k(5) = yT
            k(6) = 1.0# / 3.0#
            n = 6
            dKdGdum = k(n)
            dKdGsum = 0.0#
            ' A single backward Horner pass in which dKdGdum accumulates the polynomial value and
            ' dKdGsum its derivative in x. For T = 2 (yT = 0) and Phi = 1 the derivative is -1 +
            ' 3x^2 + (5/3)x^4 at x = 1/6, about -0.9154, so the function returns about -0.1526.
            For j As Integer = n - 1 To 1 Step -1
                dKdGsum = (dKdGsum * Phi / 6.0#) + dKdGdum
                dKdGdum = (dKdGdum * Phi / 6.0#) + k(j)
            Next
            ' For a negative skew both running values are rewritten around the -Cs * kT form that
            ' FrequencyFactor returns in that case.
            If Phi < 0.0# Then
                dKdGsum = -Phi * dKdGsum - dKdGdum
                dKdGdum = -Phi * dKdGdum
            End If
            ' Dividing by 6 converts the derivative taken in x = Phi/6 into a derivative in Phi.
            Return dKdGsum / 6.0#
        End Function
    End Class
    '------------------------------------------------------------------------------------------
End Module
