Public Class StartTests
    <Fact>
    Public Sub Placeholder()
        Assert.Equal(4, Crisis.Attenuation.Attenuation.ModeloAtenuacion.NUM_MODBI)
    End Sub
End Class
