Namespace Global.Crisis.Math
    Public Module Math
        ''' <summary>
        ''' Density at M of the truncated exponential (Gutenberg-Richter) magnitude distribution
        ''' between M0 and Mu: beta exp(-beta (M - M0)) / (1 - exp(-beta (Mu - M0))).
        ''' </summary>
        Public Function PM(ByVal M As Double, ByVal M0 As Double, ByVal beta As Double, ByVal Mu As Double) As Double
            ' beta = 0 is the uniform limit.
            If beta = 0 Then Return 1 / (Mu - M0)
            Return beta * System.Math.Exp(-beta * (M - M0)) / (1 - System.Math.Exp(-beta * (Mu - M0)))
        End Function
        ''' <summary>
        ''' Simpson's 1/3 rule over f(1..n) with step h. For an even n the last interval is
        ''' integrated on the parabola through the last three points.
        ''' </summary>
        Public Function SimpsonTercioVector(ByVal f() As Double, ByVal n As Integer, ByVal h As Double) As Double
            Return Acumulada(Function(i) f(i), n, n - 1) * h
        End Function
        ''' <summary>
        ''' SimpsonTercioVector over the column col of f, f(1..n, col).
        ''' </summary>
        Public Function SimpsonTercioMatriz(ByVal f(,) As Double, ByVal col As Integer, ByVal n As Integer, ByVal h As Double) As Double
            Return Acumulada(Function(i) f(i, col), n, n - 1) * h
        End Function
        ''' <summary>
        ''' Integral between Minf and Msup of the function sampled as f(1..n) at M0 + (j - 1) dm,
        ''' taking it as 0 outside the grid. It integrates the same parabolas as Simpson's rule, so
        ''' the bins add up to SimpsonTercioVector; a bin can come out slightly negative where a
        ''' parabola dips below 0.
        ''' </summary>
        Public Function CalContriV(ByVal Minf As Double, ByVal Msup As Double, ByVal f() As Double, ByVal M0 As Double, ByVal dm As Double, ByVal n As Integer) As Double
            Dim g As Func(Of Integer, Double) = Function(i) f(i)
            Return (Acumulada(g, n, (Msup - M0) / dm) - Acumulada(g, n, (Minf - M0) / dm)) * dm
        End Function
        ' Integral (in steps) of the samples g(1..n) from the first node to u steps beyond it (u
        ' clamped to [0, n - 1]), on parabolas through the nodes 1-3, 3-5, ...; with an even n the
        ' last step uses the parabola through the last three nodes. n = 2 is taken as a straight line.
        Private Function Acumulada(ByVal g As Func(Of Integer, Double), ByVal n As Integer, ByVal u As Double) As Double
            If n < 2 Then Return 0
            u = System.Math.Max(0, System.Math.Min(n - 1, u))
            If n = 2 Then Return g(1) * u + (g(2) - g(1)) * u * u / 2
            Dim paneles As Integer = (n - 1) \ 2
            Dim s As Double = 0
            Dim p As Integer
            If u <= 2 * paneles Then
                p = System.Math.Min(CInt(System.Math.Floor(u / 2)), paneles - 1)
            Else
                p = paneles
            End If
            For k As Integer = 0 To p - 1
                s += Parabola(g(2 * k + 1), g(2 * k + 2), g(2 * k + 3), 2)
            Next
            If p < paneles Then
                s += Parabola(g(2 * p + 1), g(2 * p + 2), g(2 * p + 3), u - 2 * p)
            Else
                ' Even n, beyond the last panel: the part from node n - 1 of the parabola through
                ' the nodes n - 2, n - 1, n.
                s += Parabola(g(n - 2), g(n - 1), g(n), 1 + u - 2 * p) - Parabola(g(n - 2), g(n - 1), g(n), 1)
            End If
            Return s
        End Function
        ' Integral from 0 to t of the parabola through (0, a), (1, b), (2, c).
        Private Function Parabola(ByVal a As Double, ByVal b As Double, ByVal c As Double, ByVal t As Double) As Double
            Return a * t + (-3 * a + 4 * b - c) * t * t / 4 + (a - 2 * b + c) * t * t * t / 6
        End Function
    End Module
End Namespace
