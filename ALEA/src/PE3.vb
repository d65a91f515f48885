Imports ALEA.DistributionMOD
Imports ALEA.GammaBeta

Module dist_PE3

    ''' <summary>
    ''' Classe que serve de base para todas as funções relativas à distribuição Pearson 3-parâmetros
    ''' </summary>
    ''' <remarks></remarks>
    Public Class PE3
        Implements IDistribution

#Region " Dados Internos "

        ''' <summary>
        ''' Each array is resized to NumPar in the constructor. Index 1 holds alpha, 2 beta and 3
        ''' gama; index 0 is unused.
        ''' </summary>
        Private _ParMOM(0) As Double ' Parâmetros pelo MOM
        Private _ParMML(0) As Double ' Parâmetros pelo MML
        Private _ParMMV(0) As Double ' Parâmetros pelo MMV

        Private _StatusParMOM As Boolean ' status de validade dos parâmetros pelo MOM
        Private _StatusParMML As Boolean ' status de validade dos parâmetros pelo MML
        Private _StatusParMMV As Boolean ' status de validade dos parâmetros pelo MMV
        Private _StatusSERMOM As Boolean ' status de validade do SER pelo MOM
        Private _StatusSERMML As Boolean ' status de validade do SER pelo MML
        Private _StatusSERMMV As Boolean ' status de validade do SER pelo MMV
        Private _StatusPDFMOM As Boolean ' status de validade da PDF pelo MOM
        Private _StatusPDFMML As Boolean ' status de validade da PDF pelo MML
        Private _StatusPDFMMV As Boolean ' status de validade da PDF pelo MMV
        Private _StatusCDFMOM As Boolean ' status de validade da CDF pelo MOM
        Private _StatusCDFMML As Boolean ' status de validade da CDF pelo MML
        Private _StatusCDFMMV As Boolean ' status de validade da CDF pelo MMV
        Private _StatusQUAMOM As Boolean ' status de validade da QUA pelo MOM
        Private _StatusQUAMML As Boolean ' status de validade da QUA pelo MML
        Private _StatusQUAMMV As Boolean ' status de validade da QUA pelo MMV
        Private _StatusFRFMOM As Boolean ' status de validade da FRF pelo MOM
        Private _StatusFRFMML As Boolean ' status de validade da FRF pelo MML
        Private _StatusFRFMMV As Boolean ' status de validade da FRF pelo MMV

        ''' <summary>
        ''' The indices are [class-interval method 1-5, estimation method 1 = MOM, 2 = MMV, 3 = MML,
        ''' result slot 1-5]. Index 0 of each dimension is not used.
        ''' </summary>
        Private _GoodnessOfFit(5, 3, 5) As Double
        Private _id As String

#End Region

#Region ""

        ' ID do objeto
        Public ReadOnly Property ID As String Implements IDistribution.ID
            Get
                Return Me._id
            End Get
        End Property

        ' Nome da distribuição 
        Public ReadOnly Property Name As String Implements IDistribution.Name
            Get
                Return "Pearson-3"
            End Get
        End Property

        ' Número de parâmetros 
        Public ReadOnly Property NumPar() As Integer Implements IDistribution.NumPar
            Get
                Return 3
            End Get
        End Property

        ' Vetores de Parâmetros para cada método de estimação 
        Public Property Par(Method As EstimationMethod) As Array Implements IDistribution.Par
            Get
                ' The getter returns the stored array itself, so SetValue on the result changes
                ' the fit in place. A method that matches no Case returns Nothing.
                Select Case Method
                    Case EstimationMethod.MOM
                        Return Me._ParMOM
                    Case EstimationMethod.MML
                        Return Me._ParMML
                    Case EstimationMethod.MMV
                        Return Me._ParMMV
                End Select
            End Get
            Set(value As Array)
                Select Case Method
                    Case EstimationMethod.MOM
                        ' The setter replaces the array reference; it does not copy values into
                        ' the existing array.
                        Me._ParMOM = value
                    Case EstimationMethod.MML
                        Me._ParMML = value
                    Case EstimationMethod.MMV
                        Me._ParMMV = value
                End Select
            End Set
        End Property

        ' Nomes dos Parâmetros (com e sem a designação por letras gregas) 
        Public ReadOnly Property ParName(Optional IsGreek As Boolean = False) As Array Implements IDistribution.ParName
            Get
                ' Index 0 is empty so that the names line up with the indices of Par.
                Dim nomesSemGreek() As String = {"", "Alpha", "Beta", "Gama"}
                Dim nomesComGreek() As String = {"", "a", "b", "g"}
                If IsGreek Then Return nomesComGreek Else Return nomesSemGreek
            End Get
        End Property

        ' Estado de validade dos parâmetros 
        Public Property StatusPAR(Method As EstimationMethod) As Boolean Implements IDistribution.StatusPAR
            Get
                Select Case Method
                    Case EstimationMethod.MOM
                        Return Me._StatusParMOM
                    Case EstimationMethod.MML
                        Return Me._StatusParMML
                    Case EstimationMethod.MMV
                        Return Me._StatusParMMV
                End Select
            End Get
            Set(value As Boolean)
                Select Case Method
                    Case EstimationMethod.MOM
                        Me._StatusParMOM = value
                    Case EstimationMethod.MML
                        Me._StatusParMML = value
                    Case EstimationMethod.MMV
                        Me._StatusParMMV = value
                End Select
            End Set
        End Property

        ' Estado de validade do SER 
        Public Property StatusSER(Method As EstimationMethod) As Boolean Implements IDistribution.StatusSER
            Get
                Select Case Method
                    Case EstimationMethod.MOM
                        Return Me._StatusSERMOM
                    Case EstimationMethod.MML
                        Return Me._StatusSERMML
                    Case EstimationMethod.MMV
                        Return Me._StatusSERMMV
                End Select
            End Get
            Set(value As Boolean)
                Select Case Method
                    Case EstimationMethod.MOM
                        Me._StatusSERMOM = value
                    Case EstimationMethod.MML
                        Me._StatusSERMML = value
                    Case EstimationMethod.MMV
                        Me._StatusSERMMV = value
                End Select
            End Set
        End Property

        ' Estado de validade da PDF 
        Public Property StatusPDF(Method As EstimationMethod) As Boolean Implements IDistribution.StatusPDF
            Get
                Select Case Method
                    Case EstimationMethod.MOM
                        Return Me._StatusPDFMOM
                    Case EstimationMethod.MML
                        Return Me._StatusPDFMML
                    Case EstimationMethod.MMV
                        Return Me._StatusPDFMMV
                End Select
            End Get
            Set(value As Boolean)
                Select Case Method
                    Case EstimationMethod.MOM
                        Me._StatusPDFMOM = value
                    Case EstimationMethod.MML
                        Me._StatusPDFMML = value
                    Case EstimationMethod.MMV
                        Me._StatusPDFMMV = value
                End Select
            End Set
        End Property

        ' Estado de validade da CDF 
        Public Property StatusCDF(Method As EstimationMethod) As Boolean Implements IDistribution.StatusCDF
            Get
                Select Case Method
                    Case EstimationMethod.MOM
                        Return Me._StatusCDFMOM
                    Case EstimationMethod.MML
                        Return Me._StatusCDFMML
                    Case EstimationMethod.MMV
                        Return Me._StatusCDFMMV
                End Select
            End Get
            Set(value As Boolean)
                Select Case Method
                    Case EstimationMethod.MOM
                        Me._StatusCDFMOM = value
                    Case EstimationMethod.MML
                        Me._StatusCDFMML = value
                    Case EstimationMethod.MMV
                        Me._StatusCDFMMV = value
                End Select
            End Set
        End Property

        ' Estado de validade da QUA
        Public Property StatusQUA(Method As EstimationMethod) As Boolean Implements IDistribution.StatusQUA
            Get
                Select Case Method
                    Case EstimationMethod.MOM
                        Return Me._StatusQUAMOM
                    Case EstimationMethod.MML
                        Return Me._StatusQUAMML
                    Case EstimationMethod.MMV
                        Return Me._StatusQUAMMV
                End Select
            End Get
            Set(value As Boolean)
                Select Case Method
                    Case EstimationMethod.MOM
                        Me._StatusQUAMOM = value
                    Case EstimationMethod.MML
                        Me._StatusQUAMML = value
                    Case EstimationMethod.MMV
                        Me._StatusQUAMMV = value
                End Select
            End Set
        End Property

        ' Estado de validade da FRF 
        Public Property StatusFRF(Method As EstimationMethod) As Boolean Implements IDistribution.StatusFRF
            Get
                Select Case Method
                    Case EstimationMethod.MOM
                        Return Me._StatusFRFMOM
                    Case EstimationMethod.MML
                        Return Me._StatusFRFMML
                    Case EstimationMethod.MMV
                        Return Me._StatusFRFMMV
                End Select
            End Get
            Set(value As Boolean)
                Select Case Method
                    Case EstimationMethod.MOM
                        Me._StatusFRFMOM = value
                    Case EstimationMethod.MML
                        Me._StatusFRFMML = value
                    Case EstimationMethod.MMV
                        Me._StatusFRFMMV = value
                End Select
            End Set
        End Property

        ' Tipo (Enumerado) 
        Public ReadOnly Property Type As TypeDist Implements IDistribution.Type
            Get
                Return TypeDist.PE3
            End Get
        End Property

        ' Vetor com os quantis notáveis (ver Globals.NotableRP) e o erro padrão de amostragem associado.
        ' Dimensões: 4 (Métodos de estimação; o índice 0 não é utilizado)
        '            3 (Quantil na coluna 1 e erro padrão na coluna 2.)
        '            períodos de retorno. Notar que a coluna 0 não é utilizada.
        Private _NotableQuantiles(3, 2, 0) As Double
        Public ReadOnly Property NotableQuantiles As Array Implements IDistribution.NotableQuantiles
            Get
                Return Me._NotableQuantiles
            End Get
        End Property

        ' Vetor com os quantis empíricos
        ' Dimensões: 4 (Métodos de estimação; o índice 0 não é utilizado) 
        '            11 (1-5 quantis empíricos, 6-10 erros padrões)
        '            dados da amostra. Notar que a coluna 0 não é utilizada.
        Private _ObservedQuantiles(3, 10, 0) As Double
        Public ReadOnly Property ObservedQuantiles As Array Implements IDistribution.ObservedQuantiles
            Get
                Return Me._ObservedQuantiles
            End Get
        End Property

        ' Goodness-of-Fit tests
        ' Dimensões: 6 (métodos de intervalo de classe no teste do qui-2)
        '            4 (Métodos de estimação)
        '            6 (1-Valor do teste KS; 2-DOF do teste KS;
        '            3-Valor do teste do qui-2; 4-DOF; 5-Valor da probabilidade no teste do qui-2)
        Public ReadOnly Property GoodnessOfFit As Array Implements IDistribution.GoodnessOfFit
            Get
                Return Me._GoodnessOfFit
            End Get
        End Property

#End Region

#Region "Construtor"

        ''' <summary>
        ''' Construtor
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

            ' The arrays are sized 0 to 3 so that parameters can be addressed from index 1.
            ReDim Me._ParMOM(Me.NumPar)
            ReDim Me._ParMML(Me.NumPar)
            ReDim Me._ParMMV(Me.NumPar)

            ' Inicialização dos estados
            Me._StatusParMOM = True
            ' All statuses start True; the calculation methods can only clear them.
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

            ' Each instance gets a new upper-case GUID as its ID.
            Me._id = Guid.NewGuid.ToString.ToUpper

        End Sub

#End Region

#Region "Cálculo de Parâmetros"

        ''' <summary>
        ''' Calcula os parâmetros e verifica se estão OK. (Ver Global.vb)
        ''' </summary>
        ''' <param name="Stats">Estatísticas</param>
        ''' <remarks></remarks>
        Private Sub CalculateParameters(Stats As BasicStats) Implements IDistribution.CalculateParameters
            ' The MOM fit uses alpha = SD·CS/2, beta = (2/CS)² and gama = Mean - 2·SD/CS. For
            ' example, mean 100, SD 30 and CS 1 give alpha 15, beta 4 and gama 40, which reproduce
            ' the mean (40 + 15·4) and the variance (15²·4). CS = 0 gives infinite values, and CS
            ' < 0 gives alpha < 0; VerifyParameters rejects both.
            Me.CalculateParametersMOM(Stats)
            Me.CalculateParametersMML(Stats)
            Me.CalculateParametersMMV(Stats)
            ' StatusPAR is taken from VerifyParameters after all three fits, so it replaces any
            ' status the fitting routines set themselves.
            Me.StatusPAR(EstimationMethod.MOM) = Me.VerifyParameters(Me.Par(EstimationMethod.MOM))
            Me.StatusPAR(EstimationMethod.MMV) = Me.VerifyParameters(Me.Par(EstimationMethod.MMV))
            Me.StatusPAR(EstimationMethod.MML) = Me.VerifyParameters(Me.Par(EstimationMethod.MML))
        End Sub


#End Region

#Region "CDF- cumulative density function"

        ''' <summary>
        ''' Calcula o valor da CDF para a abcissa "x", correspondente a um quantil específico.
        ''' </summary>
        ''' <param name="x">Abcissa</param>
        ''' <param name="Method">Método de estimação</param>
        ''' <returns>Valor CDF(x)</returns>
        ''' <remarks>Calcula a CDF usando os parâmetros estimados pelo MOM, MV ou MML.</remarks>
        Public Function CDF(x As Double, Method As EstimationMethod) As Double Implements IDistribution.CDF
            Return Me.CDF(x, Me.Par(Method), Method)
        End Function

        ''' <summary>
        ''' Calcula o valor da CDF para a abcissa "x" e parâmetros fornecidos.
        ''' </summary>
        ''' <param name="x">Abcissa</param>
        ''' <param name="Method">Método de estimação</param>
        ''' <param name="Parameters">Parâmetros</param>
        ''' <returns>Valor CDF(x)</returns>
        ''' <remarks></remarks>
        Public Function CDF(x As Double, Parameters() As Double, Optional Method As EstimationMethod = EstimationMethod.MOM) As Double Implements IDistribution.CDF

            Dim IsValid As Boolean = True
            Dim y As Double
            Dim v As Double
            Dim beta As Double

            ' verificação dos parâmetros
            If Not Me.VerifyParameters(Parameters) Then
                y = -1
                If Method <> EstimationMethod.MOM Then Me.StatusCDF(Method) = False
            Else

                Try
                    Dim alpha As Double = Parameters(1)
                    beta = Parameters(2)
                    Dim gama As Double = Parameters(3)
                    ' With t = (x - gama) / alpha, the Pearson III CDF equals a chi-square CDF
                    ' with 2·beta degrees of freedom evaluated at 2·t. For example, beta = 2 and t
                    ' = 1 give ChisqDist(4).cdf(2).
                    Dim t As Double = (x - gama) / alpha
                    Dim q As Double = 2 * t
                    v = 2 * beta
                    Dim chi2 As New ChisqDist(v)
                    ' IsValid is always True, so this line leaves the flag unchanged. Status flags
                    ' are only ever cleared in this class; nothing sets them back to True after the
                    ' constructor.
                    If Method <> EstimationMethod.MOM Then Me.StatusCDF(Method) = IsValid And Me.StatusCDF(Method)
                    y = chi2.cdf(q)
                Catch ex As Exception
                    y = -1
                    If Method <> EstimationMethod.MOM Then Me.StatusCDF(Method) = False
                End Try

            End If

            Return y

        End Function


#End Region

#Region "PDF- probability density function"

        ''' <summary>
        ''' Calcula o valor da PDF para a abcissa "x".
        ''' </summary>
        ''' <param name="x">Abcissa</param>
        ''' <param name="Method">Método de estimação</param>
        ''' <returns>Valor PDF(x)</returns>
        ''' <remarks>Calcula a PDF usando os parâmetros estimados pelo MOM, MV ou MML.</remarks>
        Public Function PDF(x As Double, Method As EstimationMethod) As Double Implements IDistribution.PDF
            Return Me.PDF(x, Me.Par(Method), Method)
        End Function

        ''' <summary>
        ''' Calcula o valor da PDF para a abcissa "x" e parâmetros fornecidos.
        ''' </summary>
        ''' <param name="x">Abcissa</param>
        ''' <param name="Method">Método de estimação</param>
        ''' <param name="Parameters">Parâmetros</param>
        ''' <returns>Valor PDF(x)</returns>
        ''' <remarks></remarks>
        Public Function PDF(x As Double, Parameters() As Double, Optional Method As EstimationMethod = EstimationMethod.MOM) As Double Implements IDistribution.PDF

            Dim IsValid As Boolean = True
            Dim y As Double
            Dim beta As Double
            Dim q As Double

            ' verificação dos parâmetros
            If Not Me.VerifyParameters(Parameters) Then
                y = -1
                If Method <> EstimationMethod.MOM Then Me.StatusPDF(Method) = False
            Else
                Try
                    Dim alpha As Double = Parameters(1)
                    beta = Parameters(2)
                    Dim gama As Double = Parameters(3)
                    ' q is the distance from gama in units of alpha; there is no mass below gama,
                    ' where q is negative, so the density there is 0.
                    q = (x - gama) / alpha
                    If Method <> EstimationMethod.MOM Then Me.StatusPDF(Method) = IsValid And Me.StatusPDF(Method)
                    ' This is the three-parameter gamma density q^(beta-1)·e^(-q) /
                    ' (alpha·Γ(beta)).
                    If q < 0 Then
                        y = 0
                    Else
                        y = (1 / Math.Exp(gammln(beta))) * (1 / alpha) * (Math.Pow(q, beta - 1)) * Math.Exp(-q)
                    End If
                Catch ex As Exception
                    y = -1
                    If Method <> EstimationMethod.MOM Then Me.StatusPDF(Method) = False
                End Try
            End If
            Return y
        End Function


#End Region

#Region "QUA-quantile function"

        ''' <summary>
        ''' Calcula o valor da QUA para um determinado "prob", e usando os parâmetros já estimados.
        ''' </summary>
        ''' <param name="prob">Probabilidade</param>
        ''' <param name="Method">Método de estimação</param>
        ''' <returns>Valor QUA(prob)</returns>
        ''' <remarks>Calcula a QUA usando os parâmetros estimados pelo MOM, MV ou MML.
        ''' </remarks>
        Public Function QUA(prob As Double, Method As EstimationMethod) As Double Implements IDistribution.QUA
            Return Me.QUA(prob, Me.Par(Method), Method)
        End Function

        ''' <summary>
        ''' Calcula o valor da QUA para uma probabilidade "prob" e parâmetros fornecidos.
        ''' </summary>
        ''' <param name="prob">Probabilidade</param>
        ''' <param name="Method">Método de estimação</param>
        ''' <param name="Parameters">Parâmetros</param>
        ''' <returns>Valor QUA(perc)</returns>
        ''' <remarks></remarks>
        Public Function QUA(prob As Double, Parameters() As Double, Optional Method As EstimationMethod = EstimationMethod.MOM) As Double Implements IDistribution.QUA

            Dim IsValid As Boolean = True
            Dim alpha As Double
            Dim beta As Double
            Dim gama As Double
            Dim y As Double

            ' Verificação dos Parâmetros
            If Not Me.VerifyParameters(Parameters) Then
                y = -1
                If Method <> EstimationMethod.MOM Then Me.StatusQUA(Method) = False
            Else
                Try
                    alpha = Parameters(1)
                    beta = Parameters(2)
                    gama = Parameters(3)
                    Dim G As New GammaFunction
                    If Method <> EstimationMethod.MOM Then Me.StatusQUA(Method) = IsValid And Me.StatusQUA(Method)
                    ' The standard quantile of shape beta is scaled by alpha and shifted by gama,
                    ' inverting the mapping used in CDF.
                    y = (alpha * G.invgammp(prob, beta)) + gama
                Catch ex As Exception
                    y = -1
                    If Method <> EstimationMethod.MOM Then Me.StatusQUA(Method) = False
                End Try
            End If
            Return y

        End Function

#End Region

#Region "FRF-frequecy factor"


        ''' <summary>
        ''' Calcula o valor do FRF para um determinado valor de T, e ao usar os parâmetros já estimados.
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <param name="Method">Método de estimação dos parâmetros da distribuição</param>
        ''' <param name="Stats">Estatística básica da amostra</param>
        ''' <returns>FRF</returns>
        ''' <remarks></remarks>
        Public Function FrequencyFactor(T As Double, Method As EstimationMethod, Stats As BasicStats) As Double Implements IDistribution.FrequencyFactor
            Return Me.FrequencyFactor(T, Me.Par(Method), Stats, Method)
        End Function

        ''' <summary>
        ''' Calcula o valor do FRF para um determinado valor de T e para dados parâmetros.
        ''' </summary>
        ''' <param name="T">Período de retorno.</param>
        ''' <param name="Method">Método de estimação.</param>
        ''' <param name="Parameters">Parâmetros</param>
        ''' <param name="Stats">Estatística básica da amostra</param>
        ''' <returns>FRF</returns>
        ''' <remarks></remarks>
        Public Function FrequencyFactor(T As Double, Parameters() As Double, Stats As BasicStats, Optional Method As EstimationMethod = EstimationMethod.MOM) As Double Implements IDistribution.FrequencyFactor

            Dim IsValid As Boolean = True
            Dim At As Double
            Dim K As Double
            Dim W As Double
            Dim Y As Double

            ' T must exceed 1; otherwise 1/T would not give a probability inside (0, 1).
            If T <= 1 Then
                Y = -1
                If Method <> EstimationMethod.MOM Then Me.StatusFRF(Method) = False
            Else


                ' verificação dos parâmetros
                If Not Me.VerifyParameters(Parameters) Then
                    Y = -1
                    If Method <> EstimationMethod.MOM Then Me.StatusFRF(Method) = False
                Else
                    Try
                        Dim alpha As Double = Parameters(1)
                        Dim beta As Double = Parameters(2)

                        ' W = 2/Sqrt(beta) is the skew coefficient implied by the shape parameter.
                        W = 2 / System.Math.Sqrt(beta)
                        ' m.u das variâncias dos quantis padronizados Z
                        ' amostras pequenas (Page 5-33)
                        Dim Normaldist As New Normaldist(0.0R, 1.0R)
                        If W < 0 Then
                            K = 1 / T
                        Else : K = 1 - (1 / T)
                        End If
                        At = Normaldist.invcdf(K)

                        Dim Z, ZZ As Double
                        ZZ = W / 6.0
                        ' This is a series in ZZ = W/6 that turns the standard normal quantile At
                        ' into the Pearson III frequency factor. For T = 100, At ≈ 2.326; with
                        ' beta = 4, W = 1 and ZZ = 1/6, the terms sum to about 3.03. With W = 0
                        ' the result reduces to At.
                        Z = At + (((At ^ 2) - 1) * ZZ) + _
                                ((1 / 3) * ((At ^ 3) - (6 * At)) * (ZZ ^ 2)) - _
                                (((At ^ 2) - 1) * (ZZ ^ 3)) + _
                                (At * (ZZ ^ 4)) + _
                                ((1 / 3) * (ZZ ^ 5))
                        ' frf
                        If Method <> EstimationMethod.MOM Then Me.StatusFRF(Method) = IsValid And Me.StatusFRF(Method)

                        If W < 0 Then


                            Y = -(W * Z)
                        Else : Y = Z
                        End If

                    Catch ex As Exception
                        Y = -1
                        If Method <> EstimationMethod.MOM Then Me.StatusFRF(Method) = False
                    End Try
                End If
            End If


            Return Y

        End Function


#End Region

#Region "SER-standard error of estimate"

        ''' <summary>
        ''' Calcula o valor do SER para um determinado valor de T, usando os parâmetros já estimados
        ''' pelo método de estimação indicado.
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <param name="Method">Método de estimação dos parâmetros da distribuição</param>
        ''' <param name="Stats">Estatística básica da amostra</param>
        ''' <returns>SER</returns>
        ''' <remarks></remarks>
        Public Function StandardError(T As Double, Method As EstimationMethod, Stats As BasicStats) As Double Implements IDistribution.StandardError
            Return Me.StandardError(T, Method, Me.Par(Method), Stats)
        End Function

        ''' <summary>
        ''' Calcula o valor do SER para um determinado valor de T, mediante os parâmetros fornecidos.
        ''' Utilizado nos profiles de probabilidade, com os parâmetros provenientes de estimação 
        ''' alternativa à usada no cálculo dos quantis de referência.
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <param name="Method">Método de estimação dos parâmetros da distribuição</param>
        ''' <param name="Stats">Estatística básica da amostra</param>
        ''' <returns>SER</returns>
        ''' <remarks></remarks>
        Public Function StandardError(T As Double, Method As EstimationMethod, Parameters() As Double, Stats As BasicStats) As Double Implements IDistribution.StandardError

            Dim IsValid As Boolean = True
            Dim FrequencyFactor As Double
            Dim dKdG As Double
            Dim alpha As Double
            Dim beta As Double
            Dim sqrt_beta As Double
            Dim var As Double
            Dim y As Double


            If Not Me.VerifyParameters(Parameters) Then
                y = -1
                ' Unlike CDF, PDF, QUA and FRF, StandardError updates the status flag even for
                ' MOM.
                Me.StatusSER(Method) = False
            Else
                If T <= 1 Then
                    y = -1
                    Me.StatusSER(Method) = False
                Else
                    Try
                        ' calculo da derivada do quantil em ordem aos parametros
                        ' e do factor de frequencia
                        FrequencyFactor = Me.FrequencyFactor(T, Parameters, Stats, EstimationMethod.MOM)
                        dKdG = Me.dKdg(T, Parameters, Stats)
                    Catch ex As Exception
                        y = -1
                        Me.StatusSER(Method) = False
                        Return y
                    End Try

                    ' calculo do SER
                    Try
                        alpha = Parameters(1)
                        beta = Parameters(2)
                        ' Despite its name, sqrt_beta holds 2/Sqrt(beta), the skew implied by
                        ' beta. var = alpha²·beta is the variance of the fitted distribution.
                        sqrt_beta = 2 / Math.Sqrt(beta)
                        var = alpha * alpha * beta
                        Select Case Method
                            Case EstimationMethod.MOM
                                ' var p/ a/n (derivada de V com respeito à média)
                                y = 1 + (FrequencyFactor * sqrt_beta) + _
                                    ((FrequencyFactor * FrequencyFactor) / 2 * (((3 * sqrt_beta * sqrt_beta) / 4) + 1)) + _
                                    (3 * FrequencyFactor * dKdG * (sqrt_beta + ((sqrt_beta ^ 3) / 4))) + _
                                    (3 * dKdG * dKdG * (2 + (3 * sqrt_beta * sqrt_beta) + ((5 / 8) * (sqrt_beta ^ 4))))
                                ' For example, alpha = 1 and beta = 4 give var = 4 and a skew of
                                ' 1. The bracketed factor scales var/N.
                                y = Math.Sqrt(var * y / Stats.N)

                            ' No SER is computed for MML; the result is always -1 and the status
                            ' is cleared.
                            Case EstimationMethod.MML
                                Me.StatusSER(Method) = False
                                Return -1

                            Case EstimationMethod.MMV
                                ' sinal
                                Dim sign As Double
                                sign = (Math.Abs(alpha)) / alpha

                                ' var(V)  - variancia da variancia
                                Dim VarV As Double
                                Dim psi1 As Double
                                psi1 = GammaFunction.TRIGAMD(beta)

                                ' dd=... (page 11-18)
                                Dim Ndata As Integer = Stats.N
                                Dim dd As Double
                                ' When beta is 1 or 2, these divisions give infinity or NaN rather
                                ' than an exception, so the Catch does not convert them to -1.
                                dd = (2 * psi1) - ((2 * beta - 3) / (beta - 1) ^ 2)
                                dd = dd / ((beta - 2) * (alpha ^ 4))

                                Dim A, B, C, D, E As Double
                                ' A, B and C serve as the variances, and D, E and RegCoef1 as the
                                ' covariances, of alpha, beta and gama in the delta-method sum
                                ' below. The pairings are dvda–A, dvdb–B, dvdg–C, ab–D, ag–E and
                                ' bg–RegCoef1.
                                A = (1 / (Ndata * alpha * alpha * dd)) * ((psi1 / (beta - 2)) - (1 / ((beta - 1) ^ 2)))
                                B = 2 / (Ndata * dd * (alpha ^ 4) * (beta - 2))
                                C = ((beta * psi1) - 1) / (Ndata * alpha * alpha * dd)
                                D = (-1 / (Ndata * (alpha ^ 3) * dd)) * ((1 / (beta - 2)) - (1 / (beta - 1)))
                                E = (1 / (Ndata * (alpha ^ 2) * dd)) * ((1 / (beta - 1)) - psi1)

                                ' coef de regressao
                                Dim RegCoef1 As Double
                                RegCoef1 = (-1 / (Ndata * (alpha ^ 3) * dd)) * ((beta / (beta - 1)) - 1)

                                ' divs. parciais
                                Dim dvda, dvdb, dvdg As Double
                                ' These are the partial derivatives of the quantile with respect
                                ' to alpha, beta and gama.
                                dvda = beta + FrequencyFactor * Math.Sqrt(beta) * Math.Sign(alpha)
                                dvdb = alpha + FrequencyFactor * Math.Sqrt(alpha * alpha / beta) / 2 - Math.Abs(alpha) * dKdG / beta
                                dvdg = 1


                                ' var(V) pela Delta Method
                                VarV = (dvda * dvda * A) + (dvdb * dvdb * B) + (dvdg * dvdg * C) + _
                                       (2 * dvda * dvdb * D) + (2 * dvda * dvdg * E) + _
                                       (2 * dvdb * dvdg * RegCoef1)

                                y = Math.Sqrt(VarV)

                        End Select
                        Me.StatusSER(Method) = IsValid And Me.StatusSER(Method)

                    Catch ex As Exception
                        y = -1
                        Me.StatusSER(Method) = False
                    End Try
                End If
            End If

            Return y

        End Function

#End Region


#Region "Calc - Todos os cálculos"

        Public Sub PerformCalc(st As BasicStats) Implements IDistribution.PerformCalc

            Dim m As Integer = Globals.NotableRP.GetUpperBound(0)
            Dim n As Integer = st.N

            ' Parâmetros
            Call Me.CalculateParameters(st)

            ' resetar a matriz de notable quantiles por causa do ReDim
            ' De notar: o indice vai de 1 a m -> elemento 0 não é utilizado
            Dim F As Double
            ' The array is resized on every call, so its last dimension always matches NotableRP.
            ' The first index is 1 for MOM, 2 for MMV and 3 for MML, with 0 unused.
            ReDim Me._NotableQuantiles(3, 2, m)
            For i As Integer = 1 To m
                ' F = 1 - 1/T is the non-exceedance probability; T = 100 gives 0.99.
                F = 1 - (1 / Globals.NotableRP(i)) ' calculo da probabilidade correspondente
                ' parâmetros MOM
                If Me.StatusPAR(EstimationMethod.MOM) Then
                    Me._NotableQuantiles(1, 1, i) = Me.QUA(F, EstimationMethod.MOM)
                    Me._NotableQuantiles(1, 2, i) = Me.StandardError(Globals.NotableRP(i), EstimationMethod.MOM, st)
                End If
                ' parâmetros MMV
                If Me.StatusPAR(EstimationMethod.MMV) Then
                    Me._NotableQuantiles(2, 1, i) = Me.QUA(F, EstimationMethod.MMV)
                    Me._NotableQuantiles(2, 2, i) = Me.StandardError(Globals.NotableRP(i), EstimationMethod.MMV, st)
                End If
                ' parâmetros MML
                If Me.StatusPAR(EstimationMethod.MML) Then
                    Me._NotableQuantiles(3, 1, i) = Me.QUA(F, EstimationMethod.MML)
                    Me._NotableQuantiles(3, 2, i) = Me.StandardError(Globals.NotableRP(i), EstimationMethod.MML, st)
                End If
            Next

            ' Observed quantiles and plotting position
            ReDim Me._ObservedQuantiles(3, 10, n)
            ' Columns 1-5 hold the quantiles for the five plotting-position formulas j = 0..4, and
            ' columns 6-10 hold their standard errors. Rows 1 to 3 follow the same method order as
            ' the notable quantiles.
            For i As Integer = 1 To n
                For j As Integer = 0 To 4
                    ' EmpiricalProbability is used as an exceedance probability p: F is its
                    ' complement and the return period is 1/p. For example, p = 0.05 gives F =
                    ' 0.95 and T = 20.
                    F = 1 - Globals.EmpiricalProbability(j, i, n)
                    ' parâmetros MOM
                    If Me.StatusPAR(EstimationMethod.MOM) Then
                        Me._ObservedQuantiles(1, j + 1, i) = Me.QUA(F, EstimationMethod.MOM)
                        Me._ObservedQuantiles(1, j + 6, i) = Me.StandardError(1 / (1 - F), EstimationMethod.MOM, st)
                    End If
                    ' parâmetros MMV
                    If Me.StatusPAR(EstimationMethod.MMV) Then
                        Me._ObservedQuantiles(2, j + 1, i) = Me.QUA(F, EstimationMethod.MMV)
                        Me._ObservedQuantiles(2, j + 6, i) = Me.StandardError(1 / (1 - F), EstimationMethod.MMV, st)
                    End If
                    ' parâmetros MML
                    If Me.StatusPAR(EstimationMethod.MML) Then
                        Me._ObservedQuantiles(3, j + 1, i) = Me.QUA(F, EstimationMethod.MML)
                        Me._ObservedQuantiles(3, j + 6, i) = Me.StandardError(1 / (1 - F), EstimationMethod.MML, st)
                    End If
                Next
            Next


            ' Goodness-of-fit
            Dim StatTest As Double
            Dim NumInt As Integer
            Dim pValue As Double
            ' Loop em i em relação aos vários tipos de metodos de 
            ' intervalo de classe
            For i As Integer = 1 To 5
                Dim _numInt As Histograma.Histograma.NumIntMeth
                If i = 1 Then
                    _numInt = Histograma.Histograma.NumIntMeth.Sturges
                ElseIf i = 2 Then
                    _numInt = Histograma.Histograma.NumIntMeth.Scott
                ElseIf i = 3 Then
                    _numInt = Histograma.Histograma.NumIntMeth.Freedman
                ElseIf i = 4 Then
                    _numInt = Histograma.Histograma.NumIntMeth.Knuth
                ElseIf i = 5 Then
                    _numInt = Histograma.Histograma.NumIntMeth.Shimazaki_Shinomoto
                End If

                ' ChiSquare Test
                ' parâmetros MOM
                If Me.StatusPAR(EstimationMethod.MOM) Then
                    Try

                        ' The tests read prj.myStats.Data rather than st, so both must describe
                        ' the same sample.
                        StatTests.ChiSquared(_numInt, prj.myStats.Data, Me, EstimationMethod.MOM, pValue, StatTest, NumInt)
                        Me._GoodnessOfFit(i, 1, 3) = StatTest
                        Me._GoodnessOfFit(i, 1, 4) = pValue
                        Me._GoodnessOfFit(i, 1, 5) = NumInt
                    Catch ex As Exception
                        ' Every failure or invalid fit writes -1 to all three chi-square slots.
                        ' _GoodnessOfFit is never resized, so this keeps results from an earlier
                        ' call from remaining.
                        Me._GoodnessOfFit(i, 1, 3) = -1
                        Me._GoodnessOfFit(i, 1, 4) = -1
                        Me._GoodnessOfFit(i, 1, 5) = -1
                    End Try
                Else
                    Me._GoodnessOfFit(i, 1, 3) = -1
                    Me._GoodnessOfFit(i, 1, 4) = -1
                    Me._GoodnessOfFit(i, 1, 5) = -1
                End If
                ' parâmetros MMV
                If Me.StatusPAR(EstimationMethod.MMV) Then
                    Try
                        StatTests.ChiSquared(_numInt, prj.myStats.Data, Me, EstimationMethod.MMV, pValue, StatTest, NumInt)
                        Me._GoodnessOfFit(i, 2, 3) = StatTest
                        Me._GoodnessOfFit(i, 2, 4) = pValue
                        Me._GoodnessOfFit(i, 2, 5) = NumInt
                    Catch ex As Exception
                        Me._GoodnessOfFit(i, 2, 3) = -1
                        Me._GoodnessOfFit(i, 2, 4) = -1
                        Me._GoodnessOfFit(i, 2, 5) = -1
                    End Try
                Else
                    Me._GoodnessOfFit(i, 2, 3) = -1
                    Me._GoodnessOfFit(i, 2, 4) = -1
                    Me._GoodnessOfFit(i, 2, 5) = -1
                End If
                ' parâmetros MML
                If Me.StatusPAR(EstimationMethod.MML) Then
                    Try
                        StatTests.ChiSquared(_numInt, prj.myStats.Data, Me, EstimationMethod.MML, pValue, StatTest, NumInt)
                        Me._GoodnessOfFit(i, 3, 3) = StatTest
                        Me._GoodnessOfFit(i, 3, 4) = pValue
                        Me._GoodnessOfFit(i, 3, 5) = NumInt
                    Catch ex As Exception
                        Me._GoodnessOfFit(i, 3, 3) = -1
                        Me._GoodnessOfFit(i, 3, 4) = -1
                        Me._GoodnessOfFit(i, 3, 5) = -1
                    End Try
                Else
                    Me._GoodnessOfFit(i, 3, 3) = -1
                    Me._GoodnessOfFit(i, 3, 4) = -1
                    Me._GoodnessOfFit(i, 3, 5) = -1
                End If
            Next

            ' parâmetros MOM
            If Me.StatusPAR(EstimationMethod.MOM) Then
                Try
                    ' Kolmogorov-Smirnov results go only into the first row of the interval-method
                    ' index, slots 1-2. Slots 3-5 of that row belong to the chi-square pass.
                    StatTests.KolmogorovSmirnov(prj.myStats.Data, Me, EstimationMethod.MOM, pValue, StatTest)
                    Me._GoodnessOfFit(1, 1, 1) = StatTest
                    Me._GoodnessOfFit(1, 1, 2) = pValue
                Catch ex As Exception
                    Me._GoodnessOfFit(1, 1, 1) = -1
                    Me._GoodnessOfFit(1, 1, 2) = -1
                End Try
            Else
                Me._GoodnessOfFit(1, 1, 1) = -1
                Me._GoodnessOfFit(1, 1, 2) = -1
            End If

            ' parâmetros MMV
            If Me.StatusPAR(EstimationMethod.MMV) Then
                Try
                    StatTests.KolmogorovSmirnov(prj.myStats.Data, Me, EstimationMethod.MMV, pValue, StatTest)
                    Me._GoodnessOfFit(1, 2, 1) = StatTest
                    Me._GoodnessOfFit(1, 2, 2) = pValue
                Catch ex As Exception
                    Me._GoodnessOfFit(1, 2, 1) = -1
                    Me._GoodnessOfFit(1, 2, 2) = -1
                End Try
            Else
                Me._GoodnessOfFit(1, 2, 1) = -1
                Me._GoodnessOfFit(1, 2, 2) = -1
            End If

            ' parâmetros MML
            If Me.StatusPAR(EstimationMethod.MML) Then
                Try
                    StatTests.KolmogorovSmirnov(prj.myStats.Data, Me, EstimationMethod.MML, pValue, StatTest)
                    Me._GoodnessOfFit(1, 3, 1) = StatTest
                    Me._GoodnessOfFit(1, 3, 2) = pValue
                Catch ex As Exception
                    Me._GoodnessOfFit(1, 3, 1) = -1
                    Me._GoodnessOfFit(1, 3, 2) = -1
                End Try
            Else
                Me._GoodnessOfFit(1, 3, 1) = -1
                Me._GoodnessOfFit(1, 3, 2) = -1
            End If

        End Sub

#End Region

#Region "Métodos Secundários"

        ''' <summary>
        ''' Método para verificação dos parâmetros de acordo com a gama de valores admissivel
        ''' </summary>
        ''' <param name="par">Parâmetros</param>
        ''' <returns>True se parametros estao OK</returns>
        ''' <remarks></remarks>
        Private Function VerifyParameters(par() As Double) As Boolean

            ' parametros finitos e alpha>0
            For i As Integer = 1 To Me.NumPar
                ' The array must have indices 1 to 3. VerifyParameters is called outside the Try
                ' blocks, so a shorter array raises from the caller.
                If Double.IsNaN(par(i)) Then Return False
                If Double.IsInfinity(par(i)) Then Return False
            Next
            ' Only alpha > 0 passes, so any fit with negative skew (MOM with CS < 0, MML with tau3
            ' < 0) is marked invalid. Beta is not range-checked here.
            If par(1) <= 0 Then Return False
            Return True

        End Function

        ''' <summary>
        ''' Calcula os parâmetros das distribuições para o método dos momentos.
        ''' </summary>
        ''' <param name="Stats">Estatísticas</param>
        ''' <remarks>Utiliza o primeiro momento central e o coeficiente de oblicuidade (skewness)</remarks>
        Private Sub CalculateParametersMOM(Stats As BasicStats)

            ' iAlpha
            Me.Par(EstimationMethod.MOM).SetValue(Stats.SD * Stats.CS / 2, 1)
            ' iBeta
            Me.Par(EstimationMethod.MOM).SetValue((2 / Stats.CS) ^ 2, 2)
            ' iGama
            Me.Par(EstimationMethod.MOM).SetValue(Stats.Mean - 2 * Stats.SD / Stats.CS, 3)

        End Sub

        ''' <summary>
        ''' Calcula os parâmetros das distribuições para o método dos momentos-L.
        ''' </summary>
        ''' <param name="Stats">Estatísticas</param>
        ''' <remarks></remarks>
        Private Sub CalculateParametersMML(Stats As BasicStats)

            ' preliminares
            Dim toler As Double = 1.0E-06

            ' constantes a10, a20 e a30 para pdf simétrica
            Dim a10 As Double = 0.2906
            Dim a20 As Double = 0.1882
            Dim a30 As Double = 0.0442
            ' constantes b10, b20 e b30 para pdf assimétrica
            Dim b10 As Double = 0.36067
            Dim b20 As Double = -0.59567
            Dim b30 As Double = 0.25361
            ' constantes a120, a220 e a320 para pdf assimétrica
            Dim a120 As Double = -2.78861
            Dim a220 As Double = 2.56096
            Dim a320 As Double = -0.77045

            Dim pir2 As Double = 9.424778
            Dim rt As Double = 1.7724539

            Dim VarI, ypsil, Z, alpha, beta, LimT3 As Double

            ' The approximation depends only on |tau3|; the sign of tau3 is applied to alpha
            ' afterwards.
            LimT3 = Math.Abs(Stats.tau3)
            ' These samples give the sentinel -1 for all parameters. Alpha = -1 also fails
            ' VerifyParameters.
            If (Stats.L2 <= 0) Or (LimT3 >= 1) Then
                ' for sample:
                ' L2<0 presumes an error
                ' LimT3>=1 because results are disastrously bad
                Me.Par(EstimationMethod.MML).SetValue(-1, 1)
                Me.Par(EstimationMethod.MML).SetValue(-1, 2)
                Me.Par(EstimationMethod.MML).SetValue(-1, 3)
                Me.StatusPAR(EstimationMethod.MML) = False
                Exit Sub
            End If

            ' Calculos
            If LimT3 >= (1 / 3) Then
                ' asymetric case
                Z = 1 - LimT3
                ' For |tau3| of 1/3 or more, a rational function of 1 - |tau3| is used; below
                ' that, a different rational function of tau3² applies. Both give the shape beta.
                ypsil = Z * (b10 + Z * (b20 + Z * b30)) / (1 + Z * (a120 + Z * (a220 + Z * a320)))
            Else
                ' symmetric case
                Z = pir2 * LimT3 * LimT3
                ' tau3 of exactly 0 makes Z zero and ypsil infinite. Alpha then becomes 0 or NaN
                ' through Math.Sign(0), and VerifyParameters rejects it either way.
                ypsil = ((1 + a10 * Z) / (Z * (1 + Z * (a20 + Z * a30))))
            End If

            VarI = rt * Stats.L2 * Math.Exp(gammln(ypsil) - gammln(ypsil + 0.5))
            ' Alpha takes the sign of tau3, so negative L-skewness yields negative alpha.
            alpha = (Math.Sign(Stats.tau3) * Math.Abs(VarI))
            beta = ypsil
            ' Gama = L1 - alpha·beta places the fitted mean (gama + alpha·beta) at L1.
            Z = Stats.L1 - (alpha * beta)

            ' iAlpha
            Me.Par(EstimationMethod.MML).SetValue(alpha, 1)
            ' iBeta
            Me.Par(EstimationMethod.MML).SetValue(beta, 2)
            ' iGama
            Me.Par(EstimationMethod.MML).SetValue(Z, 3)

        End Sub

        ''' <summary>
        ''' Calcula os parâmetros das distribuições para o método máximo da verosimilhança.
        ''' </summary>
        ''' <param name="Stats">Estatísticas</param>
        ''' <remarks>O Método de Newton é utilizado para resolver as equações simultâneas de verosimilhança.</remarks>
        Private Sub CalculateParametersMMV(Stats As BasicStats)

            ' preliminares
            Dim toler As Double = 1.0E-11
            Dim IT As New FuncNewton(Stats, toler)

            Try

                ' método númerico para parametrização
                IT.DoNewton()

                ' Parâmetros
                Me.Par(EstimationMethod.MMV).SetValue(IT.iAlpha, 1)
                Me.Par(EstimationMethod.MMV).SetValue(IT.iBeta, 2)
                Me.Par(EstimationMethod.MMV).SetValue(IT.iGama, 3)

            Catch ex As Exception
                ' Any exception from the Newton search clears the status and fills the parameters
                ' with -1, as the MML fit does, so an earlier fit's values cannot pass
                ' VerifyParameters again.
                Me.Par(EstimationMethod.MMV).SetValue(-1, 1)
                Me.Par(EstimationMethod.MMV).SetValue(-1, 2)
                Me.Par(EstimationMethod.MMV).SetValue(-1, 3)
                Me.StatusPAR(EstimationMethod.MMV) = False
            End Try

        End Sub

        ''' <summary>
        ''' Calcula a derivada de K em ordem ao parâmetro g.
        ''' (Ver Princ 8 pág 1 de Kite_p4_ok )
        ''' </summary>
        ''' <param name="T">Período de retorno</param>
        ''' <param name="Parameters">Parâmetros</param>
        ''' <param name="Stats">Estatísticas</param>
        ''' <returns>Valor da derivada</returns>
        ''' <remarks></remarks>
        Private Function dKdg(T As Double, Parameters() As Double, Stats As BasicStats) As Double

            Dim At As Double
            Dim W As Double
            Dim K As Double
            Dim q As Double()
            Dim i As Integer
            Dim n As Integer
            Dim d As Double
            Dim dd As Double

            ' parâmetros
            Dim alpha As Double = Parameters(1)
            Dim beta As Double = Parameters(2)

            ReDim q(6)

            ' Unlike FrequencyFactor, W here carries the sign of alpha.
            W = (Math.Sign(alpha) * 2) / System.Math.Sqrt(beta)
            ' m.u das variâncias dos quantis padronizados Z
            Dim Normaldist As New Normaldist(0.0R, 1.0R)
            If W < 0 Then
                K = 1 / T
            Else : K = 1 - (1 / T)
            End If
            At = Normaldist.invcdf(K)

            q(1) = At
            q(2) = (At ^ 2) - 1
            q(3) = (1 / 3) * ((At ^ 3) - (6 * At))
            q(4) = -((At ^ 2) - 1)
            q(5) = At
            q(6) = 1 / 3
            n = 6
            d = q(n)
            dd = 0
            ' Horner's scheme evaluates the polynomial in W/6 with coefficients q(1..6), the same
            ' series as FrequencyFactor. Here d accumulates the value and dd its derivative with
            ' respect to W/6.
            For i = n - 1 To 1 Step -1
                dd = ((dd * W) / 6) + d
                d = ((d * W) / 6) + q(i)
            Next i
            ' dUG/dg
            If (W < 0) Then
                dd = -((W * dd)) - d
                d = -((W * d))
            End If
            ' Dividing by 6 turns the derivative with respect to W/6 into one with respect to W.
            ' For W = 0 and T = 100, the result is (At² - 1)/6 ≈ 0.735.
            dKdg = dd / 6

        End Function

#End Region

#Region "Classe FuncNewton para parametrização numérica através do Método de Newton "

        ''' <summary>
        ''' Classe FuncNewton para parametrização numérica através do Método de Newton 
        ''' obtida de Kite, Frequency and Risk Analysis in Hydrology, 1977 (page 7-24)
        ''' </summary>
        ''' <remarks></remarks>
        Private Class FuncNewton

            Private st As BasicStats
            Private Tol As Double

            ' valores estimados dos parâmetros
            Public iAlpha As Double
            Public iBeta As Double
            Public iGama As Double

            ''' <summary>
            ''' Construtor da classe
            ''' </summary>
            ''' <param name="t"></param>
            ''' <param name="iTol"></param>
            ''' <remarks></remarks>
            Public Sub New(ByVal t As BasicStats, Optional ByVal iTol As Double = 0.00000000001)
                st = t
                Tol = iTol
            End Sub

            Public Sub DoNewton()


                Dim i, n, m As Integer
                ' The data are indexed from 1, and index 0 is unused.
                Dim xi(st.N) As Double
                Dim G1, G2, S1, S2, Mn, ymin, df As Double
                Dim xg(50), Dgama(50) As Double
                Dim G01, G02, dG As Double
                Dim b As Boolean
                Dim stAux As New BasicStats

                S1 = 0
                S2 = 0

                ' Método de Newton (page 7-24)
                If Math.Abs(Me.st.CS) > 2 Then
                    ' When |CS| > 2, gama is fixed just beyond the sample extreme, and a
                    ' two-parameter fit is done on the shifted data. 0.9999·Minimum lies below the
                    ' smallest value, and 1.0001·Maximum above the largest, only when those values
                    ' are positive.
                    If Me.st.CS < 0 Then Me.iGama = 1.0001 * Me.st.Maximum
                    If Me.st.CS > 0 Then Me.iGama = 0.9999 * Me.st.Minimum
                    n = Me.st.N
                    For i = 1 To n
                        xi(i) = Me.st.Data(i) - Me.iGama
                    Next
                    stAux.Data = xi
                    Me.gama2p(n, stAux.Mean, stAux.GeometricMean, Me.iAlpha, Me.iBeta)
                Else
                    ' Mn is the moment estimate of the location, used to bound the search
                    ' interval.
                    Mn = st.Mean - 2 * (Me.st.SD / Me.st.CS)
                    If st.CS > 0 Then
                        G01 = -1.9995 * System.Math.Abs(Mn)
                        G1 = G01
                        ' m = 1 walks the lower end G01 upward (positive skew); m = 0 walks the
                        ' upper end G02 downward.
                        m = 1
                        If Mn >= Me.st.Minimum Then
                            G02 = 0.999 * Me.st.Minimum
                        Else
                            G02 = Mn + (0.999 * System.Math.Abs(Me.st.Minimum - Mn))
                        End If
                    Else
                        If Mn > Me.st.Maximum Then G02 = 1.9995 * Mn
                        If Mn < Me.st.Maximum Then G02 = 1.9995 * Me.st.Maximum
                        G2 = G02
                        m = 0
                        If Mn < Me.st.Maximum Then
                            G01 = 1.001 * Me.st.Maximum
                        Else
                            G01 = Mn - (0.999 * (Mn - Me.st.Maximum))
                        End If
                    End If

                    For i = 1 To 50
                        Dgama(i) = 999999.9
                    Next i
                    ' The interval is split into 50 steps, and each step tries to bracket and
                    ' solve for a root.
                    dG = (G02 - G01) / 50
                    ymin = 99999999.9
                    b = True
                    ' Once zbrac fails to bracket, b stays False and the remaining steps are
                    ' skipped with 999999.9.
                    For i = 1 To 50
                        If b Then
                            If m = 1 Then G01 = G1 + ((i - 1) * dG)
                            If m = 0 Then G02 = G2 - ((i - 1) * dG)

                            If G02 > G01 Then

                                ' zbrac takes its bounds ByRef and may widen them. With m = 1, G01
                                ' is reset on each pass, but a widened G02 carries over to the
                                ' next steps.
                                b = Me.zbrac(G02, G01, Me.st.Data)
                            End If

                            If b And G02 > G01 Then
                                ' The bounds are passed upper first; rtsafe does not depend on
                                ' their order.
                                xg(i) = Me.rtsafe((G02), (G01), Tol, Me.st.Data)
                                Me.fpear(Me.st.Data, xg(i), Dgama(i), df)
                            Else
                                Dgama(i) = 999999.9
                            End If
                        Else
                            Dgama(i) = 999999.9
                        End If

                    Next i

                    For i = 1 To 50
                        ' The root with the smallest residual |f| is chosen. On ties, the last
                        ' index wins.
                        If Math.Abs(Dgama(i)) < ymin Then ymin = Math.Abs(Dgama(i))
                    Next i

                    ' If no root was found, every entry equals 999999.9 and there is no fit.
                    If ymin = 999999.9 Then Throw New System.Exception("erro (DoNewton - PE3): nenhuma raiz encontrada")
                    For i = 1 To 50
                        If Math.Abs(Dgama(i)) = ymin Then Me.iGama = xg(i)
                    Next i
                    For i = 1 To st.N
                        S1 = S1 + (1 / (Me.st.Data(i) - Me.iGama))
                        S2 = S2 + (Me.st.Data(i) - Me.iGama)
                    Next i
                    ' Scale and shape follow from the chosen location through the same relations
                    ' that fpear uses.
                    Me.iAlpha = (S2 / st.N) - (st.N / S1)

                    Me.iBeta = S2 / (st.N * Me.iAlpha)
                End If


            End Sub


            ''' <summary>
            ''' Avaliação dos parâmetros por métodos numéricos - Pilgrim and Cordery page 20, Kite page 7-40
            ''' </summary>
            ''' <param name="n"></param>
            ''' <param name="ave"></param>
            ''' <param name="geo"></param>
            ''' <param name="al"></param>
            ''' <param name="be"></param>
            ''' <remarks></remarks>
            Private Sub gama2p(ByVal n As Integer, ByVal ave As Double, ByVal geo As Double, ByRef al As Double, ByRef be As Double)

                Dim D As Double
                ' The mean and geometric mean must be positive for Log. D = 0 (all values equal)
                ' divides by zero below.
                D = Math.Log(ave) - Math.Log(geo)
                ' For example, D = 0.1 gives be ≈ (1 + 1.0646)/0.4 ≈ 5.16. The correction that
                ' follows changes it only in the fifth digit.
                be = (1 + Math.Sqrt(1 + ((4 * D) / 3))) / (4 * D)
                be = be - ((0.04475) * (0.26 ^ be))      'bias correction
                ' The scale is chosen so that al·be equals the mean.
                al = ave / be


            End Sub

            ''' <summary>
            ''' Using Newton-Raphson method verbatim as per 'Numerical Recipes' in Basic, page 269.
            ''' Finds the root of a function between x1 and x2. The root RTSAFE is returned at the funtion value
            ''' </summary>
            ''' <param name="x1"></param>
            ''' <param name="x2"></param>
            ''' <param name="xacc"></param>
            ''' <param name="x"></param>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Private Function rtsafe(ByVal x1 As Double, ByVal x2 As Double, ByVal xacc As Double, ByVal x() As Double) As Double
                Dim n, j As Integer
                Dim df As Double
                Dim dx As Double
                Dim dxold As Double
                Dim f As Double
                Dim fh As Double
                Dim fl As Double
                Dim temp As Double
                Dim xh As Double
                Dim xl As Double
                Dim rts As Double

                n = x.GetUpperBound(0)
                fpear(x, x1, fl, df)
                fpear(x, x2, fh, df)
                ' f must change sign between x1 and x2; otherwise no root is bracketed and an
                ' exception is thrown.
                If (fl > 0.0 And fh > 0.0) Or (fl < 0.0 And fh < 0.0) Then
                    Throw New System.Exception("erro (RTSAFE - PE3):  a raiz tem que se encontrar entre os limites")
                End If
                If fl = 0.0 Then
                    rts = x1
                    Return rts
                ElseIf fh = 0.0 Then
                    rts = x2
                    Return rts
                End If
                ' xl is kept on the side where f < 0, and xh on the side where f > 0.
                If fl < 0.0 Then
                    xl = x1
                    xh = x2
                Else
                    xh = x1
                    xl = x2
                End If
                rts = 0.5 * (x1 + x2)
                dxold = Math.Abs(x2 - x1)
                dx = dxold
                fpear(x, rts, f, df)

                For j = 1 To 10000


                    ' The method bisects whenever a Newton step would leave [xl, xh] or would not
                    ' at least halve the previous step; otherwise it takes a Newton step.
                    If ((((rts - xh) * df) - f) * (((rts - xl) * df) - f) >= 0.0) Or (Math.Abs(2.0 * f) > Math.Abs(dxold * df)) Then
                        dxold = dx
                        dx = 0.5 * (xh - xl)
                        rts = xl + dx
                        If xl = rts Then
                            Return rts
                        End If
                    Else
                        dxold = dx
                        dx = f / df
                        temp = rts
                        rts = rts - dx
                        If temp = rts Then
                            Return rts
                        End If
                    End If
                    ' It returns once the step is below xacc. After 10000 iterations it throws
                    ' instead.
                    If Math.Abs(dx) < xacc Then
                        Return rts
                    End If
                    fpear(x, rts, f, df)
                    If f < 0.0 Then
                        xl = rts
                    Else
                        xh = rts
                    End If
                Next j
                Throw New System.Exception("erro (RTSAFE - PE3): excedeu o numero maximo de iteracoes")

            End Function

            ''' <summary>
            ''' Function fpear given in 'Numerical Recipes' in Basic, page 252.
            ''' </summary>
            ''' <param name="x"></param>
            ''' <param name="g"></param>
            ''' <param name="f"></param>
            ''' <param name="df"></param>
            ''' <remarks></remarks>
            Private Sub fpear(ByVal x() As Double, ByVal g As Double, ByRef f As Double, ByRef df As Double)

                Dim i As Integer
                Dim n As Integer
                Dim s1 As Double = 0.0R
                Dim s2 As Double = 0.0R
                Dim s3 As Double = 0.0R
                Dim s4 As Double = 0.0R
                Dim S7 As Double
                Dim gama As Double
                Dim BETA As Double
                Dim DG As Double
                Dim DB As Double
                Dim XI As Double
                Dim p1 As Double

                n = x.GetUpperBound(0)

                For i = 1 To n

                    ' XI must stay positive: g equal to a data value divides by zero, and g above
                    ' one gives Log of a negative value.
                    XI = x(i) - g
                    s1 = s1 + (1 / XI)
                    s2 = s2 + XI
                    s3 = s3 + (1 / (XI * XI))

                Next i

                ' Scale and shape are eliminated through the other two likelihood relations. f is
                ' the remaining equation in g that rtsafe drives to zero.
                gama = (s2 / n) - (n / s1)
                BETA = (s2 / (n * gama))
                DG = -1 + ((n * s3) / (s1 * s1))
                DB = -(1 / gama) - (1 / (n * gama * gama)) * s2 * DG
                p1 = GammaBeta.GammaFunction.DIGAMD(BETA)
                S7 = GammaBeta.GammaFunction.TRIGAMD(BETA)
                For i = 1 To n
                    XI = x(i) - g
                    s4 = s4 + Math.Log(XI / gama)
                Next i

                ' df is the derivative of f with respect to g and serves as the Newton slope in
                ' rtsafe.
                f = s4 - (n * p1)
                df = s1 - ((DG * n) / gama) - (n * DB * S7)
            End Sub

            ''' <summary>
            ''' Localiza raizes multiplas de funcoes de acordo com 'Numerical Recipes' in Basic, page 255.
            ''' </summary>
            ''' <param name="x1"></param>
            ''' <param name="x2"></param>
            ''' <param name="x"></param>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Private Function zbrac(ByRef x1 As Double, ByRef x2 As Double, ByVal x() As Double) As Boolean
                Dim j As Integer
                Dim NTRY As Integer
                Dim f1 As Double
                Dim f2 As Double
                Dim df As Double

                NTRY = 50

                ' Equal bounds cannot be expanded, so an exception is raised.
                If x1 = x2 Then
                    Throw New System.Exception("Bad initial range in ZBRAC - PE3")
                End If

                fpear(x, x1, f1, df)
                fpear(x, x2, f2, df)


                For j = 1 To NTRY

                    ' A sign change brackets a root. After 50 expansions without one, the function
                    ' returns False.
                    If f1 * f2 < 0 Then
                        Return True
                    End If

                    If Math.Abs(f1) < Math.Abs(f2) Then
                        ' The bound with the smaller |f| moves outward by 1.6 times the interval
                        ' width; for example, x1 = 0 and x2 = 1 move x1 to -1.6. The caller's
                        ' variables change as well.
                        x1 = x1 + (1.6 * (x1 - x2))
                        fpear(x, x1, f1, df)
                    Else
                        x2 = x2 + (1.6 * (x2 - x1))
                        fpear(x, x2, f2, df)
                    End If
                Next j

                Return False

            End Function

        End Class

#End Region

    End Class

End Module
