Imports Crisis.Geometry
Imports Crisis.GeneralFunctions
Imports Crisis.GeneralFunctions.Enumerations
Imports Crisis.GeneralClasses
Imports Crisis.GeneralClasses.Clases
Imports Crisis.Attenuation.Attenuation
Imports ERN.FileTypes
Imports ERN.FileTypes.Enumeraciones
Imports ERN.RandomFunctions
Imports ERN.MetadatosCAPRA
Imports ERN.HazardGrid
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
        Public NumRegPoisson As Integer
        Public NumRegCaract As Integer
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
        Public Shared Function ImportXML(ByVal archivo As String, ByRef errors As String) As HazardModel
            Throw New NotImplementedException()
        End Function
        Public Sub SetDataFile(ByVal archivo As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub SetBatchFile(ByVal archivo As String)
            Throw New NotImplementedException()
        End Sub
        Public Function LeeDatos() As String()
            Throw New NotImplementedException()
        End Function
        Public Sub AddRegion(ByVal R As RegionSismo)
            Throw New NotImplementedException()
        End Sub
        Public Sub DeleteRegion(ByVal i As Integer)
            Throw New NotImplementedException()
        End Sub
        Public Sub AddAttMod(ByVal A As ModeloAtenuacion)
            Throw New NotImplementedException()
        End Sub
        Public Sub SetAttMod(ByVal i As Integer, ByVal A As ModeloAtenuacion)
            Throw New NotImplementedException()
        End Sub
        Public Sub DeleteAttMod(ByVal i As Integer)
            Throw New NotImplementedException()
        End Sub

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
            Malla.Lof = Malla.Loi + (NrDes - 1) * Malla.Dlo
            Malla.Lai = Mmin
            Malla.Dla = (Mmax - Mmin) / (NmDes - 1)
            Malla.Laf = Mmax
            Return Malla
        End Function

        Public Function ExportToShape(ByVal archivo As String) As String
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
