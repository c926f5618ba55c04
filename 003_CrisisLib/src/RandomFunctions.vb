Namespace ERN.RandomFunctions
    ''' <summary>
    ''' Normal: X ~ N(Central, Dispersion). LogNormal: ln X ~ N(ln Central, Dispersion), so Central
    ''' is the median. Station is a label the AME writers carry; as a variable it acts as Normal.
    ''' </summary>
    Public Enum TipoDistribucion
        Normal
        Station
        LogNormal
    End Enum
    ''' <summary>
    ''' A normal or lognormal random variable, optionally truncated to [Xmin, Xmax] (Truncada) and
    ''' then renormalised over that range.
    ''' </summary>
    Public Class VariableAleatoria
        Public Central As Double
        Public Dispersion As Double
        Public Xmin As Double
        Public Xmax As Double
        Public Truncada As Boolean
        Public Tipo As TipoDistribucion
        Public Sub New(ByVal tipo As TipoDistribucion)
            Me.Tipo = tipo
        End Sub
        ''' <summary>
        ''' Standardised value of x: (x - Central) / Dispersion, or (ln x - ln Central) / Dispersion
        ''' for the lognormal (minus infinity for x &lt;= 0).
        ''' </summary>
        Private Function Estandar(ByVal x As Double) As Double
            Dim d As Double
            If Tipo = TipoDistribucion.LogNormal Then
                If x <= 0 Then Return Double.NegativeInfinity
                d = System.Math.Log(x) - System.Math.Log(Central)
            Else
                d = x - Central
            End If
            If Dispersion > 0 Then Return d / Dispersion
            ' No dispersion: all the probability sits at Central.
            If d < 0 Then Return Double.NegativeInfinity
            Return Double.PositiveInfinity
        End Function
        Private Function DeEstandar(ByVal z As Double) As Double
            If Tipo = TipoDistribucion.LogNormal Then Return Central * System.Math.Exp(z * Dispersion)
            Return Central + z * Dispersion
        End Function
        ''' <summary>
        ''' P(X > x).
        ''' </summary>
        Public Function ProbEx(ByVal x As Double) As Double
            ' The upper tail is taken as FNorAc(-z), which keeps small probabilities accurate.
            Dim q As Double = FNorAc(-Estandar(x))
            If Not Truncada Then Return q
            If x < Xmin Then Return 1.0
            If x >= Xmax Then Return 0.0
            Dim qMin As Double = FNorAc(-Estandar(Xmin))
            Dim qMax As Double = FNorAc(-Estandar(Xmax))
            If qMin <= qMax Then Return 0.0
            Return (q - qMax) / (qMin - qMax)
        End Function
        ''' <summary>
        ''' The value x with P(X &lt;= x) = p.
        ''' </summary>
        Public Function InverseCDF(ByVal p As Double) As Double
            If Truncada Then
                Dim fMin As Double = FNorAc(Estandar(Xmin))
                Dim fMax As Double = FNorAc(Estandar(Xmax))
                p = fMin + p * (fMax - fMin)
            End If
            Return DeEstandar(FNorInv(p))
        End Function
        ''' <summary>
        ''' Standard normal CDF, Phi(z) (Hart's double-precision rational approximation).
        ''' </summary>
        Public Shared Function FNorAc(ByVal z As Double) As Double
            Dim a As Double = System.Math.Abs(z)
            Dim c As Double
            If Double.IsNaN(z) Then Return Double.NaN
            If a > 37 Then
                c = 0
            Else
                Dim e As Double = System.Math.Exp(-a * a / 2)
                If a < 7.07106781186547 Then
                    Dim num As Double = 0.0352624965998911 * a + 0.700383064443688
                    num = num * a + 6.37396220353165
                    num = num * a + 33.912866078383
                    num = num * a + 112.079291497871
                    num = num * a + 221.213596169931
                    num = num * a + 220.206867912376
                    Dim den As Double = 0.0883883476483184 * a + 1.75566716318264
                    den = den * a + 16.064177579207
                    den = den * a + 86.7807322029461
                    den = den * a + 296.564248779674
                    den = den * a + 637.333633378831
                    den = den * a + 793.826512519948
                    den = den * a + 440.413735824752
                    c = e * num / den
                Else
                    Dim f As Double = a + 0.65
                    f = a + 4 / f
                    f = a + 3 / f
                    f = a + 2 / f
                    f = a + 1 / f
                    c = e / f / 2.506628274631
                End If
            End If
            If z > 0 Then Return 1 - c
            Return c
        End Function
        ''' <summary>
        ''' Inverse of the standard normal CDF (Acklam's rational approximation refined by one
        ''' Halley step); minus/plus infinity for p &lt;= 0 / p &gt;= 1.
        ''' </summary>
        Public Shared Function FNorInv(ByVal p As Double) As Double
            If p <= 0 Then Return Double.NegativeInfinity
            If p >= 1 Then Return Double.PositiveInfinity
            Const pBajo As Double = 0.02425
            Dim q, r, x As Double
            If p < pBajo Or p > 1 - pBajo Then
                q = System.Math.Sqrt(-2 * System.Math.Log(System.Math.Min(p, 1 - p)))
                x = (((((-0.007784894002430293 * q - 0.3223964580411365) * q - 2.400758277161838) * q - 2.549732539343734) * q + 4.374664141464968) * q + 2.938163982698783) /
                    ((((0.007784695709041462 * q + 0.3224671290700398) * q + 2.445134137142996) * q + 3.754408661907416) * q + 1)
                If p > 0.5 Then x = -x
            Else
                q = p - 0.5
                r = q * q
                x = (((((-39.69683028665376 * r + 220.9460984245205) * r - 275.9285104469687) * r + 138.357751867269) * r - 30.66479806614716) * r + 2.506628277459239) * q /
                    (((((-54.47609879822406 * r + 161.5858368580409) * r - 155.6989798598866) * r + 66.80131188771972) * r - 13.28068155288572) * r + 1)
            End If
            Dim u As Double = (FNorAc(x) - p) * System.Math.Sqrt(2 * System.Math.PI) * System.Math.Exp(x * x / 2)
            Return x - u / (1 + x * u / 2)
        End Function
    End Class
End Namespace
