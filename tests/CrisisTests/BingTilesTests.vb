Imports BingTileSystem
Imports Crisis.Geometry

''' <summary>
''' Issue 12: the hazard map saved as Bing Maps tiles (quadkey-named PNG files).
''' </summary>
Public Class BingTilesTests

    <Fact>
    Public Sub LongitudeLatitudeGoToTileAndQuadkeyAndBack()
        Dim px, py, qx, qy As Long
        Dim tx, ty, L As Integer
        Dim lat, lon As Double
        ' The example of the public tile system: tile (3, 5) at level 3 is quadkey 213.
        Assert.Equal("213", Mapas.TileXYToQuadKey(3, 5, 3))
        Mapas.QuadKeyToTileXY("213", tx, ty, L)
        Assert.Equal(New Integer() {3, 5, 3}, New Integer() {tx, ty, L})
        ' Mercator on the 512-pixel map of level 1: 0N 0E is its centre, the south-east tile 3;
        ' 45N 90E lies at x = 3/4 and y = 1/2 - asinh(tan 45)/(2 pi) of the map.
        Mapas.LatLongToPixelXY(0, 0, 1, px, py)
        Mapas.PixelXYToTileXY(px, py, tx, ty)
        Assert.Equal("3", Mapas.TileXYToQuadKey(tx, ty, 1))
        Mapas.LatLongToPixelXY(45, 90, 1, px, py)
        Assert.Equal(384L, px)
        Assert.Equal(CLng(System.Math.Floor(512 * (0.5 - System.Math.Log(1 + System.Math.Sqrt(2)) / (2 * System.Math.PI)) + 0.5)), py)
        ' The poles are clipped to the edges of the map.
        Mapas.LatLongToPixelXY(90, -180, 2, px, py)
        Assert.Equal(New Long() {0, 0}, New Long() {px, py})
        Mapas.LatLongToPixelXY(-90, 180, 2, px, py)
        Assert.Equal(New Long() {1023, 1023}, New Long() {px, py})

        ' Mexico City at level 12 to its quadkey and back: the tile of the quadkey holds the point,
        ' and the pixel goes back to the point within a pixel.
        Mapas.LatLongToPixelXY(19.4326, -99.1332, 12, px, py)
        Mapas.PixelXYToTileXY(px, py, tx, ty)
        Dim q As String = Mapas.TileXYToQuadKey(tx, ty, 12)
        Assert.Equal(12, q.Length)
        Dim tx2, ty2 As Integer
        Mapas.QuadKeyToTileXY(q, tx2, ty2, L)
        Assert.Equal(New Integer() {tx, ty, 12}, New Integer() {tx2, ty2, L})
        Mapas.TileXYToPixelXY(tx2, ty2, qx, qy)
        Dim latN, lonW, latS, lonE As Double
        Mapas.PixelXYToLatLong(qx, qy, L, latN, lonW)
        Mapas.PixelXYToLatLong(qx + 256, qy + 256, L, latS, lonE)
        Assert.InRange(19.4326, latS, latN)
        Assert.InRange(-99.1332, lonW, lonE)
        Assert.Equal(360 / 4096, lonE - lonW, 9)
        Mapas.PixelXYToLatLong(px, py, 12, lat, lon)
        Dim pixel As Double = 360 / (256 * 4096)
        Assert.InRange(lon + 99.1332, -pixel, pixel)
        Assert.InRange(lat - 19.4326, -pixel, pixel)

        Assert.Throws(Of ArgumentException)(Sub() Mapas.QuadKeyToTileXY("214", tx, ty, L))
    End Sub

    <Fact>
    Public Sub SaveMapAsBingWritesTilesOfTheMapColoursOverTheGrid()
        ' The example and its rate files, as the hazard map tests prepare them.
        HazardMapTests.PreparaEjemplo()
        Dim M = CRISIS2007.HM.MALLA
        Dim dir As String = IO.Path.Combine(IO.Path.GetDirectoryName(CRISIS2007.HM.SFILE), "bing")
        If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        IO.Directory.CreateDirectory(dir)
        Dim f As New CRISIS2007.frmPeligro
        f.Show()
        Try
            ' Save map > Bing maps, mapa.png.
            Dim visto As Boolean = False
            Dim reloj As New Timer With {.Interval = 100}
            AddHandler reloj.Tick, Sub()
                                       Dim s As CRISIS2007.F_Salvar = CRISIS2007.My.MyProject.Forms.F_Salvar
                                       If Not s.Visible Then Exit Sub
                                       reloj.Stop()
                                       visto = True
                                       s.optBing.Checked = True
                                       s.txtArchivo.Text = IO.Path.Combine(dir, "mapa.png")
                                       s.cmdOK.PerformClick()
                                   End Sub
            reloj.Start()
            f.Guardar.PerformClick()
            reloj.Stop()
            Assert.True(visto)
            Assert.Equal(100, f.ProgressBar1.Value)

            ' Tiles of two or more consecutive levels; at each level the tile of every grid node.
            Dim niveles As New SortedSet(Of Integer)
            Dim nombres As New HashSet(Of String)
            For Each a As String In IO.Directory.GetFiles(dir, "mapa_*.png")
                Dim q As String = IO.Path.GetFileNameWithoutExtension(a).Substring(5)
                nombres.Add(q)
                niveles.Add(q.Length)
            Next
            Assert.True(niveles.Count >= 2)
            Assert.Equal(niveles.Max - niveles.Min + 1, niveles.Count)
            Dim px, py As Long
            Dim tx, ty As Integer
            For Each L As Integer In niveles
                For J As Integer = 1 To M.Nla
                    For i As Integer = 1 To M.Nlo
                        Mapas.LatLongToPixelXY(M.Latitud(J), M.Longitud(i), L, px, py)
                        Mapas.PixelXYToTileXY(px, py, tx, ty)
                        Assert.Contains(Mapas.TileXYToQuadKey(tx, ty, L), nombres)
                    Next
                Next
            Next

            ' A tile of the finest level: each pixel has the map's colour at its centre, or is
            ' transparent where nothing was computed.
            Dim Zmin As Double = CDbl(f.txtZmin.Text), Zmax As Double = CDbl(f.txtZmax.Text)
            Mapas.LatLongToPixelXY((M.Lai + M.Laf) / 2, (M.Loi + M.Lof) / 2, niveles.Max, px, py)
            Mapas.PixelXYToTileXY(px, py, tx, ty)
            Dim x0, y0 As Long
            Mapas.TileXYToPixelXY(tx, ty, x0, y0)
            Dim dentro As Integer = 0, fuera As Integer = 0
            Using B As New Bitmap(IO.Path.Combine(dir, "mapa_" & Mapas.TileXYToQuadKey(tx, ty, niveles.Max) & ".png"))
                Assert.Equal(New Size(256, 256), B.Size)
                For y As Integer = 0 To 255 Step 15
                    For x As Integer = 0 To 255 Step 15
                        Dim lat, lon As Double
                        Mapas.PixelXYToLatLong(x0 + x + 0.5, y0 + y + 0.5, niveles.Max, lat, lon)
                        Dim c As Color = B.GetPixel(x, y)
                        If M.PuntoFueCalculado(New PointType(lon, lat, 0)) Then
                            dentro += 1
                            Dim e As Color = f.SacaColor(f.InterpolaTabla(lon, lat), Zmax, Zmin)
                            Assert.Equal(e.A, c.A)
                            Assert.InRange(CInt(c.R) - e.R, -1, 1)
                            Assert.InRange(CInt(c.G) - e.G, -1, 1)
                            Assert.InRange(CInt(c.B) - e.B, -1, 1)
                        Else
                            fuera += 1
                            Assert.Equal(0, c.A)
                        End If
                    Next
                Next
            End Using
            Assert.True(dentro > 0)
            Assert.True(fuera > 0)
        Finally
            ' Under Mono, Close after the modal F_Salvar leaves the form undisposed, and its tool
            ' strip text boxes would be finalized after the display is gone.
            f.Close()
            f.Dispose()
        End Try
    End Sub
End Class
