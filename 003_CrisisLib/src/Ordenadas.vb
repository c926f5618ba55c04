Namespace Crisis.Attenuation.Attenuation
    ''' <summary>
    ''' One spectral ordinate: its period T (s), its units and NA intensity levels from Amin to
    ''' Amax, evenly spaced in ln (NA is the same for every ordinate).
    ''' </summary>
    Public Class Ordenadas
        Public Shared NA As Integer
        Public Shared NCMAX As Integer = 100
        Public T As Double
        Public Unidades As String
        Public Amin As Double
        Public Amax As Double
        Public Function IntensityLevel(ByVal i As Integer) As Double
            If NA <= 1 Then Return Amin
            Return System.Math.Exp(System.Math.Log(Amin) + (i - 1) * (System.Math.Log(Amax) - System.Math.Log(Amin)) / (NA - 1))
        End Function
        ''' <summary>
        ''' T, A0, AU and the units joined by sep, as a .DAT period line holds them (0.005,1,1500,gal).
        ''' </summary>
        Public Function ToLine(ByVal sep As String) As String
            Return T & sep & Amin & sep & Amax & sep & Unidades
        End Function
    End Class
End Namespace
