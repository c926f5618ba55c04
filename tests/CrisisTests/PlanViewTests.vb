Imports Crisis.Graph.Graficas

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
