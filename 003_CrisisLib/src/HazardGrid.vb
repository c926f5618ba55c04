Namespace ERN.HazardGrid
    ''' <summary>
    ''' One earthquake scenario: its focus (km about the first vertex of source RegionOrigen, z the
    ''' depth in km), magnitude, annual frequency and name. Arrays of it are 1-based.
    ''' </summary>
    Public Structure EscenarioSismico
        Public Foco As ParamJB
        Public Magnitud As Double
        Public FrecuenciaAnual As Double
        Public Nombre As String
        Public RegionOrigen As Integer
        Public Active As Boolean
    End Structure

    ''' <summary>
    ''' A scenario given at points: X(k), Y(k) (k = 1..NumPuntos, in sections of PuntosPorSeccion
    ''' points) and the values V(k, intensity, moment).
    ''' </summary>
    Public Class EscenarioLineal
        Public X() As Double
        Public Y() As Double
        Public V(,,) As Double
        Public PuntosPorSeccion As Integer
        Public Frecuencia As Double
        Public Nombre As String
        Public Sub New(ByVal x() As Double, ByVal y() As Double, ByVal v(,,) As Double, ByVal numPuntosPorSeccion As Integer, ByVal frecuencia As Double, ByVal nombre As String)
            Me.X = x
            Me.Y = y
            Me.V = v
            PuntosPorSeccion = numPuntosPorSeccion
            Me.Frecuencia = frecuencia
            Me.Nombre = nombre
        End Sub
        Public ReadOnly Property NumPuntos() As Integer
            Get
                Return UBound(X)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A scenario given as grids: mvarGrids(intensity 1..NumInt, moment 1..NumMomentos), each filled
    ''' by the caller.
    ''' </summary>
    Public Class EscenarioNormal
        Public mvarGrids(,) As ERN.FileTypes.ModGRN
        Public NumInt As Integer
        Public NumMomentos As Integer
        Public Frecuencia As Double
        Public Nombre As String
        Public Sub New(ByVal NT As Integer, ByVal NMomentos As Integer, ByVal frecuencia As Double, ByVal nombre As String)
            NumInt = NT
            NumMomentos = NMomentos
            ReDim mvarGrids(NT, NMomentos)
            Me.Frecuencia = frecuencia
            Me.Nombre = nombre
        End Sub
    End Class

    ''' <summary>
    ''' A scenario given by the parameters from which its intensities are computed: the rupture
    ''' (focus in km about the geographic point Origen, magnitude, source type and the rupture size
    ''' constants K1, K2), the grid on which to compute, and the attenuation model of the source
    ''' (Imo(0)) with its special polygons PolAte(1..Npolate) and their models Imo(1..Npolate).
    ''' </summary>
    Public Class EscenarioParametrico
        Public Encabezado As ERN.FileTypes.GridHeader
        Public Foco As ParamJB
        Public Origen As PointType
        Public Magnitud As Double
        Public TipoFuente As TipoSource
        Public K1 As Double
        Public K2 As Double
        Public Npolate As Integer
        Public Imo() As Integer
        Public PolAte() As Poligono
        Public Extra As DatosExtraParametrico
        Public Frecuencia As Double
        Public Nombre As String
        Public Sub New(ByVal encabezado As ERN.FileTypes.GridHeader, ByVal foco As ParamJB, ByVal delta As PointType, ByVal magnitud As Double, ByVal tipoFuente As TipoSource, ByVal K1 As Double, ByVal K2 As Double, ByVal npolate As Integer, ByVal imo() As Integer, ByVal polAte() As Poligono, ByVal extra As DatosExtraParametrico, ByVal frecuencia As Double, ByVal nombre As String)
            Me.Encabezado = encabezado
            Me.Foco = foco
            Origen = New PointType(delta)
            Me.Magnitud = magnitud
            Me.TipoFuente = tipoFuente
            Me.K1 = K1
            Me.K2 = K2
            Me.Npolate = npolate
            Me.Imo = imo
            Me.PolAte = polAte
            Me.Extra = extra
            Me.Frecuencia = frecuencia
            Me.Nombre = nombre
        End Sub
    End Class

    ''' <summary>The attenuation models (1-based) and spectral periods Tper(1..n) of parametric scenarios.</summary>
    Public Class DatosExtraParametrico
        Public AttMod() As ModeloAtenuacion
        Public Tper() As Double
        Public Sub New(ByVal attMod() As ModeloAtenuacion, ByVal Tper() As Double)
            Me.AttMod = attMod
            Me.Tper = Tper
        End Sub
    End Class

    ''' <summary>
    ''' Writer of an .AME scenario file: OpenWrite, AddScenario for each scenario, Close. The layout is
    ''' plain text, one item a line, "." decimals, every list 1-based:
    '''   AME
    '''   FORMAT=NORMAL | PARAMETRIC | LINEAR
    '''   [METADATA]
    '''   Title=, then Abstract=n followed by the n lines of the abstract, then one Key=value line each
    '''     for IndividualName, Organization, PositionName, Phone, Fax, Address, City,
    '''     AdministrativeArea, ZipCode, Country, Email, KeyWord, AccessConstrains, UseConstrains,
    '''     Language, CharacterSet, Url, WestBound, EastBound, SouthBound, NorthBound (the box of the
    '''     metadata widened to hold every scenario), NumInt=n and n lines Intensity i=description|units
    '''   [HAZARD]
    '''   HazardType=Sismo | Inundacion, NumInt=, NumMoments=, Distribution=, Variable=
    '''   parametric only: NumPeriods=n and n lines Period i=T; NumModels=k and k lines
    '''     Model i=name|distance type (0 spherical, 1 epicentral, 2 Joyner-Boore, 3 rupture)
    '''   NumScenarios=N
    '''   then N blocks: [SCENARIO k], Name=, Frequency= (annual), and
    '''     normal: for each intensity i and moment j the line Grid i j followed by a Surfer DSAA grid
    '''       (DSAA / nx ny / xlo xhi / ylo yhi / zlo zhi / ny rows of nx values, the south row first;
    '''       blanks 1.70141E+38); moment 1 is the central value, 2 the dispersion
    '''     parametric: Magnitude=, SourceType= (0 area, 1 line, 2 point), K1=, K2=, Origin=lon lat,
    '''       Focus=x y z (km east and north of Origin, depth km), Grid=nx ny xmin xmax ymin ymax,
    '''       Model=model of the source, NumPolygons=n, then per polygon Polygon i=model nver followed
    '''       by nver lines lon lat
    '''     linear: NumPoints=n, PointsPerSection=p, then n lines x y followed by the values of every
    '''       intensity, moment by moment
    '''   END
    ''' The scenarios go to a work file (name & ".tmp") while they are added; Close writes the header,
    ''' which needs their count and box, then copies them after it.
    ''' </summary>
    Public MustInherit Class AMEArchivo
        Protected Shared ReadOnly CI As CultureInfo = CultureInfo.InvariantCulture
        Protected Meta As ERN.MetadatosCAPRA.MetaDatosCAPRA
        Protected Amenaza As TipoAmenaza
        Protected NumInt As Integer
        Protected NumMomentos As Integer
        Protected Distribucion As TipoDistribucion
        Protected Variable As TipoVariable
        Protected Formato As String
        Protected Archivo As String
        Protected Trabajo As StreamWriter
        Public NumEscenarios As Integer

        ''' <summary>Creates the work file of the scenarios; Close writes archivo itself.</summary>
        Public Sub OpenWrite(ByVal archivo As String)
            Me.Archivo = archivo
            NumEscenarios = 0
            Trabajo = New StreamWriter(archivo & ".tmp", False, New System.Text.UTF8Encoding(False))
        End Sub

        Public Sub Close()
            If Trabajo Is Nothing Then Exit Sub
            Trabajo.Close()
            Trabajo = Nothing
            Using w As New StreamWriter(Archivo, False, New System.Text.UTF8Encoding(False))
                w.WriteLine("AME")
                w.WriteLine("FORMAT=" & Formato)
                EscribeMetadatos(w)
                w.WriteLine("[HAZARD]")
                w.WriteLine("HazardType=" & Amenaza.ToString())
                w.WriteLine("NumInt=" & NumInt)
                w.WriteLine("NumMoments=" & NumMomentos)
                w.WriteLine("Distribution=" & Distribucion.ToString())
                w.WriteLine("Variable=" & Variable.ToString())
                EscribeDatosAmenaza(w)
                w.WriteLine("NumScenarios=" & NumEscenarios)
                Using r As New StreamReader(Archivo & ".tmp", System.Text.Encoding.UTF8)
                    Dim linea As String = r.ReadLine()
                    Do While linea IsNot Nothing
                        w.WriteLine(linea)
                        linea = r.ReadLine()
                    Loop
                End Using
                w.WriteLine("END")
            End Using
            File.Delete(Archivo & ".tmp")
        End Sub

        ''' <summary>Lines of the [HAZARD] part that only one kind of file has.</summary>
        Protected Overridable Sub EscribeDatosAmenaza(ByVal w As StreamWriter)
        End Sub

        ''' <summary>Starts the block of one more scenario.</summary>
        Protected Sub EmpiezaEscenario(ByVal nombre As String, ByVal frecuencia As Double)
            NumEscenarios += 1
            Trabajo.WriteLine("[SCENARIO " & NumEscenarios & "]")
            Trabajo.WriteLine("Name=" & nombre)
            Trabajo.WriteLine("Frequency=" & Num(frecuencia))
        End Sub

        ''' <summary>Widens the metadata box to hold (x, y).</summary>
        Protected Sub Extiende(ByVal x As Double, ByVal y As Double)
            If Meta Is Nothing Then Exit Sub
            If Double.IsNaN(x) Or Double.IsNaN(y) Then Exit Sub
            Meta.WestBound = System.Math.Min(Meta.WestBound, x)
            Meta.EastBound = System.Math.Max(Meta.EastBound, x)
            Meta.SouthBound = System.Math.Min(Meta.SouthBound, y)
            Meta.NorthBound = System.Math.Max(Meta.NorthBound, y)
        End Sub

        Protected Shared Function Num(ByVal v As Double) As String
            Return v.ToString("R", CI)
        End Function

        Private Sub EscribeMetadatos(ByVal w As StreamWriter)
            Dim m As ERN.MetadatosCAPRA.MetaDatosCAPRA = Meta
            If m Is Nothing Then m = New ERN.MetadatosCAPRA.MetaDatosCAPRA
            w.WriteLine("[METADATA]")
            w.WriteLine("Title=" & m.Title)
            Dim resumen() As String = New String() {}
            If m.Abstract <> "" Then resumen = m.Abstract.TrimEnd(ControlChars.Cr, ControlChars.Lf).Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
            w.WriteLine("Abstract=" & resumen.Length)
            For Each l As String In resumen
                w.WriteLine(l)
            Next
            w.WriteLine("IndividualName=" & m.IndividualName)
            w.WriteLine("Organization=" & m.Organization)
            w.WriteLine("PositionName=" & m.PositionName)
            w.WriteLine("Phone=" & m.Phone)
            w.WriteLine("Fax=" & m.Fax)
            w.WriteLine("Address=" & m.Address)
            w.WriteLine("City=" & m.City)
            w.WriteLine("AdministrativeArea=" & m.AdministrativeArea)
            w.WriteLine("ZipCode=" & m.ZipCode)
            w.WriteLine("Country=" & m.Country)
            w.WriteLine("Email=" & m.Email)
            w.WriteLine("KeyWord=" & m.KeyWord)
            w.WriteLine("AccessConstrains=" & m.AccessConstrains)
            w.WriteLine("UseConstrains=" & m.UseConstrains)
            w.WriteLine("Language=" & m.Language)
            w.WriteLine("CharacterSet=" & m.CharacterSet)
            w.WriteLine("Url=" & m.Url)
            w.WriteLine("WestBound=" & Num(m.WestBound))
            w.WriteLine("EastBound=" & Num(m.EastBound))
            w.WriteLine("SouthBound=" & Num(m.SouthBound))
            w.WriteLine("NorthBound=" & Num(m.NorthBound))
            w.WriteLine("NumInt=" & m.NumInt)
            For i As Integer = 1 To m.NumInt
                w.WriteLine("Intensity " & i & "=" & m.Intensidades(i).Descripcion & "|" & m.Intensidades(i).Unidades)
            Next
        End Sub
    End Class

    ''' <summary>.AME file of point (linear) scenarios; see AMEArchivo for the layout.</summary>
    Public Class AMELineal
        Inherits AMEArchivo
        Public Sub New(ByVal numInt As Integer, ByVal numMomentos As Integer, ByVal amenaza As TipoAmenaza, ByVal distribucion As TipoDistribucion, ByVal meta As ERN.MetadatosCAPRA.MetaDatosCAPRA)
            Formato = "LINEAR"
            Me.NumInt = numInt
            Me.NumMomentos = numMomentos
            Me.Amenaza = amenaza
            Me.Distribucion = distribucion
            Variable = TipoVariable.Intensidad
            Me.Meta = meta
        End Sub
        Public Sub AddScenario(ByVal esc As EscenarioLineal)
            EmpiezaEscenario(esc.Nombre, esc.Frecuencia)
            Trabajo.WriteLine("NumPoints=" & esc.NumPuntos)
            Trabajo.WriteLine("PointsPerSection=" & esc.PuntosPorSeccion)
            For k As Integer = 1 To esc.NumPuntos
                Dim s As New System.Text.StringBuilder(Num(esc.X(k)) & " " & Num(esc.Y(k)))
                For i As Integer = 1 To NumInt
                    For j As Integer = 1 To NumMomentos
                        s.Append(" ").Append(Num(esc.V(k, i, j)))
                    Next
                Next
                Trabajo.WriteLine(s.ToString())
                Extiende(esc.X(k), esc.Y(k))
            Next
        End Sub
    End Class

    ''' <summary>.AME file of parametric scenarios; see AMEArchivo for the layout.</summary>
    Public Class AMEParametrico
        Inherits AMEArchivo
        Private Extra As DatosExtraParametrico
        ''' <summary>A writer that is not used (nothing to write).</summary>
        Public Sub New()
            Formato = "PARAMETRIC"
        End Sub
        ''' <summary>Intensities are the spectral periods Tper(1..n), with 2 moments.</summary>
        Public Sub New(ByVal meta As ERN.MetadatosCAPRA.MetaDatosCAPRA, ByVal attMod() As ModeloAtenuacion, ByVal Tper() As Double)
            Me.New()
            Me.Meta = meta
            Extra = New DatosExtraParametrico(attMod, Tper)
            NumInt = UBound(Tper)
            NumMomentos = 2
            Amenaza = TipoAmenaza.Sismo
            Distribucion = TipoDistribucion.LogNormal
            Variable = TipoVariable.Intensidad
        End Sub
        Protected Overrides Sub EscribeDatosAmenaza(ByVal w As StreamWriter)
            w.WriteLine("NumPeriods=" & UBound(Extra.Tper))
            For i As Integer = 1 To UBound(Extra.Tper)
                w.WriteLine("Period " & i & "=" & Num(Extra.Tper(i)))
            Next
            Dim n As Integer = 0
            If Extra.AttMod IsNot Nothing Then n = UBound(Extra.AttMod)
            w.WriteLine("NumModels=" & n)
            For i As Integer = 1 To n
                w.WriteLine("Model " & i & "=" & Extra.AttMod(i).NombreModelo & "|" & CInt(Extra.AttMod(i).TipoDis))
            Next
        End Sub
        Public Sub AddScenario(ByVal esc As EscenarioParametrico)
            EmpiezaEscenario(esc.Nombre, esc.Frecuencia)
            Dim c As PointType = esc.Foco.Centro
            Dim g As GridHeader = esc.Encabezado
            Trabajo.WriteLine("Magnitude=" & Num(esc.Magnitud))
            Trabajo.WriteLine("SourceType=" & CInt(esc.TipoFuente))
            Trabajo.WriteLine("K1=" & Num(esc.K1))
            Trabajo.WriteLine("K2=" & Num(esc.K2))
            Trabajo.WriteLine("Origin=" & Num(esc.Origen.x) & " " & Num(esc.Origen.y))
            Trabajo.WriteLine("Focus=" & Num(c.x) & " " & Num(c.y) & " " & Num(c.z))
            Trabajo.WriteLine("Grid=" & g.NX & " " & g.NY & " " & Num(g.Xmin) & " " & Num(g.Xmax) & " " & Num(g.Ymin) & " " & Num(g.Ymax))
            Trabajo.WriteLine("Model=" & esc.Imo(0))
            Trabajo.WriteLine("NumPolygons=" & esc.Npolate)
            For k As Integer = 1 To esc.Npolate
                Dim p As Poligono = esc.PolAte(k)
                Trabajo.WriteLine("Polygon " & k & "=" & esc.Imo(k) & " " & p.Nver)
                For v As Integer = 1 To p.Nver
                    Trabajo.WriteLine(Num(p.Vertice(v).x) & " " & Num(p.Vertice(v).y))
                Next
            Next
            Extiende(g.Xmin, g.Ymin)
            Extiende(g.Xmax, g.Ymax)
        End Sub
    End Class

    ''' <summary>.AME file of grid scenarios; see AMEArchivo for the layout.</summary>
    Public Class AMENormal
        Inherits AMEArchivo
        ''' <summary>A writer that is not used (nothing to write).</summary>
        Public Sub New()
            Formato = "NORMAL"
        End Sub
        Public Sub New(ByVal amenaza As TipoAmenaza, ByVal numInt As Integer, ByVal numMomentos As Integer, ByVal distribucion As TipoDistribucion, ByVal variable As TipoVariable, ByVal meta As ERN.MetadatosCAPRA.MetaDatosCAPRA)
            Me.New()
            Me.Amenaza = amenaza
            Me.NumInt = numInt
            Me.NumMomentos = numMomentos
            Me.Distribucion = distribucion
            Me.Variable = variable
            Me.Meta = meta
        End Sub
        Public Sub AddScenario(ByVal esc As EscenarioNormal)
            EmpiezaEscenario(esc.Nombre, esc.Frecuencia)
            For i As Integer = 1 To NumInt
                For j As Integer = 1 To NumMomentos
                    Trabajo.WriteLine("Grid " & i & " " & j)
                    EscribeDSAA(esc.mvarGrids(i, j))
                Next
            Next
        End Sub
        Private Sub EscribeDSAA(ByVal g As ModGRN)
            Dim zmin As Double = Double.MaxValue, zmax As Double = Double.MinValue
            For jy As Integer = 1 To g.NY
                For ix As Integer = 1 To g.NX
                    If Not Double.IsNaN(g.Z(ix, jy)) Then
                        zmin = System.Math.Min(zmin, g.Z(ix, jy))
                        zmax = System.Math.Max(zmax, g.Z(ix, jy))
                    End If
                Next
            Next
            If zmin > zmax Then zmin = 0 : zmax = 0
            Trabajo.WriteLine("DSAA")
            Trabajo.WriteLine(g.NX & " " & g.NY)
            Trabajo.WriteLine(Num(g.Xmin) & " " & Num(g.Xmax))
            Trabajo.WriteLine(Num(g.Ymin) & " " & Num(g.Ymax))
            Trabajo.WriteLine(Num(zmin) & " " & Num(zmax))
            For jy As Integer = 1 To g.NY
                Dim s As New System.Text.StringBuilder
                For ix As Integer = 1 To g.NX
                    If ix > 1 Then s.Append(" ")
                    If Double.IsNaN(g.Z(ix, jy)) Then s.Append("1.70141E+38") Else s.Append(g.Z(ix, jy).ToString("G7", CI))
                Next
                Trabajo.WriteLine(s.ToString())
            Next
            Extiende(g.Xmin, g.Ymin)
            Extiende(g.Xmax, g.Ymax)
        End Sub
    End Class
End Namespace
