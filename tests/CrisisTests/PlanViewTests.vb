Imports Crisis.Graph.Graficas
Imports Crisis.GeneralFunctions.Enumerations

Public Class PlanViewTests
    <Fact>
    Public Sub GraphWindowMapsBothWaysWithYUp()
        Dim g As New GRAPH_MOS(200, 100)
        ' Pairs may come in either order; the window is x -100..-98, y 15..16.
        g.Ventana(-98, -100, 16, 15)
        Assert.Equal(-100.0F, g.EscLogica.Left)
        Assert.Equal(-98.0F, g.EscLogica.Right)
        Assert.Equal(16.0F, g.EscLogica.Top)
        Assert.Equal(15.0F, g.EscLogica.Bottom)
        Assert.Equal(0.0, g.LogToPixX(-100), 6)
        Assert.Equal(200.0, g.LogToPixX(-98), 6)
        ' y grows upwards: the top of the window is pixel row 0.
        Assert.Equal(0.0, g.LogToPixY(16), 6)
        Assert.Equal(100.0, g.LogToPixY(15), 6)
        Assert.Equal(New Point(50, 25), g.LogToPix(-99.5, 15.75))
        Assert.Equal(-99.5, g.PixToLogX(50), 5)
        Assert.Equal(15.75, g.PixToLogY(25), 5)
        Assert.Equal(-99.123, g.PixToLogX(g.LogToPixX(-99.123)), 5)
        Assert.Equal(15.321, g.PixToLogY(g.LogToPixY(15.321)), 5)

        ' Drawing lands where the conversion says: a cell over the left half, upper half.
        Assert.Null(g.BM)
        g.Limpia()
        g.Celda(-100, 15.5, -99, 16, Color.Red)
        Assert.Equal(200, g.BM.Width)
        Assert.Equal(Color.Red.ToArgb(), g.BM.GetPixel(40, 20).ToArgb())
        Assert.Equal(Color.White.ToArgb(), g.BM.GetPixel(40, 80).ToArgb())
        Assert.Equal(Color.White.ToArgb(), g.BM.GetPixel(150, 20).ToArgb())
    End Sub
End Class

''' <summary>
''' The plan views of the input screens, drawn on the example model (EXAMPLE1.DAT with its map
''' and cities).
''' </summary>
<Collection("HM")>
Public Class PlanViewScreenTests

    Private Shared Sub LeeEjemplo()
        ' The built-in models as frmBas_Load sets them up; the example names one.
        For i As Integer = 1 To Crisis.Attenuation.Attenuation.ModeloAtenuacion.NUM_MODBI
            Crisis.Attenuation.Attenuation.ModeloAtenuacion.MODBI(i).Initialize(i)
        Next
        ' Initial Tips writes next to the (possibly shadow-copied) exe, where the map and cities
        ' files that the example names must also be.
        Dim destino As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(CRISIS2007.frmWelcome).Assembly.Location), "Example")
        Dim origen As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Example")
        IO.Directory.CreateDirectory(destino)
        For Each asc As String In IO.Directory.GetFiles(origen, "*.asc")
            If IO.Path.GetFullPath(destino) <> IO.Path.GetFullPath(origen) Then IO.File.Copy(asc, IO.Path.Combine(destino, IO.Path.GetFileName(asc)), True)
        Next
        Using f As New CRISIS2007.frmWelcome
            GetType(CRISIS2007.frmWelcome).GetMethod("Cmdinitial_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {Nothing, EventArgs.Empty})
        End Using
        CRISIS2007.Declaraciones.HM = New Crisis.GeneralClasses.HazardModel
        CRISIS2007.Declaraciones.HM.SetDataFile(IO.Path.Combine(destino, "EXAMPLE1.DAT"))
        Dim errores() As String = CRISIS2007.Declaraciones.HM.LeeDatos()
        Assert.True(UBound(errores) = 0, Join(errores, vbCrLf))
        Assert.False(CRISIS2007.Declaraciones.HM.MAPA.IsEmpty)
    End Sub

    Private Shared Function Grafica(ByVal f As Form, ByVal campo As String) As GRAPH_MOS
        Return f.GetType().GetField(campo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
    End Function

    ''' <summary>Number of pixels near colour c in the drawing (lines are anti-aliased).</summary>
    Private Shared Function Pixeles(ByVal g As GRAPH_MOS, ByVal c As Color) As Integer
        Dim n As Integer = 0
        For x As Integer = 0 To g.BM.Width - 1
            For y As Integer = 0 To g.BM.Height - 1
                Dim p As Color = g.BM.GetPixel(x, y)
                If Math.Abs(CInt(p.R) - c.R) < 90 And Math.Abs(CInt(p.G) - c.G) < 90 And Math.Abs(CInt(p.B) - c.B) < 90 Then n += 1
            Next
        Next
        Return n
    End Function

    <Fact>
    Public Sub GeometryScreenDrawsTheChosenSourcesAndDoneKeepsANewSource()
        LeeEjemplo()
        Dim HM = CRISIS2007.Declaraciones.HM
        Using f As New CRISIS2007.frmGeom
            f.Show()
            Application.DoEvents()
            ' Load drew the active source 1 (red) in the window of its vertices.
            Dim g As GRAPH_MOS = Grafica(f, "G_PicFuente")
            Assert.True(Pixeles(g, Color.Red) > 50)
            Assert.True(CDbl(f.Txtxi.Text) < -112.5 And CDbl(f.Txtxs.Text) > -107.36)
            ' Range 2..16 leaves source 1 out of the plan and takes the window of the others.
            f.Optrange.Checked = True
            f.TxtNRI.Text = "2"
            f.Newdraw.PerformClick()
            Assert.False(HM.Reg(1).Seleccionada)
            Assert.True(HM.Reg(16).Seleccionada)
            Assert.Equal(0, Pixeles(g, Color.Red))
            Assert.True(Pixeles(g, Color.Blue) > 50)
            Assert.True(Pixeles(Grafica(f, "G_PicGlobal"), Color.Red) > 0)

            ' A new fault source with two typed vertices, kept by Done.
            f.cmdAdd.PerformClick()
            f.InsertRow.PerformClick()
            f.InsertRow.PerformClick()
            f.Grid.Item("Longitude", 0).Value = "-100" : f.Grid.Item("Latitude", 0).Value = "17" : f.Grid.Item("Depth", 0).Value = "10"
            f.Grid.Item("Longitude", 1).Value = "-99" : f.Grid.Item("Latitude", 1).Value = "18" : f.Grid.Item("Depth", 1).Value = "20"
            f.Option2.Checked = True
            f.txtK3.Text = "0.0131826" : f.txtK4.Text = "1.1513"
            ' Draw shows the typed fault at once (blue circle on its second vertex).
            f.Newdraw.PerformClick()
            Assert.Equal(TipoSource.Line, HM.Reg(17).TipoFuente)
            ' Leaving a K box stores the pair; one left empty keeps it, there and on Done.
            Dim sale As Reflection.MethodInfo = GetType(CRISIS2007.frmGeom).GetMethod("txtK3_Leave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            sale.Invoke(f, New Object() {f.txtK4, EventArgs.Empty})
            f.txtK4.Text = ""
            sale.Invoke(f, New Object() {f.txtK4, EventArgs.Empty})
            f.cmdExit.PerformClick()
        End Using
        Assert.Equal(17, HM.Nreg)
        With HM.Reg(17)
            Assert.Equal(TipoSource.Line, .TipoFuente)
            Assert.Equal(2, .Vertices.Nver)
            Assert.Equal(-99.0, .Vertices.Vertice(2).x)
            Assert.Equal(20.0, .Vertices.Vertice(2).z)
            Assert.Equal(0.0131826, .Rrup_K1)
            Assert.Equal(1.1513, .Rrup_K2)
        End With
    End Sub

    <Fact>
    Public Sub GeometryScreenOnANewModelDrawsNothingUntilASourceIsTyped()
        CRISIS2007.Declaraciones.HM = New Crisis.GeneralClasses.HazardModel
        Dim HM = CRISIS2007.Declaraciones.HM
        Using f As New CRISIS2007.frmGeom
            f.Show()
            Application.DoEvents()
            Dim g As GRAPH_MOS = Grafica(f, "G_PicFuente")
            Assert.Equal(0, Pixeles(g, Color.Red))
            f.cmdAdd.PerformClick()
            f.InsertRow.PerformClick()
            f.Grid.Item("Longitude", 0).Value = "-100" : f.Grid.Item("Latitude", 0).Value = "17" : f.Grid.Item("Depth", 0).Value = "10"
            f.Option3.Checked = True
            f.Newdraw.PerformClick()
            ' A point source alone: its window is widened around the point, drawn as a red dot.
            Assert.True(Pixeles(g, Color.Red) > 0)
            Assert.True(CDbl(f.Txtxi.Text) < -100 And CDbl(f.Txtxs.Text) > -100)
            ' Active unticked, then the shapefile import closed unused: the edit is kept.
            f.chkViva.Checked = False
            Dim reloj As New Timer With {.Interval = 100}
            AddHandler reloj.Tick, Sub()
                                       For Each d As Form In Application.OpenForms
                                           If d.Modal Then reloj.Stop() : d.Close() : Exit Sub
                                       Next
                                   End Sub
            reloj.Start()
            GetType(CRISIS2007.frmGeom).GetMethod("ImpShape", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {f.cmdSHP, EventArgs.Empty})
            reloj.Stop()
            Assert.False(HM.Reg(1).Activa)
            Assert.False(f.chkViva.Checked)
            f.cmdExit.PerformClick()
        End Using
        Assert.Equal(TipoSource.Point, HM.Reg(1).TipoFuente)
        Assert.Equal(17.0, HM.Reg(1).Vertices.Vertice(1).y)
    End Sub

    <Fact>
    Public Sub SeismicityOccurrenceAndAttenuationScreensDrawTheirPlans()
        LeeEjemplo()
        Dim HM = CRISIS2007.Declaraciones.HM
        Using f As New CRISIS2007.frmDS
            f.Show()
            Application.DoEvents()
            f.Optall.Checked = True
            Dim g As GRAPH_MOS = Grafica(f, "G_PicPois")
            Assert.True(Pixeles(g, Color.Red) > 0)
            Assert.True(Pixeles(g, Color.Blue) > 50)
            Assert.True(f.lblxm.Visible)
        End Using
        Using f As New CRISIS2007.frmModelosOcurrencia
            f.Show()
            Application.DoEvents()
            ' Source 1 (Poisson) is the one scrolled to: red among the Poisson sources only.
            Assert.True(Pixeles(Grafica(f, "G_PicPoisson"), Color.Red) > 0)
            Assert.Equal(0, Pixeles(Grafica(f, "G_PicCaracter"), Color.Red))
            Assert.True(Pixeles(Grafica(f, "G_PicCaracter"), Color.Blue) > 0)
        End Using
        Using f As New CRISIS2007.frmatte
            ' Load calls DibujarMapa before a source is active: it only clears.
            Dim dibuja As Reflection.MethodInfo = GetType(CRISIS2007.frmatte).GetMethod("DibujarMapa", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            dibuja.Invoke(f, New Object() {"Desde active-all", EventArgs.Empty})
            Dim g As GRAPH_MOS = Grafica(f, "G_PicFuente")
            Assert.Equal(0, Pixeles(g, Color.Red))
            For i As Integer = 1 To HM.Nreg
                HM.Reg(i).Seleccionada = True
            Next
            GetType(CRISIS2007.frmatte).GetField("RegActiva", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(f, CShort(1))
            f.optAll.Checked = True
            dibuja.Invoke(f, New Object() {f.Draw, EventArgs.Empty})
            Assert.True(Pixeles(g, Color.Red) > 0)
            Assert.True(Pixeles(g, Color.Blue) > 50)
        End Using
    End Sub
End Class
