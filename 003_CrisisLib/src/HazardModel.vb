Namespace Crisis.GeneralClasses
    Public Class HazardModel
        Public Shared NM As Integer = 21
        Public Shared NmDes As Integer = 11
        Public Shared NrDes As Integer = 10
        Public Shared NTMAX As Integer = 40
        Public Shared NREGMAX As Integer = 500
        Public Shared MODMAX As Integer = 30
        Public Shared NMAXDIST As Integer = TipoDistancia.RUPTURA
        Public Reg() As RegionSismo
        Public AttMod() As ModeloAtenuacion
        Public Ospec() As Ordenadas
        Public MALLA As MallaCalculo
        Public MAPA As Mapita
        Public COORDCIUD As Lista
        Public NT As Integer
        Public Nreg As Integer
        Public Nmod As Integer
        Public TR() As Double
        Public TitGen As String
        Public FILEEPS As Integer
        Public FILESMX As Integer
        Public FILEGRA As Integer
        Public FILEMAP As Integer
        Public FILEFUE As Integer
        Public FILEDES As Integer
        Public FILERES As Integer
        Public RMAX As Double
        Public FACT_MIN As Double
        Public DIST_MIN As Double
        Public DIST_DES As TipoDistancia
        Public SFILE As String
        Public BatchFile As String
        Public NomSinExt As String
        Public NomSinPath As String
        Public NomSinPathNiExt As String
        ''' <summary>
        ''' An empty, untitled model: no sources, models or periods, an empty grid, map and cities.
        ''' </summary>
        Public Sub New()
            ReDim Reg(0)
            ReDim AttMod(0)
            ReDim Ospec(0)
            ReDim TR(5)
            MALLA = New MallaCalculo
            MAPA = New Mapita
            COORDCIUD = New Lista
            TitGen = ""
            SFILE = ""
            BatchFile = ""
            NomSinExt = ""
            NomSinPath = ""
            NomSinPathNiExt = ""
        End Sub
        Public ReadOnly Property NumRegPoisson() As Integer
            Get
                Dim n As Integer = 0
                For i As Integer = 1 To Nreg
                    If Reg(i).Model = TipoProceso.Poisson Then n += 1
                Next
                Return n
            End Get
        End Property
        Public ReadOnly Property NumRegCaract() As Integer
            Get
                Return Nreg - NumRegPoisson
            End Get
        End Property
        ''' <summary>
        ''' Reads a model from an XML file whose elements carry the fields of the .DAT (see
        ''' LeeDatos), in the same order; errors = "" when the read is clean, else one line per
        ''' error. The model's data file becomes the XML file's path with extension .DAT. Layout:
        '''   &lt;CRISIS2007&gt;
        '''     &lt;FILERES&gt;1&lt;/FILERES&gt; and likewise FILEGRA FILEMAP FILEFUE FILEDES TipoSites FILESMX FILEEPS
        '''     &lt;TitGen&gt;Guerrero&lt;/TitGen&gt;  &lt;NA&gt;15&lt;/NA&gt;
        '''     &lt;Ordenada&gt;&lt;T/&gt;&lt;A0/&gt;&lt;AU/&gt;&lt;Unidades/&gt;&lt;/Ordenada&gt;      one per period
        '''     &lt;RMAX/&gt; &lt;FACT_MIN/&gt; &lt;DIST_MIN/&gt; five &lt;TR/&gt; &lt;DIST_DES/&gt; (DIST_DES may be left out)
        '''     &lt;Malla&gt;&lt;Loi/&gt;&lt;Lai/&gt;&lt;Dlo/&gt;&lt;Dla/&gt;&lt;Nlo/&gt;&lt;Nla/&gt;&lt;/Malla&gt; when TipoSites = 0,
        '''       else &lt;ListaSitios&gt;site list file&lt;/ListaSitios&gt;
        '''     &lt;PoligonoMalla&gt;&lt;Vertice&gt;&lt;x/&gt;&lt;y/&gt;&lt;/Vertice&gt;...&lt;/PoligonoMalla&gt;   one per grid polygon
        '''     &lt;ModeloAtenuacion&gt;&lt;NombreModelo/&gt;&lt;/ModeloAtenuacion&gt;   user table (NombreModelo = its path), or
        '''     &lt;ModeloAtenuacion&gt;&lt;NombreModelo/&gt;&lt;TipoBuiltIn/&gt;&lt;Parametro/&gt;...&lt;WAmaxBI/&gt;&lt;CoefUnidades/&gt;&lt;/ModeloAtenuacion&gt;
        '''     &lt;Region&gt;&lt;NombreReg/&gt;&lt;Model/&gt;&lt;TipoFuente/&gt;&lt;Imo/&gt;&lt;Activa/&gt;&lt;Rrup_K1/&gt;&lt;Rrup_K2/&gt;
        '''       &lt;Vertice&gt;&lt;x/&gt;&lt;y/&gt;&lt;z/&gt;&lt;/Vertice&gt;...
        '''       &lt;DatPoiss&gt;&lt;Lambda0/&gt;&lt;EBeta/&gt;&lt;cBeta/&gt;&lt;Emu/&gt;&lt;sMu/&gt;&lt;M1/&gt;&lt;M0/&gt;&lt;M2/&gt;&lt;/DatPoiss&gt; (M2 may be left out)
        '''         or &lt;DatCarac&gt;&lt;EMt/&gt;&lt;T0/&gt;&lt;D/&gt;&lt;F/&gt;&lt;sMt/&gt;&lt;M0/&gt;&lt;Mu/&gt;&lt;/DatCarac&gt;
        '''       &lt;PolAte&gt;&lt;NombrePol/&gt;&lt;Vertice&gt;&lt;x/&gt;&lt;y/&gt;&lt;/Vertice&gt;...&lt;Imo/&gt;&lt;/PolAte&gt;...
        '''     &lt;/Region&gt;...
        '''     &lt;MAPA&gt;map file&lt;/MAPA&gt; &lt;COORDCIUD&gt;cities file&lt;/COORDCIUD&gt;  (left out or empty: none)
        '''   &lt;/CRISIS2007&gt;
        ''' </summary>
        Public Shared Function ImportXML(ByVal archivo As String, ByRef errors As String) As HazardModel
            Dim H As New HazardModel
            H.SetDataFile(archivo)
            H.SetDataFile(H.NomSinExt & ".DAT")
            Dim doc As New System.Xml.XmlDocument
            Try
                doc.Load(archivo)
            Catch ex As Exception
                errors = archivo & ": " & ex.Message
                Return H
            End Try
            Dim lineas As New List(Of String), donde As New List(Of String)
            XmlALineas(doc.DocumentElement, lineas, donde)
            Dim err As List(Of String) = H.LeeLineas(lineas.ToArray(), donde.ToArray())
            err.RemoveAt(0)
            errors = String.Join(vbCrLf, err.ToArray())
            Return H
        End Function
        ''' <summary>Turns the XML layout of ImportXML into the lines of a .DAT.</summary>
        Private Shared Sub XmlALineas(ByVal raiz As System.Xml.XmlElement, ByVal L As List(Of String), ByVal D As List(Of String))
            Dim Pon = Sub(texto As String, sitio As String)
                          L.Add(texto)
                          D.Add(sitio)
                      End Sub
            Dim regs As System.Xml.XmlNodeList = raiz.SelectNodes("Region")
            Dim mods As System.Xml.XmlNodeList = raiz.SelectNodes("ModeloAtenuacion")
            Dim ords As System.Xml.XmlNodeList = raiz.SelectNodes("Ordenada")
            Pon("[CRISIS2007 format]", "<" & raiz.Name & ">")
            Pon(Valores(raiz, "FILERES", "FILEGRA", "FILEMAP", "FILEFUE", "FILEDES", "TipoSites", "FILESMX", "FILEEPS"), "output options (<FILERES>...)")
            Pon(Valores(raiz, "TitGen"), "<TitGen>")
            Pon(regs.Count & "," & mods.Count & "," & ords.Count & "," & Valores(raiz, "NA"), "<NA>")
            For i As Integer = 0 To ords.Count - 1
                Pon(Valores(ords(i), "T", "A0", "AU", "Unidades"), "<Ordenada> " & i + 1)
            Next
            Dim glob As String = Valores(raiz, "RMAX", "FACT_MIN", "DIST_MIN")
            For Each tr As System.Xml.XmlNode In raiz.SelectNodes("TR")
                glob &= "," & tr.InnerText.Trim()
            Next
            If raiz("DIST_DES") IsNot Nothing Then glob &= "," & Valores(raiz, "DIST_DES")
            Pon(glob, "<RMAX> <FACT_MIN> <DIST_MIN> <TR> <DIST_DES>")
            If Valores(raiz, "TipoSites") = "0" Then
                Pon(Valores(raiz("Malla"), "Loi", "Lai", "Dlo", "Dla", "Nlo", "Nla"), "<Malla>")
            Else
                Pon(Valores(raiz, "ListaSitios"), "<ListaSitios>")
            End If
            Dim pols As System.Xml.XmlNodeList = raiz.SelectNodes("PoligonoMalla")
            Pon(CStr(pols.Count), "<PoligonoMalla>")
            For i As Integer = 0 To pols.Count - 1
                XmlVertices(pols(i), "<PoligonoMalla> " & i + 1, False, Pon)
            Next
            For i As Integer = 0 To mods.Count - 1
                Dim m As System.Xml.XmlNode = mods(i)
                Dim sitio As String = "<ModeloAtenuacion> " & i + 1
                If m("TipoBuiltIn") Is Nothing OrElse m("TipoBuiltIn").InnerText.Trim() = "0" Then
                    Pon(Valores(m, "NombreModelo"), sitio)
                Else
                    Pon("BUILT-IN" & Valores(m, "NombreModelo"), sitio)
                    Dim bi As String = Valores(m, "TipoBuiltIn")
                    For Each p As System.Xml.XmlNode In m.SelectNodes("Parametro")
                        bi &= "," & p.InnerText.Trim()
                    Next
                    Pon(bi & "," & Valores(m, "WAmaxBI", "CoefUnidades"), sitio)
                End If
            Next
            For i As Integer = 0 To regs.Count - 1
                Dim r As System.Xml.XmlNode = regs(i)
                Dim sitio As String = "<Region> " & i + 1
                Pon(Valores(r, "NombreReg"), sitio)
                Pon(Valores(r, "Model", "TipoFuente", "Imo", "Activa", "Rrup_K1", "Rrup_K2"), sitio)
                XmlVertices(r, sitio, True, Pon)
                If r("DatPoiss") IsNot Nothing Then
                    Dim p As String = Valores(r("DatPoiss"), "Lambda0", "EBeta", "cBeta", "Emu", "sMu", "M1", "M0")
                    If r("DatPoiss")("M2") IsNot Nothing Then p &= "," & Valores(r("DatPoiss"), "M2")
                    Pon(p, sitio & " <DatPoiss>")
                Else
                    Pon(Valores(r("DatCarac"), "EMt", "T0", "D", "F", "sMt", "M0", "Mu"), sitio & " <DatCarac>")
                End If
                Dim pa As System.Xml.XmlNodeList = r.SelectNodes("PolAte")
                Pon(CStr(pa.Count), sitio & " <PolAte>")
                For k As Integer = 0 To pa.Count - 1
                    Pon(Valores(pa(k), "NombrePol"), sitio & " <PolAte> " & k + 1)
                    XmlVertices(pa(k), sitio & " <PolAte> " & k + 1, False, Pon)
                    Pon(Valores(pa(k), "Imo"), sitio & " <PolAte> " & k + 1 & " <Imo>")
                Next
            Next
            Pon(If(Valores(raiz, "MAPA") = "", "Empty", Valores(raiz, "MAPA")), "<MAPA>")
            Pon(If(Valores(raiz, "COORDCIUD") = "", "Empty", Valores(raiz, "COORDCIUD")), "<COORDCIUD>")
        End Sub
        Private Shared Sub XmlVertices(ByVal padre As System.Xml.XmlNode, ByVal sitio As String, ByVal conZ As Boolean, ByVal Pon As Action(Of String, String))
            Dim vs As System.Xml.XmlNodeList = padre.SelectNodes("Vertice")
            Pon(CStr(vs.Count), sitio & " <Vertice>")
            For j As Integer = 0 To vs.Count - 1
                Pon(If(conZ, Valores(vs(j), "x", "y", "z"), Valores(vs(j), "x", "y")), sitio & " <Vertice> " & j + 1)
            Next
        End Sub
        ''' <summary>The texts of the named child elements of el, joined by commas ("" for a missing one).</summary>
        Private Shared Function Valores(ByVal el As System.Xml.XmlNode, ByVal ParamArray nombres() As String) As String
            Dim t(nombres.Length - 1) As String
            For k As Integer = 0 To nombres.Length - 1
                If el IsNot Nothing AndAlso el(nombres(k)) IsNot Nothing Then t(k) = el(nombres(k)).InnerText.Trim() Else t(k) = ""
            Next
            Return String.Join(",", t)
        End Function
        ''' <summary>
        ''' Sets the data file (SFILE) and the names built from it: NomSinExt (path without the
        ''' extension, the base of every output file), NomSinPath (file name) and NomSinPathNiExt.
        ''' </summary>
        Public Sub SetDataFile(ByVal archivo As String)
            SFILE = archivo
            Dim barra As Integer = System.Math.Max(archivo.LastIndexOf("\"c), archivo.LastIndexOf("/"c))
            Dim punto As Integer = archivo.LastIndexOf("."c)
            If punto <= barra Then punto = archivo.Length
            NomSinExt = archivo.Substring(0, punto)
            NomSinPath = archivo.Substring(barra + 1)
            NomSinPathNiExt = archivo.Substring(barra + 1, punto - barra - 1)
        End Sub
        Public Sub SetBatchFile(ByVal archivo As String)
            BatchFile = archivo
        End Sub
        ''' <summary>
        ''' Reads the data file SFILE into this model. Returns the errors found at 1..n; an upper
        ''' bound of 0 means a clean read. Layout, one item per line (numbers with a decimal point,
        ''' lists comma separated; as SalvarArchivoDatos writes it):
        '''   [CRISIS2007 format. Be careful when editing this file by hand]
        '''   FILERES,FILEGRA,FILEMAP,FILEFUE,FILEDES,TipoSites,FILESMX,FILEEPS
        '''   TitGen
        '''   Nreg,Nmod,NT,NA
        '''   T,A0,AU,Units                                 NT lines
        '''   RMAX,FACT_MIN,DIST_MIN,TR1,...,TR5[,DIST_DES]  (no DIST_DES: 0)
        '''   Loi,Lai,Dlo,Dla,Nlo,Nla                        TipoSites = 0; else the site list file
        '''   NPolGrid, then per polygon: Nver and Nver lines x,y
        '''   per model: the table file path, or "BUILT-IN" &amp; name and a line
        '''     TipoBuiltIn,P1..Pn,WAmaxBI,CoefUnidades (n = parameters of that built-in model)
        '''   per source: name; Model,TipoFuente,Imo(0),Activa,Rrup_K1,Rrup_K2; Nver and Nver lines
        '''     x,y,z; Lambda0,EBeta,cBeta,Emu,sMu,M1,M0[,M2] (Model 1; no M2: Emu + 3 sMu, at
        '''     least M1) or EMt,T0,D,F,sMt,M0,Mu; Npolate and per polygon: name, Nver, Nver lines
        '''     x,y, Imo(k)
        '''   map file or Empty
        '''   cities file or Empty
        ''' </summary>
        Public Function LeeDatos() As String()
            If Not System.IO.File.Exists(SFILE) Then Return New String() {"", "File not found: " & SFILE}
            Dim lineas() As String = System.IO.File.ReadAllLines(SFILE, System.Text.Encoding.Default)
            Dim donde(lineas.Length - 1) As String
            For k As Integer = 0 To lineas.Length - 1
                donde(k) = "Line " & k + 1
            Next
            Return LeeLineas(lineas, donde).ToArray()
        End Function
        ''' <summary>A fault in the file's layout, after which nothing more can be read.</summary>
        Private Class ErrorFormato
            Inherits Exception
            Public Sub New(ByVal mensaje As String)
                MyBase.New(mensaje)
            End Sub
        End Class
        ''' <summary>Reads lines in the .DAT layout; donde(k) names line k in the messages.</summary>
        Private Class Lector
            Private lineas(), donde() As String
            Private k As Integer = -1
            Public Errores As New List(Of String)
            Public Sub New(ByVal lineas() As String, ByVal donde() As String)
                Me.lineas = lineas
                Me.donde = donde
                Errores.Add("")
            End Sub
            Public Function Sig(ByVal que As String) As String
                k += 1
                If k >= lineas.Length Then Throw New ErrorFormato("The file ends before " & que)
                Return lineas(k).Trim()
            End Function
            ''' <summary>Where the last line read is, for the messages.</summary>
            Public ReadOnly Property Aqui() As String
                Get
                    Return donde(k)
                End Get
            End Property
            Public Sub Falla(ByVal que As String)
                Errores.Add(donde(k) & ": " & que)
            End Sub
            ''' <summary>The next line split at commas; its number of fields must be nmin..nmax.</summary>
            Public Function Campos(ByVal que As String, ByVal nmin As Integer, ByVal nmax As Integer) As String()
                Dim f() As String = Sig(que).Split(","c)
                If f.Length < nmin Or f.Length > nmax Then
                    Throw New ErrorFormato(donde(k) & ": " & que & ": " & If(nmin = nmax, CStr(nmin), nmin & " or " & nmax) & " values expected, " & f.Length & " found")
                End If
                Return f
            End Function
            Public Function Num(ByVal s As String, ByVal que As String) As Double
                Dim v As Double
                If Double.TryParse(s.Trim(), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, v) Then Return v
                Falla(que & ": '" & s.Trim() & "' is not a number")
                Return 0
            End Function
            Public Function Ent(ByVal s As String, ByVal que As String) As Integer
                Dim v As Integer
                If Integer.TryParse(s.Trim(), v) Then Return v
                Falla(que & ": '" & s.Trim() & "' is not a whole number")
                Return 0
            End Function
            ''' <summary>A line holding a count (0 or more).</summary>
            Public Function Cuenta(ByVal que As String) As Integer
                Dim v As Integer
                If Not Integer.TryParse(Sig(que), v) OrElse v < 0 Then Throw New ErrorFormato(donde(k) & ": " & que & ": '" & lineas(k).Trim() & "' is not a count")
                Return v
            End Function
            Public Function LeePoligono(ByVal que As String, ByVal conZ As Boolean) As Poligono
                Dim n As Integer = Cuenta("number of vertices of " & que)
                Dim P As New Poligono(n)
                For j As Integer = 1 To n
                    Dim f() As String = Campos("vertex " & j & " of " & que, If(conZ, 3, 2), If(conZ, 3, 2))
                    P.AddVertice(j, New PointType(Num(f(0), "x"), Num(f(1), "y"), If(conZ, Num(f(2), "z"), 0)))
                Next
                Return P
            End Function
        End Class
        ''' <summary>
        ''' Fills this model from lines in the .DAT layout (see LeeDatos); returns the errors at 1..n.
        ''' </summary>
        Private Function LeeLineas(ByVal lineas() As String, ByVal donde() As String) As List(Of String)
            Dim L As New Lector(lineas, donde)
            Dim f() As String
            Dim i, j, n As Integer
            Try
                If Not L.Sig("the header").StartsWith("[CRISIS2007") Then Throw New ErrorFormato(donde(0) & ": not a CRISIS2007 data file (the first line must start with [CRISIS2007)")
                f = L.Campos("output options", 8, 8)
                FILERES = L.Ent(f(0), "FILERES") : FILEGRA = L.Ent(f(1), "FILEGRA") : FILEMAP = L.Ent(f(2), "FILEMAP")
                FILEFUE = L.Ent(f(3), "FILEFUE") : FILEDES = L.Ent(f(4), "FILEDES")
                MALLA = New MallaCalculo
                MALLA.TipoSites = L.Ent(f(5), "type of sites")
                FILESMX = L.Ent(f(6), "FILESMX") : FILEEPS = L.Ent(f(7), "FILEEPS")
                TitGen = L.Sig("the title")
                f = L.Campos("numbers of sources, models, periods and levels", 4, 4)
                Dim numReg As Integer = L.Ent(f(0), "number of sources")
                Dim numMod As Integer = L.Ent(f(1), "number of models")
                Dim numPer As Integer = L.Ent(f(2), "number of periods")
                Ordenadas.NA = L.Ent(f(3), "number of intensity levels")
                ReDim Ospec(0)
                NT = 0
                For i = 1 To numPer
                    f = L.Campos("period " & i, 4, 4)
                    Dim O As New Ordenadas
                    O.T = L.Num(f(0), "T") : O.Amin = L.Num(f(1), "A0") : O.Amax = L.Num(f(2), "AU") : O.Unidades = f(3).Trim()
                    ReDim Preserve Ospec(i)
                    Ospec(i) = O
                    NT = i
                Next
                f = L.Campos("global parameters", 8, 9)
                RMAX = L.Num(f(0), "RMAX") : FACT_MIN = L.Num(f(1), "FACT_MIN") : DIST_MIN = L.Num(f(2), "DIST_MIN")
                ReDim TR(5)
                For i = 1 To 5
                    TR(i) = L.Num(f(2 + i), "TR" & i)
                Next
                DIST_DES = If(f.Length = 9, L.Ent(f(8), "DIST_DES"), 0)
                If MALLA.TipoSites = 0 Then
                    f = L.Campos("grid", 6, 6)
                    MALLA.Loi = L.Num(f(0), "Loi") : MALLA.Lai = L.Num(f(1), "Lai") : MALLA.Dlo = L.Num(f(2), "Dlo") : MALLA.Dla = L.Num(f(3), "Dla")
                    MALLA.Nlo = L.Ent(f(4), "Nlo") : MALLA.Nla = L.Ent(f(5), "Nla")
                Else
                    Dim archLista As String = L.Sig("the site list file")
                    If Not MALLA.Site_List.LeeArchSitios(archLista) Then L.Falla("cannot read the site list file " & archLista)
                End If
                n = L.Cuenta("number of grid polygons")
                ReDim MALLA.PolGrid(n)
                For i = 1 To n
                    MALLA.PolGrid(i) = L.LeePoligono("grid polygon " & i, False)
                    MALLA.NPolGrid = i
                Next
                ReDim AttMod(0)
                Nmod = 0
                For i = 1 To numMod
                    Dim s As String = L.Sig("attenuation model " & i)
                    Dim A As New ModeloAtenuacion
                    A.Initialize(0, 0, 0)
                    If s.StartsWith("BUILT-IN") Then
                        A.NombreModelo = s.Substring(8)
                        f = L.Campos("built-in model " & i, 3, 999)
                        A.TipoBuiltIn = L.Ent(f(0), "built-in model type")
                        If A.TipoBuiltIn < 1 Or A.TipoBuiltIn > ModeloAtenuacion.NUM_MODBI Then Throw New ErrorFormato(L.Aqui & ": attenuation model " & i & ": unknown built-in model type " & A.TipoBuiltIn)
                        Dim np As Integer = ModeloAtenuacion.MODBI(A.TipoBuiltIn).NumParametros
                        If f.Length <> np + 3 Then Throw New ErrorFormato(L.Aqui & ": attenuation model " & i & " (" & A.NombreModelo & "): " & np + 3 & " values expected, " & f.Length & " found")
                        A.TipoDis = ModeloAtenuacion.MODBI(A.TipoBuiltIn).TipoDis
                        For j = 1 To np
                            A.Parametros(j) = L.Num(f(j), "parameter " & j)
                        Next
                        A.WAmaxBI = L.Num(f(np + 1), "truncation")
                        A.CoefUnidades = L.Num(f(np + 2), "units coefficient")
                    Else
                        A.NombreModelo = s
                        A.TipoBuiltIn = 0
                        ' Read now, so that its distance type is known before any intensity is asked for.
                        A.LeeTablaAtenuacion(Ospec)
                    End If
                    ReDim Preserve AttMod(i)
                    AttMod(i) = A
                    Nmod = i
                Next
                ReDim Reg(0)
                Nreg = 0
                For i = 1 To numReg
                    Dim nombre As String = L.Sig("source " & i)
                    Dim que As String = "source " & i & " (" & nombre & ")"
                    f = L.Campos(que, 6, 6)
                    Dim R As New RegionSismo(0, 0)
                    R.NombreReg = nombre
                    R.Model = L.Ent(f(0), "process")
                    If R.Model <> TipoProceso.Poisson And R.Model <> TipoProceso.Caracteristico Then L.Falla("process " & R.Model & " is neither 1 (Poisson) nor 2 (characteristic)")
                    R.TipoFuente = L.Ent(f(1), "source type")
                    R.Imo(0) = L.Ent(f(2), "attenuation model")
                    If R.Imo(0) < 0 Or R.Imo(0) > numMod Then L.Falla("attenuation model " & R.Imo(0) & " does not exist")
                    If Not Boolean.TryParse(f(3).Trim(), R.Activa) Then L.Falla("active: '" & f(3).Trim() & "' is neither True nor False")
                    R.Rrup_K1 = L.Num(f(4), "K1") : R.Rrup_K2 = L.Num(f(5), "K2")
                    R.Vertices = L.LeePoligono(que, True)
                    If R.Model = TipoProceso.Poisson Then
                        f = L.Campos("seismicity of " & que, 7, 8)
                        With R.DatPoiss
                            .Lambda0 = L.Num(f(0), "Lambda0") : .EBeta = L.Num(f(1), "EBeta") : .cBeta = L.Num(f(2), "cBeta")
                            .Emu = L.Num(f(3), "Emu") : .sMu = L.Num(f(4), "sMu") : .M1 = L.Num(f(5), "M1") : .M0 = L.Num(f(6), "M0")
                            .M2 = If(f.Length = 8, L.Num(f(7), "M2"), System.Math.Max(.M1, .Emu + 3 * .sMu))
                        End With
                    Else
                        f = L.Campos("seismicity of " & que, 7, 7)
                        With R.DatCarac
                            .EMt = L.Num(f(0), "EMt") : .T0 = L.Num(f(1), "T0") : .D = L.Num(f(2), "D") : .F = L.Num(f(3), "F")
                            .sMt = L.Num(f(4), "sMt") : .M0 = L.Num(f(5), "M0") : .Mu = L.Num(f(6), "Mu")
                        End With
                    End If
                    n = L.Cuenta("number of special polygons of " & que)
                    For k As Integer = 1 To n
                        Dim nombrePol As String = L.Sig("special polygon " & k & " of " & que)
                        R.RedimPoligonos(k)
                        R.PolAte(k) = L.LeePoligono("special polygon " & k & " of " & que, False)
                        R.PolAte(k).NombrePol = nombrePol
                        R.Imo(k) = L.Ent(L.Sig("the model of special polygon " & k & " of " & que), "attenuation model")
                        If R.Imo(k) < 0 Or R.Imo(k) > numMod Then L.Falla("attenuation model " & R.Imo(k) & " does not exist")
                    Next
                    AddRegion(R)
                Next
                MAPA = New Mapita
                Dim archMapa As String = L.Sig("the map file")
                If archMapa <> "Empty" AndAlso Not MAPA.LeeMapa(archMapa) Then L.Falla("cannot read the map file " & archMapa)
                COORDCIUD = New Lista
                Dim ciudades As String = L.Sig("the cities file")
                If ciudades <> "Empty" AndAlso Not COORDCIUD.LeeArchSitios(ciudades) Then L.Falla("cannot read the cities file " & ciudades)
            Catch ex As ErrorFormato
                L.Errores.Add(ex.Message)
            End Try
            Return L.Errores
        End Function
        ''' <summary>Appends the source R (not a copy) as Reg(Nreg).</summary>
        Public Sub AddRegion(ByVal R As RegionSismo)
            Nreg += 1
            ReDim Preserve Reg(Nreg)
            Reg(Nreg) = R
        End Sub
        ''' <summary>Removes Reg(i); the later sources move down one place.</summary>
        Public Sub DeleteRegion(ByVal i As Integer)
            For k As Integer = i To Nreg - 1
                Reg(k) = Reg(k + 1)
            Next
            Nreg -= 1
            ReDim Preserve Reg(Nreg)
        End Sub
        ''' <summary>Appends a copy of A as AttMod(Nmod).</summary>
        Public Sub AddAttMod(ByVal A As ModeloAtenuacion)
            Nmod += 1
            ReDim Preserve AttMod(Nmod)
            AttMod(Nmod) = CopiaModelo(A)
        End Sub
        ''' <summary>Replaces AttMod(i) by a copy of A.</summary>
        Public Sub SetAttMod(ByVal i As Integer, ByVal A As ModeloAtenuacion)
            AttMod(i) = CopiaModelo(A)
        End Sub
        ''' <summary>Removes AttMod(i); the later models move down one place.</summary>
        Public Sub DeleteAttMod(ByVal i As Integer)
            For k As Integer = i To Nmod - 1
                AttMod(k) = AttMod(k + 1)
            Next
            Nmod -= 1
            ReDim Preserve AttMod(Nmod)
        End Sub
        ''' <summary>
        ''' A copy of A that shares nothing changeable with it: every field is copied, arrays as
        ''' new arrays.
        ''' </summary>
        Private Shared Function CopiaModelo(ByVal A As ModeloAtenuacion) As ModeloAtenuacion
            Dim C As New ModeloAtenuacion
            For Each campo As System.Reflection.FieldInfo In GetType(ModeloAtenuacion).GetFields(System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic)
                Dim v As Object = campo.GetValue(A)
                If TypeOf v Is Array Then v = CType(v, Array).Clone()
                campo.SetValue(C, v)
            Next
            Return C
        End Function

        ''' <summary>
        ''' The disaggregation grid of the run. The longitude axis holds NrDes distance bins of width
        ''' RMAX / NrDes from 0 km; the latitude axis holds NmDes magnitude edges, evenly spaced from
        ''' the lowest threshold magnitude of the sources up to the highest maximum magnitude, so its
        ''' NmDes - 1 bins cover every magnitude the run integrates.
        ''' </summary>
        Public Function CalculaMallaDesagregacion() As MallaCalculo
            Dim Malla As New MallaCalculo
            Dim Mmin As Double = Double.MaxValue
            Dim Mmax As Double = Double.MinValue
            Dim i, k As Integer
            For i = 1 To Nreg
                If Reg(i).Model = TipoProceso.Poisson Then
                    Mmin = System.Math.Min(Mmin, Reg(i).DatPoiss.M0)
                    Mmax = System.Math.Max(Mmax, Reg(i).DatPoiss.M2)
                    For k = 1 To Reg(i).NumMu
                        Mmax = System.Math.Max(Mmax, Reg(i).Mu(k).Value)
                    Next
                Else
                    Mmin = System.Math.Min(Mmin, Reg(i).DatCarac.M0)
                    Mmax = System.Math.Max(Mmax, Reg(i).DatCarac.Mu)
                End If
            Next
            If Mmax <= Mmin Then Mmax = Mmin + 1
            Malla.Nlo = NrDes
            Malla.Nla = NmDes
            Malla.Loi = 0
            Malla.Dlo = RMAX / NrDes
            Malla.Lai = Mmin
            Malla.Dla = (Mmax - Mmin) / (NmDes - 1)
            Return Malla
        End Function

        ''' <summary>
        ''' Writes the sources as a shapefile archivo.shp/.shx/.dbf (archivo has no extension), one record
        ''' per source with its name in field NOMBRE: area sources as polygons, line sources as polylines,
        ''' point sources as multipoints, x and y only. A shapefile holds one shape type, so a model that
        ''' mixes types gets one file per type, archivo_area, archivo_line and archivo_point. Polygon rings
        ''' are closed and in reverse order, so a counter-clockwise source becomes the clockwise ring that
        ''' shapefiles expect (Import SHP reverses them back). Returns "" on success, else the reason.
        ''' </summary>
        Public Function ExportToShape(ByVal archivo As String) As String
            Dim tipos() As TipoSource = {TipoSource.Area, TipoSource.Line, TipoSource.Point}
            Dim codigos() As Integer = {5, 3, 8}
            Dim sufijos() As String = {"_area", "_line", "_point"}
            Dim cuantos(2) As Integer, numTipos As Integer = 0
            Dim campos(1) As DBFFieldDescriptor
            campos(1) = New DBFFieldDescriptor("NOMBRE", "C"c, CByte(100), CByte(0))
            Try
                For i As Integer = 1 To Nreg
                    cuantos(Array.IndexOf(tipos, Reg(i).TipoFuente)) += 1
                Next i
                For k As Integer = 0 To 2
                    If cuantos(k) > 0 Then numTipos += 1
                Next k
                For k As Integer = 0 To 2
                    If cuantos(k) = 0 Then Continue For
                    Dim shp As New Shape
                    shp.OpenCreate(archivo & If(numTipos > 1, sufijos(k), ""), codigos(k), campos)
                    For i As Integer = 1 To Nreg
                        If Reg(i).TipoFuente <> tipos(k) Then Continue For
                        Dim rec As New ShapeRecord(codigos(k))
                        Dim nv As Integer = Reg(i).Vertices.Nver
                        If tipos(k) = TipoSource.Area Then
                            For j As Integer = nv To 1 Step -1
                                rec.AddPoint(Reg(i).Vertices.Vertice(j), 1)
                            Next j
                            If nv > 0 Then rec.AddPoint(Reg(i).Vertices.Vertice(nv), 1)
                        Else
                            For j As Integer = 1 To nv
                                rec.AddPoint(Reg(i).Vertices.Vertice(j), If(tipos(k) = TipoSource.Line, 1, 0))
                            Next j
                        End If
                        Dim fila As New DBFRecord(True, 1)
                        fila.Valor(1) = Reg(i).NombreReg
                        shp.AddRecord(fila, rec)
                    Next i
                    shp.Close()
                Next k
            Catch ex As Exception
                Return ex.Message
            End Try
            Return ""
        End Function
    End Class
End Namespace
