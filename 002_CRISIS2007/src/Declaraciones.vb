''' <summary>
''' Globals of the program: the hazard model being edited, the title prefix, the stop request of a
''' run and the colours of the attenuation charts.
''' </summary>
Module Declaraciones
    Public HM As Crisis.GeneralClasses.HazardModel
    Public NOMBRE_VER As String
    Public MATAR_CRISIS As Boolean
    Public MODO_CAPRA As Boolean
    Public CL_Curva_Media As Color = Color.Blue
    Public CL_Curva_Plus As Color = Color.Red
    Public Const btHelpBuiltInAttModels As Byte = IDH_builtin_attenuation_models

    ''' <summary>
    ''' Colour of attenuation model i (1-based) in the GMPE viewer; the palette repeats.
    ''' </summary>
    Public Function ColorModeloAtenuacion(ByVal i As Integer) As Color
        Dim paleta() As Color = {Color.Blue, Color.Red, Color.Green, Color.DarkOrange, Color.Purple, Color.Brown, Color.Teal, Color.Magenta}
        Return paleta((System.Math.Max(i, 1) - 1) Mod paleta.Length)
    End Function
End Module
