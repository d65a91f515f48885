Module dist_LN3
    ''' <summary>
    ''' This class implements IDistribution for the three-parameter lognormal. MOM, MML and MMV each
    ''' keep a parameter array and status flags. The -1 return value from the calculation methods
    ''' means "not computed".
    ''' </summary>
    Public Class LogNormal3
        Implements ALEA.DistributionMOD.IDistribution

#Region "Instance Variables"

#Region "Parameters"

        'vectores de parametros
        Private _ParMOM(0) As Double
        Private _ParMML(0) As Double
        Private _ParMMV(0) As Double

#End Region 'Parameters

#Region "Status"

        'status dos parametros
        Private _StatusParMOM As Boolean
        Private _StatusParMML As Boolean
        Private _StatusParMMV As Boolean

        'status dos erros-padrão
        Private _StatusSERMOM As Boolean
        Private _StatusSERMML As Boolean
        Private _StatusSERMMV As Boolean

        'status das funcoes densidade de probabilidade
        Private _StatusPDFMOM As Boolean
        Private _StatusPDFMML As Boolean
        Private _StatusPDFMMV As Boolean

        'status das funcoes de distribuicao
        Private _StatusCDFMOM As Boolean
        Private _StatusCDFMML As Boolean
        Private _StatusCDFMMV As Boolean

        'status dos quantis
        Private _StatusQUAMOM As Boolean
        Private _StatusQUAMML As Boolean
        Private _StatusQUAMMV As Boolean

        'status dos factores de frequencia
        Private _StatusFRFMOM As Boolean
        Private _StatusFRFMML As Boolean
        Private _StatusFRFMMV As Boolean

#End Region 'Status

        'variavel de goodness-of-fit
        Private _GoodnessOfFit(5, 3, 5) As Double

        'identificador
        Private _id As String
        ''' <summary>
        ''' These arrays are placeholders. PerformCalc redims them to their real sizes.
        ''' </summary>
        Private _NotableQuantiles(3, 2, 0) As Double
        Private _ObservedQuantiles(3, 10, 0) As Double

#End Region 'Instance Variables

#Region "Properties"

#Region "Specific"
        'identificador
        Public ReadOnly Property ID As String Implements IDistribution.ID
            Get
                Return _id
            End Get
        End Property

        Public ReadOnly Property Name As String Implements IDistribution.Name
            Get
                Return "Lognormal3P"
            End Get
        End Property

        'número de parâmetros da distribuição
        Public ReadOnly Property NumPar As Integer Implements IDistribution.NumPar
            Get
                Return 3
            End Get
        End Property

        'Vector de parâmetros de acordo com o método de estimação seleccionado (MOM, ...)
        Public Property Par(ByVal Method As IDistribution.EstimationMethod) As System.Array Implements IDistribution.Par
            Get
                ' This returns the stored array itself. CalculateParameters* write into it in
                ' place through Par(method)(i).
                Dim result As Array

                Select Case Method
                    Case IDistribution.EstimationMethod.MOM
                        result = _ParMOM
                    Case IDistribution.EstimationMethod.MML
                        result = _ParMML
                    Case IDistribution.EstimationMethod.MMV
                        result = _ParMMV
                End Select

                Return result
            End Get
            Set(ByVal value As System.Array)

                Select Case Method
                    Case IDistribution.EstimationMethod.MOM
                        _ParMOM = value
                    Case IDistribution.EstimationMethod.MML
                        _ParMML = value
                    Case IDistribution.EstimationMethod.MMV
                        _ParMMV = value
                End Select
            End Set
        End Property

        'nome dos parâmetros
        Public ReadOnly Property ParName(Optional ByVal IsGreek As Boolean = False) As System.Array Implements IDistribution.ParName
            Get
                Dim i(), l_i_gr() As String

                'nome dos parâmetros por extenso
                i = New String() {"", "Mi", "Sigma", "Alpha"}
                'nome dos parâmetros em grego
                l_i_gr = New String() {"", "m", "s", "a"}

                If IsGreek Then
                    Return l_i_gr
                Else
                    Return i
                End If
            End Get

        End Property

        'Define se os parametros são validos (true) ou não (false) - por MOM, ....
        Public Property StatusPAR(ByVal Method As IDistribution.EstimationMethod) As Boolean Implements IDistribution.StatusPAR
            Get
                Dim result As Boolean
                Select Case Method
                    Case IDistribution.EstimationMethod.MOM
                        result = _StatusParMOM
                    Case IDistribution.EstimationMethod.MML
                        result = _StatusParMML
                    Case IDistribution.EstimationMethod.MMV
                        result = _StatusParMMV
                End Select

                Return result
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case IDistribution.EstimationMethod.MOM
                        _StatusParMOM = value
                    Case IDistribution.EstimationMethod.MML
                        _StatusParMML = value
                    Case IDistribution.EstimationMethod.MMV
                        _StatusParMMV = value
                End Select
            End Set
        End Property
        'Define se os Standard Errors podem ser calculados (true) ou não (false) - por MOM, ....
        Public Property StatusSER(ByVal Method As IDistribution.EstimationMethod) As Boolean Implements IDistribution.StatusSER
            Get
                Dim result As Boolean
                Select Case Method
                    Case IDistribution.EstimationMethod.MOM
                        result = _StatusSERMOM
                    Case IDistribution.EstimationMethod.MML
                        result = _StatusSERMML
                    Case IDistribution.EstimationMethod.MMV
                        result = _StatusSERMMV
                End Select

                Return result
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case IDistribution.EstimationMethod.MOM
                        _StatusSERMOM = value
                    Case IDistribution.EstimationMethod.MML
                        _StatusSERMML = value
                    Case IDistribution.EstimationMethod.MMV
                        _StatusSERMMV = value
                End Select
            End Set
        End Property
        'Define se As Funções de densidade de probabilidade podem ser calculados (true) ou não (false) - por MOM, ....
        Public Property StatusPDF(ByVal Method As IDistribution.EstimationMethod) As Boolean Implements IDistribution.StatusPDF
            Get
                Dim result As Boolean
                Select Case Method
                    Case IDistribution.EstimationMethod.MOM
                        result = _StatusPDFMOM
                    Case IDistribution.EstimationMethod.MML
                        result = _StatusPDFMML
                    Case IDistribution.EstimationMethod.MMV
                        result = _StatusPDFMMV
                End Select

                Return result
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case IDistribution.EstimationMethod.MOM
                        _StatusPDFMOM = value
                    Case IDistribution.EstimationMethod.MML
                        _StatusPDFMML = value
                    Case IDistribution.EstimationMethod.MMV
                        _StatusPDFMMV = value
                End Select
            End Set
        End Property
        'Define se as funções de distribuição podem ser calculados (true) ou não (false) - por MOM, ....
        Public Property StatusCDF(ByVal Method As IDistribution.EstimationMethod) As Boolean Implements IDistribution.StatusCDF
            Get
                Dim result As Boolean
                Select Case Method
                    Case IDistribution.EstimationMethod.MOM
                        result = _StatusCDFMOM
                    Case IDistribution.EstimationMethod.MML
                        result = _StatusCDFMML
                    Case IDistribution.EstimationMethod.MMV
                        result = _StatusCDFMMV
                End Select

                Return result
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case IDistribution.EstimationMethod.MOM
                        _StatusCDFMOM = value
                    Case IDistribution.EstimationMethod.MML
                        _StatusCDFMML = value
                    Case IDistribution.EstimationMethod.MMV
                        _StatusCDFMMV = value
                End Select
            End Set
        End Property
        'Define se os quantis podem ser calculados (true) ou não (false) - por MOM, ....
        Public Property StatusQUA(ByVal Method As IDistribution.EstimationMethod) As Boolean Implements IDistribution.StatusQUA
            Get
                Dim result As Boolean
                Select Case Method
                    Case IDistribution.EstimationMethod.MOM
                        result = _StatusQUAMOM
                    Case IDistribution.EstimationMethod.MML
                        result = _StatusQUAMML
                    Case IDistribution.EstimationMethod.MMV
                        result = _StatusQUAMMV
                End Select

                Return result
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case IDistribution.EstimationMethod.MOM
                        _StatusQUAMOM = value
                    Case IDistribution.EstimationMethod.MML
                        _StatusQUAMML = value
                    Case IDistribution.EstimationMethod.MMV
                        _StatusQUAMMV = value
                End Select
            End Set
        End Property
        'Define se os factores de frequencia podem ser calculados (true) ou não (false) - por MOM, ....
        Public Property StatusFRF(ByVal Method As IDistribution.EstimationMethod) As Boolean Implements IDistribution.StatusFRF
            Get
                Dim result As Boolean
                Select Case Method
                    Case IDistribution.EstimationMethod.MOM
                        result = _StatusFRFMOM
                    Case IDistribution.EstimationMethod.MML
                        result = _StatusFRFMML
                    Case IDistribution.EstimationMethod.MMV
                        result = _StatusFRFMMV
                End Select

                Return result
            End Get
            Set(ByVal value As Boolean)
                Select Case Method
                    Case IDistribution.EstimationMethod.MOM
                        _StatusFRFMOM = value
                    Case IDistribution.EstimationMethod.MML
                        _StatusFRFMML = value
                    Case IDistribution.EstimationMethod.MMV
                        _StatusFRFMMV = value
                End Select
            End Set
        End Property
        'Define o tipo
        Public ReadOnly Property Type() As DistributionMOD.IDistribution.TypeDist Implements DistributionMOD.IDistribution.Type
            Get
                Return DistributionMOD.IDistribution.TypeDist.LN3
            End Get
        End Property

#End Region 'Specific

        'Quantis notáveis (comuns a todas a distribuições)
        Public ReadOnly Property NotableQuantiles() As System.Array Implements DistributionMOD.IDistribution.NotableQuantiles
            Get
                Return _NotableQuantiles
            End Get
        End Property
        'Quantis observados (comuns a todas a distribuições)
        Public ReadOnly Property ObservedQuantiles() As System.Array Implements DistributionMOD.IDistribution.ObservedQuantiles
            Get
                Return _ObservedQuantiles
            End Get
        End Property

        'Estatísticas de Goodness-of-fit
        Public ReadOnly Property GoodnessOfFit() As System.Array Implements DistributionMOD.IDistribution.GoodnessOfFit
            Get
                Return _GoodnessOfFit
            End Get
        End Property

#End Region 'Properties

#Region "Constructor"

        Public Sub New()
            ' Indices run from 0 to NumPar. Index 0 is unused, so parameters sit at 1 to 3,
            ' matching ParName.
            ReDim _ParMOM(NumPar)
            ReDim _ParMML(NumPar)
            ReDim _ParMMV(NumPar)

            'parametros validos
            Me._StatusParMOM = True
            Me._StatusParMMV = True
            Me._StatusParMML = True


            'goodness of fit-a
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

            'id
            Me._id = System.Guid.NewGuid.ToString.ToUpper
        End Sub


#End Region 'Constructor

#Region "Methods"

        ''' <summary>
        ''' Calcula todos os parâmetros (PWM, MML e MV) de uma dada distribuição
        ''' </summary>
        Private Sub CalculateParameters(ByVal Stats As DistributionMOD.BasicStats) Implements DistributionMOD.IDistribution.CalculateParameters

            'parametros (calculo do metodo dos momentos)
            Me.CalculateParametersMOM(Stats)

            'parametros (calculo do metodo dos momentos-L)
            Me.CalculateParametersMML(Stats)

            'parametros (calculo do método da maxima verosimilhança)
            Me.CalculateParametersMMV(Stats)


            'parametros validos
            Me.StatusPAR(IDistribution.EstimationMethod.MOM) = VerifyParameters(Me.Par(IDistribution.EstimationMethod.MOM))
            ' The three sets are checked after all estimators have run. A False set by
            ' CalculateParametersMMV is recomputed here from the stored values.
            Me.StatusPAR(IDistribution.EstimationMethod.MMV) = VerifyParameters(Me.Par(IDistribution.EstimationMethod.MMV))
            Me.StatusPAR(IDistribution.EstimationMethod.MML) = VerifyParameters(Me.Par(IDistribution.EstimationMethod.MML))


        End Sub

        ''' <summary>
        ''' Calcula o valor da função de distribuição da Lognormal3P
        ''' </summary>
        ''' <param name="x">Quantil</param>
        ''' <param name="Method">
        ''' Método de estimação do Parameters
        ''' </param>
        ''' <returns>Value of NP</returns>
        Public Function CDF(ByVal x As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.CDF

            Return CDF(x, Me.Par(Method), Method)

        End Function

        Public Function CDF(ByVal x As Double, ByVal Parameters() As Double, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.CDF

            Dim status As Boolean

            status = True

            ' Invalid parameters give -1 instead of a probability. StatusCDF is switched off only
            ' for MML and MMV.
            If Not (Me.VerifyParameters(Parameters)) Then
                CDF = -1
                If Method <> IDistribution.EstimationMethod.MOM Then Me.StatusCDF(Method) = False
            Else
                Try
                    Dim Lognormaldis As New ALEA.GammaBeta.LogNormalDist(Parameters(1), Parameters(2))
                    If Method <> IDistribution.EstimationMethod.MOM Then Me.StatusCDF(Method) = status And Me.StatusCDF(Method)
                    ' The library lognormal is evaluated at x - Par(3), which shifts it by the
                    ' lower bound.
                    CDF = Lognormaldis.cdf(x - Parameters(3))
                Catch ex As Exception
                    CDF = -1
                    If Method <> IDistribution.EstimationMethod.MOM Then Me.StatusCDF(Method) = False
                End Try
            End If
        End Function

        ''' <summary>
        ''' Calcula o valor da função densidade de distribuição da Lognormal3P
        ''' </summary>
        ''' <param name="x">Quantil</param>
        ''' <param name="Method">
        ''' Método de estimação do Parameters
        ''' </param>
        ''' <returns>Value of NP</returns>
        Public Function PDF(ByVal x As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.PDF

            Return PDF(x, Me.Par(Method), Method)

        End Function


        Public Function PDF(ByVal x As Double, ByVal Parameters() As Double, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.PDF

            Dim status As Boolean

            status = True

            If Not (Me.VerifyParameters(Parameters)) Then
                PDF = -1
                If Method <> IDistribution.EstimationMethod.MOM Then Me.StatusPDF(Method) = False
            Else
                Try
                    Dim Lognormaldis As New ALEA.GammaBeta.LogNormalDist(Parameters(1), Parameters(2))

                    If Method <> IDistribution.EstimationMethod.MOM Then Me.StatusPDF(Method) = status And Me.StatusPDF(Method)

                    ' The density is also evaluated at x shifted by the lower bound Par(3).
                    PDF = Lognormaldis.p(x - Parameters(3))
                Catch ex As Exception
                    PDF = -1
                    If Method <> IDistribution.EstimationMethod.MOM Then Me.StatusPDF(Method) = False

                End Try
            End If
        End Function

        ''' <summary>
        ''' Calcula os quantis de uma dada distribuição LN
        ''' </summary>
        ''' <param name="prob">Probabilidade acumulada de probabilidade não excedencia</param>
        ''' <param name="Method">Método de estimação dos PARa</param>
        ''' <returns>valor do quantil</returns>
        Public Function QUA(ByVal prob As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod) As Double Implements DistributionMOD.IDistribution.QUA

            Return QUA(prob, Me.Par(Method), Method)

        End Function

        ''' <summary>
        ''' Calcula os quantis de uma dada distribuição LN
        ''' </summary>
        ''' <param name="prob">Probabilidade acumulada de probabilidade não excedencia</param>
        ''' <param name="Method">Método de estimação dos PARa</param>
        ''' <returns>valor do quantil</returns>
        Public Function QUA(ByVal prob As Double, ByVal Parameters() As Double, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.QUA

            Dim status As Boolean

            status = True

            If Not (Me.VerifyParameters(Parameters)) Then
                QUA = -1
                If Method <> IDistribution.EstimationMethod.MOM Then Me.StatusQUA(Method) = False
            Else
                Try
                    Dim NormPerf As New ALEA.GammaBeta.Normaldist(0, 1)

                    If Method <> IDistribution.EstimationMethod.MOM Then Me.StatusQUA(Method) = status And Me.StatusQUA(Method)
                    ' Par(3) + exp(Par(1) + z*Par(2)). For Par = (3, 0.5, 10) and prob 0.99: 10 +
                    ' exp(3 + 2.326*0.5) = 74.3.
                    QUA = Parameters(3) + Math.Exp(Parameters(1) + NormPerf.invcdf(prob) * Parameters(2))

                Catch ex As Exception
                    QUA = -1
                    If Method <> IDistribution.EstimationMethod.MOM Then Me.StatusQUA(Method) = False
                End Try
            End If
        End Function

        ''' <summary>
        ''' Calcula o factor de frequência (valor expectavel associado a um periodo de retorno p) de uma dada distribuição LN
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <param name="Method">Método de estimação dos PARa</param>
        ''' <returns>Value of the Frequency factor</returns>
        Public Function FrequencyFactor(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, ByVal Stats As DistributionMOD.BasicStats) As Double Implements DistributionMOD.IDistribution.FrequencyFactor

            Return FrequencyFactor(T, Me.Par(Method), Stats, Method)

        End Function

        ''' <summary>
        ''' Calcula o factor de frequência (valor expectavel associado a um periodo de retorno p) de uma dada distribuição LN
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <param name="Method">Método de estimação dos PARa</param>
        ''' <returns>Value of the Frequency factor</returns>
        Public Function FrequencyFactor(ByVal T As Double, ByVal Parameters() As Double, ByVal Stats As DistributionMOD.BasicStats, Optional ByVal Method As DistributionMOD.IDistribution.EstimationMethod = DistributionMOD.IDistribution.EstimationMethod.MOM) As Double Implements DistributionMOD.IDistribution.FrequencyFactor

            Dim status As Boolean

            status = True

            ' T <= 1 would make 1 - 1/T zero or negative, which is no valid probability for
            ' invcdf.
            If (T <= 1) Then
                FrequencyFactor = -1
                If Method <> IDistribution.EstimationMethod.MOM Then Me.StatusFRF(Method) = False
            Else

                If Not (Me.VerifyParameters(Parameters)) Then
                    FrequencyFactor = -1
                    If Method <> IDistribution.EstimationMethod.MOM Then Me.StatusFRF(Method) = False
                Else
                    Try
                        Dim NormPerf As New ALEA.GammaBeta.Normaldist(0, 1)
                        Dim tt As Double = NormPerf.invcdf(1 - 1 / T)
                        Dim k, epsilon As Double
                        With Stats
                            k = 0.5 * (-.CS + Math.Sqrt(.CS * .CS + 4))
                            epsilon = (1 - Math.Pow(k, 2 / 3)) / Math.Pow(k, 1 / 3)
                        End With
                        Dim SigmaT As Double = Math.Log(1 + epsilon * epsilon)

                        ' status is always True, so this And keeps the current flag. Once a flag
                        ' is False, it stays False until something sets it to True again. MOM
                        ' flags are never changed here.
                        If Method <> IDistribution.EstimationMethod.MOM Then Me.StatusFRF(Method) = status And Me.StatusFRF(Method)

                        ' K_T = (exp(s*z - s^2/2) - 1)/epsilon with s^2 = Log(1 + epsilon^2). For
                        ' CS = 1.5 and T = 100: epsilon = 0.466, s = 0.4435, z = 2.326, exp(0.933)
                        ' = 2.543, so K_T = 3.31. Only Stats.CS feeds this value; Parameters is
                        ' only validated.
                        FrequencyFactor = (Math.Exp(Math.Sqrt(SigmaT) * tt - SigmaT / 2) - 1) / epsilon

                    Catch ex As Exception
                        FrequencyFactor = -1
                        If Method <> IDistribution.EstimationMethod.MOM Then Me.StatusFRF(Method) = False
                    End Try
                End If
            End If
        End Function

        ''' <summary>
        ''' Calcula o valor do erro padrão associado ao factor de frequência 
        ''' </summary>
        ''' <param name="T">Periodo de recorrência</param>
        ''' <param name="Method">Método de estimação do factor de frequência</param>
        ''' <param name="Stats">Estatísticas básicas da população</param>
        ''' <returns>Value of the Standard Error</returns>
        Public Function StandardError(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, ByVal Stats As DistributionMOD.BasicStats) As Double Implements DistributionMOD.IDistribution.StandardError

            Return StandardError(T, Method, Me.Par(Method), Stats)

        End Function

        ''' <summary>
        ''' Calcula o valor do erro padrão associado ao factor de frequência 
        ''' </summary>
        ''' <param name="T">Periodo de recorrência</param>
        ''' <param name="Method">Método de estimação do factor de frequência</param>
        ''' <param name="Stats">Estatísticas básicas da população</param>
        ''' <returns>Value of the Standard Error</returns>
        Public Function StandardError(ByVal T As Double, ByVal Method As DistributionMOD.IDistribution.EstimationMethod, ByVal Parameters() As Double, ByVal Stats As DistributionMOD.BasicStats) As Double Implements DistributionMOD.IDistribution.StandardError

            Dim Variance As Double
            Dim status As Boolean

            status = True

            ' Unlike CDF, PDF, QUA and FrequencyFactor, this sets StatusSER for MOM as well.
            If Not (Me.VerifyParameters(Parameters)) Then
                StandardError = -1
                Me.StatusSER(Method) = False
            Else

                If (T <= 1) Then
                    StandardError = -1
                    Me.StatusSER(Method) = False
                Else
                    Try
                        'distribuição Normal Standardizada
                        Dim NormPerf As New ALEA.GammaBeta.Normaldist(0, 1)

                        'variavel normal reduzida
                        Dim tt As Double = NormPerf.invcdf(1 - 1 / T)
                        ' mi and sigma are Par(1) and Par(2) of the stored set for Method.
                        Dim mi As Double = Me.Par(Method)(1)
                        Dim sigma As Double = Me.Par(Method)(2)
                        Dim sigma2 As Double = sigma * sigma

                        'factor de frequencia
                        Dim Kt As Double = Me.FrequencyFactor(T, Method, Stats)

                        'valor auxiliar
                        Dim p As Double = Math.Exp(sigma2)
                        Dim q As Double = Math.Exp(mi)
                        ' Every variance term below is divided by n. n = 0 gives infinite or NaN
                        ' results, and the Catch only handles thrown exceptions.
                        Dim n As Integer = Stats.n

                        'erro-padrao
                        Select Case Method
                            ' MOM branch: delta-method variance from the sampling variances and
                            ' covariances of the sample moments. h1 and h2 are the weights on the
                            ' SD and CS terms.
                            Case DistributionMOD.IDistribution.EstimationMethod.MOM

                                'derivadas parciais (metodo dos momentos)
                                Dim h1, h2, mu, mu2, mu3, mu4, mu5, mu6, AUX_p, AUX_p2, AUX_p3, AUX_p4, AUX_p5, X_g, X_q, X_Kt, X_p As Double
                                Dim cs As Double = Stats.CS
                                Dim cs2 As Double = cs * cs
                                ' e and aux repeat k and epsilon from CalculateParametersMOM. X_p
                                ' and X_Kt are derivatives along the chain CS -> k -> epsilon.
                                Dim e As Double = (-cs + Math.Sqrt(cs2 + 4)) / 2
                                Dim aux As Double = (1 - Math.Pow(e, 2 / 3)) / Math.Pow(e, 1 / 3)
                                X_p = -0.5 + cs / (2 * Math.Sqrt(cs2 + 4))
                                X_Kt = -1 / 3 * (1 + 1 / Math.Pow(e, 2 / 3)) / Math.Pow(e, 2 / 3)

                                'factores auxiliares
                                Dim AUX1 As Double = Math.Sqrt(Math.Log(1 + aux * aux))
                                Dim AUX2 As Double = 0.5 / Math.Pow(aux, 3) + 0.5 / aux
                                Dim AUX3 As Double = tt / (2 * aux * AUX1) - 1 / aux - 0.5 / Math.Pow(aux, 3)
                                Dim AUX4 As Double = Math.Exp(AUX1 * tt - AUX1 * AUX1 / 2)
                                Dim AUX5 As Double = 2 * aux / (1 + aux * aux)
                                X_q = AUX5 * (AUX4 * AUX3 + AUX2)
                                X_g = X_q * X_Kt * X_p

                                'requisitos para o calculo das derivadas parciais
                                h1 = 0.5 / Stats.SD * (Kt - 3 * cs * X_g)
                                h2 = X_g / Stats.VAR

                                'factores auxiliares
                                AUX_p = p * q * q * (p - 1)
                                AUX_p2 = p ^ 1.5 * q ^ 3 * (p - 1) * (p - 1) * (p + 2)
                                AUX_p3 = p ^ 2 * q ^ 4 * (p - 1) * (p - 1) * (p ^ 4 + 2 * p ^ 3 + 3 * p ^ 2 - 3)
                                AUX_p4 = p ^ 2.5 * q ^ 5 * (p ^ 10 - 5 * p ^ 6 + 10 * p ^ 3 - 10 * p + 4)
                                AUX_p5 = p ^ 3 * q ^ 6 * (p ^ 15 - 6 * p ^ 10 + 15 * p ^ 6 - 20 * p ^ 3 + 15 * p - 5)

                                'variancias e covariancias dos momentos amostrais
                                mu = AUX_p / n
                                mu2 = (AUX_p3 - AUX_p * AUX_p) / n
                                mu3 = (AUX_p5 - AUX_p2 * AUX_p2 - 6 * AUX_p3 * AUX_p + 9 * AUX_p * AUX_p * AUX_p) / n
                                mu4 = AUX_p2 / n
                                mu5 = (AUX_p3 - 3 * AUX_p * AUX_p) / n
                                mu6 = (AUX_p4 - 4 * AUX_p2 * AUX_p) / n

                                ' mu through mu3 are the variances of the three sample moments,
                                ' and mu4 through mu6 are their pairwise covariances. The factor 2
                                ' counts each covariance in both symmetric positions.
                                Variance = 1 * mu + h1 * h1 * mu2 + h2 * h2 * mu3 + 2 * h1 * mu4 + 2 * h2 * mu5 + 2 * h1 * h2 * mu6
                            ' No standard error is given for L-moments. This branch always returns
                            ' -1 and sets StatusSER(MML) to False, so column 2 of the MML rows
                            ' stays -1.
                            Case DistributionMOD.IDistribution.EstimationMethod.MML
                                Me.StatusSER(Method) = False
                                StandardError = -1
                                Exit Function
                            ' MMV branch: the D terms are variances and covariances of the ML
                            ' estimates, taken from 1/(n*AUX_p9). They are combined for the
                            ' quantile through exp2.
                            Case DistributionMOD.IDistribution.EstimationMethod.MMV

                                'derivadas parciais (metodo da maxima verosimilhança)
                                Dim Dc, Dq, Dp, Dcq, Dcp, Dqp As Double
                                Dim AUX_p9 As Double = (sigma2 + 1) * p ^ 2 * q ^ -2 - (2 * sigma2 + 1) * p * q ^ -2
                                AUX_p9 = AUX_p9 / (2 * sigma2)
                                Dim exp2 As Double
                                Dim DelQQ As Double = 1 / (n * AUX_p9)
                                Dc = 0.5 * DelQQ
                                Dq = sigma2 * DelQQ * ((sigma2 + 1) * p ^ 2 * q ^ -2 / (2 * sigma2) - p * q ^ -2)
                                Dp = sigma2 * DelQQ * ((sigma2 + 1) * p ^ 2 * q ^ -2 - p * q ^ -2)
                                Dcq = -0.5 * DelQQ * p ^ 0.5 * q ^ -1
                                Dcp = Dcq * (-2 * sigma2)
                                Dqp = -DelQQ * sigma2 * p * q ^ -2
                                ' exp2 is the quantile minus the lower bound: exp(Par(1) +
                                ' z*Par(2)).
                                exp2 = Math.Exp(mi + tt * sigma)
                                Variance = Dc + tt * tt * exp2 * exp2 * Dp / (4 * sigma2) + exp2 * exp2 * Dq + tt * exp2 * Dcp / sigma + 2 * exp2 * Dcq + tt * exp2 * exp2 * Dqp / sigma
                        End Select


                        'valor do erro padrao
                        Me.StatusSER(Method) = status And Me.StatusSER(Method)
                        ' Variance can come out negative in the MOM branch. Math.Sqrt then returns
                        ' NaN without throwing, so the result is not -1.
                        StandardError = Math.Sqrt(Variance)

                    Catch ex As Exception
                        StandardError = -1
                        Me.StatusSER(Method) = False
                    End Try
                End If
            End If
        End Function

        ''' <summary>
        ''' Calcula todos os parâmetros (PWM, MML e MV) de uma dada distribuição
        ''' </summary>
        Public Sub PerformCalc(ByVal st As DistributionMOD.BasicStats) Implements DistributionMOD.IDistribution.PerformCalc
            ' NotableRP is read from index 1. Index 0 is not used.
            Dim nRP As Integer = UBound(Globals.NotableRP)
            Dim n As Integer = st.n

            'Obtem os parâmetros da distribuição
            Me.CalculateParameters(st)

            'Obtem os quantis
            Dim ik, id, i As Integer, P As Double
            ' First index: 1 = MOM, 2 = MMV, 3 = MML. This differs from the order of the
            ' estimation calls. Second index: 1 = quantile, 2 = standard error.
            ReDim _NotableQuantiles(3, 2, nRP)

            For ik = 1 To nRP
                ' Non-exceedance probability for return period T. T = 10 gives 0.9, and T = 100
                ' gives 0.99.
                P = 1 - (1 / Globals.NotableRP(ik))
                If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                    _NotableQuantiles(1, 1, ik) = Me.QUA(P, DistributionMOD.IDistribution.EstimationMethod.MOM)
                    _NotableQuantiles(1, 2, ik) = Me.StandardError((Globals.NotableRP(ik)), DistributionMOD.IDistribution.EstimationMethod.MOM, st)
                End If
                If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                    _NotableQuantiles(2, 1, ik) = Me.QUA(P, DistributionMOD.IDistribution.EstimationMethod.MMV)
                    _NotableQuantiles(2, 2, ik) = Me.StandardError((Globals.NotableRP(ik)), DistributionMOD.IDistribution.EstimationMethod.MMV, st)
                End If
                If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                    _NotableQuantiles(3, 1, ik) = Me.QUA(P, DistributionMOD.IDistribution.EstimationMethod.MML)
                    _NotableQuantiles(3, 2, ik) = Me.StandardError((Globals.NotableRP(ik)), DistributionMOD.IDistribution.EstimationMethod.MML, st)
                End If
            Next

            ' For each data rank id, columns 1 to 5 hold quantiles for the five plotting-position
            ' formulas (ik = 0 to 4). Columns 6 to 10 hold their standard errors.
            ReDim _ObservedQuantiles(3, 10, n)

            For id = 1 To n
                For ik = 0 To 4
                    ' EmpiricalProbability is taken as an exceedance probability, so 1/(1 - P)
                    ' below is the matching return period.
                    P = 1 - (EmpiricalProbability(ik, id, n))
                    If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                        _ObservedQuantiles(1, ik + 1, id) = Me.QUA(P, DistributionMOD.IDistribution.EstimationMethod.MOM)
                        _ObservedQuantiles(1, ik + 6, id) = Me.StandardError(1 / (1 - P), DistributionMOD.IDistribution.EstimationMethod.MOM, st)
                    End If
                    If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                        _ObservedQuantiles(2, ik + 1, id) = Me.QUA(P, DistributionMOD.IDistribution.EstimationMethod.MMV)
                        _ObservedQuantiles(2, ik + 6, id) = Me.StandardError(1 / (1 - P), DistributionMOD.IDistribution.EstimationMethod.MMV, st)
                    End If
                    If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                        _ObservedQuantiles(3, ik + 1, id) = Me.QUA(P, DistributionMOD.IDistribution.EstimationMethod.MML)
                        _ObservedQuantiles(3, ik + 6, id) = Me.StandardError(1 / (1 - P), DistributionMOD.IDistribution.EstimationMethod.MML, st)
                    End If
                Next
            Next

            'Goodness of fit
            Dim StatTest, pValue As Double
            Dim NumInt As Integer
            Dim metodo As Histograma.Histograma.NumIntMeth
            ' Rows i = 1 to 5 of _GoodnessOfFit take one histogram binning rule each. Slots 3, 4
            ' and 5 hold the statistic, the p-value and the number of classes. -1 marks a test that
            ' failed or was skipped.
            For i = 1 To 5
                'figure 
                Select Case i
                    Case 1
                        metodo = Histograma.Histograma.NumIntMeth.Sturges
                    Case 2
                        metodo = Histograma.Histograma.NumIntMeth.Scott
                    Case 3
                        metodo = Histograma.Histograma.NumIntMeth.Freedman
                    Case 4
                        metodo = Histograma.Histograma.NumIntMeth.Knuth
                    Case 5
                        metodo = Histograma.Histograma.NumIntMeth.Shimazaki_Shinomoto
                End Select

                If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                    Try
                        ' The tests read Globals.prj.myStats.Data, not st, so results follow the
                        ' project's data set. pValue, StatTest and NumInt are read back after the
                        ' call.
                        StatTests.ChiSquared(metodo, Globals.prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MOM, pValue, StatTest, NumInt)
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
                If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
                    Try
                        StatTests.ChiSquared(metodo, Globals.prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MMV, pValue, StatTest, NumInt)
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
                If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
                    Try
                        StatTests.ChiSquared(metodo, Globals.prj.myStats.Data, Me, DistributionMOD.IDistribution.EstimationMethod.MML, pValue, StatTest, NumInt)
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
            'K-S
            If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MOM) Then
                Try
                    ' K-S results go only in row 1, slots 1 (statistic) and 2 (p-value).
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

            If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MMV) Then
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
            If StatusPAR(DistributionMOD.IDistribution.EstimationMethod.MML) Then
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


        'verifica se os parâmetros introduzidos são válidos
        'devolve True, se forem consistentes
        'devolve False, caso contrário
        Private Function VerifyParameters(ByVal par() As Double) As Boolean
            ' Exit Function below returns the default False. Only the final Return gives True.
            Dim valid_par As Boolean

            Dim i As Integer

            ' This checks indices 1 to 3 only, so par needs at least 4 elements. Par(2), the log
            ' standard deviation, must be positive. The bound Par(3) is not compared with the
            ' data.
            valid_par = True

            'verifica se os parametros são validos
            For i = 1 To Me.NumPar
                If Double.IsNaN(par(i)) Then
                    valid_par = False
                    Exit Function
                End If

                If Double.IsInfinity(par(i)) Then
                    valid_par = False
                    Exit Function
                End If
            Next i

            'testa se o desvio-padrao é maior do que zero
            If par(2) <= 0 Then
                valid_par = False
                Exit Function
            End If

            'se chegar aqui, entao e porque os parametros sao validos
            Return True
        End Function

        Private Sub CalculateParametersMOM(ByVal Stats As DistributionMOD.BasicStats)
            'variáveis
            Dim sigma As Double, mi As Double, i3 As Double
            Dim k As Double, epsilon As Double, sigma2 As Double

            With Stats
                i3 = .CS
                ' CS = 0 gives k = 1 and epsilon = 0. SD/epsilon then becomes infinite and Par(2)
                ' becomes 0, so VerifyParameters rejects the MOM set.
                k = (-i3 + Math.Sqrt(i3 * i3 + 4)) / 2
                ' epsilon solves CS = 3*epsilon + epsilon^3. For CS = 1.5: k = (-1.5 + 2.5)/2 =
                ' 0.5, epsilon = (1 - 0.630)/0.794 = 0.466, and 3*0.466 + 0.466^3 = 1.50.
                epsilon = (1 - Math.Pow(k, 2 / 3)) / Math.Pow(k, 1 / 3)

                ' Estimação do parametro de localização
                mi = .Mean - .SD / epsilon
                ' Estimação do parametro de forma
                sigma = Math.Sqrt(Math.Log(epsilon * epsilon + 1))

                ' Estimação do parametro de escala
                sigma2 = CDbl(Math.Log(.SD / epsilon) - 0.5 * Math.Log(epsilon * epsilon + 1))

            End With

            ' Layout shared by all methods: Par(1) is the mean of Log(x - Par(3)), Par(2) is their
            ' standard deviation, and Par(3) is the lower bound. Here the value named sigma2 goes
            ' in Par(1) and mi goes in Par(3). With epsilon = 0.466, Par(2) = Sqrt(Log(1.217)) =
            ' 0.4435.
            Par(IDistribution.EstimationMethod.MOM)(1) = sigma2
            Par(IDistribution.EstimationMethod.MOM)(2) = sigma
            Par(IDistribution.EstimationMethod.MOM)(3) = mi
        End Sub

        Private Sub CalculateParametersMML(ByVal Stats As DistributionMOD.BasicStats)

            'variables
            Dim Norm01 As New ALEA.GammaBeta.Normaldist(0, 1)
            Dim erf As New ALEA.GammaBeta.ErfFunction
            Dim mi As Double, sigma As Double, tt As Double

            'THETA
            Dim theta As Double = Math.Sqrt(8 / 3) * Norm01.invcdf((1 + Stats.tau3) / 2)

            'aprox THETA
            tt = 0.999281 * theta - 0.006118 * theta ^ 3 + 0.000127 * theta ^ 5
            ' This is a polynomial approximation in theta, which comes from the L-skewness tau3.
            ' tau3 <= 0 gives tt <= 0, so erf(tt/2) <= 0 and Log returns -Infinity or NaN.
            ' VerifyParameters then rejects the MML set. Only positive tau3 yields usable MML
            ' parameters.
            sigma = CDbl(Math.Log(Stats.l2) - Math.Log(erf.erf(tt / 2)) - (tt * tt / 2))

            'LAMBDA
            mi = Stats.l1 - Math.Exp(sigma + tt * tt / 2)

            'parametros
            Par(IDistribution.EstimationMethod.MML)(1) = sigma
            ' Same Par layout as MOM: the value named sigma goes in Par(1), tt in Par(2) and the
            ' bound mi in Par(3).
            Par(IDistribution.EstimationMethod.MML)(2) = tt
            Par(IDistribution.EstimationMethod.MML)(3) = mi

        End Sub

        ''' <summary>
        ''' Maximum-likelihood fit. The search starts from the MOM lower bound Par(3), so
        ''' CalculateParametersMOM must run before this; CalculateParameters keeps that order.
        ''' </summary>
        Private Sub CalculateParametersMMV(ByVal Stats As DistributionMOD.BasicStats)

            ' CALCULA OS PARAMETROS PELO METODO DA maxima verosimilhança
            ' variaveis locais
            Dim lambda1 As Double = Me.Par(IDistribution.EstimationMethod.MOM)(3)     'valor inicial
            ' If the start value is at or above the sample minimum, it is pulled to 90% of the
            ' minimum (minimum 50 gives 45). fpear takes Log(Data - a), so the bound must stay
            ' below every data point.
            Dim sigma, mi As Double

            ' Estimação do limite inferior
            If lambda1 >= Stats.Minimum Then lambda1 = 0.9 * Stats.Minimum


            'parametros
            Dim x01, x02, i As Double
            Dim J As Integer

            'Par(3)=limite
            x01 = 0.9999 * Stats.Minimum
            ' The first bracket for the lower bound runs from just below the sample minimum, the
            ' highest value it can take, down to lambda1. zbrac may widen it and writes the new
            ' ends back through ByRef.
            x02 = lambda1


            'Lambda3=Calculo o varlo de lambda3 por NR
            Try
                ' zbrac's False result is not read here. If no sign change was found, rtsafe
                ' throws, and the Catch below handles it.
                zbrac(x01, x02, Stats)
                mi = rtsafe(x01, x02, 0.00000000001, Stats)

            Catch wt As Exception
                ' A failed search fills all three parameters with -1. Par(2) = -1 then fails
                ' VerifyParameters, so the later re-check in CalculateParameters still gives
                ' False.
                Par(IDistribution.EstimationMethod.MMV)(1) = -1
                Par(IDistribution.EstimationMethod.MMV)(2) = -1
                Par(IDistribution.EstimationMethod.MMV)(3) = -1
                StatusPAR(IDistribution.EstimationMethod.MMV) = False
                Exit Sub
            End Try

            'Calcula o valor de sigma(nepera)
            lambda1 = 0
            ' With the bound mi fixed, Par(1) is the mean of Log(x - mi) and Par(2) is the square
            ' root of their variance divided by n, not n - 1. Every Data(J) must exceed mi, or Log
            ' returns NaN or -Infinity.
            sigma = 0
            For J = 1 To Stats.n
                i = (Stats.Data(J) - mi)
                lambda1 = lambda1 + (Math.Log(i))
            Next J
            lambda1 = lambda1 / Stats.n
            'Calcula o valor de sigma2(nepera)

            For J = 1 To Stats.n
                i = (Stats.Data(J) - mi)
                sigma = sigma + (Math.Log(i) - lambda1) ^ 2
            Next J
            sigma = sigma / Stats.n


            'parametros
            Par(IDistribution.EstimationMethod.MMV)(1) = lambda1
            Par(IDistribution.EstimationMethod.MMV)(2) = Math.Sqrt(sigma)
            Par(IDistribution.EstimationMethod.MMV)(3) = mi

        End Sub

        'Código dos Numerical Recipies
        Private Function rtsafe(ByVal x1 As Double, ByVal x2 As Double, ByVal xacc As Double, ByVal t As DistributionMOD.BasicStats) As Double

            Dim x As Double, xh As Double, xl As Double, fl As Double, fh As Double
            Dim xtemp, df_, dxold, dx As Double
            Dim i As Integer
            Dim n As Integer = t.n

            'Here x1 and x2 are the invariant limits given at the outset of LN3: the root to be polished must not be allowed to stray outside these limits. 
            Call fpear(t, x1, fl, df_)
            Call fpear(t, x2, fh, df_)

            ' This is the Numerical Recipes safeguarded Newton method, and it needs a sign change
            ' between x1 and x2. Without one it throws, and CalculateParametersMMV then marks MMV
            ' invalid.
            If ((fl > 0 And fh > 0) Or (fl < 0 And fh < 0)) Then
                Throw New Exception("erro (RTSAFE - LN3):  a raiz tem que se encontrar entre os limites")
            End If

            If (fl = 0) Then
                Return (x1)
            ElseIf (fh = 0) Then
                Return (x2)
            ElseIf (fl < 0) Then

                'Orient the search so that f(xl) < 0.
                xl = x1
                xh = x2
            Else
                xh = x1
                xl = x2
            End If


            'Initialize the guess for root, the "stepsize before last," and the last step.
            x = (x1 + x2) * 0.5

            ' dxold starts at the full bracket width, so the first step can pass the "not
            ' converging fast enough" test.
            dxold = Math.Abs(x2 - x1)
            dx = dxold


            'Loop over allowed iterations.
            Call fpear(t, x, fl, df_)

            ' Each pass takes a Newton step when it stays inside [xl, xh] and at least halves the
            ' step before last; otherwise it bisects. After 10000 passes it throws.
            For i = 1 To 10000
                '   Bisect if Newtonls method will not work: either because it would jump outside the brackets or because it is not converging fast enough.
                If ((((x - xh) * df_ - fl) * ((x - xl) * df_ - fl) >= 0) Or (Math.Abs(2 * fl) > Math.Abs(dxold * df_))) Then

                    dxold = dx
                    dx = 0.5 * (xh - xl)
                    x = xl + dx
                    If (xl = x) Then

                        'Change in root is negligible
                        Return (x)
                    End If
                Else

                    'Newton stepdiv
                    dxold = dx
                    dx = fl / df_
                    xtemp = x
                    x = x - dx
                    If (xtemp = x) Then
                        Return (x)
                    End If

                End If

                ' The loop stops when a step is below xacc. The caller passes 1e-11.
                If (Math.Abs(dx) < xacc) Then
                    Return (x)
                End If


                ' One new function evaluation per iteration.
                Call fpear(t, x, fl, df_)
                ' The hallmark of the bisection algorithm is tightening the brackets on the root.
                If (fl < 0) Then
                    xl = x
                Else
                    xh = x
                End If
            Next 'i
            ' The iteration limit is exhausted, so the caller sets the MMV parameters to -1.
            Throw New Exception("erro (RTSAFE - LN3): excedeu o numero maximo de iteracoes")
        End Function

        ''' <summary>
        ''' This gives the likelihood equation f(a) for the lower bound a, and its derivative df,
        ''' for rtsafe's Newton steps. Data is read from index 1 to n, and a must lie below every
        ''' data point.
        ''' </summary>
        Private Sub fpear(ByVal t As DistributionMOD.BasicStats, ByVal a As Double, _
                          ByRef f As Double, ByRef df As Double)
            Dim i As Integer

            Dim Ies1, Ies2, Ies3, Ies4 As Double
            Dim n As Integer = t.n

            Dim m, Ies11, Ies12, Ies13, Iesi As Double

            'valores necessários para o calculo do beta0 e do beta1
            Ies1 = 0
            Ies2 = 0
            Ies3 = 0
            Ies4 = 0
            Ies11 = 0
            m = 0
            Ies12 = 0
            Ies13 = 0

            'calculo do beta0 e do beta1 
            For i = 1 To n
                Iesi = (t.Data(i) - a)
                Ies11 = Ies11 + (Math.Log(Iesi))
                Ies1 = Ies1 + (1 / (Iesi))
                Ies2 = Ies2 + (Math.Log(Iesi) / (Iesi))
                Ies3 = Ies3 + (Math.Pow(1 / (Iesi), 2))
                Ies4 = Ies4 + (Math.Log(Iesi) / Iesi ^ 2)
            Next i
            ' Ies11 is the mean of Log(x - a) and m is minus the mean of 1/(x - a). The second
            ' loop needs both, so the two passes cannot be merged.
            Ies11 = Ies11 / n
            m = -Ies1 / n
            For i = 1 To n
                Iesi = (t.Data(i) - a)
                Ies13 = Ies13 + (Math.Log(Iesi) - Ies11) ^ 2
                Ies12 = Ies12 + (Math.Log(Iesi) - Ies11) * (-1 / Iesi - m)
            Next i
            ' Ies13 is the variance of Log(x - a), divided by n. Ies12 is twice the covariance of
            ' Log(x - a) with -1/(x - a).
            Ies12 = 2 * Ies12 / n
            Ies13 = Ies13 / n

            'calculo da funcao f 
            f = ((Ies1) * (Ies11 - Ies13)) - Ies2

            'calculo da funcao df
            df = ((Ies11 - Ies13) * Ies3) - Ies4 + (Ies3) + ((m - Ies12) * Ies1)

        End Sub

        ''' <summary>
        ''' This widens [x1, x2] until f changes sign, for at most 50 tries. Each try pushes the end
        ''' with the smaller |f| outward by 1.6 times the width. For example, x1 = 0 and x2 = 45
        ''' with |f1| &lt; |f2| gives x1 = -72.
        ''' </summary>
        Private Function zbrac(ByRef x1 As Double, ByRef x2 As Double, ByVal t As DistributionMOD.BasicStats) As Boolean

            ' Equal ends would give zero width, and then the widening steps never move.
            If (x1 = x2) Then
                Throw New Exception("Bad initial range in ZBRAC - LN3")
            End If

            Dim f1, f2, df_ As Double

            'Fpear (X1, F1)
            Call fpear(t, x1, f1, df_)
            'Fpear (X2, F2)
            Call fpear(t, x2, f2, df_)

            For i As Integer = 1 To 50
                If (f1 * f2 < 0) Then

                    'Success.
                    Return (True)
                End If
                If (Math.Abs(f1) < Math.Abs(f2)) Then
                    x1 = x1 + 1.6 * (x1 - x2)
                    'Fpear (X1, F1)
                    Call fpear(t, x1, f1, df_)
                Else
                    x2 = x2 + 1.6 * (x2 - x1)
                    'Fpear (X2, F2)
                    Call fpear(t, x2, f2, df_)
                End If
            Next i
            Return (False)

        End Function

#End Region 'Methods

    End Class 'LogNormal3

End Module 'dist_LN3
