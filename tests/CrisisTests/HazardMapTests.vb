Imports Crisis.Geometry
Imports Crisis.Graph.Graficas
Imports Crisis.Attenuation.Attenuation

''' <summary>
''' Issue 9: Hazard > See Hazard Maps (frmPeligro) and the site curves (frmTasa), on the example
''' model with rate files .B1..B3 written as the run writes them: at node (i, J) of ordinate K the
''' rate of intensity level n is L(i, J, K) * (a(n) / Amin)^-2, so the intensity for a rate r is
''' Amin * Sqrt(L / r) and the rate of an intensity a is L * (Amin / a)^2, exactly on log axes.
''' </summary>
Public Class HazardMapTests
    Private Shared Function L(ByVal i As Double, ByVal J As Double, ByVal K As Integer) As Double
        Return 0.02 * (1 + i + J) * K
    End Function

    ' Writes the example through Initial Tips, reads it into HM and writes its rate files.
    Friend Shared Sub PreparaEjemplo()
        Dim bienvenida As New CRISIS2007.frmWelcome
        bienvenida.Show()
        bienvenida.Cmdinitial.PerformClick()
        bienvenida.Close()
        ' The built-in attenuation models, as the main form's Load prepares them.
        For k As Integer = 1 To ModeloAtenuacion.NUM_MODBI
            ModeloAtenuacion.MODBI(k).Initialize(k)
        Next
        CRISIS2007.HM = New Crisis.GeneralClasses.HazardModel
        CRISIS2007.HM.SetDataFile(IO.Path.Combine(CRISIS2007.My.MyProject.Application.Info.DirectoryPath, "Example", "EXAMPLE1.DAT"))
        Dim errores() As String = CRISIS2007.HM.LeeDatos()
        Assert.True(UBound(errores) = 0, String.Join("|", errores))
        Dim M = CRISIS2007.HM.MALLA
        For K As Integer = 1 To CRISIS2007.HM.NT
            Using w As New IO.BinaryWriter(IO.File.Create(CRISIS2007.HM.NomSinExt & ".B" & K))
                For J As Integer = 1 To M.Nla
                    For i As Integer = 1 To M.Nlo
                        Dim dentro As Boolean = M.DentroPoligonosReductores(M.LongLat(i, J)) <> 0
                        For n As Integer = 1 To Ordenadas.NA
                            Dim a As Double = CRISIS2007.HM.Ospec(K).IntensityLevel(n)
                            w.Write(CSng(If(dentro, L(i, J, K) * (CRISIS2007.HM.Ospec(K).Amin / a) ^ 2, 0)))
                        Next
                    Next
                Next
            End Using
        Next
    End Sub

    Private Shared Function Privado(ByVal o As Object, ByVal nombre As String) As Object
        Return o.GetType().GetField(nombre, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(o)
    End Function
    Private Shared Sub Llama(ByVal o As Object, ByVal nombre As String, ByVal ParamArray args() As Object)
        o.GetType().GetMethod(nombre, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(o, args)
    End Sub

    ' Runs accion while a modal form of type T is shown by muestra, then closes that form.
    Private Shared Sub ConModal(Of T As Form)(ByVal muestra As Action, ByVal accion As Action(Of T))
        Dim hecho As Boolean = False
        Dim reloj As New Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   Dim f As T = Nothing
                                   For Each x As Form In Application.OpenForms
                                       If TypeOf x Is T AndAlso x.Visible Then f = CType(x, T)
                                   Next
                                   If f Is Nothing Or hecho Then Exit Sub
                                   hecho = True
                                   reloj.Stop()
                                   accion(f)
                                   If f.Visible Then f.Close()
                               End Sub
        reloj.Start()
        muestra()
        reloj.Stop()
        Assert.True(hecho, GetType(T).Name & " shown")
    End Sub

    ' Save map with the format tipo of F_Salvar (2 Surfer, 3 XYZ), or Cancel when tipo = 0.
    Private Shared Sub Guarda(ByVal f As CRISIS2007.frmPeligro, ByVal tipo As Integer, ByVal arch As String)
        If IO.File.Exists(arch) Then IO.File.Delete(arch)
        ConModal(Of CRISIS2007.F_Salvar)(Sub() f.Guardar.PerformClick(),
                                         Sub(s)
                                             If tipo = 0 Then s.cmdCancel.PerformClick() : Exit Sub
                                             s.optSurfer.Checked = (tipo = 2)
                                             s.optXYZ.Checked = (tipo = 3)
                                             s.txtArchivo.Text = arch
                                             s.cmdOK.PerformClick()
                                         End Sub)
    End Sub

    Private Shared Function Num(ByVal s As String) As Double
        Return Double.Parse(s, Globalization.CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub SavedDsaaAndXyzHoldTheNodeValuesOfTheRateFiles()
        PreparaEjemplo()
        Dim M = CRISIS2007.HM.MALLA
        Dim f As New CRISIS2007.frmPeligro
        f.Show()
        Try
            Assert.False(f.GroupErrores.Visible)
            Assert.Equal(3, f.ComboPeriodos.Items.Count)
            Assert.NotNull(CType(Privado(f, "G_Picture1"), GRAPH_MOS).BM)
            Dim dir As String = IO.Path.GetDirectoryName(CRISIS2007.HM.SFILE)

            ' Fixed intensity (the designer's mode), first ordinate: XYZ of the rates at 10 gal.
            f.txtFI.Text = "10"
            Dim xyz As String = IO.Path.Combine(dir, "mapa.xyz")
            Guarda(f, 3, xyz)
            Dim lineas() As String = IO.File.ReadAllLines(xyz)
            Dim dentro As Integer = 0
            For J As Integer = 1 To M.Nla
                For i As Integer = 1 To M.Nlo
                    If M.DentroPoligonosReductores(M.LongLat(i, J)) <> 0 Then dentro += 1
                Next
            Next
            Assert.Equal(dentro, lineas.Length)
            For Each s As String In lineas
                Dim v() As String = s.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                Dim i As Double = (Num(v(0)) - M.Loi) / M.Dlo + 1, J As Double = (Num(v(1)) - M.Lai) / M.Dla + 1
                Assert.Equal(L(i, J, 1) / 100, Num(v(2)), 6)
            Next

            ' Fixed return period, third ordinate: DSAA of the intensities for 1/TR(1), blanks outside.
            f.cmdFixedReturnPeriod.PerformClick()
            f.ComboPeriodos.SelectedIndex = 2
            Dim grd As String = IO.Path.Combine(dir, "mapa.grd")
            Guarda(f, 2, grd)
            lineas = IO.File.ReadAllLines(grd)
            Assert.Equal("DSAA", lineas(0))
            Dim nx As Integer = CInt(lineas(1).Split(" "c)(0)), ny As Integer = CInt(lineas(1).Split(" "c)(1))
            Dim x0 As Double = Num(lineas(2).Split(" "c)(0)), y0 As Double = Num(lineas(3).Split(" "c)(0))
            Assert.Equal(5 + ny, lineas.Length)
            Dim r As Double = 1 / CRISIS2007.HM.TR(1)
            For row As Integer = 0 To ny - 1
                Dim v() As String = lineas(5 + row).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                Assert.Equal(nx, v.Length)
                For c As Integer = 0 To nx - 1
                    Dim P As New PointType(x0 + c * M.Dlo, y0 + row * M.Dla, 0)
                    Dim i As Double = (P.x - M.Loi) / M.Dlo + 1, J As Double = (P.y - M.Lai) / M.Dla + 1
                    If M.DentroPoligonosReductores(P) = 0 Then
                        Assert.Equal("1.70141E+38", v(c))
                    Else
                        Assert.Equal(System.Math.Sqrt(L(i, J, 3) / r), Num(v(c)), 4)
                    End If
                Next
            Next

            ' Cancel saves nothing.
            Dim nada As String = IO.Path.Combine(dir, "nada.grd")
            Guarda(f, 0, nada)
            Assert.False(IO.File.Exists(nada))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub PointerAndClickGiveTheCurvesAtThatPoint()
        PreparaEjemplo()
        Dim M = CRISIS2007.HM.MALLA
        Dim f As New CRISIS2007.frmPeligro
        f.Show()
        Try
            Dim G As GRAPH_MOS = CType(Privado(f, "G_Picture1"), GRAPH_MOS)
            ' The middle of a cell whose four corners were computed: rates there are exact.
            Dim P As Point = G.LogToPix(-99.75, 17.25)
            Dim x As Double = G.PixToLogX(P.X), y As Double = G.PixToLogY(P.Y)
            Dim i As Double = (x - M.Loi) / M.Dlo + 1, J As Double = (y - M.Lai) / M.Dla + 1
            Dim fi As Double = CDbl(f.txtFI.Text)
            Llama(f, "Picture1_MouseMove", f.Picture1, New MouseEventArgs(MouseButtons.None, 0, P.X, P.Y, 0))
            Dim partes() As String = f.lblEstado.Text.Split("="c)
            Assert.InRange(CDbl(partes(partes.Length - 1).Replace(" yr", "")) * L(i, J, 1) / fi ^ 2, 0.999, 1.001)
            ' The legend runs up to the largest map value: its top row reads the largest rate.
            Llama(f, "Picture2_MouseMove", f.Picture2, New MouseEventArgs(MouseButtons.None, 0, 50, 0, 0))
            Dim leyenda() As String = f.ToolTip.GetToolTip(f.Picture2).Split("="c)
            Assert.InRange(CDbl(leyenda(1)) * CDbl(f.txtZmax.Text), 0.998, 1.002)

            Dim titulo As String = "", tip As String = "", ejes As Boolean = False
            ConModal(Of CRISIS2007.frmTasa)(
                Sub() Llama(f, "Picture1_MouseClick", f.Picture1, New MouseEventArgs(MouseButtons.Left, 1, P.X, P.Y, 0)),
                Sub(t)
                    titulo = t.lblIntensity.Text & "|" & t.lblGra2.Text
                    ' The hazard curve's y axis is log10 of the rate: the tooltip at a pixel row
                    ' gives the intensity of that rate on the curve.
                    Dim GT As GRAPH_MOS = CType(Privado(t, "G_picTasa"), GRAPH_MOS)
                    Dim fila As Integer = CInt(GT.LogToPixY(System.Math.Log10(L(i, J, 1) / 100)))
                    Llama(t, "picTasa_MouseMove", t.picTasa, New MouseEventArgs(MouseButtons.None, 0, 100, fila, 0))
                    tip = t.ToolTip1.GetToolTip(t.picTasa)
                    ejes = CType(Privado(t, "G_picUHS"), GRAPH_MOS).BM IsNot Nothing And CType(Privado(t, "G_picVerTasa"), GRAPH_MOS).BM IsNot Nothing
                End Sub)
            Assert.Equal("Intensity (gal)|Return period (years) for intensity=" & fi, titulo)
            Dim s() As String = tip.Split("="c, ","c)
            Assert.InRange(CDbl(s(1)) / System.Math.Sqrt(L(i, J, 1) / CDbl(s(3))), 0.99, 1.01)
            Assert.True(ejes)
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ZoomsKeepTheWindowAndAMissingRateFileIsListed()
        PreparaEjemplo()
        Dim f As New CRISIS2007.frmPeligro
        f.Show()
        Try
            Dim G As GRAPH_MOS = CType(Privado(f, "G_Picture1"), GRAPH_MOS)
            ' Draw passes (ymax, ymin): the window still has y up and the picture's proportions.
            Dim W As RectangleF = G.EscLogica
            Assert.True(W.Top > W.Bottom)
            Assert.Equal(f.Picture1.ClientSize.Width / f.Picture1.ClientSize.Height, W.Width / -W.Height, 3)
            ' Zoom in: half the window around the click.
            f.ZoomMas.PerformClick()
            Dim c As Point = G.LogToPix(-100, 16)
            Llama(f, "Picture1_MouseClick", f.Picture1, New MouseEventArgs(MouseButtons.Left, 1, c.X, c.Y, 0))
            Assert.Equal(W.Width / 2, G.EscLogica.Width, 3)
            Assert.Equal(-100, (G.EscLogica.Left + G.EscLogica.Right) / 2, 2)
            Assert.Equal(16, (G.EscLogica.Top + G.EscLogica.Bottom) / 2, 2)
            ' Zoom to region: the rubber band follows the drag; the new window holds the dragged box.
            f.ZoomSquare.PerformClick()
            Dim a As Point = G.LogToPix(-100.2, 16.1), b As Point = G.LogToPix(-99.8, 15.8)
            Dim x1 As Double = G.PixToLogX(a.X), x2 As Double = G.PixToLogX(b.X), y1 As Double = G.PixToLogY(a.Y), y2 As Double = G.PixToLogY(b.Y)
            Llama(f, "Picture1_MouseDown", f.Picture1, New MouseEventArgs(MouseButtons.Left, 1, a.X, a.Y, 0))
            Llama(f, "Picture1_MouseMove", f.Picture1, New MouseEventArgs(MouseButtons.Left, 0, b.X, b.Y, 0))
            Dim cuadro As Form = CRISIS2007.My.MyProject.Forms.frmCuadrito
            Assert.Equal(f.Picture1.PointToScreen(a), cuadro.Location)
            Assert.Equal(New Size(b.X - a.X, b.Y - a.Y), cuadro.Size)
            ' Moving over the band back up and left of the start keeps the start as a corner.
            For Each paso As Integer In {20, 30}
                Dim s As Point = cuadro.PointToClient(f.Picture1.PointToScreen(New Point(a.X - paso, a.Y - paso)))
                Llama(cuadro, "frmCuadrito_MouseMove", cuadro, New MouseEventArgs(MouseButtons.Left, 0, s.X, s.Y, 0))
            Next
            Assert.Equal(New Size(30, 30), cuadro.Size)
            Llama(f, "Picture1_MouseUp", f.Picture1, New MouseEventArgs(MouseButtons.Left, 1, b.X, b.Y, 0))
            Assert.True(G.EscLogica.Left <= x1 + 0.000001 And G.EscLogica.Right >= x2 - 0.000001)
            Assert.True(G.EscLogica.Top >= y1 - 0.000001 And G.EscLogica.Bottom <= y2 + 0.000001)
            Assert.Equal(System.Math.Max(x2 - x1, (y1 - y2) * W.Width / -W.Height), G.EscLogica.Width, 3)
        Finally
            f.Close()
        End Try

        ' Without a rate file the form lists it and draws nothing.
        IO.File.Delete(CRISIS2007.HM.NomSinExt & ".B2")
        f = New CRISIS2007.frmPeligro
        f.Show()
        Try
            Assert.True(f.GroupErrores.Visible)
            Assert.Single(f.List1.Items)
            Assert.Contains(".B2", CStr(f.List1.Items(0)))
            Assert.Null(CType(Privado(f, "G_Picture1"), GRAPH_MOS).BM)
        Finally
            f.Close()
        End Try
    End Sub
End Class
