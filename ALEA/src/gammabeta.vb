''' <summary>
''' Computes special functions and probability distributions in double precision: log-gamma, digamma
''' and trigamma, the regularized incomplete gamma and beta functions with their inverses, erf and
''' erfc with inverses, and Kolmogorov–Smirnov probabilities. The distribution classes inherit from
''' GammaFunction, BetaFunction or ErfFunction. They turn density, cdf and inverse-cdf calls into
''' calls on those base routines after rescaling their parameters. The continuous inverses start
''' from a closed-form guess and refine it with Halley steps that call the forward cdf, while the
''' discrete distributions bracket and then bisect over integer cdf values. gammln supplies many of
''' the normalizing constants, and GammaFunction's helpers share the instance field gln, which each
''' of them rewrites before reading.
''' </summary>
Module GammaBeta
    ''' <summary>
    ''' Returns ln Γ(xx) for xx &gt; 0 from a fixed 14-term rational series. tmp carries the shifted
    ''' power-and-exponential part in log form, and ser accumulates c(j)/(xx+j+1), so the result
    ''' stays finite where Γ itself would overflow. Callers form ratios such as n!/(k!(n−k)!) by
    ''' subtracting these logs.
    ''' </summary>
    Public Function gammln(ByVal xx As Double) As Double
        Dim j As Integer
        Dim x, tmp, ser, y As Double
        Const stp As Double = 2.5066282746310007
        Dim c() As Double = {57.1562356658629235, -59.5979603554754912, _
         14.1360979747417471, -0.491913816097620199, _
         0.339946499848118887E-4, 0.465236289270485756E-4, _
         -0.983744753048795646E-4, 0.158088703224912494E-3, _
         -0.210264441724104883E-3, 0.217439618115212643E-3, _
         -0.16431810653676389E-3, 0.844182239838527433E-4, _
         -0.261908384015814087E-4, 0.368991826595316234E-5}

        ' Zero and negative arguments are rejected instead of reflected, so every caller must pass
        ' a positive value; the distribution classes check their parameters before reaching here.
        If (xx <= 0) Then Throw New Exception("bad arg in gammln")
        x = xx
        j = 0
        y = x
        tmp = x + 5.24218750000000
        tmp = (x + 0.5) * Math.Log(tmp) - tmp
        ser = 0.999999999999997092
        ' y runs through xx+1 … xx+14, giving one denominator per coefficient.
        For j = 0 To 13
            y = y + 1.0
            ser = ser + c(j) / y
        Next
        ' The final log folds the leading constant, the series and the 1/xx factor into one term;
        ' for xx = 1 the result is near 0, since Γ(1) = 1.
        Return tmp + Math.Log(stp * ser / x)
    End Function

    ''' <summary>
    ''' Quadrature table shared by gammpapprox and betaiapprox: y holds 18 fractions in (0,1) and w
    ''' their weights, used to sample an integrand at x + (xu − x)·y(i). MustInherit, so it is used
    ''' only through GammaFunction and BetaFunction.
    ''' </summary>
    MustInherit Class Gauleg18
        Public Const ngau As Integer = 18
        Public y() As Double = {0.0021695375159141994, 0.011413521097787704, _
         0.027972308950302116, 0.05172701560049242, 0.08250222548434094, _
         0.12007019910960293, 0.1641528330075247, 0.21442376986779355, _
         0.27051082840644336, 0.33199876341447887, 0.39843234186401943, _
         0.46931971407375483, 0.5441360555665797, 0.6223274528803108, _
         0.7033150046559717, 0.7864991076831345, 0.8712638961906152, _
         0.9569818015262914}
        Public w() As Double = {0.005565719664244557, 0.01291594728406542, _
         0.020181515297735382, 0.027298621498568734, 0.03421381077029954, _
         0.04087575092364326, 0.04723508349026558, 0.05324471397775969, _
         0.0588601442453248, 0.06403979735501548, 0.06874532383573641, _
         0.07294188500565309, 0.07659841064587064, 0.07968782891207167, _
         0.0821872667043397, 0.08407821897966195, 0.08534668573933872, _
         0.08598327567039482}
    End Class

    ''' <summary>
    ''' Regularized incomplete gamma P(a,x) and Q(a,x) = 1 − P, the inverse of P in x, plus digamma
    ''' and trigamma. gammp and gammq choose among a series, a continued fraction and a quadrature
    ''' by the size of a and x.
    ''' </summary>
    Class GammaFunction
        Inherits Gauleg18
        ''' <summary>
        ''' Once the integer part of a reaches this value, gammpapprox replaces the series and the
        ''' continued fraction.
        ''' </summary>
        Private Const ASWITCH As Integer = 100
        ''' <summary>
        ''' Relative convergence tolerance for gser and gcf; invgammp declares its own tighter local
        ''' EPS.
        ''' </summary>
        Private Const EPS As Double = 0.0000003
        ''' <summary>
        ''' Floor that keeps the Lentz denominators in gcf away from zero.
        ''' </summary>
        Private Const FPMIN As Double = 1.0E-30

        ''' <summary>
        ''' ln Γ(a), shared by gser, gcf, gammpapprox and invgammp; each recomputes it from its own
        ''' a before reading it.
        ''' </summary>
        Private gln As Double

        ''' <summary>
        ''' Digamma ψ(X) for X &gt; 0. Tiny arguments use the pole term. Otherwise the recurrence
        ''' ψ(X) = ψ(X+1) − 1/X lifts the argument to at least C = 13, where a series in 1/XX² is
        ''' accurate.
        ''' </summary>
        Shared Function DIGAMD(ByVal X As Double) As Double
            Dim ANS, X2, RZ, XX As Double
            Dim S As Double = 1.0E-09
            Dim C As Double = 13.0
            Dim S3 As Double = 1.0 / 12.0
            Dim S4 As Double = -1.0 / 120.0
            Dim S5 As Double = 1.0 / 252.0
            Dim S6 As Double = -1.0 / 240.0
            Dim S7 As Double = 1.0 / 132.0
            Dim S8 As Double = -691.0 / 32760.0
            Dim S9 As Double = 1.0 / 12.0
            Dim EULER As Double = -0.577215664901532865

            'Use approximation for small argument
            If (X <= 0) Then Throw New Exception("Rotina DIGAMD : Argumento fora da faixa: " & X)

            ' EULER already carries its minus sign, so this returns −γ − 1/X, where the pole
            ' dominates.
            If (X <= S) Then
                DIGAMD = EULER - 1.0 / X
                Return DIGAMD
            End If
            ANS = 0.0

            'Reduce to DIGAMD(X+N) where (X+N) >= C
            XX = X
            ' Example: X = 2.5 subtracts 1/2.5, 1/3.5, …, 1/12.5 (eleven terms) and stops at XX =
            ' 13.5.
            While (XX < C)
                ANS = ANS - 1.0 / XX
                XX = XX + 1.0
            End While

            ' use Stirling's (actually de Moivre's) expansion if argument
            ' > S
            ANS = ANS + Math.Log(XX) - 0.5 / XX
            X2 = 1.0 / (XX * XX)

            ' Sum terms in order of DECREASING magnitude for improved
            ' accuracy
            RZ = ((((((S9 * X2 + S8) * X2 + S7) * X2 + S6) * X2 + S5) * X2 + S4) * X2 + S3) * X2

            ' RZ is the Horner-evaluated tail in X2 = 1/XX², subtracted as a whole.
            DIGAMD = ANS - RZ
            Return DIGAMD

        End Function

        Shared Function TRIGAMD(ByVal x As Double) As Double
            Dim b, DZ, XX As Double

            'This program calculates the trigamma function from an
            ' asymptotic expansion for large real arguments, with a
            'recursion to obtain accurate values for small arguments (less
            ' than 5).

            'This algorithm was produced pursuant to the following
            ' requirements:
            '
            ' Brent, R.P. (1970), MP143, Algorithms for minimization with
            '                          derivatives, Prentice-Hall.
            '
            ' Press, W.H. et al (1986), Numerical recipes: the art of
            '                           scientific computing, Cambridge
            '                           University Press.
            '
            ' The main reference used by the algorithm is
            ' M. Abramowitz and I.A. Stegun (eds.), "Handbook of
            '      Mathematical Functions", Dover Publications.

            If (x < 0) Then
                TRIGAMD = 0
                Throw New Exception("X <= 0 in TRIGAMD")
            End If

            'Approximation for small arguments
            If (x <= 0.0001) Then
                ' Near zero the 1/x² pole dominates, so it alone is returned.
                TRIGAMD = 1.0 / x / x
                Return TRIGAMD
            End If

            'Initial value
            XX = x
            DZ = 0

            'Recurrence to get XX >= 5
            While (XX < 5)
                ' Each step applies ψ′(x) = ψ′(x+1) + 1/x². Example: x = 2.3 adds 1/2.3², 1/3.3²
                ' and 1/4.3², leaving XX = 5.3.
                DZ = DZ + 1.0 / XX / XX
                XX = XX + 1.0
            End While

            'approximation for large arguments
            b = 1.0 / XX / XX

            'Second order correction
            DZ = DZ + 0.5 * b + (1.0 + b * (0.1666666667 + b * (-0.03333333333 + b _
             * (0.02380952381 + b * (-0.03333333333))))) / XX

            'Return as answer
            TRIGAMD = DZ
            Return TRIGAMD
        End Function

        ''' <summary>
        ''' x = 0 returns 0 directly, and an a whose integer part is at least ASWITCH goes to
        ''' quadrature. x &lt; a+1 uses the series, which converges quickly there; larger x takes 1
        ''' minus the continued fraction for Q. Example: a = 3, x = 2 takes gser, while a = 3, x = 6
        ''' takes 1 − gcf.
        ''' </summary>
        Function gammp(ByVal a As Double, ByVal x As Double) As Double
            If (x < 0 Or a <= 0) Then Throw New Exception("bad args in gammp")
            If (x = 0) Then
                gammp = 0
            ElseIf (Int(a) >= ASWITCH) Then
                ' psig = 1 asks gammpapprox for P.
                gammp = gammpapprox(a, x, 1) 'Quick Approximation
            ElseIf (x < a + 1) Then
                gammp = gser(a, x)
            Else
                gammp = 1 - gcf(a, x)
            End If
            Return gammp
        End Function

        ''' <summary>
        ''' Same branch choice as gammp; the continued-fraction branch returns Q directly, avoiding
        ''' subtraction from 1 for small tails.
        ''' </summary>
        Function gammq(ByVal a As Double, ByVal x As Double) As Double
            If (x < 0 Or a <= 0) Then Throw New Exception("bad args in gammq")
            If (x = 0) Then
                gammq = 1
            ElseIf (Int(a) >= ASWITCH) Then
                ' psig = 0 asks gammpapprox for Q.
                gammq = gammpapprox(a, x, 0)
            ElseIf (x < a + 1) Then
                gammq = 1 - gser(a, x)
            Else
                gammq = gcf(a, x)
            End If
            Return gammq
        End Function

        ''' <summary>
        ''' Series for P(a,x): sum accumulates 1/a + x/(a(a+1)) + …, and each del comes from the
        ''' previous one times x/ap. The loop stops when a term falls below EPS relative to the sum,
        ''' then applies e^(−x)x^a/Γ(a) in log form. Terms shrink once ap exceeds x, so the loop
        ''' ends, fastest for x &lt; a+1.
        ''' </summary>
        Function gser(ByVal a As Double, ByVal x As Double) As Double
            Dim sum, del, ap As Double

            gln = gammln(a)
            ap = a
            sum = 1 / a
            del = sum
            While (True)
                ap = ap + 1
                del = del * x / ap
                sum = sum + del
                If (Math.Abs(del) < Math.Abs(sum) * EPS) Then
                    gser = sum * Math.Exp(-x + a * Math.Log(x) - (gln))
                    Return gser
                End If
            End While
        End Function

        ''' <summary>
        ''' Continued fraction for Q(a,x), evaluated by the modified Lentz method. c and d are
        ''' running ratios, h is the product of their step factors del, and the loop ends when del
        ''' is within EPS of 1. gammp and gammq call it only for x ≥ a+1, where it converges
        ''' quickly.
        ''' </summary>
        Function gcf(ByVal a As Double, ByVal x As Double) As Double
            Dim i As Integer
            Dim an, b, c, d, del, h As Double
            gln = gammln(a)
            b = x + 1 - a
            ' Starting c at 1/FPMIN acts as an infinite initial value, so the first update c = b +
            ' an/c reduces to b.
            c = 1 / FPMIN
            d = 1 / b
            h = d
            i = 1
            While (True)
                ' an is the partial numerator −i(i − a); b advances by 2 per step.
                an = -i * (i - a)
                b = b + 2
                d = an * d + b
                ' Clamping to FPMIN keeps a zero denominator from producing infinity or NaN.
                If (Math.Abs(d) < FPMIN) Then d = FPMIN
                c = b + an / c
                If (Math.Abs(c) < FPMIN) Then c = FPMIN
                d = 1 / d
                del = d * c
                h = h * del
                If (Math.Abs(del - 1) <= EPS) Then
                    Exit While
                End If
                i = i + 1
            End While
            ' Same log-form prefactor as gser, applied to the converged fraction.
            gcf = Math.Exp(-x + a * Math.Log(x) - (gln)) * h
            Return gcf
        End Function

        ''' <summary>
        ''' Quadrature used for large a: integrates t^(a−1)e^(−t)/Γ(a) from x toward a cutoff xu
        ''' with the Gauleg18 table. psig = 1 returns P and psig = 0 returns Q; any other psig
        ''' leaves the function value at its default 0.
        ''' </summary>
        Function gammpapprox(ByVal a As Double, ByVal x As Double, ByVal _
         psig As Integer) As Double
            Dim i As Integer
            Dim a1 As Double = a - 1.0
            Dim lna1 As Double = Math.Log(a1)
            Dim sqrta1 As Double = Math.Sqrt(a1)
            Dim xu, t, sum, ans As Double
            ' a1 is the integrand's mode; lna1 and sqrta1 set its log scale and width.
            gln = gammln(a)

            'Set how far to integrate into the tail:
            If (x > a1) Then
                ' x above the mode: integrate upward into the right tail, so the sum estimates Q.
                ' Example: a = 200, x = 250 gives a1 = 199, sqrta1 ≈ 14.11 and xu = max(361.2,
                ' 334.6) = 361.2.
                xu = Math.Max(a1 + 11.5 * sqrta1, x + 6.0 * sqrta1)
            Else
                ' x at or below the mode: integrate downward, so xu < x, (xu − x) is negative, and
                ' the cutoff is floored at 0.
                xu = Math.Max(0.0, Math.Min(a1 - 7.5 * sqrta1, x - 5.0 * sqrta1))
            End If

            'Gauss-Legendre.
            sum = 0
            For i = 0 To ngau - 1
                t = x + (xu - x) * y(i)
                ' Integrand divided by its peak, (t/a1)^a1·e^(a1−t) in log form, which stays near
                ' 1 around the mode instead of overflowing for large a.
                sum = sum + w(i) * Math.Exp(-(t - a1) + a1 * (Math.Log(t) - lna1))
            Next

            'Zeroth order correction.
            ans = sum * (xu - x) * Math.Exp(a1 * (lna1 - 1.0) - gln)
            ' ans restores the peak value a1^a1·e^(−a1)/Γ(a). Its sign follows (xu − x): positive
            ' means Q was integrated, negative means P with its sign flipped, and each branch
            ' converts it to the requested quantity.
            If (psig = 1) Then
                gammpapprox = If(ans > 0.0, 1.0 - ans, -ans)
            ElseIf (psig = 0) Then
                gammpapprox = If(ans >= 0.0, ans, 1.0 + ans)
            End If
            Return gammpapprox
        End Function

        ''' <summary>
        ''' Returns x with gammp(a,x) = p. p ≥ 1 gives a large finite bound and p ≤ 0 gives 0.
        ''' Otherwise a closed-form guess is refined by at most 12 Halley steps, each calling gammp.
        ''' The local EPS hides the class constant.
        ''' </summary>
        Function invgammp(ByVal p As Double, ByVal a As Double) As Double
            Dim j As Integer
            Dim a1 As Double = a - 1.0
            Dim EPS As Double = 0.00000001
            Dim x, err, t, u, pp, lna1, afac As Double
            ' gammp's helpers rewrite gln with the same a, so this value stays valid across
            ' iterations.
            gln = gammln(a)

            If (a <= 0) Then Throw New Exception("a must be pos in invgammap")
            If (p >= 1) Then
                invgammp = Math.Max(100.0, a + 100.0 * Math.Sqrt(a))
            ElseIf (p <= 0) Then
                invgammp = 0.0
            Else

                'Initial Guess
                If (a > 1) Then
                    ' lna1 and afac are set only on the a > 1 path and read only on that path in
                    ' the loop.
                    lna1 = Math.Log(a1)
                    afac = Math.Exp(a1 * (lna1 - 1.0) - gln)
                    pp = If(p < 0.5, p, 1.0 - p)
                    ' t and the rational expression that follows give an approximate normal
                    ' deviate for tail probability pp, mirrored for p < 0.5.
                    t = Math.Sqrt(-2.0 * Math.Log(pp))
                    x = (2.30753 + t * 0.27061) / (1.0 + t * (0.99229 + t * _
                     0.04481)) - t
                    If (p < 0.5) Then x = -x
                    ' Cube-root normal approximation to the gamma quantile, floored at 0.001 so
                    ' the iteration starts at a positive x.
                    x = Math.Max(1.0E-03, a * (1.0 - 1.0 / (9.0 * a) - x / _
                     (3.0 * Math.Sqrt(a))) ^ 3)
                Else
                    ' For a ≤ 1 the cdf is split at t: below t it is treated as a power of x,
                    ' above t as an exponential tail, and each branch inverts its form.
                    t = 1.0 - a * (0.253 + a * 0.12)
                    If (p < t) Then
                        x = (p / t) ^ (1.0 / a)
                    Else
                        x = 1.0 - Math.Log(1.0 - (p - t) / (1.0 - t))
                    End If
                End If

                'Halley's method
                For j = 0 To 11
                    If (x <= 0.0) Then
                        invgammp = 0.0
                        Return invgammp
                    End If
                    ' err is the cdf residual and t below is the density at x, so u = err/t is the
                    ' Newton step.
                    err = gammp(a, x) - p
                    If (a > 1) Then
                        ' For a > 1 the density is formed relative to its mode through afac,
                        ' avoiding overflow of x^(a−1).
                        t = afac * Math.Exp(-(x - a1) + a1 * (Math.Log(x) - _
                         lna1))
                    Else
                        t = Math.Exp(-x + a1 * Math.Log(x) - gln)
                    End If
                    u = err / t
                    ' Halley correction from the log-derivative (a−1)/x − 1; Min caps the factor
                    ' so the denominator stays at least 0.5.
                    t = u / (1.0 - 0.5 * Math.Min(1.0, u * ((a - 1.0) / x - 1.0)))
                    x = x - t
                    ' A step past zero is replaced by half the previous x, keeping the iterate
                    ' positive.
                    If (x <= 0.0) Then x = 0.5 * (x + t)
                    ' Without a relative step below 1e-8, the 12th iterate is returned as is.
                    If (Math.Abs(t) < EPS * x) Then
                        Exit For
                    End If
                Next
                invgammp = x
            End If
            Return invgammp
        End Function

    End Class

    ''' <summary>
    ''' Regularized incomplete beta I_x(a,b) and its inverse in x, with a quadrature path when both
    ''' a and b are large.
    ''' </summary>
    Class BetaFunction
        Inherits Gauleg18
        Private Const SWITCH As Integer = 3000
        Private Const EPS As Double = 0.0000003
        Private Const FPMIN As Double = 1.0E-30
        ''' <summary>
        ''' For 0 &lt; x &lt; 1 the local gln holds ln(x^a(1−x)^b/B(a,b)); it is unrelated to
        ''' GammaFunction's field. x = 0 or 1 returns x.
        ''' </summary>
        Function betai(ByVal a As Double, ByVal b As Double, ByVal x As Double) As Double
            Dim gln As Double
            If (a <= 0 Or b <= 0) Then Throw New Exception("Bad a or b in routine betai")
            If (x < 0 Or x > 1) Then Throw New Exception("Bad x in routine betai")
            If (x = 0 Or x = 1) Then
                betai = x
            ElseIf (a > CDbl(SWITCH) And b > CDbl(SWITCH)) Then
                betai = betaiapprox(a, b, x)
            Else
                gln = gammln(a + b) - gammln(a) - gammln(b) + a * Math.Log(x) + b * Math.Log(1.0 - x)
                ' The continued fraction converges fast below (a+1)/(a+b+2); above that point
                ' I_x(a,b) = 1 − I_(1−x)(b,a) is used. Example: a = 2, b = 3 gives 3/7, so x = 0.2
                ' is computed directly and x = 0.6 by reflection.
                If (x < (a + 1) / (a + b + 2)) Then
                    betai = Math.Exp(gln) * betacf(a, b, x) / a
                Else
                    betai = 1 - Math.Exp(gln) * betacf(b, a, 1.0 - x) / b
                End If
            End If
        End Function

        Function betacf(ByVal a As Double, ByVal b As Double, ByVal x As Double) As Double
            Dim m, m2 As Integer
            Dim aa, c, d, del, qab, qam, qap As Double

            qab = a + b
            qap = a + 1
            qam = a - 1
            c = 1
            ' Lentz method as in gcf: betacf is multiplied by d·c at each half-step.
            d = 1 - qab * x / qap
            If (Math.Abs(d) < FPMIN) Then d = FPMIN
            d = 1 / d
            betacf = d
            m = 1
            ' Each m performs one even and one odd step; after 9999 iterations the current product
            ' is returned.
            While (m <= 9999)
                m2 = 2 * m
                aa = m * (b - m) * x / ((qam + m2) * (a + m2))
                d = 1 + aa * d
                If (Math.Abs(d) < FPMIN) Then d = FPMIN
                c = 1 + aa / c
                If (Math.Abs(c) < FPMIN) Then c = FPMIN
                d = 1 / d
                betacf = betacf * d * c
                ' The convergence test uses only the odd step's del.
                aa = -(a + m) * (qab + m) * x / ((a + m2) * (qap + m2))
                d = 1 + aa * d
                If (Math.Abs(d) < FPMIN) Then d = FPMIN
                c = 1 + aa / c
                If (Math.Abs(c) < FPMIN) Then c = FPMIN
                d = 1 / d
                del = d * c
                betacf = betacf * del
                If (Math.Abs(del - 1) <= EPS) Then
                    Exit While
                End If
                m = m + 1
            End While
            Return betacf
        End Function

        ''' <summary>
        ''' Quadrature for large a and b, structured like gammpapprox. The integrand
        ''' t^(a−1)(1−t)^(b−1)/B(a,b) is scaled by its value at mu = a/(a+b) and integrated from x
        ''' toward xu, with sig setting the reach of xu.
        ''' </summary>
        Function betaiapprox(ByVal a As Double, ByVal b As Double, ByVal x As Double) As Double
            Dim j As Integer
            Dim a1 As Double = a - 1
            Dim b1 As Double = b - 1
            Dim mu As Double = a / (a + b)
            Dim lnmu As Double = Math.Log(mu)
            Dim lnmuc As Double = Math.Log(1.0 - mu)
            Dim t, sum, ans, xu, sig As Double
            sig = Math.Sqrt((a * b) / (SQR(a + b) * (a + b + 1.0)))
            If (x > a / (a + b)) Then
                'reflect for faster convergence
                If (x >= 1.0) Then
                    Return 1.0
                End If
                xu = Math.Min(1.0, Math.Max(mu + 10.0 * sig, x + 5.0 * sig))
            Else
                If (x <= 0.0) Then
                    Return 0.0
                End If


                xu = Math.Max(0.0, Math.Min(mu - 10.0 * sig, x - 5.0 * sig))
            End If
            sum = 0
            For j = 0 To ngau - 1
                t = x + (xu - x) * y(j)
                sum = sum + w(j) * Math.Exp(a1 * (Math.Log(t) - lnmu) + _
                   b1 * (Math.Log(1.0 - t) - lnmuc))
            Next
            ' Restores mu^a1(1−mu)^b1/B(a,b); the sign of ans shows which tail was integrated.
            ans = sum * (xu - x) * Math.Exp(a1 * lnmu - gammln(a) + _
               b1 * lnmuc - gammln(b) + gammln(a + b))
            If (ans > 0.0) Then
                Return 1.0 - ans
            Else
                Return -ans
            End If
        End Function

        ''' <summary>
        ''' Inverse of I_x(a,b) in x: p outside (0,1) maps to 0 or 1; otherwise a guess is refined
        ''' by at most 10 Halley steps using betai. The local w is a scalar that hides the inherited
        ''' weight array in this method.
        ''' </summary>
        Function invbetai(ByVal p As Double, ByVal a As Double, _
           ByVal b As Double) As Double

            Dim j As Integer
            Dim a1 As Double = a - 1.0
            Dim b1 As Double = b - 1.0
            Dim EPS As Double = 0.0000003
            Dim gln, pp, t, u, err, x, al, h, w As Double

            If (p <= 0) Then
                Return 0.0
            ElseIf (p >= 1) Then
                Return 1.0
            End If

            'Initial Guess
            If (a >= 1 And b >= 1) Then
                ' For a, b ≥ 1 the guess starts from a normal deviate for tail probability pp, and
                ' al, h and w map it to x = a/(a + b·e^(2w)).
                pp = If(p < 0.5, p, 1.0 - p)
                t = Math.Sqrt(-2.0 * Math.Log(pp))
                x = (2.30753 + t * 0.27061) / (1.0 + t * (0.99229 + t * _
                 0.04481)) - t
                If (p < 0.5) Then x = -x
                al = (SQR(x) - 3.0) / 6.0
                h = 2.0 / (1.0 / (2.0 * a - 1.0) + 1.0 / (2.0 * b - 1.0))
                w = (x * Math.Sqrt(al + h) / h) - (1.0 / (2.0 * b - 1.0) - 1.0 _
                 / (2.0 * a - 1.0)) * (al + (5.0 / 6.0) - 2.0 / (3.0 * h))
                x = a / (a + b * Math.Exp(2.0 * w))
            Else
                ' With a or b below 1, the cdf is modelled as x^a/a near 0 and (1−x)^b/b near 1. t
                ' and u are those pieces at a/(a+b), and comparing p with t/w picks the end to
                ' invert.
                Dim lna = Math.Log(a / (a + b))
                Dim lnb = Math.Log(b / (a + b))
                t = Math.Exp(a * lna) / a
                u = Math.Exp(b * lnb) / b
                w = t + u
                If (p < t / w) Then
                    x = (a * w * p) ^ (1.0 / a)
                Else
                    x = 1.0 - (b * w * (1.0 - p)) ^ (1.0 / b)
                End If
            End If

            'Halley's method
            gln = -gammln(a) - gammln(b) + gammln(a + b)
            For j = 0 To 9
                ' An iterate exactly at 0 or 1 is returned, since the logs below would be
                ' infinite.
                If (x = 0 Or x = 1) Then
                    Return x
                End If
                err = betai(a, b, x) - p
                ' Density at x; gln is the local −ln B(a,b) set just before the loop.
                t = Math.Exp(a1 * Math.Log(x) + b1 * Math.Log(1.0 - x) + gln)
                u = err / t
                ' Halley correction from the log-derivative (a−1)/x − (b−1)/(1−x), capped as in
                ' invgammp.
                t = u / (1.0 - 0.5 * Math.Min(1.0, u * ((a - 1.0) / x - (b - 1.0) _
                 / (1.0 - x))))
                x = x - t
                ' A step past 0 becomes half the previous x.
                If (x <= 0.0) Then
                    x = 0.5 * (x + t)
                End If
                ' A step past 1 becomes the midpoint of the previous x and 1.
                If (x >= 1.0) Then
                    x = 0.5 * (x + t + 1.0)
                End If
                ' j > 0 forces at least two cdf evaluations before the step test can stop the
                ' loop.
                If (Math.Abs(t) < EPS * x And j > 0) Then
                    Exit For
                End If
            Next
            Return x
        End Function
    End Class

    ''' <summary>
    ''' Beta(alph, bet); fac caches ln(1/B(alph, bet)) so each density call needs only two logs and
    ''' an exp.
    ''' </summary>
    Class BetaDist : Inherits BetaFunction
        Private alph, bet, fac As Double
        Public Sub New(ByVal aalph As Double, ByVal bbet As Double)
            alph = aalph
            bet = bbet
            If (alph <= 0 Or bet <= 0) Then Throw New Exception("bad alph," & _
             "bet in BetaDist")
            fac = gammln(alph + bet) - gammln(alph) - gammln(bet)
        End Sub

        Public Function p(ByVal x As Double) As Double

            'Returns probability density.
            If (x <= 0.0 Or x >= 1.0) Then Throw New Exception("bad x in BetaDist")
            Return Math.Exp((alph - 1.0) * Math.Log(x) + (bet - 1.0) * _
               Math.Log(1.0 - x) + fac)
        End Function

        Public Function cdf(ByVal x As Double) As Double

            'Returns cdf.
            If (x < 0.0 Or x > 1.0) Then Throw New Exception("bad x in BetaDist")
            Return betai(alph, bet, x)
        End Function

        Public Function invcdf(ByVal p As Double) As Double

            'Returns the inverse of cdf.
            If (p < 0.0 Or p > 1.0) Then Throw New Exception("bad p in BetaDist")
            Return invbetai(p, alph, bet)
        End Function
    End Class

    ''' <summary>
    ''' Student t with nu degrees of freedom, location mu and scale sig, expressed through the
    ''' incomplete beta with parameters nu/2 and 1/2.
    ''' </summary>
    Class StudenttDist : Inherits BetaFunction
        Private nu, mu, sig, np, fac As Double

        Public Sub New(ByVal nnu As Double, Optional ByVal mmu As Double = _
         0.0, Optional ByVal ssig As Double = 1.0)
            nu = nnu
            mu = mmu
            sig = ssig
            If (sig <= 0 Or nu <= 0) Then Throw New Exception("bad sig,nu in Studentdist")
            np = 0.5 * (nu + 1.0)
            ' The remaining factor sqrt(π·nu)·sig is divided out in p.
            fac = gammln(np) - gammln(0.5 * nu)
        End Sub
        Public Function p(ByVal t As Double) As Double

            'Returns probability density.
            Dim ff As Double = SQR((t - mu) / sig)
            Return Math.Exp(-np * Math.Log(1.0 + ff / nu) + fac) _
             / (Math.Sqrt(Math.PI * nu) * sig)
        End Function

        Public Function cdf(ByVal t As Double) As Double

            'Returns cdf.
            Dim ans As Double
            ' ans is one tail's probability beyond the distance of t from mu. Example: t = mu
            ' gives argument 1, betai = 1, ans = 0.5, and the result 0.5.
            ans = 0.5 * betai(0.5 * nu, 0.5, nu / (nu + SQR((t - mu) / sig)))
            ' IIf evaluates both arguments and returns Object, which is converted back to Double.
            Return IIf((t >= mu), 1.0 - ans, ans)
        End Function

        Public Function invcdf(ByVal p As Double) As Double

            'Returns inverse of cdf.

            If (p <= 0.0 Or p >= 1.0) Then Throw New Exception("bad p in Studentdist")
            Dim x As Double
            ' The smaller tail is doubled into a two-sided probability and inverted with invbetai.
            ' It is then turned into a distance from mu by sig·sqrt(nu(1−x)/x), signed by the half
            ' that p lies in.
            x = invbetai(2.0 * Math.Min(p, 1.0 - p), 0.5 * nu, 0.5)
            x = sig * Math.Sqrt(nu * (1.0 - x) / x)
            Return IIf(p >= 0.5, mu + x, mu - x)
        End Function

        Public Function aa(ByVal t As Double) As Double

            'Returns a, where P = 1 − a/2 gives the two-tailed p-value for a
            't-statistic t as a small value.
            If (t < 0.0) Then Throw New Exception("bad t in Studentdist")
            ' t = 0 gives betai at argument 1, so 0 is returned.
            Return 1.0 - betai(0.5 * nu, 0.5, nu / (nu + SQR(t)))
        End Function

        Public Function invaa(ByVal p As Double) As Double

            'Returns t, given p.
            If (p < 0.0 Or p >= 1.0) Then Throw New Exception("bad p in Studentdist")
            Dim x As Double
            ' x solves I_x(nu/2, 1/2) = 1 − p and is mapped back to t ≥ 0; p = 0 gives x = 1 and t
            ' = 0.
            x = invbetai(1.0 - p, 0.5 * nu, 0.5)
            Return Math.Sqrt(nu * (1.0 - x) / x)
        End Function
    End Class

    ''' <summary>
    ''' Poisson(lam); cdf(n) here is P(X &lt; n), the probability of fewer than n events.
    ''' </summary>
    Class PoissonDist : Inherits GammaFunction
        Dim lam As Double

        Public Sub New(ByVal llam As Double)
            lam = llam
            If (lam <= 0) Then Throw New Exception("bad lam in Poissondist")
        End Sub
        Public Function p(ByVal n As Integer) As Double

            'Returns probability density.
            If (n < 0) Then Throw New Exception("bad n in Poissondist")
            ' e^(−lam)·lam^n/n! in logs, with n! from gammln(n+1).
            Return Math.Exp(-lam + n * Math.Log(lam) - gammln(n + 1.0))
        End Function
        Public Function cdf(ByVal n As Integer) As Double

            'Returns cdf.
            If (n < 0) Then Throw New Exception("bad n in Poissondist")
            If (n = 0) Then
                Return 0
            Else
                ' Q(n, lam) is the probability of at most n−1 events; n = 0 is handled above
                ' because gammq rejects a = 0.
                Return gammq(CDbl(n), lam)
            End If
        End Function
        Public Function invcdf(ByVal p As Double) As Integer
            'Returns the inverse of cdf.
            Dim jm, jh, j, dj, ac As Integer
            dj = 1
            If (p <= 0.0 Or p >= 1.0) Then Throw New Exception("bad p in Poissondist")
            ' e^(−lam) equals cdf(1), so a smaller p means 0 without searching.
            If (p < Math.Exp(-lam)) Then
                invcdf = 0
            Else
                ' Bracket search starts at max(sqrt(lam), 5); dj doubles on each move, so the
                ' number of cdf calls grows only logarithmically with the distance.
                j = Int(Math.Max(Math.Sqrt(lam), 5.0))
                If (p < cdf(j)) Then
                    'decrease until cdf(j) <= p
                    Do
                        ' Stepping down clamps at 0, where cdf is 0, so this loop ends for any p >
                        ' 0.
                        j = Math.Max(j - dj, 0)
                        dj = dj * 2
                    Loop Until (p >= cdf(j))
                    jm = j
                    ' dj has doubled past the last step, so dj/2 is that step and jh lands where
                    ' cdf exceeded p.
                    jh = j + dj / 2
                Else
                    'increase until p <= cdf(j)
                    Do
                        j = j + dj
                        dj = dj * 2
                    Loop Until (p <= cdf(j))
                    jh = j
                    jm = j - dj / 2
                End If
                ' Bisection keeps jm below p's crossing and jh at or above it. ac is a Double
                ' midpoint rounded to Integer, which stays strictly inside while jh − jm > 1.
                While (jh - jm > 1)
                    ac = (jm + jh) / 2
                    If (p < cdf(ac)) Then
                        jh = ac
                    Else
                        jm = ac
                    End If
                End While
                ' Example: lam = 4, p = 0.5 starts at j = 5 with cdf ≈ 0.629 > p and steps to j =
                ' 4 with cdf ≈ 0.433. That gives jm = 4 and jh = 5, so 4 is returned.
                invcdf = jm
            End If
        End Function
    End Class

    ''' <summary>
    ''' Binomial(n, pe); cdf(k) is P(X &lt; k), and invcdf searches integers as PoissonDist does.
    ''' </summary>
    Class BinomialDist : Inherits BetaFunction
        Private n As Integer
        Private pe, fac As Double

        Public Sub New(ByVal nn As Integer, ByVal ppe As Double)
            n = nn
            pe = ppe
            If (n <= 0 Or pe <= 0.0 Or pe >= 1.0) Then Throw New _
                Exception("bad args in Binomialdist")
            ' ln n! is cached, so each p call needs only two more gammln calls.
            fac = gammln(n + 1.0)
        End Sub

        Public Function p(ByVal k As Integer) As Double

            'Returns the probability density.
            If (k < 0) Then Throw New Exception("bad k in Binomialdist")
            If (k > n) Then
                p = 0
            Else
                p = Math.Exp(k * Math.Log(pe) + (n - k) _
                 * Math.Log(1.0 - pe) + fac - gammln(k + 1.0) - gammln(n - k + 1.0))
            End If
        End Function
        Public Function cdf(ByVal k As Integer) As Double

            'Returns cdf.
            If (k < 0) Then Throw New Exception("bad k in Binomialdist")
            If (k = 0) Then
                Return 0
            ElseIf (k > n) Then
                Return 1
            Else
                ' I_pe(k, n−k+1) is the probability of at least k successes, so its complement
                ' counts fewer than k.
                Return 1.0 - betai(CDbl(k), n - k + 1.0, pe)
            End If
        End Function
        Public Function invcdf(ByVal p As Double) As Integer

            'Returns the inverse of cdf.
            Dim jm, jh, j, dj, ac As Integer
            dj = 1
            If (p <= 0.0 Or p >= 1.0) Then Throw New Exception("bad p in Binomialdist")
            'Find the first j such that cumulative(j) >= p.
            j = Math.Max(CDbl(0), _
             Math.Min(CDbl(n), Int(n * pe)))
            If (p < cdf(j)) Then
                Do
                    j = Math.Max(j - dj, 0)
                    dj = dj * 2
                Loop Until (p >= cdf(j))
                jm = j
                jh = j + dj / 2
            Else
                Do
                    ' Upward steps cap at n+1, where cdf is 1, so the loop ends for any p < 1.
                    j = Math.Min(j + dj, n + 1)
                    dj = dj * 2
                Loop Until (p <= cdf(j))
                jh = j
                jm = j - dj / 2
            End If
            'Bisect
            While (jh - jm > 1)
                ac = (jm + jh) / 2
                If (p < cdf(ac)) Then
                    jh = ac
                Else
                    jm = ac
                End If
            End While
            invcdf = jm
        End Function

    End Class

    ''' <summary>
    ''' Chi-square with nu degrees of freedom, reduced to the incomplete gamma with a = nu/2 and
    ''' argument x2/2.
    ''' </summary>
    Class ChisqDist : Inherits GammaFunction
        Private nu, fac As Double

        Public Sub New(ByVal nnu As Double)
            nu = nnu
            If (nu <= 0) Then Throw New Exception("bad nu in Chisqdist")
            ' fac is the log normalizer, a constant multiple of nu/2 plus ln Γ(nu/2), subtracted
            ' in p.
            fac = 0.6931471805599453 * (0.5 * nu) + gammln(0.5 * nu)
        End Sub

        Public Function p(ByVal x2 As Double) As Double

            'Returns probability density.
            If (x2 <= 0.0) Then Throw New Exception("bad x2 in Chisqdist")
            Return Math.Exp(-0.5 * (x2 - (nu - 2.0) _
             * Math.Log(x2)) - fac)
        End Function


        Public Function cdf(ByVal x2 As Double) As Double

            'Returns cdf.
            If (x2 < 0.0) Then Throw New Exception("bad x2 in Chisqdist")
            Return gammp(0.5 * nu, 0.5 * x2)
        End Function

        Public Function invcdf(ByVal p As Double) As Double

            'Returns the inverse of cdf.
            If (p < 0.0 Or p >= 1.0) Then Throw New Exception("bad p in Chisqdist")
            ' x2/2 is gamma with shape nu/2, so the gamma quantile is doubled; p = 0 gives 0
            ' through invgammp.
            Return 2.0 * invgammp(p, 0.5 * nu)
        End Function
    End Class

    ''' <summary>
    ''' F distribution with nu1 and nu2 degrees of freedom, mapped to the incomplete beta through x
    ''' = nu1·f/(nu2 + nu1·f).
    ''' </summary>
    Class FDist : Inherits BetaFunction
        Private nu1, nu2, fac As Double

        Public Sub New(ByVal nnu1 As Double, ByVal nnu2 As Double)
            nu1 = nnu1
            nu2 = nnu2
            If (nu1 <= 0 Or nu2 <= 0) Then Throw New Exception("bad" & _
             " nu1,nu2 in Fdist")
            ' fac collects every log term that does not depend on f.
            fac = 0.5 * (nu1 * Math.Log(nu1) + nu2 * Math.Log(nu2)) _
                 + gammln(0.5 * (nu1 + nu2)) - _
             gammln(0.5 * nu1) - gammln(0.5 * nu2)
        End Sub

        Public Function p(ByVal f As Double) As Double

            'Returns probability density.
            If (f <= 0.0) Then Throw New Exception("bad f in Fdist")
            Return Math.Exp((0.5 * nu1 - 1.0) * Math.Log(f) _
             - 0.5 * (nu1 + nu2) * Math.Log(nu2 + nu1 * f) + fac)
        End Function
        Public Function cdf(ByVal f As Double) As Double

            'Returns cdf.
            If (f < 0.0) Then Throw New Exception("bad f in Fdist")
            Return betai(0.5 * nu1, 0.5 * nu2, _
               nu1 * f / (nu2 + nu1 * f))
        End Function
        Public Function invcdf(ByVal p As Double) As Double

            'Returns inverse of cdf.
            Dim x As Double
            If (p <= 0.0 Or p >= 1.0) Then Throw New Exception("bad p in Fdist")
            x = invbetai(p, 0.5 * nu1, 0.5 * nu2)
            ' Inverts cdf's map: x = nu1·f/(nu2 + nu1·f) gives f = nu2·x/(nu1(1 − x)).
            Return nu2 * x / (nu1 * (1.0 - x))
        End Function
    End Class

    ''' <summary>
    ''' erf and erfc from a 28-coefficient Chebyshev fit evaluated only for z ≥ 0. Negative
    ''' arguments use symmetry, and inverfc refines a rational guess with erfc.
    ''' </summary>
    Class ErfFunction
        Private Const ncof As Integer = 28
        ''' <summary>
        ''' cof(0) enters only the final combination in erfccheb; cof(1) … cof(27) feed the
        ''' recurrence.
        ''' </summary>
        Public cof() As Double = {-1.3026537197817094, 6.4196979235649026e-1, _
         1.9476473204185836e-2, -9.561514786808631e-3, -9.46595344482036e-4, _
         3.66839497852761e-4, 4.2523324806907e-5, -2.0278578112534e-5, _
         -1.624290004647e-6, 1.30365583558e-6, 1.5626441722e-8, _
         -8.5238095915e-8, 6.529054439e-9, 5.059343495e-9, -9.91364156e-10, _
         -2.27365122e-10, 9.6467911e-11, 2.394038e-12, -6.886027e-12, _
         8.94487e-13, 3.13092e-13, -1.12708e-13, 3.81e-16, 7.106e-15, _
         -1.523e-15, -9.4e-17, 1.21e-16, -2.8e-17}
        Function erf(ByVal x As Double) As Double
            If (x >= 0) Then
                Return 1.0 - erfccheb(x)
            Else
                ' erf(x) = −erf(−x) = erfc(−x) − 1 for x < 0.
                Return erfccheb(-x) - 1.0
            End If
        End Function
        Function erfc(ByVal x As Double) As Double
            If (x >= 0) Then
                Return erfccheb(x)
            Else
                ' erfc(x) = 2 − erfc(−x), so the fit is evaluated only at nonnegative arguments.
                Return 2.0 - erfccheb(-x)
            End If
        End Function
        Private Function erfccheb(ByVal z As Double) As Double
            Dim j As Integer
            Dim t, ty, tmp, d, dd As Double
            d = 0
            dd = 0
            If (z < 0) Then
                Throw New Exception("erfccheb requires nonnegative argument")
            End If
            ' t = 2/(2+z) maps [0, ∞) onto (0, 1], and ty = 4t − 2 maps that onto (−2, 2].
            t = 2.0 / (2.0 + z)
            ty = 4.0 * t - 2.0
            ' Clenshaw recurrence from the highest coefficient down; d and dd hold the last two
            ' partial sums.
            For j = ncof - 1 To 1 Step -1
                tmp = d
                d = ty * d - dd + cof(j)
                dd = tmp
            Next j
            ' The Chebyshev sum models ln(erfc(z)/t) + z², so exponentiating and multiplying by t
            ' yields erfc(z).
            Return t * Math.Exp(-z * z + 0.5 * (cof(0) + ty * d) - dd)
        End Function
        Function inverfc(ByVal p As Double) As Double
            Dim x, err, t, pp As Double
            Dim j As Integer
            ' Outside (0, 2) the result is clipped to ±100 instead of raising.
            If (p >= 2.0) Then
                Return -100.0
            End If
            If (p <= 0) Then
                Return 100.0
            End If
            ' p above 1 is folded to 2 − p; the sign is restored on return, since erfc(−x) = 2 −
            ' erfc(x).
            pp = IIf(p < 1.0, p, 2.0 - p)
            t = Math.Sqrt(-2.0 * Math.Log(pp / 2.0))
            x = -0.70711 * ((2.30753 + t * 0.27061) / (1.0 + t * (0.99229 + t _
             * 0.04481)) - t)
            ' Two Halley steps on erfc(x) − pp: a Newton step through erfc's Gaussian-shaped
            ' derivative, with −x·err as the second-order term.
            For j = 0 To 1
                err = erfc(x) - pp
                x = x + err / (1.12837916709551257 * Math.Exp(-SQR(x)) - x * err)
            Next j
            Return IIf(p < 1.0, x, -x)
        End Function
        Function inverf(ByVal p As Double) As Double
            ' erf(x) = 1 − erfc(x), so inverting erfc at 1 − p inverts erf.
            Return inverfc(1.0 - p)
        End Function
    End Class

    ''' <summary>
    ''' Normal(mu, sig) through erfc and inverfc.
    ''' </summary>
    Class Normaldist : Inherits ErfFunction
        Private mu, sig As Double

        Public Sub New(Optional ByVal mmu As Double = 0.0, _
         Optional ByVal ssig As Double = 1.0)
            mu = mmu
            sig = ssig
            If (sig <= 0) Then Throw New Exception("bad sig in Normaldist")
        End Sub
        Public Function p(ByVal x As Double) As Double
            'Returns probability density.

            Return 0.3989422804014327 / sig * Math.Exp(-0.5 * _
             SQR((x - mu) / sig))
        End Function
        ''' <summary>
        ''' x = mu gives 0.5·erfc(0) = 0.5.
        ''' </summary>
        Public Function cdf(ByVal x As Double) As Double

            'Returns cdf.
            Return 0.5 * erfc(-0.7071067811865476 * (x - mu) / sig)
        End Function
        Public Function invcdf(ByVal p As Double) As Double
            'Returns the inverse of cdf.
            If (p <= 0.0 Or p >= 1.0) Then Throw New Exception("bad p in Normaldist")
            ' p < 0.5 makes inverfc(2p) positive, so the result falls below mu; p = 0.5 gives a
            ' result near mu.
            Return -1.4142135623730951 * sig * inverfc(2.0 * p) + mu
        End Function

    End Class

    ''' <summary>
    ''' ln x is Normal(mu, sig), so the normal formulas are reused on ln x, with the 1/x factor in
    ''' p.
    ''' </summary>
    Class LogNormalDist : Inherits ErfFunction
        Private mu, sig As Double
        Public Sub New(Optional ByVal mmu As Double = 0.0, _
         Optional ByVal ssig As Double = 1.0)
            mu = mmu
            sig = ssig
            If (sig <= 0) Then Throw New Exception("bad sig in Lognormaldist")
        End Sub
        Public Function p(ByVal x As Double) As Double
            'Returns probability density.
            If (x < 0.0) Then Throw New Exception("bad x in Lognormaldist")
            ' x = 0 returns density 0 instead of evaluating ln 0.
            If (x = 0) Then
                Return 0.0
            Else
                Return 0.3989422804014327 / (sig * x) * Math.Exp(-0.5 _
                    * SQR((Math.Log(x) - mu) / sig))
            End If
        End Function

        Public Function cdf(ByVal x As Double) As Double

            'Returns cdf.
            If (x < 0.0) Then Throw New Exception("bad x in Lognormaldist")
            If (x = 0) Then
                Return 0
            Else
                Return 0.5 * erfc(-0.7071067811865476 * (Math.Log(x) - mu) / sig)
            End If
        End Function

        Public Function invcdf(ByVal p As Double) As Double

            'Returns the inverse of cdf.
            If (p <= 0.0 Or p >= 1.0) Then Throw New Exception("bad p in Lognormaldist")
            ' The normal quantile on the log scale is exponentiated, so the result is positive.
            Return Math.Exp(-1.4142135623730951 * sig * inverfc(2.0 * p) _
                 + mu)
        End Function
    End Class

    ''' <summary>
    ''' Kolmogorov–Smirnov probability and its complement, each from a short series chosen by
    ''' whether z is below 1.18.
    ''' </summary>
    Class KSDist
        Public Function pks(ByVal z As Double) As Double

            'Returns the Kolmogorov–Smirnov probability function.
            Dim zz As Double

            If (z < 0) Then Throw New Exception("bad z in KSdist")
            If (z = 0) Then
                Return 0
            ElseIf (z < 1.18) Then
                ' Below 1.18 a series in zz converges fastest, and only the terms with exponents
                ' 1, 9, 25 and 49 are kept.
                zz = Math.Exp(-1.2337005501361697 / SQR(z))
                Return 2.256758334191025 * Math.Sqrt(-Math.Log(zz)) _
                   * (zz + zz ^ 9 + zz ^ 25 + zz ^ 49)
            Else
                zz = Math.Exp(-2.0 * SQR(z))
                ' Above 1.18 the alternating series in e^(−2z²) needs only three terms.
                Return 1.0 - 2.0 * (zz - zz ^ 4 + zz ^ 9)
            End If
        End Function
        Public Function qks(ByVal z As Double) As Double
            'Returns the complementary Kolmogorov–Smirnov probability function.
            Dim a2, zz As Double
            If (z < 0) Then Throw New Exception("bad z in KSdist")
            If (z = 0) Then
                Return 1.0
            ElseIf (z < 1.18) Then
                ' For small z the complement comes by subtraction; for large z the series below
                ' gives Q directly, keeping precision when Q is tiny.
                Return 1.0 - pks(z)
            Else
                a2 = -2.0 * SQR(z)
                zz = Math.Exp(a2)
                Return 2.0 * (zz - zz ^ 4 + zz ^ 9)
            End If
        End Function
    End Class

End Module
