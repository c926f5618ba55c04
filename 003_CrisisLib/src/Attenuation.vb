Namespace Crisis.Attenuation.Attenuation
    ''' <summary>
    ''' One attenuation model: a user table (TipoBuiltIn = 0, NombreModelo = path of the .atn file)
    ''' or a built-in model MODBI(TipoBuiltIn) with its Parametros. LeeTablaAtenuacion prepares the
    ''' per-period members Sla, CoefH and WAmax for the spectral ordinates Ospec(1..), and Calaca
    ''' gives the lognormal intensity for a period, magnitude, distance and depth.
    ''' </summary>
    Public Class ModeloAtenuacion
        Public Shared NUM_MODBI As Integer = 4
        Public Shared MODBI() As ModeloBuiltIn = {Nothing, New ModeloBuiltIn, New ModeloBuiltIn, New ModeloBuiltIn, New ModeloBuiltIn}
        Public Shared Max_No_Mag As Integer = 50
        Public Shared Max_No_R As Integer = 100
        Public NombreModelo As String
        Public TipoBuiltIn As Integer
        Public TipoDis As TipoDistancia
        Public NMag As Integer
        Public Minf As Double
        Public DMag As Double
        Public NRaD As Integer
        Public Rinf As Double
        Public DRad As Double
        Public Parametros() As Double
        Public CoefUnidades As Double
        Public NumPeriodos As Integer
        Public Sla() As Sigmas
        Public CoefH() As Double
        Public WAmax() As Double
        Public WAmaxBI As Double

        ' The periods of the user table as read from the file (1..NTab): period, ln of the median
        ' (magnitude 1..NMag, distance 1..NRaD), sigmas (0 = Sigma0, 1..NMag), depth coefficient
        ' and truncation.
        Private NTab As Integer
        Private TabT() As Double
        Private TabLn()(,) As Double
        Private TabSig()() As Double
        Private TabH() As Double
        Private TabW() As Double

        ''' <summary>
        ''' Empties the model: a user model with no table, unit coefficient 1, no truncation. The
        ''' arguments size the per-period arrays (a periods, b magnitudes, c distances).
        ''' </summary>
        Public Sub Initialize(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer)
            NombreModelo = ""
            TipoBuiltIn = 0
            TipoDis = TipoDistancia.ESFERICA
            ReDim Parametros(4)
            CoefUnidades = 1
            WAmaxBI = 0
            NumPeriodos = a
            NMag = b
            NRaD = c
            Minf = 0 : DMag = 0 : Rinf = 0 : DRad = 0
            ReDim Sla(a), CoefH(a), WAmax(a)
            For i As Integer = 0 To a
                Sla(i) = New Sigmas
                ReDim Sla(i).Valor(b)
            Next
            NTab = 0
        End Sub

        Public Sub New()
            Initialize(0, 0, 0)
        End Sub

        '------------------------------------------------------------------------------------------
        ' Layout of an .atn user table (plain text; numbers separated by commas or blanks, "."
        ' decimals; lines that are empty or start with ' are skipped):
        '   line 1          title (free text, not used)
        '   line 2          NMag, Minf, DMag    magnitudes Minf + (i-1)*DMag, i = 1..NMag
        '   line 3          NRaD, Rinf, DRad    distances exp(Rinf + (j-1)*DRad) km, j = 1..NRaD
        '                                       (Rinf and DRad are natural logs of distance)
        '   line 4          NPer, TipoDis       number of periods in the file; distance type
        '                                       (0 spherical, 1 epicentral, 2 Joyner-Boore, 3 rupture)
        '   then, for each period, in increasing order of T (the first may be 0, for PGA):
        '     T, Sigma0, CoefH, WAmax           period (s); sigma of ln intensity (negative: one
        '                                       sigma per magnitude follows); depth coefficient;
        '                                       truncation (0 none, > 0 absolute value in the
        '                                       table's units, < 0 number of sigmas)
        '     [NMag sigmas]                     only when Sigma0 < 0, one line
        '     NMag lines of NRaD values         median intensity (> 0, in the user's units) for
        '                                       magnitude i (line) and distance j (column)
        ' The median at depth H is the table's value times exp(CoefH*H).
        '------------------------------------------------------------------------------------------
        ''' <summary>
        ''' Reads the table of a user model, or sets up a built-in one, and fills NumPeriodos, Sla,
        ''' CoefH and WAmax for each spectral ordinate of Ospec (1..). Returns "" when it worked,
        ''' otherwise the reason it failed. It can be called again at any time.
        ''' </summary>
        Public Function LeeTablaAtenuacion(ByVal Ospec() As Ordenadas) As String
            Dim NP As Integer = 0
            If Ospec IsNot Nothing Then NP = UBound(Ospec)
            If TipoBuiltIn > 0 Then Return PreparaBuiltIn(Ospec, NP)
            Dim Res As String = LeeArchivo()
            If Res <> "" Then
                NTab = 0
                Return Res
            End If
            NumPeriodos = NP
            ReDim Sla(NP), CoefH(NP), WAmax(NP)
            Sla(0) = New Sigmas
            ReDim Sla(0).Valor(NMag)
            For p As Integer = 1 To NP
                Sla(p) = New Sigmas
                ReDim Sla(p).Valor(NMag)
                If Ospec(p) Is Nothing Then Continue For
                Dim T As Double = Ospec(p).T
                If T < TabT(1) * 0.999999 Or T > TabT(NTab) * 1.000001 Then
                    Dim Fuera As String = "period " & T & " s is outside the periods of the table (" & TabT(1) & " to " & TabT(NTab) & " s)"
                    NTab = 0
                    Return Fuera
                End If
                Dim k1, k2 As Integer, w As Double
                BuscaPeriodo(T, k1, k2, w)
                ' Sigma0 stays negative when either neighbouring period gives sigmas by magnitude.
                If TabSig(k1)(0) < 0 Or TabSig(k2)(0) < 0 Then
                    Sla(p).Valor(0) = -1
                    For i As Integer = 1 To NMag
                        Sla(p).Valor(i) = (1 - w) * SigmaTabla(k1, i) + w * SigmaTabla(k2, i)
                    Next
                Else
                    Sla(p).Valor(0) = (1 - w) * TabSig(k1)(0) + w * TabSig(k2)(0)
                End If
                CoefH(p) = (1 - w) * TabH(k1) + w * TabH(k2)
                If w < 0.5 Then WAmax(p) = TabW(k1) Else WAmax(p) = TabW(k2)
            Next
            Return ""
        End Function

        Private Function SigmaTabla(ByVal k As Integer, ByVal i As Integer) As Double
            If TabSig(k)(0) < 0 Then Return TabSig(k)(i)
            Return TabSig(k)(0)
        End Function

        ''' <summary>
        ''' Bracketing file periods of T and the weight of the upper one, linear in ln T (clamped
        ''' to the first and last period; a first period may be 0, for PGA).
        ''' </summary>
        Private Sub BuscaPeriodo(ByVal T As Double, ByRef k1 As Integer, ByRef k2 As Integer, ByRef w As Double)
            k1 = 1 : k2 = 1 : w = 0
            If T <= TabT(1) Then Exit Sub
            k1 = NTab : k2 = NTab
            If T >= TabT(NTab) Then Exit Sub
            For k As Integer = 1 To NTab - 1
                If T <= TabT(k + 1) Then
                    k1 = k : k2 = k + 1
                    If TabT(k) > 0 Then
                        w = (System.Math.Log(T) - System.Math.Log(TabT(k))) / (System.Math.Log(TabT(k + 1)) - System.Math.Log(TabT(k)))
                    Else
                        ' A first period of 0 (PGA): linear in T up to the next period.
                        w = T / TabT(k + 1)
                    End If
                    Exit Sub
                End If
            Next
        End Sub

        Private Function LeeArchivo() As String
            If NombreModelo Is Nothing OrElse NombreModelo.Trim = "" Then Return "no table file given"
            If Not System.IO.File.Exists(NombreModelo) Then Return "file " & NombreModelo & " does not exist"
            Dim Num As New List(Of Double)
            Dim lineas() As String
            Try
                lineas = System.IO.File.ReadAllLines(NombreModelo)
            Catch ex As Exception
                Return "file " & NombreModelo & " cannot be read: " & ex.Message
            End Try
            ' The title is the first line that is not empty or a comment; every number after it
            ' is read in order.
            Dim titulo As Boolean = False
            For Each l As String In lineas
                Dim s As String = l.Trim
                If s = "" OrElse s.StartsWith("'") Then Continue For
                If Not titulo Then
                    titulo = True
                    Continue For
                End If
                For Each campo As String In s.Split(New Char() {","c, " "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                    Dim v As Double
                    If Not Double.TryParse(campo, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v) Then
                        Return "'" & campo & "' is not a number"
                    End If
                    Num.Add(v)
                Next
            Next
            Dim pos As Integer = 0
            Dim Falta As String = "the table ends too soon"
            If Num.Count < 8 Then Return Falta
            NMag = CInt(Num(0)) : Minf = Num(1) : DMag = Num(2)
            NRaD = CInt(Num(3)) : Rinf = Num(4) : DRad = Num(5)
            NTab = CInt(Num(6))
            Dim td As Integer = CInt(Num(7))
            pos = 8
            If NMag < 2 Or NMag > Max_No_Mag Then Return "number of magnitudes must be 2 to " & Max_No_Mag
            If NRaD < 2 Or NRaD > Max_No_R Then Return "number of distances must be 2 to " & Max_No_R
            If DMag <= 0 Or DRad <= 0 Then Return "magnitude and distance steps must be positive"
            If NTab < 1 Then Return "the table has no periods"
            If td < 0 Or td > 3 Then Return "distance type must be 0 to 3"
            TipoDis = CType(td, TipoDistancia)
            ReDim TabT(NTab), TabLn(NTab), TabSig(NTab), TabH(NTab), TabW(NTab)
            For k As Integer = 1 To NTab
                If pos + 4 > Num.Count Then Return Falta
                TabT(k) = Num(pos) : TabH(k) = Num(pos + 2) : TabW(k) = Num(pos + 3)
                ReDim TabSig(k)(NMag)
                TabSig(k)(0) = Num(pos + 1)
                pos += 4
                If TabT(k) < 0 Or (k > 1 AndAlso TabT(k) <= TabT(k - 1)) Then Return "periods must be increasing and not negative"
                If TabSig(k)(0) < 0 Then
                    If pos + NMag > Num.Count Then Return Falta
                    For i As Integer = 1 To NMag
                        TabSig(k)(i) = Num(pos) : pos += 1
                    Next
                End If
                ReDim TabLn(k)(NMag, NRaD)
                If pos + NMag * NRaD > Num.Count Then Return Falta
                For i As Integer = 1 To NMag
                    For j As Integer = 1 To NRaD
                        If Num(pos) <= 0 Then Return "intensity values must be positive (period " & TabT(k) & " s)"
                        TabLn(k)(i, j) = System.Math.Log(Num(pos)) : pos += 1
                    Next
                Next
            Next
            If pos < Num.Count Then Return "there are more values than the header says"
            CoefUnidades = 1
            Return ""
        End Function

        ''' <summary>
        ''' Built-in model: the magnitude and distance grids used to draw it, and for each
        ''' spectral ordinate no depth coefficient and the truncation WAmaxBI.
        ''' </summary>
        Private Function PreparaBuiltIn(ByVal Ospec() As Ordenadas, ByVal NP As Integer) As String
            If TipoBuiltIn > NUM_MODBI Then Return "unknown built-in model " & TipoBuiltIn
            Dim B As ModeloBuiltIn = MODBI(TipoBuiltIn)
            If CoefUnidades <= 0 Then Return "the units coefficient must be positive"
            TipoDis = B.TipoDis
            NMag = 9 : Minf = 4.5 : DMag = 0.5
            NRaD = 20 : Rinf = System.Math.Log(5.0) : DRad = (System.Math.Log(500.0) - Rinf) / (NRaD - 1)
            NumPeriodos = NP
            ReDim Sla(NP), CoefH(NP), WAmax(NP)
            For p As Integer = 0 To NP
                Sla(p) = New Sigmas
                ReDim Sla(p).Valor(NMag)
                WAmax(p) = WAmaxBI
                If p = 0 OrElse Ospec(p) Is Nothing Then Continue For
                If Ospec(p).T > B.Periodo(B.NumPeriodos) * 1.000001 Then
                    Return "period " & Ospec(p).T & " s is beyond the longest period of " & B.Nombre & " (" & B.Periodo(B.NumPeriodos) & " s)"
                End If
            Next
            Return ""
        End Function

        ''' <summary>
        ''' Intensity for period T (s), magnitude M, distance R (km, of the model's TipoDis) and
        ''' depth H (km): a lognormal variable whose Central is the median, in the user's units, and
        ''' whose Dispersion is the sigma of its natural log, truncated as WAmax says.
        ''' </summary>
        Public Function Calaca(ByVal T As Double, ByVal M As Double, ByVal R As Double, ByVal H As Double) As VariableAleatoria
            Dim lnA, sigma, wa As Double
            If TipoBuiltIn > 0 Then
                MODBI(TipoBuiltIn).Evalua(T, M, R, H, Parametros, lnA, sigma)
                lnA = lnA - System.Math.Log(CoefUnidades)
                wa = WAmaxBI
            Else
                ' A table not read yet is read here; one that cannot be read stops the computation.
                If NTab = 0 Then
                    Dim Res As String = LeeArchivo()
                    If Res <> "" Then
                        NTab = 0
                        Throw New InvalidOperationException("Attenuation table " & NombreModelo & ": " & Res)
                    End If
                End If
                Dim k1, k2 As Integer, w As Double
                BuscaPeriodo(T, k1, k2, w)
                ' Magnitude and ln distance positions in the grid, clamped to its edges.
                Dim xm As Double = System.Math.Min(System.Math.Max((M - Minf) / DMag, 0), NMag - 1)
                Dim xr As Double = System.Math.Min(System.Math.Max((System.Math.Log(System.Math.Max(R, 0.000001)) - Rinf) / DRad, 0), NRaD - 1)
                lnA = (1 - w) * (Bilineal(TabLn(k1), xm, xr) + TabH(k1) * H) + w * (Bilineal(TabLn(k2), xm, xr) + TabH(k2) * H)
                sigma = (1 - w) * SigmaMag(k1, xm) + w * SigmaMag(k2, xm)
                If w < 0.5 Then wa = TabW(k1) Else wa = TabW(k2)
            End If
            Dim A As New VariableAleatoria(TipoDistribucion.LogNormal)
            A.Central = System.Math.Exp(lnA)
            A.Dispersion = sigma
            If wa <> 0 Then
                A.Xmin = 0
                If wa > 0 Then
                    A.Xmax = wa
                Else
                    A.Xmax = A.Central * System.Math.Exp(-wa * sigma)
                End If
                A.Truncada = True
            End If
            Return A
        End Function

        Private Function SigmaMag(ByVal k As Integer, ByVal xm As Double) As Double
            If TabSig(k)(0) >= 0 Then Return TabSig(k)(0)
            Dim i As Integer = System.Math.Min(CInt(System.Math.Floor(xm)), NMag - 2)
            Dim f As Double = xm - i
            Return (1 - f) * TabSig(k)(i + 1) + f * TabSig(k)(i + 2)
        End Function

        ''' <summary>
        ''' Bilinear interpolation in a 1-based (magnitude, distance) table at 0-based grid
        ''' positions xm, xr.
        ''' </summary>
        Private Function Bilineal(ByVal Z(,) As Double, ByVal xm As Double, ByVal xr As Double) As Double
            Dim i As Integer = System.Math.Min(CInt(System.Math.Floor(xm)), NMag - 2)
            Dim j As Integer = System.Math.Min(CInt(System.Math.Floor(xr)), NRaD - 2)
            Dim fm As Double = xm - i, fr As Double = xr - j
            Return (1 - fm) * ((1 - fr) * Z(i + 1, j + 1) + fr * Z(i + 1, j + 2)) + fm * ((1 - fr) * Z(i + 2, j + 1) + fr * Z(i + 2, j + 2))
        End Function
    End Class
    ''' <summary>
    ''' Descriptor of a built-in attenuation model: name, parameters, distance type, original units
    ''' and the periods its coefficients are given for. Codes: 1 Abrahamson and Silva (1997), 2 SEA99,
    ''' 3 Garcia et al. (2005), 4 Youngs et al. (1997). Evalua gives the model's median (ln, in the
    ''' original units) and sigma of ln from its published functional form and coefficients.
    ''' </summary>
    Public Class ModeloBuiltIn
        Public Nombre As String
        Public NumParametros As Integer
        Public UnidadesOriginales As String
        Public NumPeriodos As Integer
        Public TipoDis As TipoDistancia
        Private Periodos() As Double
        Private Codigo As Integer
        ' Coefficients by period (row 1..NumPeriodos, column 0 = period).
        Private C()() As Double

        ' Abrahamson and Silva (1997), horizontal, ln Sa (g), rupture distance. Columns: T, c4, a1,
        ' a3, a5, a6, a9, a10, a11, a12, b5, b6. Common to all periods: c1 = 6.4, a2 = 0.512,
        ' a4 = -0.144, a13 = 0.17, c5 = 0.03, n = 2. The first row (0.01 s) is PGA.
        Private Const TablaAS As String =
            "0.01 5.60 1.640 -1.1450 0.610 0.260 0.370 -0.417 -0.230 0.0000 0.70 0.135;" &
            "0.02 5.60 1.640 -1.1450 0.610 0.260 0.370 -0.417 -0.230 0.0000 0.70 0.135;" &
            "0.03 5.60 1.690 -1.1450 0.610 0.260 0.370 -0.470 -0.230 0.0143 0.70 0.135;" &
            "0.04 5.60 1.780 -1.1450 0.610 0.260 0.370 -0.555 -0.251 0.0245 0.71 0.135;" &
            "0.05 5.60 1.870 -1.1450 0.610 0.260 0.370 -0.620 -0.267 0.0280 0.71 0.135;" &
            "0.06 5.60 1.940 -1.1450 0.610 0.260 0.370 -0.665 -0.280 0.0300 0.72 0.135;" &
            "0.075 5.58 2.037 -1.1450 0.610 0.260 0.370 -0.628 -0.280 0.0300 0.73 0.135;" &
            "0.09 5.54 2.100 -1.1450 0.610 0.260 0.370 -0.609 -0.280 0.0300 0.74 0.135;" &
            "0.10 5.50 2.160 -1.1450 0.610 0.260 0.370 -0.598 -0.280 0.0280 0.74 0.135;" &
            "0.12 5.39 2.272 -1.1450 0.610 0.260 0.370 -0.591 -0.280 0.0180 0.75 0.135;" &
            "0.15 5.27 2.407 -1.1450 0.610 0.260 0.370 -0.577 -0.280 0.0050 0.75 0.135;" &
            "0.17 5.19 2.430 -1.1350 0.610 0.260 0.370 -0.522 -0.265 -0.0040 0.76 0.135;" &
            "0.20 5.10 2.406 -1.1150 0.610 0.260 0.370 -0.445 -0.245 -0.0138 0.77 0.135;" &
            "0.24 4.97 2.293 -1.0790 0.610 0.232 0.370 -0.350 -0.223 -0.0238 0.77 0.135;" &
            "0.30 4.80 2.114 -1.0350 0.610 0.198 0.370 -0.219 -0.195 -0.0360 0.78 0.135;" &
            "0.36 4.62 1.955 -1.0052 0.610 0.170 0.370 -0.123 -0.173 -0.0460 0.79 0.135;" &
            "0.40 4.52 1.860 -0.9880 0.610 0.154 0.370 -0.065 -0.160 -0.0518 0.79 0.135;" &
            "0.46 4.38 1.717 -0.9652 0.592 0.132 0.370 0.020 -0.136 -0.0594 0.80 0.132;" &
            "0.50 4.30 1.615 -0.9515 0.581 0.119 0.370 0.085 -0.121 -0.0635 0.80 0.130;" &
            "0.60 4.12 1.428 -0.9218 0.557 0.091 0.370 0.194 -0.089 -0.0740 0.81 0.127;" &
            "0.75 3.90 1.160 -0.8852 0.528 0.057 0.331 0.320 -0.050 -0.0862 0.81 0.123;" &
            "0.85 3.81 1.020 -0.8648 0.512 0.038 0.309 0.370 -0.028 -0.0927 0.82 0.121;" &
            "1.00 3.70 0.828 -0.8383 0.490 0.013 0.281 0.423 0.000 -0.1020 0.83 0.118;" &
            "1.50 3.55 0.260 -0.7721 0.438 -0.049 0.210 0.600 0.040 -0.1200 0.84 0.110;" &
            "2.00 3.50 -0.150 -0.7250 0.400 -0.094 0.160 0.610 0.040 -0.1400 0.85 0.105;" &
            "3.00 3.50 -0.690 -0.7250 0.400 -0.156 0.089 0.630 0.040 -0.1726 0.87 0.097;" &
            "4.00 3.50 -1.130 -0.7250 0.400 -0.200 0.039 0.640 0.040 -0.1956 0.88 0.092;" &
            "5.00 3.50 -1.460 -0.7250 0.400 -0.200 0.000 0.664 0.040 -0.2150 0.89 0.087"

        ' Spudich et al. (1999), SEA99, extensional regimes, Joyner-Boore distance. log10 Y =
        ' B1 + B2(M-6) + B3(M-6)^2 + B5 log10(sqrt(r^2 + h^2)) + B6 G, G = 0 rock, 1 soil. Y is PGA
        ' in g for the first row (0.01 s) and 5% pseudovelocity in cm/s for the other rows.
        ' Columns: T, B1, B2, B3, B5, B6, h, sigma of ln Y (random horizontal component).
        Private Const TablaSEA As String =
            "0.01 0.299 0.229 0.000 -1.052 0.112 7.27 0.515;" &
            "0.10 2.144 0.327 -0.098 -1.250 0.064 9.99 0.679;" &
            "0.11 2.155 0.318 -0.100 -1.207 0.064 9.84 0.662;" &
            "0.12 2.165 0.313 -0.101 -1.173 0.065 9.69 0.646;" &
            "0.13 2.174 0.309 -0.101 -1.145 0.067 9.54 0.636;" &
            "0.14 2.183 0.307 -0.100 -1.122 0.069 9.39 0.626;" &
            "0.15 2.191 0.305 -0.099 -1.103 0.072 9.25 0.618;" &
            "0.16 2.199 0.305 -0.098 -1.088 0.075 9.12 0.614;" &
            "0.17 2.206 0.305 -0.096 -1.075 0.078 8.99 0.610;" &
            "0.18 2.212 0.306 -0.094 -1.064 0.081 8.86 0.607;" &
            "0.19 2.218 0.308 -0.092 -1.055 0.085 8.74 0.604;" &
            "0.20 2.224 0.309 -0.090 -1.047 0.088 8.63 0.603;" &
            "0.22 2.234 0.313 -0.086 -1.036 0.095 8.41 0.601;" &
            "0.24 2.242 0.318 -0.082 -1.029 0.102 8.22 0.601;" &
            "0.26 2.250 0.323 -0.078 -1.024 0.108 8.04 0.602;" &
            "0.28 2.257 0.329 -0.073 -1.021 0.115 7.87 0.603;" &
            "0.30 2.263 0.334 -0.070 -1.020 0.121 7.72 0.606;" &
            "0.32 2.268 0.340 -0.066 -1.019 0.126 7.58 0.608;" &
            "0.34 2.272 0.345 -0.062 -1.020 0.132 7.45 0.610;" &
            "0.36 2.276 0.350 -0.059 -1.021 0.137 7.33 0.613;" &
            "0.38 2.279 0.356 -0.055 -1.023 0.142 7.22 0.618;" &
            "0.40 2.282 0.361 -0.052 -1.025 0.147 7.11 0.619;" &
            "0.42 2.285 0.365 -0.049 -1.027 0.151 7.02 0.624;" &
            "0.44 2.287 0.370 -0.047 -1.030 0.155 6.93 0.625;" &
            "0.46 2.289 0.375 -0.044 -1.032 0.159 6.85 0.629;" &
            "0.48 2.291 0.379 -0.042 -1.035 0.163 6.77 0.632;" &
            "0.50 2.292 0.384 -0.039 -1.038 0.166 6.70 0.634;" &
            "0.55 2.294 0.394 -0.034 -1.044 0.174 6.55 0.641;" &
            "0.60 2.295 0.403 -0.030 -1.051 0.181 6.42 0.649;" &
            "0.65 2.295 0.411 -0.026 -1.057 0.187 6.32 0.654;" &
            "0.70 2.294 0.418 -0.023 -1.062 0.192 6.23 0.661;" &
            "0.75 2.292 0.425 -0.020 -1.067 0.197 6.17 0.666;" &
            "0.80 2.290 0.431 -0.018 -1.071 0.200 6.11 0.673;" &
            "0.85 2.287 0.437 -0.016 -1.075 0.203 6.07 0.677;" &
            "0.90 2.284 0.442 -0.015 -1.078 0.206 6.04 0.681;" &
            "0.95 2.280 0.446 -0.014 -1.081 0.208 6.02 0.689;" &
            "1.00 2.276 0.450 -0.014 -1.083 0.210 6.01 0.693;" &
            "1.10 2.267 0.457 -0.013 -1.085 0.213 6.01 0.701;" &
            "1.20 2.258 0.462 -0.014 -1.086 0.214 6.03 0.713;" &
            "1.30 2.248 0.466 -0.015 -1.085 0.214 6.07 0.722;" &
            "1.40 2.237 0.469 -0.017 -1.083 0.213 6.13 0.729;" &
            "1.50 2.226 0.471 -0.019 -1.079 0.212 6.21 0.740;" &
            "1.60 2.215 0.472 -0.022 -1.075 0.210 6.29 0.749;" &
            "1.70 2.203 0.473 -0.025 -1.070 0.207 6.39 0.758;" &
            "1.80 2.192 0.472 -0.029 -1.063 0.204 6.49 0.767;" &
            "1.90 2.180 0.472 -0.032 -1.056 0.201 6.60 0.775;" &
            "2.00 2.168 0.471 -0.037 -1.049 0.197 6.71 0.784"

        ' Garcia et al. (2005), inslab earthquakes of central Mexico, horizontal, cm/s2, closest
        ' distance to the rupture Rcld and focal depth H. log10 Y = c1 + c2 M + c3 R - log10 R +
        ' c5 H, R = sqrt(Rcld^2 + D^2), D = 0.0075 * 10^(0.507 M). Columns: T, c1, c2, c3, c5,
        ' total sigma of log10 Y. The first row (0.01 s) is PGA.
        Private Const TablaGarcia As String =
            "0.01 -0.23170 0.58726 -0.00394 0.00767 0.28520;" &
            "0.04 0.02645 0.58792 -0.00430 0.00700 0.31829;" &
            "0.05 0.10949 0.58046 -0.00433 0.00753 0.33560;" &
            "0.075 0.22907 0.56961 -0.00429 0.00826 0.33640;" &
            "0.10 0.40746 0.54939 -0.00414 0.00774 0.33431;" &
            "0.20 0.05215 0.58676 -0.00369 0.00689 0.27971;" &
            "0.30 -0.26507 0.62932 -0.00331 0.00485 0.27649;" &
            "0.40 -0.55235 0.64414 -0.00280 0.00483 0.27187;" &
            "0.50 -0.81731 0.67453 -0.00243 0.00351 0.26432;" &
            "0.75 -1.31580 0.70924 -0.00198 0.00371 0.27422;" &
            "1.00 -1.75050 0.75555 -0.00168 0.00296 0.27728;" &
            "1.50 -2.30120 0.80760 -0.00144 0.00167 0.28030;" &
            "2.00 -2.75190 0.84564 -0.00123 0.00137 0.26353;" &
            "3.00 -3.34700 0.89255 -0.00092 0.00085 0.26279;" &
            "4.00 -3.87460 0.93748 -0.00079 0.00093 0.25328;" &
            "5.00 -4.26750 0.96929 -0.00074 0.00104 0.24643"

        ' Youngs et al. (1997), subduction zones, ln Sa (g), rupture distance r, depth H, Zt = 0
        ' interface, 1 intraslab. Rock: ln Y = 0.2418 + 1.414 M + C1 + C2 (10 - M)^3 + C3 ln(r +
        ' 1.7818 e^(0.554 M)) + 0.00607 H + 0.3846 Zt. Soil: ln Y = -0.6687 + 1.438 M + C1 + C2
        ' (10 - M)^3 + C3 ln(r + 1.097 e^(0.617 M)) + 0.00648 H + 0.3643 Zt. Sigma = C4 + C5 min(M, 8).
        ' Columns: T, rock C1, C2, C3, soil C1, C2, C3, C4, C5. The first row (0.01 s) is PGA.
        Private Const TablaYoungs As String =
            "0.01 0.000 0.0000 -2.552 0.000 0.0000 -2.329 1.45 -0.1;" &
            "0.075 1.275 0.0000 -2.707 2.400 -0.0019 -2.697 1.45 -0.1;" &
            "0.10 1.188 -0.0011 -2.655 2.516 -0.0019 -2.697 1.45 -0.1;" &
            "0.20 0.722 -0.0027 -2.528 1.549 -0.0019 -2.464 1.45 -0.1;" &
            "0.30 0.246 -0.0036 -2.454 0.793 -0.0020 -2.327 1.45 -0.1;" &
            "0.40 -0.115 -0.0043 -2.401 0.144 -0.0020 -2.230 1.45 -0.1;" &
            "0.50 -0.400 -0.0048 -2.360 -0.438 -0.0035 -2.140 1.45 -0.1;" &
            "0.75 -1.149 -0.0057 -2.286 -1.704 -0.0048 -1.952 1.45 -0.1;" &
            "1.00 -1.736 -0.0064 -2.234 -2.870 -0.0066 -1.785 1.45 -0.1;" &
            "1.50 -2.634 -0.0073 -2.160 -5.101 -0.0114 -1.470 1.50 -0.1;" &
            "2.00 -3.328 -0.0080 -2.107 -6.433 -0.0164 -1.290 1.55 -0.1;" &
            "3.00 -4.511 -0.0089 -2.033 -6.672 -0.0221 -1.347 1.65 -0.1"

        Public Function Periodo(ByVal i As Integer) As Double
            Return Periodos(i)
        End Function

        Public Sub Initialize(ByVal i As Integer)
            Dim tabla As String
            Codigo = i
            Select Case i
                Case 1
                    Nombre = "A&S 1997" : NumParametros = 3 : TipoDis = TipoDistancia.RUPTURA : UnidadesOriginales = "g"
                    tabla = TablaAS
                Case 2
                    Nombre = "SEA99" : NumParametros = 1 : TipoDis = TipoDistancia.JOYNER_BOORE : UnidadesOriginales = "g"
                    tabla = TablaSEA
                Case 3
                    Nombre = "Garcia 2005" : NumParametros = 0 : TipoDis = TipoDistancia.RUPTURA : UnidadesOriginales = "cm/s2"
                    tabla = TablaGarcia
                Case Else
                    Nombre = "Youngs 1997" : NumParametros = 2 : TipoDis = TipoDistancia.RUPTURA : UnidadesOriginales = "g"
                    tabla = TablaYoungs
            End Select
            Dim filas() As String = tabla.Split(";"c)
            NumPeriodos = filas.Length
            ReDim Periodos(NumPeriodos), C(NumPeriodos)
            For k As Integer = 1 To NumPeriodos
                Dim campos() As String = filas(k - 1).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                ReDim C(k)(campos.Length - 1)
                For j As Integer = 0 To campos.Length - 1
                    C(k)(j) = Double.Parse(campos(j), Globalization.CultureInfo.InvariantCulture)
                Next
                Periodos(k) = C(k)(0)
            Next
        End Sub

        ''' <summary>
        ''' Names of the chosen options, 1..NumParametros (slot 0 is left for the caller).
        ''' </summary>
        Public Function NombreParametroBuiltIn(ByVal p() As Double) As String()
            Dim s() As String = {"", "", "", "", ""}
            Select Case Codigo
                Case 1
                    s(1) = New String() {"Reverse", "Reverse/oblique", "Other"}(CInt(p(1)))
                    s(2) = If(p(2) <> 0, "Hanging wall", "Not hanging wall")
                    s(3) = If(p(3) <> 0, "Deep soil", "Rock or shallow soil")
                Case 2
                    s(1) = If(p(1) <> 0, "Soil", "Rock")
                Case 4
                    s(1) = If(p(1) <> 0, "Intraslab", "Interface")
                    s(2) = If(p(2) <> 0, "Soil", "Rock")
            End Select
            Return s
        End Function

        ''' <summary>
        ''' ln of the median (original units) and sigma of ln for period T, magnitude M, distance r
        ''' (km, of TipoDis), depth H (km) and the options p(). Periods below the first are taken
        ''' as the first (PGA); between two periods ln Y and sigma are linear in ln T.
        ''' </summary>
        Public Sub Evalua(ByVal T As Double, ByVal M As Double, ByVal r As Double, ByVal H As Double, ByVal p() As Double, ByRef lnY As Double, ByRef sigma As Double)
            Dim k As Integer = 1
            If T <= Periodos(1) Then
                EvaluaFila(1, M, r, H, p, lnY, sigma)
                Exit Sub
            End If
            If T >= Periodos(NumPeriodos) Then
                EvaluaFila(NumPeriodos, M, r, H, p, lnY, sigma)
                Exit Sub
            End If
            While T > Periodos(k + 1)
                k += 1
            End While
            Dim l1, s1, l2, s2 As Double
            EvaluaFila(k, M, r, H, p, l1, s1)
            EvaluaFila(k + 1, M, r, H, p, l2, s2)
            Dim w As Double = (System.Math.Log(T) - System.Math.Log(Periodos(k))) / (System.Math.Log(Periodos(k + 1)) - System.Math.Log(Periodos(k)))
            lnY = (1 - w) * l1 + w * l2
            sigma = (1 - w) * s1 + w * s2
        End Sub

        Private Sub EvaluaFila(ByVal k As Integer, ByVal M As Double, ByVal r As Double, ByVal H As Double, ByVal p() As Double, ByRef lnY As Double, ByRef sigma As Double)
            Dim c() As Double = Me.C(k)
            Dim ln10 As Double = System.Math.Log(10.0)
            Select Case Codigo
                Case 1
                    Dim F As Double = New Double() {1, 0.5, 0}(CInt(p(1)))
                    lnY = AS97Roca(c, M, r, F, p(2))
                    If p(3) <> 0 Then
                        ' Deep soil: nonlinear term on the expected rock PGA.
                        Dim pga As Double = System.Math.Exp(AS97Roca(Me.C(1), M, r, F, p(2)))
                        lnY = lnY + c(7) + c(8) * System.Math.Log(pga + 0.03)
                    End If
                    sigma = c(10) - c(11) * (System.Math.Min(System.Math.Max(M, 5), 7) - 5)
                Case 2
                    Dim log10Y As Double = c(1) + c(2) * (M - 6) + c(3) * (M - 6) ^ 2 + c(4) * System.Math.Log10(System.Math.Sqrt(r * r + c(6) * c(6))) + c(5) * p(1)
                    lnY = log10Y * ln10
                    ' Rows after the first give pseudovelocity (cm/s): PSA = PSV * 2 pi / T, in g.
                    If k > 1 Then lnY = lnY + System.Math.Log(2 * System.Math.PI / c(0) / 981.0)
                    sigma = c(7)
                Case 3
                    Dim D As Double = 0.0075 * 10 ^ (0.507 * M)
                    Dim Rg As Double = System.Math.Sqrt(r * r + D * D)
                    lnY = (c(1) + c(2) * M + c(3) * Rg - System.Math.Log10(Rg) + c(4) * H) * ln10
                    sigma = c(5) * ln10
                Case Else
                    Dim Zt As Double = If(p(1) <> 0, 1.0, 0.0)
                    If p(2) = 0 Then
                        lnY = 0.2418 + 1.414 * M + c(1) + c(2) * (10 - M) ^ 3 + c(3) * System.Math.Log(r + 1.7818 * System.Math.Exp(0.554 * M)) + 0.00607 * H + 0.3846 * Zt
                    Else
                        lnY = -0.6687 + 1.438 * M + c(4) + c(5) * (10 - M) ^ 3 + c(6) * System.Math.Log(r + 1.097 * System.Math.Exp(0.617 * M)) + 0.00648 * H + 0.3643 * Zt
                    End If
                    sigma = c(7) + c(8) * System.Math.Min(M, 8)
            End Select
        End Sub

        ''' <summary>
        ''' Abrahamson and Silva (1997) on rock: f1 + F f3 + HW f4, ln of Sa in g.
        ''' </summary>
        Private Shared Function AS97Roca(ByVal c() As Double, ByVal M As Double, ByVal rrup As Double, ByVal F As Double, ByVal HW As Double) As Double
            Const c1 As Double = 6.4, a2 As Double = 0.512, a4 As Double = -0.144, a13 As Double = 0.17
            Dim R As Double = System.Math.Sqrt(rrup * rrup + c(1) * c(1))
            Dim f1 As Double = c(2) + If(M <= c1, a2, a4) * (M - c1) + c(9) * (8.5 - M) ^ 2 + (c(3) + a13 * (M - c1)) * System.Math.Log(R)
            Dim f3 As Double
            If M <= 5.8 Then
                f3 = c(4)
            ElseIf M < c1 Then
                f3 = c(4) + (c(5) - c(4)) / (c1 - 5.8) * (M - 5.8)
            Else
                f3 = c(5)
            End If
            Dim f4 As Double = 0
            If HW <> 0 Then
                Dim fm As Double = System.Math.Min(System.Math.Max(M - 5.5, 0), 1)
                Dim fr As Double
                If rrup <= 4 Then
                    fr = 0
                ElseIf rrup <= 8 Then
                    fr = c(6) * (rrup - 4) / 4
                ElseIf rrup <= 18 Then
                    fr = c(6)
                ElseIf rrup <= 25 Then
                    fr = c(6) * (1 - (rrup - 18) / 7)
                Else
                    fr = 0
                End If
                f4 = fm * fr
            End If
            Return f1 + F * f3 + f4
        End Function
    End Class
    Public Class Sigmas
        Public Valor() As Double
    End Class
End Namespace
