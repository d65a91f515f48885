Imports GammaBeta
Imports Histograma.Histograma

Module dist_LN2

    Public Class LogNormal2
        Implements IDistribution

#Region "Properties"

        ''' <summary>
        ''' Resized to 0..NumPar in the constructor. Index 0 is unused; mu lives at 1 and sigma at
        ''' 2.
        ''' </summary>
        Private _ParMOM() As Double = New Double(0) {}
        Private _ParMML() As Double = New Double(0) {}
        Private _ParMMV() As Double = New Double(0) {}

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
        ''' Layout is (row, method, slot), with method 1 = MOM, 2 = MMV and 3 = MML. In rows 1–5,
        ''' slots 3–5 hold the chi-squared statistic, its p-value and the bin count. Slots 1–2 hold
        ''' the Kolmogorov-Smirnov statistic and p-value, filled only in row 1. -1 marks a test that
        ''' was skipped or failed.
        ''' </summary>
        Private _GoodnessOfFit(5, 3, 5) As Double

        Private _id As String

#End Region

#Region "Public Properties"

        ''' <summary>
        ''' ID único del objeto
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property ID() As String Implements IDistribution.ID
            Get
                Return _id
            End Get
        End Property

        ''' <summary>
        ''' Nombre que usa el usuario para identificar la distribución
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property Name() As String Implements IDistribution.Name
            Get
                Return "Lognormal2P"
            End Get
        End Property

        ''' <summary>
        ''' Número de parámetros de la distribución
        ''' </summary>
        ''' <remarks></remarks>
        Public ReadOnly Property NumPar() As Integer Implements IDistribution.NumPar
            Get
                Return 2
            End Get
        End Property

        ''' <summary>
        ''' Arreglo con los valores estimados de los parámetros con un método en particular.
        ''' </summary>
        ''' <param name="Method">Método de estimación de parámetros.</param>
        ''' <value>Valor del arreglo de parámetros</value>
        ''' <returns>Arreglo de parámetros estimados con un método en particular.</returns>
        ''' <remarks></remarks>
        Public Property Par(ByVal Method As EstimationMethod) As Array Implements IDistribution.Par
            Get
                ' An unknown method returns Nothing.
                Select Case Method
                    Case EstimationMethod.MOM
                        Return _ParMOM
                    Case EstimationMethod.MML
                        Return _ParMML
                    Case EstimationMethod.MMV
                        Return _ParMMV
                End Select
            End Get
            Set(value As Array)
                ' The estimators write in place at indices 1 and 2 of whatever array is assigned
                ' here, so it needs an upper bound of at least NumPar.
                Select Case Method
                    Case EstimationMethod.MOM
                        _ParMOM = value
                    Case EstimationMethod.MML
                        _ParMML = value
                    Case EstimationMethod.MMV
                        _ParMMV = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Arreglo con los nombres de los parámetros de la distribución.
        ''' </summary>
        ''' <param name="IsGreek">Indica si se quiere el nombre normal o con letra griega (True=Griego).</param>
        ''' <returns>Arreglo con los nombres de los parámetros</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property ParName(Optional ByVal IsGreek As Boolean = False) As Array Implements IDistribution.ParName
            Get
                ' The empty first entry keeps each name at the same index as its parameter in Par.
                Dim Def() As String = {"", "Mi", "Sigma"}

                Dim Greeks() As String = {"", "m", "s"}

                If IsGreek = True Then
                    Return Greeks
                Else
                    Return Def
                End If
            End Get
        End Property


        ''' <summary>
        ''' Indica el estado de los parámetros obtenidos si es posible calcularle el estadístico de Kolmogorov
        ''' </summary>
        ''' <param name="Method">Método de estimación de parámetros</param>
        ''' <returns>un booleano que indica el estado de los parámetros de la distribución obtenidos con un método en particular.</returns>
        ''' <remarks></remarks>
        Public Property StatusPAR(ByVal Method As EstimationMethod) As Boolean Implements IDistribution.StatusPAR
            Get
                Select Case Method
                    Case EstimationMethod.MOM
                        Return _StatusParMOM
                    Case EstimationMethod.MML
                        Return _StatusParMML
                    Case EstimationMethod.MMV
                        Return _StatusParMMV
                End Select
            End Get
            Set(value As Boolean)
                Select Case Method
                    Case EstimationMethod.MOM
                        _StatusParMOM = value
                    Case EstimationMethod.MML
                        _StatusParMML = value
                    Case EstimationMethod.MMV
                        _StatusParMMV = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Estado del error estándar de la distribución si es calculable
        ''' </summary>
        ''' <param name="Method">Método de estimación</param>
        ''' <value>
        ''' True si se puede calcular el error estándar con el método especificado
        ''' </value>
        ''' <returns>Boolean con el estado del error estándar para el método especificado</returns>
        ''' <remarks></remarks>
        Public Property StatusSER(ByVal Method As EstimationMethod) As Boolean Implements IDistribution.StatusSER
            Get
                Select Case Method
                    Case EstimationMethod.MOM
                        Return _StatusSERMOM
                    Case EstimationMethod.MML
                        Return _StatusSERMML
                    Case EstimationMethod.MMV
                        Return _StatusSERMMV
                End Select
            End Get
            Set(value As Boolean)
                Select Case Method
                    Case EstimationMethod.MOM
                        _StatusSERMOM = value
                    Case EstimationMethod.MML
                        _StatusSERMML = value
                    Case EstimationMethod.MMV
                        _StatusSERMMV = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Estado del PDF si es calculable con un método especificado.
        ''' </summary>
        ''' <param name="Method">Método de obtención de parámetros.</param>
        ''' <value>True o false si si puede calcularse.</value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Property StatusPDF(ByVal Method As EstimationMethod) As Boolean Implements IDistribution.StatusPDF
            Get
                Select Case Method
                    Case EstimationMethod.MOM
                        Return _StatusPDFMOM
                    Case EstimationMethod.MML
                        Return _StatusPDFMML
                    Case EstimationMethod.MMV
                        Return _StatusPDFMMV
                End Select
            End Get
            Set(value As Boolean)
                Select Case Method
                    Case EstimationMethod.MOM
                        _StatusPDFMOM = value
                    Case EstimationMethod.MML
                        _StatusPDFMML = value
                    Case EstimationMethod.MMV
                        _StatusPDFMMV = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Estado del CDF si es calculable con un método especificado.
        ''' </summary>
        ''' <param name="Method">Método de obtención de parámetros.</param>
        ''' <value>True o false si si puede calcularse.</value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Property StatusCDF(ByVal Method As EstimationMethod) As Boolean Implements IDistribution.StatusCDF
            Get
                Select Case Method
                    Case EstimationMethod.MOM
                        Return _StatusCDFMOM
                    Case EstimationMethod.MML
                        Return _StatusCDFMML
                    Case EstimationMethod.MMV
                        Return _StatusCDFMMV
                End Select
            End Get
            Set(value As Boolean)
                Select Case Method
                    Case EstimationMethod.MOM
                        _StatusCDFMOM = value
                    Case EstimationMethod.MML
                        _StatusCDFMML = value
                    Case EstimationMethod.MMV
                        _StatusCDFMMV = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Estado del QUA si es calculable con un método especificado.
        ''' </summary>
        ''' <param name="Method">Método de obtención de parámetros.</param>
        ''' <value>True o false si si puede calcularse.</value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Property StatusQUA(ByVal Method As EstimationMethod) As Boolean Implements IDistribution.StatusQUA
            Get
                Select Case Method
                    Case EstimationMethod.MOM
                        Return _StatusQUAMOM
                    Case EstimationMethod.MML
                        Return _StatusQUAMML
                    Case EstimationMethod.MMV
                        Return _StatusQUAMMV
                End Select
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case EstimationMethod.MOM
                        _StatusQUAMOM = value
                    Case EstimationMethod.MML
                        _StatusQUAMML = value
                    Case EstimationMethod.MMV
                        _StatusQUAMMV = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Estado del FrF si es calculable con un método especificado.
        ''' </summary>
        ''' <param name="Method">Método de obtención de parámetros.</param>
        ''' <value>True o false si si puede calcularse.</value>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Property StatusFRF(ByVal Method As EstimationMethod) As Boolean Implements IDistribution.StatusFRF
            Get
                Select Case Method
                    Case EstimationMethod.MOM
                        Return _StatusFRFMOM
                    Case EstimationMethod.MML
                        Return _StatusFRFMML
                    Case EstimationMethod.MMV
                        Return _StatusFRFMMV
                End Select
            End Get
            Set(value As Boolean)
                Select Case Method
                    Case EstimationMethod.MOM
                        _StatusFRFMOM = value
                    Case EstimationMethod.MML
                        _StatusFRFMML = value
                    Case EstimationMethod.MMV
                        _StatusFRFMMV = value
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Devuelve el enumerado que identifica la Pdf.
        ''' </summary>
        ''' <value></value>
        ''' <returns>Pdf</returns>
        Public ReadOnly Property Type() As TypeDist Implements IDistribution.Type
            Get
                Return TypeDist.LN2
            End Get
        End Property

        ''' <summary>
        ''' Layout is (method, item, position), with method 1 = MOM, 2 = MMV and 3 = MML. For
        ''' notable quantiles, item 1 is the quantile, item 2 its standard error, and position is
        ''' the return-period index. For observed quantiles, items 1–5 are quantiles and 6–10 their
        ''' errors, and position is the data index. Index 0 of each dimension is unused. PerformCalc
        ''' resizes both arrays.
        ''' </summary>
        Private _NotableQuantiles(3, 2, 0) As Double
        Private _ObservedQuantiles(3, 10, 0) As Double

        ''' <summary>
        ''' Devuelve el arreglo con los cuantiles notables, sus valores y sus errores estándar para un método de estimación de parámetros específico.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        Public ReadOnly Property NotableQuantiles() As Array Implements IDistribution.NotableQuantiles
            Get
                Return _NotableQuantiles
            End Get
        End Property

        ''' <summary>
        ''' Devuelve el arreglo con los cuantiles observados, sus valores y sus errores estándar para un método de estimación de parámetros específico.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        Public ReadOnly Property ObservedQuantiles() As Array Implements IDistribution.ObservedQuantiles
            Get
                Return _ObservedQuantiles
            End Get
        End Property

        ''' <summary>
        ''' Devuelve el arreglo con los goodness of fit.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        Public ReadOnly Property GoodnessOfFit() As Array Implements IDistribution.GoodnessOfFit
            Get
                Return _GoodnessOfFit
            End Get
        End Property

#End Region

#Region "Constructor"

        Public Sub New()
            ReDim _ParMOM(NumPar)
            ReDim _ParMML(NumPar)
            ReDim _ParMMV(NumPar)

            ' Every flag starts True. StatusPAR is reassigned by each CalculateParameters. The
            ' other flags are only ever cleared afterwards by this class, never set back to True.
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
            ' Each instance gets its own upper-case GUID string as ID.
            _id = System.Guid.NewGuid.ToString().ToUpper
        End Sub

#End Region

#Region "Public Functions"

        ''' <summary>
        ''' Calcula el valor de los parámetros usando todos los métodos disponibles.
        ''' </summary>
        ''' <param name="Stats">Información muestral.</param>
        ''' <remarks></remarks>
        Private Sub CalculateParameters(ByVal Stats As BasicStats) Implements IDistribution.CalculateParameters

            ' All three estimates run first and are verified afterwards. A failed estimate stays
            ' in Par, but its StatusPAR becomes False and PerformCalc skips it.
            CalculateParametersMOM(Stats)
            CalculateParametersMML(Stats)
            CalculateParametersMMV(Stats)

            StatusPAR(EstimationMethod.MOM) = VerifyParameters(Par(EstimationMethod.MOM))
            StatusPAR(EstimationMethod.MMV) = VerifyParameters(Par(EstimationMethod.MMV))
            StatusPAR(EstimationMethod.MML) = VerifyParameters(Par(EstimationMethod.MML))

        End Sub

        ''' <summary>
        ''' Función de distribución acumulada (Cdf)
        ''' </summary>
        ''' <param name="x">Evento de probabilidad dado como un cuantil</param>
        ''' <param name="Method">Método de estimación de parámetros</param>
        ''' <returns>Probabilidad de no excedencia de x</returns>
        ''' <remarks></remarks>
        Public Function CDF(ByVal x As Double, ByVal Method As EstimationMethod) As Double Implements IDistribution.CDF

            Return CDF(x, Par(Method), Method)

        End Function

        ''' <summary>
        ''' Función de distribución acumulada (Cdf)
        ''' </summary>
        ''' <param name="x">Evento de probabilidad dado como un cuantil</param>
        ''' <param name="Parameters">Parametros con los que se va a calcular la CDF</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function CDF(ByVal x As Double, ByVal Parameters() As Double, _
                                      Optional ByVal Method As EstimationMethod = EstimationMethod.MOM) As Double Implements IDistribution.CDF
            ' Parameters is 1-based: (1) is mu, the mean of ln x, and (2) is sigma, the standard
            ' deviation of ln x.
            If VerifyParameters(Parameters) = False Then
                CDF = -1
                ' Failures clear the flag only for MML and MMV; StatusCDF(MOM) is never changed
                ' here. -1 cannot be a probability, so callers can tell it apart from a result.
                If Method <> EstimationMethod.MOM Then StatusCDF(Method) = False
                Exit Function
            End If
            Dim LogN2 As LogNormalDist

            Try
                LogN2 = New LogNormalDist(Parameters(1), Parameters(2))
                Return LogN2.cdf(x)
            Catch ex As Exception
                CDF = -1
                If Method <> EstimationMethod.MOM Then StatusCDF(Method) = False
                Exit Function
            End Try

        End Function

        ''' <summary>
        ''' Función de densidad de probabilidad
        ''' </summary>
        ''' <param name="x">Evento de probabilidad dado como un cuantil</param>
        ''' <param name="Method">Método de estimación de parámetros.</param>
        ''' <returns>Densidad de probabilidad</returns>
        ''' <remarks></remarks>
        Public Function PDF(ByVal x As Double, ByVal Method As EstimationMethod) As Double Implements IDistribution.PDF

            Return PDF(x, Par(Method), Method)

        End Function


        ''' <summary>
        ''' Función de densidad de probabilidad.
        ''' </summary>
        ''' <param name="x">Evento de probabilidad dado como un cuantil.</param>
        ''' <param name="Parameters">Parametros con los que se va a calcular la PDF</param>
        ''' <returns>Densidad de probabilidad</returns>
        ''' <remarks></remarks>
        Public Function PDF(ByVal x As Double, ByVal Parameters() As Double, Optional ByVal Method As EstimationMethod = EstimationMethod.MOM) As Double Implements IDistribution.PDF

            Dim LogN2 As LogNormalDist
            Dim IsValid As Boolean = True

            If VerifyParameters(Parameters) = False Then
                PDF = -1
                If Method <> EstimationMethod.MOM Then StatusPDF(Method) = False
                Exit Function
            End If

            Try

                If Method <> EstimationMethod.MOM Then StatusPDF(Method) = IsValid And StatusPDF(Method)
                LogN2 = New GammaBeta.LogNormalDist(Parameters(1), Parameters(2))
                Return LogN2.p(x)

            Catch ex As Exception
                PDF = -1
                If Method <> EstimationMethod.MOM Then StatusPDF(Method) = False
                Exit Function
            End Try

        End Function

        ''' <summary>
        ''' Función quantil (inverse cdf)
        ''' </summary>
        ''' <param name="prob">Probabilidad de no excedencia.</param>
        ''' <param name="Method">Método de estimación de parámetros.</param>
        ''' <returns>Evento x tal que F(x)=prob.</returns>
        ''' <remarks></remarks>
        Public Function QUA(ByVal prob As Double, ByVal Method As EstimationMethod) As Double Implements IDistribution.QUA

            Return QUA(prob, Par(Method), Method)

        End Function


        ''' <summary>
        ''' Función quantil (inverse cdf)
        ''' </summary>
        ''' <param name="prob">Probabilidad de no excedencia.</param>
        ''' <param name="Parameters">Arreglo con los parámetros que va a utilizar la función para calcular el quantil.</param>
        ''' <returns>Evento x tal que F(x)=prob.</returns>
        ''' <remarks></remarks>
        Public Function QUA(ByVal prob As Double, ByVal Parameters() As Double, Optional ByVal Method As EstimationMethod = EstimationMethod.MOM) As Double Implements IDistribution.QUA

            Dim LogN2 As LogNormalDist

            If VerifyParameters(Parameters) = False Then
                ' A log-normal quantile is always positive, so -1 cannot be mistaken for a result.
                QUA = -1
                If Method <> EstimationMethod.MOM Then StatusQUA(Method) = False
                Exit Function
            End If

            Try
                LogN2 = New LogNormalDist(Parameters(1), Parameters(2))
                Return LogN2.invcdf(prob)

            Catch ex As Exception
                QUA = -1
                If Method <> EstimationMethod.MOM Then StatusQUA(Method) = False
                Exit Function
            End Try

        End Function


        ''' <summary>
        ''' Calcula el factor de frecuencia de la distribución
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <param name="Method">Método de estimación</param>
        ''' <param name="Stats">Arreglo con características muestrales</param>
        ''' <returns>Double con el valor del factor de frecuencia</returns>
        ''' <remarks></remarks>
        Public Function FrequencyFactor(ByVal T As Double, ByVal Method As EstimationMethod, ByVal Stats As BasicStats) As Double Implements IDistribution.FrequencyFactor
            Return FrequencyFactor(T, Par(Method), Stats, Method)
        End Function

        ''' <summary>
        ''' Calcula el factor de frecuencia de la distribución
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <returns>Double con el valor del factor de frecuencia</returns>
        ''' <remarks></remarks>
        Public Function FrequencyFactor(ByVal T As Double, ByVal Parameters() As Double, _
                                                  ByVal Stats As BasicStats, Optional ByVal Method As EstimationMethod = EstimationMethod.MOM) As Double Implements IDistribution.FrequencyFactor

            Dim zp As Double
            Dim IsValid As Boolean = True

            ' T must exceed 1 so that 1 − 1/T lies in (0, 1). T = 1 would ask for the quantile at
            ' probability 0, T below 1 for a negative probability, and T = 0 would divide by zero.
            If T <= 1 Then
                FrequencyFactor = -1
                If Method <> EstimationMethod.MOM Then StatusFRF(Method) = False
                Exit Function
            End If

            If VerifyParameters(Parameters) = False Then
                FrequencyFactor = -1
                If Method <> EstimationMethod.MOM Then StatusFRF(Method) = False
                Exit Function
            End If

            Try
                Dim Z As New Normaldist(0, 1)
                ' Standard normal quantile at non-exceedance 1 − 1/T. Example: T = 100 gives 0.99
                ' and zp ≈ 2.326.
                zp = Z.invcdf(1 - 1 / T)

                Dim sigma As Double = Parameters(2)

                If Method <> EstimationMethod.MOM Then StatusFRF(Method) = IsValid And StatusFRF(Method)
                ' Frequency factor K such that x_T = mean·(1 + K·CV), with mean = exp(mu +
                ' sigma²/2) and CV = sqrt(exp(sigma²) − 1). mu cancels out, so only Parameters(2)
                ' is used. Example: sigma = 0.5 and T = 100 give zp ≈ 2.326, a numerator ≈ 1.824,
                ' CV ≈ 0.533 and K ≈ 3.42.
                Return (Math.Exp(sigma * zp - sigma * sigma / 2) - 1) / Math.Sqrt(Math.Exp(sigma * sigma) - 1)

            Catch ex As Exception
                FrequencyFactor = -1
                If Method <> EstimationMethod.MOM Then StatusFRF(Method) = False
                Exit Function
            End Try

        End Function

        ''' <summary>
        ''' Calcula el error estándar del cuantil de la distribución
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <param name="Method">Método de estimación</param>
        ''' <param name="Stats">Arreglo con características muestrales</param>
        ''' <returns>Double con el error estándar del cuantil</returns>
        ''' <remarks></remarks>
        Function StandardError(ByVal T As Double, ByVal Method As EstimationMethod, ByVal Stats As BasicStats) As Double Implements IDistribution.StandardError
            Return StandardError(T, Method, Par(Method), Stats)
        End Function

        ''' <summary>
        ''' Calcula el error estándar del cuantil de la distribución
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <param name="Method">Método de estimación</param>
        ''' <returns>Double con el error estándar del cuantil</returns>
        ''' <remarks></remarks>
        Function StandardError(ByVal T As Double, ByVal Method As EstimationMethod, _
                                         ByVal Parameters() As Double, ByVal Stats As BasicStats) As Double Implements IDistribution.StandardError

            Dim iT As Double
            Dim sigma As Double
            Dim sigma2 As Double
            Dim ster As Double
            Dim zp As Double
            Dim IsValid As Boolean = True

            ' Unlike CDF, PDF, QUA and FrequencyFactor, failures here clear the status flag for
            ' every method, MOM included.
            If VerifyParameters(Parameters) = False Then
                StandardError = -1
                StatusSER(Method) = False
                Exit Function
            End If

            ' Same bound on T as FrequencyFactor, because zp needs 1 − 1/T inside (0, 1).
            If T <= 1 Then
                StandardError = -1
                StatusSER(Method) = False
                Exit Function
            End If

            Try
                Dim Z As New Normaldist(0, 1)
                zp = Z.invcdf(1 - 1 / T)
                ' sigma, iT and, for MMV, mu are taken from the stored estimates for Method, not
                ' from Parameters. Parameters only decides whether the call gets past the check
                ' above.
                sigma = Par(Method)(2)
                iT = FrequencyFactor(T, Method, Stats)
                sigma2 = Math.Sqrt(Math.Exp(sigma * sigma) - 1)
                ' IsValid is always True, so this can only keep the current flag. Once cleared,
                ' StatusSER stays False.
                StatusSER(Method) = IsValid And StatusSER(Method)

                Select Case Method
                    Case EstimationMethod.MOM
                        ' Sampling variance factor for a moment-fitted log-normal quantile. sigma2
                        ' is the fitted coefficient of variation and iT is the frequency factor,
                        ' and the square root is scaled by SD/sqrt(n). Example: sigma = 0.5 and T
                        ' = 100 give sigma2 ≈ 0.533 and iT ≈ 3.42, so ster ≈ 30.1, its root ≈
                        ' 5.49, and the error is about 5.49·SD/sqrt(n).
                        ster = 1 + (sigma2 ^ 3 + 3 * sigma2) * iT + (sigma2 ^ 8 + 6 * sigma2 ^ 6 + 15 * _
                        sigma2 ^ 4 + 16 * sigma2 ^ 2 + 2) * iT * iT / 4
                        ster = Math.Sqrt(ster)
                        Return ster * Stats.SD / Math.Sqrt(Stats.n)

                    Case EstimationMethod.MML
                        ' No standard error is given for MML. The result is -1, while
                        ' StatusSER(MML) is left as it was.
                        Return -1

                    Case EstimationMethod.MMV
                        ' Standard error of ln(x_T) under maximum likelihood. Multiplying it by
                        ' x_T = exp(mu + zp·sigma) turns it into the error of x_T itself. Example:
                        ' sigma = 0.5, zp ≈ 2.326 and n = 30 give ster ≈ 0.176, about 17.6% of the
                        ' quantile.
                        ster = sigma * Math.Sqrt((1 + zp * zp / 2) / Stats.n)
                        Return ster * Math.Exp(Par(Method)(1) + zp * sigma)
                End Select

            Catch ex As Exception
                StandardError = -1
                StatusSER(Method) = False
                Exit Function
            End Try

        End Function

        Public Sub PerformCalc(ByVal st As BasicStats) Implements IDistribution.PerformCalc

            Dim nyr As Integer
            Dim nd As Integer
            Dim prob As Double

            ' NotableRP is used from index 1 up to its upper bound. Position 0 of the results
            ' stays 0.
            nyr = NotableRP.GetUpperBound(0)
            nd = st.n

            'Estimación de parámetros

            CalculateParameters(st)

            'Calculo de cuantiles notables


            ReDim _NotableQuantiles(3, 2, nyr)

            For i As Integer = 1 To nyr

                ' Converts the return period to a non-exceedance probability for QUA, while
                ' StandardError takes the return period itself. Example: NotableRP(i) = 50 gives
                ' 0.98.
                prob = 1 - 1 / NotableRP(i)

                ' The ReDim above cleared the array, so a method whose parameters failed leaves 0
                ' in its slots rather than -1.
                If StatusPAR(EstimationMethod.MOM) = True Then

                    _NotableQuantiles(1, 1, i) = QUA(prob, EstimationMethod.MOM)
                    _NotableQuantiles(1, 2, i) = StandardError(NotableRP(i), EstimationMethod.MOM, st)

                End If
                If StatusPAR(EstimationMethod.MMV) = True Then

                    _NotableQuantiles(2, 1, i) = QUA(prob, EstimationMethod.MMV)
                    _NotableQuantiles(2, 2, i) = StandardError(NotableRP(i), EstimationMethod.MMV, st)

                End If
                If StatusPAR(EstimationMethod.MML) = True Then

                    _NotableQuantiles(3, 1, i) = QUA(prob, EstimationMethod.MML)
                    _NotableQuantiles(3, 2, i) = StandardError(NotableRP(i), EstimationMethod.MML, st)

                End If

            Next

            'Cuantiles observados
            ReDim _ObservedQuantiles(3, 10, nd)

            For i As Integer = 1 To nd
                ' j selects one of five empirical probabilities; its quantile goes in slot j + 1
                ' and its standard error in slot j + 6.
                For j As Integer = 0 To 4

                    ' EmpiricalProbability is used as an exceedance probability: prob is its
                    ' complement, and 1/(1 − prob) turns it back into a return period for
                    ' StandardError. If it returns 1, T is 1 and the stored error is -1.
                    prob = 1 - EmpiricalProbability(j, i, nd)


                    If StatusPAR(EstimationMethod.MOM) = True Then

                        _ObservedQuantiles(1, j + 1, i) = QUA(prob, EstimationMethod.MOM)
                        _ObservedQuantiles(1, j + 6, i) = StandardError(1 / (1 - prob), EstimationMethod.MOM, st)

                    End If
                    If StatusPAR(EstimationMethod.MMV) = True Then

                        _ObservedQuantiles(2, j + 1, i) = QUA(prob, EstimationMethod.MMV)
                        _ObservedQuantiles(2, j + 6, i) = StandardError(1 / (1 - prob), EstimationMethod.MMV, st)

                    End If
                    If StatusPAR(EstimationMethod.MML) = True Then

                        _ObservedQuantiles(3, j + 1, i) = QUA(prob, EstimationMethod.MML)
                        _ObservedQuantiles(3, j + 6, i) = StandardError(1 / (1 - prob), EstimationMethod.MML, st)

                    End If

                Next
            Next

            'Goodness of Fit
            Dim NumIntMethod As NumIntMeth
            Dim pnbins As Integer
            Dim chis As Double
            Dim pvalCS As Double

            For i As Integer = 1 To 5

                If i = 1 Then
                    NumIntMethod = NumIntMeth.Sturges
                ElseIf i = 2 Then
                    NumIntMethod = NumIntMeth.Scott
                ElseIf i = 3 Then
                    NumIntMethod = NumIntMeth.Freedman
                ElseIf i = 4 Then
                    NumIntMethod = NumIntMeth.Knuth
                ElseIf i = 5 Then
                    NumIntMethod = NumIntMeth.Shimazaki_Shinomoto
                End If

                ' A method whose parameters failed verification is not tested and gets -1 in all
                ' three slots.
                If StatusPAR(EstimationMethod.MOM) = True Then
                    Try
                        ChiSquared(NumIntMethod, prj.myStats.Data, Me, EstimationMethod.MOM, pvalCS, chis, pnbins)
                        _GoodnessOfFit(i, 1, 3) = chis
                        _GoodnessOfFit(i, 1, 4) = pvalCS
                        _GoodnessOfFit(i, 1, 5) = pnbins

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

                If StatusPAR(EstimationMethod.MMV) = True Then
                    Try
                        ChiSquared(NumIntMethod, prj.myStats.Data, Me, EstimationMethod.MMV, pvalCS, chis, pnbins)
                        _GoodnessOfFit(i, 2, 3) = chis
                        _GoodnessOfFit(i, 2, 4) = pvalCS
                        _GoodnessOfFit(i, 2, 5) = pnbins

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

                If StatusPAR(EstimationMethod.MML) = True Then
                    Try
                        ChiSquared(NumIntMethod, prj.myStats.Data, Me, EstimationMethod.MML, pvalCS, chis, pnbins)
                        _GoodnessOfFit(i, 3, 3) = chis
                        _GoodnessOfFit(i, 3, 4) = pvalCS
                        _GoodnessOfFit(i, 3, 5) = pnbins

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

            Dim ks As Double
            Dim pvalKS As Double

            ' The Kolmogorov-Smirnov test needs no binning, so it runs once per method and fills
            ' only row 1.
            If StatusPAR(EstimationMethod.MOM) = True Then
                Try
                    KolmogorovSmirnov(prj.myStats.Data, Me, EstimationMethod.MOM, pvalKS, ks)
                    _GoodnessOfFit(1, 1, 1) = ks
                    _GoodnessOfFit(1, 1, 2) = pvalKS
                Catch ex As Exception
                    _GoodnessOfFit(1, 1, 1) = -1
                    _GoodnessOfFit(1, 1, 2) = -1
                End Try
            Else
                _GoodnessOfFit(1, 1, 1) = -1
                _GoodnessOfFit(1, 1, 2) = -1
            End If


            If StatusPAR(EstimationMethod.MMV) = True Then
                Try
                    KolmogorovSmirnov(prj.myStats.Data, Me, EstimationMethod.MMV, pvalKS, ks)
                    _GoodnessOfFit(1, 2, 1) = ks
                    _GoodnessOfFit(1, 2, 2) = pvalKS
                Catch ex As Exception
                    _GoodnessOfFit(1, 2, 1) = -1
                    _GoodnessOfFit(1, 2, 2) = -1
                End Try
            Else
                _GoodnessOfFit(1, 2, 1) = -1
                _GoodnessOfFit(1, 2, 2) = -1
            End If

            If StatusPAR(EstimationMethod.MML) = True Then
                Try
                    KolmogorovSmirnov(prj.myStats.Data, Me, EstimationMethod.MML, pvalKS, ks)
                    _GoodnessOfFit(1, 3, 1) = ks
                    _GoodnessOfFit(1, 3, 2) = pvalKS
                Catch ex As Exception
                    _GoodnessOfFit(1, 3, 1) = -1
                    _GoodnessOfFit(1, 3, 2) = -1
                End Try
            Else
                _GoodnessOfFit(1, 3, 1) = -1
                _GoodnessOfFit(1, 3, 2) = -1
            End If

        End Sub

#End Region

#Region "Private Functions"

        ''' <summary>
        ''' Verifica si los parámetros están bien calculados
        ''' </summary>
        ''' <param name="parValues">Arreglo de parámetros</param>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Private Function VerifyParameters(ByVal parValues() As Double) As Boolean
            ' Index 0 is ignored, and the array must reach index NumPar. mu may be any finite
            ' value; sigma must be finite and positive.
            For i As Integer = 1 To NumPar
                If Double.IsNaN(parValues(i)) Then Return False
                If Double.IsInfinity(parValues(i)) Then Return False
            Next
            If parValues(2) <= 0 Then Return False
            Return True
        End Function

        Private Sub CalculateParametersMOM(ByVal Stats As BasicStats)

            Dim mu, sigma, sigma2 As Double

            mu = Stats.Mean
            sigma = Stats.CV
            ' Log-space spread from the coefficient of variation: sigma² = ln(1 + CV²). Example:
            ' mean 100 and CV 0.5 give sigma ≈ 0.472 and mu ≈ 4.494. CV = 0 gives sigma = 0, which
            ' VerifyParameters rejects.
            sigma2 = Math.Sqrt(Math.Log(1 + sigma * sigma))

            ' Math.Log gives -Infinity for a zero mean and NaN for a negative one. Neither raises
            ' an error here; both are rejected later by VerifyParameters.
            Par(EstimationMethod.MOM)(1) = Math.Log(mu) - sigma2 * sigma2 / 2
            Par(EstimationMethod.MOM)(2) = sigma2

        End Sub

        Private Sub CalculateParametersMML(ByVal Stats As BasicStats)

            Dim erfun As New GammaBeta.ErfFunction
            ' Inverts erf(sigma/2) = tau2, the L-moment relation of the two-parameter log-normal.
            ' Example: tau2 = 0.2 gives inverf ≈ 0.179 and sigma ≈ 0.358. A tau2 at or below zero
            ' yields sigma <= 0, which VerifyParameters rejects later.
            Dim x2 As Double = 2 * erfun.inverf(Stats.tau2)
            ' Same mean-matching step as MOM, since the log-normal mean is exp(m1 + sigma²/2).
            Dim m1 As Double = Math.Log(Stats.Mean) - x2 * x2 / 2

            Par(EstimationMethod.MML)(1) = m1
            Par(EstimationMethod.MML)(2) = x2

        End Sub

        Private Sub CalculateParametersMMV(ByVal Stats As BasicStats)

            Dim m1 As Double = 0
            Dim m2 As Double = 0

            ' Data is read from index 1 to n. Any value at or below zero gives a NaN or infinite
            ' logarithm, which VerifyParameters rejects. With n = 0 both loops are skipped and
            ' sigma stays 0, which is also rejected.
            For i As Integer = 1 To Stats.n
                m1 += Math.Log(Stats.Data(i)) / Stats.n
            Next

            For i As Integer = 1 To Stats.n
                ' Divides by n, not n − 1, so sigma is the population standard deviation of the
                ' logs, as maximum likelihood gives.
                m2 += (Math.Log(Stats.Data(i)) - m1) ^ 2 / Stats.n
            Next

            Par(EstimationMethod.MMV)(1) = m1
            Par(EstimationMethod.MMV)(2) = Math.Sqrt(m2)

        End Sub

#End Region

    End Class

End Module
