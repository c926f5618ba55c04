Namespace Global.Crisis.Math
    Public Module Math
        Public Function PM(ByVal M As Double, ByVal M0 As Double, ByVal beta As Double, ByVal Mu As Double) As Double
            Throw New NotImplementedException()
        End Function
        Public Function SimpsonTercioVector(ByVal f() As Double, ByVal n As Integer, ByVal h As Double) As Double
            Throw New NotImplementedException()
        End Function
        Public Function SimpsonTercioMatriz(ByVal f(,) As Double, ByVal col As Integer, ByVal n As Integer, ByVal h As Double) As Double
            Throw New NotImplementedException()
        End Function
        Public Function CalContriV(ByVal Minf As Double, ByVal Msup As Double, ByVal f() As Double, ByVal M0 As Double, ByVal dm As Double, ByVal n As Integer) As Double
            Throw New NotImplementedException()
        End Function
    End Module
End Namespace
