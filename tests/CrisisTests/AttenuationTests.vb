Imports CRISIS2007.Declaraciones
Imports Crisis.Attenuation.Attenuation
Imports ERN.RandomFunctions
Imports WELTEZO.MiniGraph

Public Class AttenuationTests
    Shared Sub New()
        For i As Integer = 1 To ModeloAtenuacion.NUM_MODBI
            ModeloAtenuacion.MODBI(i).Initialize(i)
        Next
    End Sub

    Private Shared Function Periodos(ParamArray T() As Double) As Ordenadas()
        Dim o(T.Length) As Ordenadas
        For i As Integer = 1 To T.Length
            o(i) = New Ordenadas With {.T = T(i - 1)}
        Next
        Return o
    End Function

    Private Shared Function Tabla(ByVal texto As String) As ModeloAtenuacion
        Dim f As String = System.IO.Path.GetTempFileName()
        System.IO.File.WriteAllText(f, texto)
        Dim A As New ModeloAtenuacion
        A.Initialize(0, 0, 0)
        A.NombreModelo = f
        Return A
    End Function

    ' Two periods, magnitudes 5 and 6 (and 7), distances e^2 and e^3 (and e^4). Period 0.1 s has
    ' one sigma per magnitude and truncation at 2 sigmas; period 1 s has Sigma0 0.5, a depth
    ' coefficient and an absolute truncation of 500.
    Private Const TablaPrueba As String =
        "test table" & vbLf & "3, 5, 1" & vbLf & "3, 2, 1" & vbLf & "2, 2" & vbLf &
        "0.1, -1, 0, -2" & vbLf & "0.4, 0.6, 0.8" & vbLf &
        "100, 50, 20" & vbLf & "200, 100, 40" & vbLf & "400, 200, 80" & vbLf &
        "1.0, 0.5, 0.01, 500" & vbLf &
        "10, 5, 2" & vbLf & "20, 10, 4" & vbLf & "40, 20, 8" & vbLf

    <Fact>
    Public Sub UserTableInterpolatesAndTruncates()
        Dim A As ModeloAtenuacion = Tabla(TablaPrueba)
        Assert.Equal("", A.LeeTablaAtenuacion(Periodos(0.1, 1.0)))
        Assert.Equal(Crisis.GeneralFunctions.Enumerations.TipoDistancia.JOYNER_BOORE, A.TipoDis)
        ' Prepared per spectral ordinate.
        Assert.Equal(2, A.NumPeriodos)
        Assert.True(A.Sla(1).Valor(0) < 0)
        Assert.Equal(0.6, A.Sla(1).Valor(2), 9)
        Assert.Equal(0.5, A.Sla(2).Valor(0), 9)
        Assert.Equal(0.01, A.CoefH(2), 9)
        Assert.Equal(-2.0, A.WAmax(1))

        ' Grid point, then halfway in magnitude and in ln distance: geometric means.
        Dim V As VariableAleatoria = A.Calaca(0.1, 6, System.Math.Exp(3), 0)
        Assert.Equal(100, V.Central, 6)
        V = A.Calaca(0.1, 5.5, System.Math.Exp(2.5), 0)
        Assert.Equal(System.Math.Sqrt(System.Math.Sqrt(100 * 50 * 200 * 100)), V.Central, 6)
        ' Sigma by magnitude, and truncation at 2 sigmas.
        Assert.Equal(0.5, V.Dispersion, 9)
        Assert.True(V.Truncada)
        Assert.Equal(V.Central * System.Math.Exp(2 * 0.5), V.Xmax, 6)
        ' Between the two periods (linear in ln T): sqrt(100 * 10).
        V = A.Calaca(System.Math.Sqrt(0.1), 6, System.Math.Exp(3), 0)
        Assert.Equal(System.Math.Sqrt(1000), V.Central, 6)
        ' Depth coefficient and absolute truncation.
        V = A.Calaca(1.0, 6, System.Math.Exp(3), 10)
        Assert.Equal(10 * System.Math.Exp(0.1), V.Central, 6)
        Assert.Equal(500, V.Xmax)
        ' Outside the grid the edge values hold.
        Assert.Equal(400, A.Calaca(0.1, 8, 1, 0).Central, 6)
    End Sub

    <Fact>
    Public Sub UserTableErrorsAreReported()
        Dim A As New ModeloAtenuacion
        A.NombreModelo = "/nonexistent/x.atn"
        Assert.Contains("does not exist", A.LeeTablaAtenuacion(Periodos(0.1)))
        ' A period the table does not cover.
        Assert.Contains("outside the periods of the table (0.1 to 1 s)", Tabla(TablaPrueba).LeeTablaAtenuacion(Periodos(0.1, 3.0)))
        ' A table cut short, and a non-positive intensity.
        Assert.Contains("ends too soon", Tabla(TablaPrueba.Substring(0, TablaPrueba.Length - 10)).LeeTablaAtenuacion(Periodos(0.1)))
        Assert.Contains("positive", Tabla(TablaPrueba.Replace("200, 100, 40", "200, 0, 40")).LeeTablaAtenuacion(Periodos(0.1)))
        ' A model whose table cannot be read stops Calaca instead of giving a value.
        Dim B As New ModeloAtenuacion
        B.NombreModelo = "/nonexistent/x.atn"
        Assert.Throws(Of InvalidOperationException)(Function() B.Calaca(0.1, 6, 10, 0))
    End Sub

    <Fact>
    Public Sub ExampleTablesReadAndArePlausible()
        For Each f As String In {"ATCOSTAmv2.atn", "Dfv2.atn", "Guerrerov2.atn"}
            Dim A As New ModeloAtenuacion
            A.NombreModelo = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Example", f)
            Assert.Equal("", A.LeeTablaAtenuacion(Periodos(0.005, 0.15, 0.3)))
            Dim pga As Double = A.Calaca(0.005, 7, 50, 20).Central
            Assert.InRange(pga, 10, 1000)
            Assert.True(A.Calaca(0.005, 7, 200, 20).Central < pga)
        Next
        ' The coast table is the Youngs et al. (1997) interface rock form in gal.
        Dim C As New ModeloAtenuacion
        C.NombreModelo = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Example", "ATCOSTAmv2.atn")
        C.LeeTablaAtenuacion(Periodos(0.3))
        Dim Y As ModeloAtenuacion = BuiltIn(4, 0, 0)
        Y.CoefUnidades = 1 / 981.0
        Assert.InRange(C.Calaca(0.3, 7, System.Math.Exp(C.Rinf + 5 * C.DRad), 20).Central / Y.Calaca(0.3, 7, System.Math.Exp(C.Rinf + 5 * C.DRad), 20).Central, 0.999, 1.001)
    End Sub

    Private Shared Function BuiltIn(ByVal k As Integer, ParamArray p() As Double) As ModeloAtenuacion
        Dim A As New ModeloAtenuacion
        A.Initialize(0, 0, 0)
        A.TipoBuiltIn = k
        For i As Integer = 0 To p.Length - 1
            A.Parametros(i + 1) = p(i)
        Next
        Assert.Equal("", A.LeeTablaAtenuacion(Periodos(0.005, 0.3, 1.0)))
        Return A
    End Function

    Private Shared Function Med(ByVal A As ModeloAtenuacion, ByVal T As Double, ByVal M As Double, ByVal R As Double, Optional ByVal H As Double = 20) As Double
        Return A.Calaca(T, M, R, H).Central
    End Function

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    <InlineData(4)>
    Public Sub BuiltInRisesWithMagnitudeAndFallsWithDistance(ByVal k As Integer)
        Dim A As ModeloAtenuacion = BuiltIn(k, 0, 0, 0)
        For Each T As Double In {0.005, 0.3, 1.0}
            Assert.True(Med(A, T, 7, 30) > Med(A, T, 6, 30))
            Assert.True(Med(A, T, 6, 30) > Med(A, T, 5, 30))
            Assert.True(Med(A, T, 6.5, 10) > Med(A, T, 6.5, 50))
            Assert.True(Med(A, T, 6.5, 50) > Med(A, T, 6.5, 150))
            Assert.True(A.Calaca(T, 6.5, 30, 20).Dispersion > 0.3)
        Next
    End Sub

    <Fact>
    Public Sub BuiltInOptionsActAsTheModelsSay()
        ' A&S 1997: reverse above other; hanging wall raises motion at 10 km for M 7; deep soil
        ' lowers short-period and raises long-period motion.
        Assert.True(Med(BuiltIn(1, 0, 0, 0), 0.005, 7, 20) > Med(BuiltIn(1, 2, 0, 0), 0.005, 7, 20))
        Assert.True(Med(BuiltIn(1, 2, 1, 0), 0.005, 7, 10) > Med(BuiltIn(1, 2, 0, 0), 0.005, 7, 10))
        Assert.Equal(Med(BuiltIn(1, 2, 1, 0), 0.005, 7, 40), Med(BuiltIn(1, 2, 0, 0), 0.005, 7, 40))
        Assert.True(Med(BuiltIn(1, 2, 0, 1), 0.005, 7, 5) < Med(BuiltIn(1, 2, 0, 0), 0.005, 7, 5))
        Assert.True(Med(BuiltIn(1, 2, 0, 1), 1.0, 7, 20) > Med(BuiltIn(1, 2, 0, 0), 1.0, 7, 20))
        ' SEA99: soil above rock.
        Assert.True(Med(BuiltIn(2, 1), 0.3, 6, 20) > Med(BuiltIn(2, 0), 0.3, 6, 20))
        ' Garcia 2005: deeper events give more motion.
        Assert.True(Med(BuiltIn(3), 0.005, 6.5, 80, 80) > Med(BuiltIn(3), 0.005, 6.5, 80, 40))
        ' Youngs 1997: intraslab above interface; soil differs from rock.
        Assert.True(Med(BuiltIn(4, 1, 0), 0.3, 7, 80) > Med(BuiltIn(4, 0, 0), 0.3, 7, 80))
        Assert.True(Med(BuiltIn(4, 0, 1), 1.0, 7, 80) > Med(BuiltIn(4, 0, 0), 1.0, 7, 80))
        ' Units: 1 user unit = CoefUnidades original units.
        Dim G As ModeloAtenuacion = BuiltIn(4, 0, 0)
        Dim enG As Double = Med(G, 0.005, 7, 80)
        G.CoefUnidades = 1 / 981.0
        Assert.Equal(enG * 981, Med(G, 0.005, 7, 80), 6)
        ' Names of the options, and truncation of a built-in model.
        Dim S() As String = ModeloAtenuacion.MODBI(1).NombreParametroBuiltIn(New Double() {0, 2, 0, 1})
        Assert.Equal({"Other", "Not hanging wall", "Deep soil"}, {S(1), S(2), S(3)})
        G.WAmaxBI = -3
        Dim V As VariableAleatoria = G.Calaca(0.3, 7, 80, 20)
        Assert.Equal(V.Central * System.Math.Exp(3 * V.Dispersion), V.Xmax, 6)
        ' A period beyond the model's longest is refused.
        Assert.Contains("beyond", G.LeeTablaAtenuacion(Periodos(0.1, 10)))
    End Sub

    <Fact>
    Public Sub BuiltInModelsFollowThePublishedRows()
        ' Garcia 2005, 1.00 s row, M 7, Rcld 100 km, H 60 km: log10 Y = -1.7505 + 0.75555 M -
        ' 0.00168 R - log10 R + 0.00296 H, R = sqrt(100^2 + (0.0075 10^(0.507 M))^2).
        Dim V As VariableAleatoria = BuiltIn(3).Calaca(1.0, 7, 100, 60)
        Assert.Equal(33.6774, V.Central, 3)
        Assert.Equal(0.27728 * System.Math.Log(10), V.Dispersion, 9)
        ' SEA99 rock, 1.00 s row, M 7, r 10 km: PSV = 10^(2.276 + 0.45 - 0.014 - 1.083 log10
        ' sqrt(10^2 + 6.01^2)) cm/s, PSA = PSV 2 pi / T / 981 g.
        V = BuiltIn(2, 0).Calaca(1.0, 7, 10, 0)
        Assert.Equal(0.230670, V.Central, 5)
        Assert.Equal(0.693, V.Dispersion, 9)
        ' A&S 1997, 4.0 s: sigma = b5 - b6 (M - 5) = 0.88 - 0.092 * 2 for M 7.
        Assert.Equal(0.696, BuiltIn(1, 0, 0, 0).Calaca(4.0, 7, 30, 10).Dispersion, 9)
    End Sub

    <Fact>
    Public Sub BuiltInDialogModelIsStoredAsACopy()
        Using F As New CRISIS2007.frmBuiltIn
            F.tabModelos.SelectedIndex = 3
            F.optIntraslab.Checked = True
            F.optSoilY.Checked = True
            F.txtUnidades.Text = "0.00102"
            F.txtTrunc.Text = "-3"
            F.PantallaaArreglo()
            Dim A As ModeloAtenuacion = F.NewAtt
            Assert.Equal(4, A.TipoBuiltIn)
            Assert.Equal({1.0, 1.0}, {A.Parametros(1), A.Parametros(2)})
            Assert.Equal(0.00102, A.CoefUnidades)
            Assert.Equal(-3.0, A.WAmaxBI)
            ' A second model from the same dialog leaves the one already added to the model as it was.
            Dim H As New Crisis.GeneralClasses.HazardModel
            H.AddAttMod(A)
            F.tabModelos.SelectedIndex = 1
            F.PantallaaArreglo()
            Assert.Equal(2, F.NewAtt.TipoBuiltIn)
            Assert.Equal(4, H.AttMod(1).TipoBuiltIn)
            Assert.Equal(1.0, H.AttMod(1).Parametros(2))
            ' Opened again for a new model, it shows the first tab.
            F.IniciaBuiltIn(0)
            Assert.Equal(0, F.tabModelos.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Public Sub MiniGraphDrawsCurvesOnLogAxes()
        Dim G As New MiniGRAPH(1, Color.LightCoral, Color.Beige, "0.0", "0", "R (Km)", "Intensity")
        Dim C As New Curva(2, Color.Blue)
        C.SetValues({0, 1, 10, 100}, {0, 100, 10, 0}, 0)
        G.AddCurva(C)
        G.SetRemark("remark")
        Assert.Equal(1, G.NumCurvas)
        Assert.Equal(3, G.Curve(1).NumPuntos)
        Using P As New PictureBox With {.Width = 300, .Height = 200}
            ' The zero on the log y axis is left out; the other two points are drawn in blue.
            G.DibujaENPictureBox(P, True, True, True, True)
            Dim B As Bitmap = CType(P.Image, Bitmap)
            Dim azules As Integer = 0
            For x As Integer = 0 To B.Width - 1
                For y As Integer = 0 To B.Height - 1
                    Dim c2 As Color = B.GetPixel(x, y)
                    If c2.B > 200 And c2.R < 60 And c2.G < 60 Then azules += 1
                Next
            Next
            Assert.True(azules > 50)
        End Using
    End Sub
    ''' <summary>
    ''' A hazard model with the three example periods and two models: the example coast table
    ''' and the built-in Youngs model for soil, in gal.
    ''' </summary>
    Private Shared Sub ModeloEjemplo()
        HM = New Crisis.GeneralClasses.HazardModel
        HM.Ospec = Periodos(0.005, 0.15, 0.3)
        For p As Integer = 1 To 3
            HM.Ospec(p).Unidades = "gal"
        Next
        HM.NT = 3
        Dim A As New ModeloAtenuacion
        A.NombreModelo = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Example", "ATCOSTAmv2.atn")
        HM.AddAttMod(A)
        Dim B As ModeloAtenuacion = BuiltIn(4, 0, 1)
        B.CoefUnidades = 1 / 981.0
        HM.AddAttMod(B)
    End Sub

    <Fact>
    Public Sub AttenuationScreenDrawsTheThreeCurves()
        ModeloEjemplo()
        Using F As New CRISIS2007.frmatte
            F.numIt.Maximum = 3 : F.numIt.Value = 2
            F.optCurve.Checked = True
            F.numMod.Maximum = 2
            ' Choosing a model draws its 50/16/84 % attenuation curves (the ones Copy writes).
            F.numMod.Value = 2
            Dim G As MiniGRAPH = CType(GetType(CRISIS2007.frmatte).GetField("G_PicAtt", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F), MiniGRAPH)
            Assert.NotNull(F.PicAtt.Image)
            Assert.Equal(3, G.NumCurvas)
            Dim R1 As Double = System.Math.Exp(HM.AttMod(2).Rinf)
            Dim Y As VariableAleatoria = HM.AttMod(2).Calaca(0.15, CDbl(F.txtMag.Text), R1, CDbl(F.txtDepth.Text))
            Assert.Equal(HM.AttMod(2).NRaD, G.Curve(1).NumPuntos)
            Assert.Equal(R1, G.Curve(1).X(1), 9)
            Assert.Equal(Y.Central, G.Curve(1).Y(1), 9)
            Assert.Equal(Y.InverseCDF(0.16), G.Curve(2).Y(1), 9)
            Assert.Equal(Y.InverseCDF(0.84), G.Curve(3).Y(1), 9)
            ' Cancel in the built-in dialog of that model leaves it as it was.
            Dim T As New Timer With {.Interval = 100}
            AddHandler T.Tick, Sub()
                                   For Each d As Form In Application.OpenForms
                                       If TypeOf d Is CRISIS2007.frmBuiltIn AndAlso d.Visible Then T.Stop() : CType(d, CRISIS2007.frmBuiltIn).cmdCancelar.PerformClick() : Exit Sub
                                   Next
                               End Sub
            T.Start()
            GetType(CRISIS2007.frmatte).GetMethod("TxtModelo_DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(F, New Object() {F.TxtModelo, EventArgs.Empty})
            T.Stop()
            Assert.Equal(4, HM.AttMod(2).TipoBuiltIn)
            ' The spectrum of the user table: one point per spectral ordinate.
            F.optSpectrum.Checked = True
            F.numMod.Value = 1
            G = CType(GetType(CRISIS2007.frmatte).GetField("G_PicAtt", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F), MiniGRAPH)
            Assert.Equal(3, G.Curve(1).NumPuntos)
            Assert.Equal(0.3, G.Curve(1).X(3))
        End Using
    End Sub

    <Fact>
    Public Sub GmpeViewerDrawsTheTickedModels()
        ModeloEjemplo()
        Dim F As New CRISIS2007.frmGMPE
        Dim imagenes As New List(Of Image)
        Dim T As New Timer With {.Interval = 300}
        ' While the viewer is open: the spectrum drawn by Inicia, then attenuation curve and
        ' magnitude scaling; then it closes.
        AddHandler T.Tick, Sub()
                               T.Stop()
                               imagenes.Add(New Bitmap(F.picAtt.Image))
                               F.optCurve.Checked = True
                               F.cmdDraw.PerformClick()
                               imagenes.Add(New Bitmap(F.picAtt.Image))
                               F.optMag.Checked = True
                               imagenes.Add(New Bitmap(F.picAtt.Image))
                               F.Close()
                           End Sub
        T.Start()
        F.Inicia()
        Assert.Equal(2, F.DataGridView1.RowCount)
        Assert.Equal(3, imagenes.Count)
        ' The colours of both models appear in the last chart.
        Dim B As Bitmap = CType(imagenes(2), Bitmap)
        For Each k As Integer In {1, 2}
            Dim c As Color = ColorModeloAtenuacion(k)
            Dim hay As Boolean = False
            For x As Integer = 0 To B.Width - 1
                For y As Integer = 0 To B.Height - 1
                    Dim q As Color = B.GetPixel(x, y)
                    If System.Math.Abs(CInt(q.R) - c.R) + System.Math.Abs(CInt(q.G) - c.G) + System.Math.Abs(CInt(q.B) - c.B) < 40 Then hay = True : Exit For
                Next
                If hay Then Exit For
            Next
            Assert.True(hay)
        Next
        F.Dispose()
    End Sub
End Class
