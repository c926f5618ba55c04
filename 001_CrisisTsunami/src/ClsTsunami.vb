Imports Crisis.Geometry
Imports ERN.HazardGrid
Imports ERN.FileTypes.Enumeraciones
Imports ERN.FileTypes

Public Class Tsunami
    Public Costa() As SitioTsunami    ' Tablas de puntos


    ' ----------------------------------------------------------------------
    ' Dos tipos de topografia y batimetria admisibles: topografia WELTEZO (ModTopo)
    ' o malla geomecánica SHEMAT (modGRN)
    ' ----------------------------------------------------------------------
    Public Enum ClasesTopo
        modTopo = 1
        modGRN = 2
    End Enum

    ' ----------------------------------------------------------------------
    ' Devuelve la lista de sitios con la información necesaria para la creación de sitios
    ' ----------------------------------------------------------------------
    Public Function LeeSitiosTsunami(ByVal Archivo As String, ByVal topo As Object) As ArrayList
        Dim TipoTopo As ClasesTopo
        Dim listaErrores As New ArrayList
        Dim topografia As New ModTopo
        Dim batimetria As New ModGRN(TipoVariable.Espesor)
        Dim puntoCosta, puntoInterior As PointType
        Dim xCosta, yCosta, xInterior, yInterior As Double
        Dim topoCosta, topoInterior As Double
        Dim fichero As Integer
        Dim NumPuntos As Integer
        Dim puntoIntro As Boolean
        Dim i As Integer, factorAmplificacion As Double
        ' The topography object decides which grid type is sampled for every site. Any other
        ' type ends the read before the file is opened.
        If TypeOf topo Is ModTopo Then
            topografia = topo
            TipoTopo = ClasesTopo.modTopo
        ElseIf TypeOf topo Is ModGRN Then
            batimetria = topo
            TipoTopo = ClasesTopo.modGRN
        Else
            listaErrores.Add("No se reconoce el tipo " & topo.ToString & " como modelo topográfico válido")
            Return listaErrores
        End If

        fichero = FreeFile()

        Try
            FileOpen(fichero, Archivo, OpenMode.Input, OpenAccess.Read)

            ' The file holds the site count first, then five values per site: coast x, coast
            ' y, inland x, inland y and the factor.
            Input(fichero, NumPuntos)
            ' Costa is 1-based: slot 0 stays unused, and NumPuntos depends on UBound equalling
            ' the number of sites.
            ReDim Costa(NumPuntos)

            For i = 1 To NumPuntos
                Input(fichero, xCosta)
                Input(fichero, yCosta)
                Input(fichero, xInterior)
                Input(fichero, yInterior)
                ' The fifth value of each record becomes the site's FactorAmplificacion. The
                ' sea slope starts at 0 until CalculaPendientes sets it.
                Input(fichero, factorAmplificacion)

                puntoCosta = New PointType(xCosta, yCosta, 0)
                puntoInterior = New PointType(xInterior, yInterior, 0)

                Select Case TipoTopo
                    Case ClasesTopo.modTopo
                        topoCosta = topografia.SacaAltitud(puntoCosta, TipoInterpolacion.Bicuadrado)
                        topoInterior = topografia.SacaAltitud(puntoInterior, TipoInterpolacion.Bicuadrado)
                    Case ClasesTopo.modGRN
                        topoCosta = batimetria.GetZValue(puntoCosta, TipoInterpolacion.Bicuadrado)
                        topoInterior = batimetria.GetZValue(puntoInterior, TipoInterpolacion.Bicuadrado)
                End Select

                puntoIntro = True

                If Double.IsNaN(topoCosta) Then
                    puntoIntro = False
                    listaErrores.Add("El punto de costa " & i & " está fuera de la malla topográfica")
                End If

                If Double.IsNaN(topoInterior) Then
                    puntoIntro = False
                    listaErrores.Add("El punto interior " & i & " está fuera de la malla topográfica")
                End If

                If puntoIntro Then
                    puntoCosta.z = topoCosta
                    puntoInterior.z = topoInterior
                    Costa(i) = New SitioTsunami(puntoCosta, puntoInterior, 0, factorAmplificacion)
                Else
                    ' A site with either point off the grid keeps its slot as Nothing, so
                    ' numbering still matches the file order. The reason is reported in the
                    ' returned list.
                    Costa(i) = Nothing
                End If
            Next

            FileClose(fichero)
            ' An empty list means every site was placed. After an exception the sites already
            ' read remain in Costa.
            Return listaErrores
        Catch ex As Exception
            FileClose(fichero)
            listaErrores.Add("Error inesperado leyendo sitios tsunami: " & ex.Message)
            Return listaErrores
        End Try

    End Function

    Public ReadOnly Property NumPuntos() As Integer
        Get
            If Costa Is Nothing Then
                Return 0
            Else
                ' Because slot 0 is unused, the upper bound is the site count, Nothing counts
                ' as 0 sites.
                Return UBound(Costa)
            End If
        End Get
    End Property

    ' -------------------------------------------------------------------------
    ' Calcula las pendientes del mar a partir de una batimetria, 
    ' para cada sitio tsunami
    ' ------------------------------------------------------------------------
    Public Sub CalculaPendientes(ByVal Bati As ModGRN)

        Dim delta As Double = -1
        Dim integracion As PointType
        Dim distanciasPtoInt As Integer
        Dim IntCalculo As PointType
        Dim factor, elevacionSuperior As Double
        Dim Puntomar As PointType
        Dim i As Integer, TrozoTierra As Boolean

        For i = 1 To NumPuntos
            integracion = Costa(i).Interior - Costa(i).Coordenadas
            distanciasPtoInt = 0
            Puntomar = New PointType
            Do
                ' delta = -1 steps against the coast-to-inland vector, so each step moves one
                ' whole vector length seaward. Step 0 is the coast point itself.
                factor = distanciasPtoInt * delta
                Puntomar = Costa(i).Coordenadas + integracion * factor
                Puntomar.z = Bati.GetZValue(Puntomar, TipoInterpolacion.Bicuadrado)
                TrozoTierra = (Puntomar.z <= 0.0#)
                If TrozoTierra Or Double.IsNaN(Puntomar.z) Then
                    Exit Do
                End If
                distanciasPtoInt += 1
            Loop
            ' A seaward line that leaves the grid before reaching the sea leaves the slope at 0.
            If Double.IsNaN(Puntomar.z) Then Continue For

            IntCalculo = New PointType(Puntomar)
            elevacionSuperior = IntCalculo.z

            ' This loop resumes at the same step where the first one stopped. It ends at the
            ' first step whose value rises above the previous one, i.e. where the grid stops
            ' descending.
            Do
                Puntomar = Costa(i).Coordenadas + integracion * delta * distanciasPtoInt
                Puntomar.z = Bati.GetZValue(Puntomar, TipoInterpolacion.Bicuadrado)
                TrozoTierra = (Puntomar.z > elevacionSuperior)
                If TrozoTierra Then
                    Exit Do
                End If
                ' Leaving the grid ends the descent at the last step sampled on it; with no
                ' descent at all the slope stays 0.
                If Double.IsNaN(Puntomar.z) Then
                    If elevacionSuperior = IntCalculo.z Then Continue For
                    Puntomar = Costa(i).Coordenadas + integracion * delta * (distanciasPtoInt - 1)
                    Puntomar.z = elevacionSuperior
                    Exit Do
                End If
                distanciasPtoInt += 1
                elevacionSuperior = Puntomar.z
            Loop

            ' The grid difference is divided by the distance converted to metres and capped at
            ' 0.008. For example, 40 over 10 km gives 0.004, while 100 over 5 km would give
            ' 0.02 and is capped.
            Costa(i).PendienteMar = Math.Min( _
            Math.Abs((IntCalculo.z - Puntomar.z) / (1000 * PointType.DistanceKm(IntCalculo, Puntomar))), 0.008)

        Next

    End Sub


    ' -------------------------------------------------------------------------
    ' Calcula las alturas producidas para un escenario dado
    ' ------------------------------------------------------------------------
    Public Function CalculaAlturas(ByVal Esc As EscenarioTsunami, ByVal Batimetria As ModGRN) As Double()

        ' El rango del modelo para Mw > 6.2 es menor de 1000 Km para H = 1 m.
        ' Establecemos un rango óptimo a 600 km
        Const MaxDist As Double = 600
        Dim Alturas() As Double, AlturasPorPunto As Double, mzero As Double, morigen As Double
        Dim TPendientes As Double, TLambda As Double, ZR As Double
        Dim a As Double, b As Double
        Dim IntCalculo As PointType, MomentoSismico As Double
        Dim Dist As Double, Pto As PointType

        ' No se contabilizan alturas para escenarios > 600 km
        ReDim Alturas(UBound(Costa))

        IntCalculo = GetCloserPoint(Esc.Hipocentro, Batimetria)
        ' GetCloserPoint found no point inside the bathymetry, or the hypocentre itself is off it (its
        ' grid value b below would be NaN): nothing to integrate, every height stays 0.
        If IntCalculo Is Nothing OrElse Not Batimetria.InsideGrid(Esc.Hipocentro) Then Return Alturas
        Dist = PointType.DistanceKm(IntCalculo, Esc.Hipocentro)
        ' The 600 km cutoff is measured from the hypocentre to the nearest point found by
        ' GetCloserPoint, not to any coast site. Beyond it every height stays 0.
        If Dist > MaxDist Then
            Return Alturas
        End If

        ' Seismic moment from moment magnitude, log10 M0 = 1.5 Mw + 16.1; for Mw 8 this gives
        ' 10^28.1.
        MomentoSismico = 10 ^ (1.5 * Esc.Magnitud + 16.1)
        'Chequeo el punto sin coordenada Z
        b = Math.Abs(Batimetria.GetZValue(Esc.Hipocentro, TipoInterpolacion.Bicuadrado))

        ' Base height and its scaling term are empirical polynomials in moment, distance,
        ' hypocentre depth (z) and the absolute grid value b at the hypocentre. The slope
        ' terms are added per site below.
        mzero = ((-9.099 * 10 ^ -58) * MomentoSismico ^ 2 + (9.9191 * 10 ^ -29) * MomentoSismico + (7.25 * 10 ^ -6) *
                Dist ^ 2 - (7.795 * 10 ^ -3) * Dist - (3.0714 * 10 ^ -4) * Esc.Hipocentro.z ^ 2 -
                (9.1429 * 10 ^ -3) * Esc.Hipocentro.z + (-2.5 * 10 ^ -8) * b ^ 2 + (3.99 * 10 ^ -4) * b + 3.456)

        morigen = ((-4.999 * 10 ^ -63) * MomentoSismico ^ 2 + (4.8523 * 10 ^ -34) * MomentoSismico + (2.55 * 10 ^ -10) *
                  Dist ^ 2 - (2.047 * 10 ^ -7) * Dist - (2.8571 * 10 ^ -10) * Esc.Hipocentro.z ^ 2 -
                  (9.5714 * 10 ^ -8) * Esc.Hipocentro.z - (7.5 * 10 ^ -14) * b ^ 2 + (1.655 * 10 ^ -9) * b +
                  5.10834 * 10 ^ -5)

        For i As Integer = 1 To UBound(Costa)

            Pto = Costa(i).Coordenadas
            ' Dist is reused from here on as the distance from each site to that nearest
            ' point. mzero and morigen must be computed before this loop, while Dist still
            ' holds the hypocentre distance.
            Dist = PointType.DistanceKm(Pto, IntCalculo)
            TPendientes = Costa(i).PendienteMar
            AlturasPorPunto = mzero + 388.94 * (TPendientes ^ 2) - 61.237 * TPendientes
            ZR = morigen + 3.0446 * 10 ^ -3 * (TPendientes ^ 2) - 4.4295 * 10 ^ -4 * TPendientes
            TLambda = AlturasPorPunto / ZR

            TLambda = TLambda / 1000
            ' The height decays with distance as 1 / ((Dist/λ)^2 + 1), so a site at Dist = λ
            ' gets half the base height times its amplification factor.
            a = (AlturasPorPunto / ((Dist / TLambda) ^ 2 + 1)) * Costa(i).FactorAmplificacion

            Alturas(i) = a
            ' The polynomial fit can go negative, so negative heights are clamped to 0.
            If a < 0.0 Then
                Alturas(i) = 0.0
            End If

        Next

        CalculaAlturas = Alturas

    End Function

    ' ------------------------------------------------------------------
    ' Funcion que halla el punto mas cercano de un foco
    ' dado a una batimetria
    ' ------------------------------------------------------------------
    Public Function GetCloserPoint(ByVal Foco As PointType, ByVal Batimetria As ModGRN) As PointType
        Const NUMDIRECCIONES As Integer = 40

        ' Forty directions 9 degrees apart cover the whole circle around the focus.
        Dim PaP As Double = 2 * Math.PI / NUMDIRECCIONES
        Dim dir() As Double
        Dim i As Integer
        ReDim dir(NUMDIRECCIONES)
        For i = 1 To NUMDIRECCIONES
            dir(i) = (i - 1) * PaP
        Next
        Dim valido As Boolean, icerca As Integer
        GetCloserPoint = New PointType
        Dim rb As Double = 0.1, ra As Double
        ' The radius grows by 0.5 coordinate units per ring, starting at 0.1. The search stops
        ' at the first direction, in order, whose grid value is positive.
        Do
            valido = False
            For z As Integer = 1 To NUMDIRECCIONES
                Dim punto As New PointType
                punto.x = rb * Math.Cos(dir(z))
                punto.y = rb * Math.Sin(dir(z))

                GetCloserPoint = Foco + punto
                ' Si esta dentro de la batimetria
                If Batimetria.InsideGrid(GetCloserPoint) Then
                    valido = True
                    GetCloserPoint.z = Batimetria.GetZValue(GetCloserPoint, TipoInterpolacion.Bicuadrado)
                    If GetCloserPoint.z > 0 Then
                        icerca = z
                        Exit Do
                    End If
                End If

            Next

            ' Si no es válido, no podemos integrar
            If Not valido Then
                Return Nothing
            End If

            ra = rb
            rb += 0.5

        Loop

        Dim Laux As Double, punto1 As PointType

        ' Bisection along the chosen direction between the last ring without a positive value
        ' (ra) and the first with one (rb). It stops when the grid value is within 1 of zero, or
        ' when the bracket has closed (a hypocentre on land: the search ends at the hypocentre).
        Do

            Laux = (ra + rb) / 2

            punto1 = New PointType

            punto1.x = Laux * Math.Cos(dir(icerca))
            punto1.y = Laux * Math.Sin(dir(icerca))

            GetCloserPoint = Foco + punto1
            GetCloserPoint.z = Batimetria.GetZValue(GetCloserPoint, TipoInterpolacion.Bicuadrado)

            If Math.Abs(GetCloserPoint.z) < 1 Or rb - ra < 0.000001 Then Exit Function

            If GetCloserPoint.z < 0 Then
                ra = Laux
            Else
                rb = Laux
            End If
        Loop

    End Function


    '----------------------------------------------------
    ' Funcion que calcula los límites de la malla tsunami
    '----------------------------------------------------
    Public Function LimitesMalla() As BoundingBox
        ' The ±1E20 sentinels are replaced by real extents as soon as one site is read. With
        ' no sites the box stays inverted.
        Dim r As New BoundingBox(1.0E+20, -1.0E+20, 1.0E+20, -1.0E+20)

        For i As Integer = 1 To NumPuntos

            r.Xmax = Math.Max(r.Xmax, Costa(i).Coordenadas.x)
            r.Xmin = Math.Min(r.Xmin, Costa(i).Coordenadas.x)
            r.Ymax = Math.Max(r.Ymax, Costa(i).Coordenadas.y)
            r.Ymin = Math.Min(r.Ymin, Costa(i).Coordenadas.y)

            r.Xmax = Math.Max(r.Xmax, Costa(i).Interior.x)
            r.Xmin = Math.Min(r.Xmin, Costa(i).Interior.x)
            r.Ymax = Math.Max(r.Ymax, Costa(i).Interior.y)
            r.Ymin = Math.Min(r.Ymin, Costa(i).Interior.y)

        Next

        Return r

    End Function


    ' ---------------------------------------------------------------------------
    ' Calcula una malla ortogonal a la línea de costa, para un escenario dado.
    ' Para cada punto de la línea de costa, lanza 
    ' numPuntosPorSeccion puntos en la vertical, entre la altura del agua
    ' y el fondo del océano, o 20 m bajo el nivel del suelo (en el caso de haber 
    ' batimetría)
    ' --------------------------------------------------------------------------
    Public Function CalculaMallasTsunamiCRISIS(ByVal Esc As EscenarioTsunami, _
    ByVal Topografia As ModGRN, ByVal Batimetria As ModGRN, _
    ByVal numPuntosPorSeccion As Integer) As EscenarioLineal

        ' Constante para calcular la pendiente virtual del suelo
        Const constanteLineaVirtual As Double = 0.5
        ' Constante para calcular los intervalos
        Dim delta As Double = 1 / (numPuntosPorSeccion - 1)
        ' Número total de puntos para la malla 3D
        Dim numPuntosMalla As Integer
        ' Número total de Puntos de Costa y lugar aproximado de los Puntos de Cálculo
        Dim numSitiosTsunami As Integer = Me.NumPuntos
        ' Vector para guardar los valores de las alturas que produce el escenario
        Dim Alturas() As Double = Me.CalculaAlturas(Esc, Batimetria)
        ' vector para calcular las pendientes de aproximación al suelo
        Dim integracion As PointType
        Dim cantidad As Integer = 0
        ' Valores para calculos 3D
        numPuntosMalla = numSitiosTsunami * numPuntosPorSeccion
        ' Extension 3D
        Dim coordX(numPuntosMalla) As Double
        Dim coordY(numPuntosMalla) As Double
        Dim valores(numPuntosMalla, 1, 2) As Double
        Dim Alturanivel, pendVertical As Double

        ' Calculamos las coordenadas de cada malla
        ' Para cada punto de la línea de costa (cada sitio tsunami),
        ' lanza numPuntosPorSeccion puntos en la vertical, y calcula 
        ' la altura susceptible de ser producida en cada uno de ellos
        For i As Integer = 1 To numSitiosTsunami
            integracion = New PointType(Costa(i).Interior - Costa(i).Coordenadas)
            ' Half the scenario height, taken as a magnitude and never below 0.01, is stored
            ' with every point of the section.
            Alturanivel = Math.Abs(constanteLineaVirtual * Alturas(i))
            Alturanivel = Math.Max(Alturanivel, 0.01)
            For j As Integer = 0 To numPuntosPorSeccion - 1
                pendVertical = j * delta
                Dim punto2 As PointType = Costa(i).Coordenadas + integracion * pendVertical
                Dim altitudTopo As Double = Topografia.GetZValue(punto2, TipoInterpolacion.Bicuadrado)
                ' Water column above the ground: height minus terrain, floored at -20 for
                ' points lying well above the wave.
                punto2.z = Alturas(i) - altitudTopo
                If punto2.z < -20 Then punto2.z = -20.0

                cantidad += 1
                coordX(cantidad) = punto2.x
                coordY(cantidad) = punto2.y
                valores(cantidad, 1, 1) = punto2.z
                valores(cantidad, 1, 2) = Alturanivel
            Next
        Next

        Return New EscenarioLineal(coordX, coordY, valores, numPuntosPorSeccion, Esc.Frecuencia, Esc.Nombre)

    End Function


    ' ---------------------------------------------------------------------------
    ' Calcula una malla ortogonal a la línea de costa, para un escenario dado.
    ' Para cada punto de la línea de costa, lanza 
    ' numPuntosPorSeccion puntos en la vertical, entre la altura del agua
    ' y el fondo del océano.
    ' --------------------------------------------------------------------------
    Public Function CalculaMallasTsunamiGeneral(ByVal Alturas() As Double, _
                              ByVal Topografia As ModTopo, _
                              ByVal numPuntosPorSeccion As Integer, _
                              ByVal CV As Double, ByVal frec As Double, ByVal nombreEsc As String, _
                              ByVal puntoInicial As Integer, _
                              ByVal puntoFinal As Integer) As EscenarioLineal

        ' The requested range is clamped to the existing sites; Alturas must use the same
        ' 1-based site numbering as Costa.
        puntoInicial = Math.Max(1, puntoInicial)
        puntoFinal = Math.Min(NumPuntos, puntoFinal)

        Dim delta As Double = 1 / (numPuntosPorSeccion - 1)

        Dim cantidad As Integer = 0
        ' The array size counts only the selected sites, and cantidad restarts at 1 for the
        ' first selected site.
        Dim totalSitios As Integer = (puntoFinal - puntoInicial + 1) * numPuntosPorSeccion
        Dim coordX(totalSitios) As Double
        Dim coordY(totalSitios) As Double
        Dim valores(totalSitios, 1, 2) As Double

        ' Creamos la malla para este escenario
        Dim integracion As PointType
        Dim pendVertical As Double
        Dim punto2 As PointType
        Dim altitudTopo As Double
        Dim nivelAgua As Double

        For i As Integer = puntoInicial To puntoFinal

            integracion = New PointType(Costa(i).Interior - Costa(i).Coordenadas)
            ' CV plays the role of the fixed 0.5 factor in CalculaMallasTsunamiCRISIS.
            nivelAgua = Math.Abs(CV * Alturas(i))
            nivelAgua = Math.Max(nivelAgua, 0.01)

            For j As Integer = 0 To numPuntosPorSeccion - 1
                pendVertical = j * delta
                punto2 = Costa(i).Coordenadas + integracion * pendVertical
                ' Terrain here comes from a ModTopo through SacaAltitud, unlike the ModGRN
                ' grid in CalculaMallasTsunamiCRISIS.
                altitudTopo = Topografia.SacaAltitud(punto2, TipoInterpolacion.Bicuadrado)
                punto2.z = Alturas(i) - altitudTopo
                If punto2.z < -20 Then punto2.z = -20.0

                cantidad += 1
                coordX(cantidad) = punto2.x
                coordY(cantidad) = punto2.y
                valores(cantidad, 1, 1) = punto2.z

                valores(cantidad, 1, 2) = nivelAgua

            Next ' j, numPuntosPorSeccion
        Next 'i 

        Return New EscenarioLineal(coordX, coordY, valores, numPuntosPorSeccion, frec, nombreEsc)

    End Function


End Class


' ************************************************************************
' ************************************************************************
' ************************************************************************

Public Class EscenarioTsunami

    Private mvarHipocentro As New PointType
    Private mvarMagnitud As Double = 0
    Private mvarFreq As Double = 0
    Private mvarName As String = ""

    Public Sub New()

    End Sub

    Public Sub New(ByVal newHipo As PointType, ByVal newMag As Double, ByVal newFreq As Double, ByVal newName As String)
        mvarHipocentro.IgualaCon(newHipo)
        mvarMagnitud = newMag
        mvarFreq = newFreq
        mvarName = newName
    End Sub

    Public ReadOnly Property Magnitud() As Double
        Get
            Return mvarMagnitud
        End Get
    End Property

    Public ReadOnly Property Hipocentro() As PointType
        Get
            Return mvarHipocentro
        End Get
    End Property

    Public ReadOnly Property Frecuencia() As Double
        Get
            Return mvarFreq
        End Get
    End Property

    Public ReadOnly Property Nombre() As String
        Get
            Return mvarName
        End Get
    End Property

End Class

Public Class SitioTsunami

    Private mvarCoordenadas As New PointType
    Private mvarInterior As New PointType
    Private mvarPendienteMar As Double = 0
    Private mvarFactorAmplificacion As Double = 0

    Public Sub New()

    End Sub

    Public Sub New(ByVal newcoordenadas As PointType, _
    ByVal newinterior As PointType, ByVal pendMar As Double, _
    ByVal facAmplificacion As Double)

        mvarCoordenadas = newcoordenadas
        mvarInterior = newinterior
        mvarPendienteMar = pendMar
        mvarFactorAmplificacion = facAmplificacion

    End Sub

    Public ReadOnly Property Coordenadas() As PointType
        Get
            Coordenadas = mvarCoordenadas
        End Get
    End Property

    Public ReadOnly Property Interior() As PointType
        Get
            Interior = mvarInterior
        End Get
    End Property

    Public ReadOnly Property FactorAmplificacion() As Double
        Get
            FactorAmplificacion = mvarFactorAmplificacion
        End Get
    End Property

    Public Property PendienteMar() As Double
        Get
            PendienteMar = mvarPendienteMar
        End Get
        Set(ByVal Pm As Double)
            mvarPendienteMar = Pm
        End Set

    End Property

End Class
