Namespace Crisis.GeneralFunctions
    Public Module Enumerations
        ''' <summary>
        ''' Display name of a distance type.
        ''' </summary>
        Public Function NombreDistancia(ByVal t As TipoDistancia) As String
            Select Case t
                Case TipoDistancia.ESFERICA
                    Return "Focal distance"
                Case TipoDistancia.EPICENTRAL
                    Return "Epicentral distance"
                Case TipoDistancia.JOYNER_BOORE
                    Return "Joyner-Boore distance"
                Case TipoDistancia.RUPTURA
                    Return "Rupture distance"
                Case Else
                    Return t.ToString()
            End Select
        End Function
        Public Enum TipoProceso
            Poisson = 1
            Caracteristico = 2
        End Enum
        Public Enum TipoSource
            Area = 0
            AREA_SOURCE = 0
            Shape = 0
            Fuente_Sismogenica = 0
            Line = 1
            FAULT_SOURCE = 1
            PolyLine = 1
            Point = 2
            POINT_SOURCE = 2
            Multipoint = 2
        End Enum
        Public Enum TipoSitios
            Malla = 0
            Regular = 0
            Jerarquizado = 1
            UNAPORCELULA = 1
        End Enum
        Public Enum TipoDistancia
            ESFERICA = 0
            EPICENTRAL = 1
            JOYNER_BOORE = 2
            RUPTURA = 3
        End Enum
    End Module
    Public Module Text
        ''' <summary>
        ''' value written with formato (a .NET/VB format, or the named format "scientific"), padded on
        ''' the left to width characters; a longer text is kept whole.
        ''' </summary>
        Public Function NumberRightJustified(ByVal value As Double, ByVal formato As String, ByVal width As Integer) As String
            Return Format(value, formato).PadLeft(width)
        End Function
        ''' <summary>
        ''' The items of al, one per line.
        ''' </summary>
        Public Function ArrayListToString(ByVal al As ArrayList) As String
            Dim s As New System.Text.StringBuilder
            For Each o As Object In al
                If s.Length > 0 Then s.Append(vbCrLf)
                s.Append(CStr(o))
            Next
            Return s.ToString()
        End Function
        ''' <summary>
        ''' The path without its extension (the last "." after the last "\" or "/").
        ''' </summary>
        Public Function QuitaExtension(ByVal archivo As String) As String
            Dim punto As Integer = archivo.LastIndexOf("."c)
            If punto > archivo.LastIndexOfAny(New Char() {"\"c, "/"c}) Then Return archivo.Substring(0, punto)
            Return archivo
        End Function
    End Module
    Public Module Interpolation
        ''' <summary>
        ''' Intensity at which a hazard curve reaches the rate valor. x(1..n) = ln(intensity),
        ''' increasing; y(1..n) = exceedance rates. ln(rate) is interpolated linearly in x (linearly in
        ''' the rate where a rate is 0). flag = 0 interpolated, 1 extrapolated from the two end points
        ''' with positive rates, 2 impossible (result 0). Returns exp of the x found.
        ''' </summary>
        Public Function AInterpola(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByVal valor As Double, ByRef flag As Integer) As Double
            flag = 2
            If valor <= 0 Then Return 0
            For i As Integer = 1 To n - 1
                If (y(i) - valor) * (y(i + 1) - valor) <= 0 And y(i) <> y(i + 1) Then
                    flag = 0
                    Return System.Math.Exp(EnLogY(x(i), y(i), x(i + 1), y(i + 1), valor))
                End If
            Next
            ' Outside the curve: extend the first or the last segment with positive rates.
            Dim ult As Integer = n
            While ult >= 1 AndAlso y(ult) <= 0
                ult -= 1
            End While
            If ult < 2 Then Return 0
            Dim i1 As Integer, i2 As Integer
            If valor > y(1) Then
                i1 = 1 : i2 = 2
            Else
                i1 = ult - 1 : i2 = ult
            End If
            If y(i1) <= 0 Or y(i1) = y(i2) Then Return 0
            flag = 1
            Return System.Math.Exp(EnLogY(x(i1), y(i1), x(i2), y(i2), valor))
        End Function
        ''' <summary>
        ''' Rate of a hazard curve at the intensity valor (the reverse of AInterpola): x(1..n) =
        ''' ln(intensity), increasing; y(1..n) = rates. ln(rate) is interpolated linearly in x
        ''' (linearly in the rate where a rate is 0). flag = 0 interpolated, 1 extrapolated from the
        ''' end segment, 2 impossible (result 0).
        ''' </summary>
        Public Function Acte(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByVal valor As Double, ByRef flag As Integer) As Double
            flag = 2
            If valor <= 0 Or n < 2 Then Return 0
            Dim lx As Double = System.Math.Log(valor)
            Dim i As Integer
            If lx < x(1) Then
                i = 1
                flag = 1
            ElseIf lx > x(n) Then
                i = n - 1
                flag = 1
            Else
                i = 1
                While i < n - 1 AndAlso lx > x(i + 1)
                    i += 1
                End While
                flag = 0
            End If
            If x(i) = x(i + 1) Then
                flag = 2
                Return 0
            End If
            Dim t As Double = (lx - x(i)) / (x(i + 1) - x(i))
            If y(i) > 0 And y(i + 1) > 0 Then
                Return System.Math.Exp(System.Math.Log(y(i)) + t * (System.Math.Log(y(i + 1)) - System.Math.Log(y(i))))
            End If
            If flag = 1 Then
                ' A segment that reaches a zero rate gives no trend to extend.
                flag = 2
                Return 0
            End If
            Return y(i) + t * (y(i + 1) - y(i))
        End Function
        ' x on the segment (x1, y1)-(x2, y2) where y = v, with ln y linear in x when both y are
        ' positive and y linear in x otherwise.
        Private Function EnLogY(ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal v As Double) As Double
            If y1 > 0 And y2 > 0 Then
                Return x1 + (System.Math.Log(v) - System.Math.Log(y1)) * (x2 - x1) / (System.Math.Log(y2) - System.Math.Log(y1))
            End If
            Return x1 + (v - y1) * (x2 - x1) / (y2 - y1)
        End Function
        ''' <summary>
        ''' x where the curve (x(1..n), y(1..n)) takes the value yv, on the first segment that holds
        ''' it, interpolating on log axes where logX / logY; no extrapolation. valid = 0 when found,
        ''' 1 otherwise.
        ''' </summary>
        Public Function InterpolaSacaX(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByVal yv As Double, ByVal logX As Boolean, ByVal logY As Boolean, ByRef valid As Short) As Double
            Return Segmento(y, x, n, yv, logY, logX, valid)
        End Function
        ''' <summary>
        ''' y of the curve (x(1..n), y(1..n)) at xv, on the first segment that holds it,
        ''' interpolating on log axes where logX / logY; no extrapolation. valid = 0 when found,
        ''' 1 otherwise.
        ''' </summary>
        Public Function InterpolaSacaY(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByVal xv As Double, ByVal logX As Boolean, ByVal logY As Boolean, ByRef valid As Short) As Double
            Return Segmento(x, y, n, xv, logX, logY, valid)
        End Function
        ' Value of b where a = v on the first segment of (a, b) that holds v.
        Private Function Segmento(ByVal a() As Double, ByVal b() As Double, ByVal n As Integer, ByVal v As Double, ByVal logA As Boolean, ByVal logB As Boolean, ByRef valid As Short) As Double
            valid = 1
            If logA And v <= 0 Then Return 0
            Dim av As Double = If(logA, System.Math.Log(v), v)
            For i As Integer = 1 To n - 1
                If logA And (a(i) <= 0 Or a(i + 1) <= 0) Then Continue For
                If logB And (b(i) <= 0 Or b(i + 1) <= 0) Then Continue For
                Dim a1 As Double = If(logA, System.Math.Log(a(i)), a(i))
                Dim a2 As Double = If(logA, System.Math.Log(a(i + 1)), a(i + 1))
                If (a1 - av) * (a2 - av) > 0 Or a1 = a2 Then Continue For
                Dim b1 As Double = If(logB, System.Math.Log(b(i)), b(i))
                Dim b2 As Double = If(logB, System.Math.Log(b(i + 1)), b(i + 1))
                Dim r As Double = b1 + (av - a1) * (b2 - b1) / (a2 - a1)
                valid = 0
                Return If(logB, System.Math.Exp(r), r)
            Next
            Return 0
        End Function
    End Module
End Namespace
