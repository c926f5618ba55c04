' Prepares the output files of a hazard run and holds small helpers used alongside them. Each
' Prepara routine takes a base name and a file number from the caller, adds its own extension,
' opens the file on that number, writes the common banner from EscribeCabeza, and then writes
' headings or model data read from the shared HM model. Every routine except the .res one first
' deletes any existing file and reopens it only when its HM flag equals 1, so a disabled output
' leaves no stale file behind. CierraArchivos later closes files by fixed numbers, so callers must
' open them with those same numbers. ActualizaDesagrega adds magnitude-distance contributions into
' a deaggregation array.
Imports Crisis.GeneralClasses
Imports ERN.HazardGrid
Imports Crisis.Math.SpecialFunctions.Gamma
Imports ERN.RandomFunctions
Imports Crisis.GeneralClasses.Clases
Imports Crisis.GeneralFunctions
Imports Crisis.GeneralFunctions.Enumerations
Imports Crisis.GeneralClasses.HazardModel
Imports Crisis.Geometry
Imports ERN.FileTypes

Partial Module CRISISVB
#Region "Preparar archivos de salida"

    ''' <summary>
    ''' Writes the whole input model back out as a readable report: general parameters, intensities,
    ''' grid, attenuation models, source geometry and then the seismicity tables.
    ''' </summary>
    Sub PreparaArchivoRes(ByVal Base As String, ByVal ifile As Integer)
        Dim file As String = Base & ".res"
        ' No delete step is needed here: OpenMode.Output truncates an existing file, and this
        ' report is written whether or not any flag is set.
        FileOpen(ifile, file, OpenMode.Output)
        EscribeCabeza(ifile)

        EscribeParametrosGenerales(ifile, HM)
        Brinca(ifile, 2)

        PrintLine(ifile, "INTENSITIES")
        PrintLine(ifile, " I     T(I)     A0(I)     AU(I)    UNITS")
        ' Intensities run from 1 to HM.NT. Each row is prefixed with its index in " #0" format, so
        ' intensity 3 prints as " 3" before the Ospec line.
        For II = 1 To HM.NT
            Print(ifile, Format$(II, " #0") & "  ")
            PrintLine(ifile, HM.Ospec(II).ToLine("  "))
        Next

        PrintMallaCalculoToFile(ifile, HM.MALLA)

        Brinca(ifile, 2)
        PrintLine(ifile, "ATTENUATION MODELS")
        For Im = 1 To HM.Nmod
            PrintAttenuationModelToFile(ifile, HM.Ospec, Im, HM.AttMod(Im))
        Next

        Brinca(ifile, 2)
        PrintLine(ifile, "PROPERTIES OF THE SOURCES")
        For ii = 1 To HM.Nreg
            PrintGeoMetryToFile(ifile, HM.Reg(ii), ii, HM.AttMod)
        Next

        ' The heading block is written only if at least one region is Poissonian. The loop below
        ' still scans every region and filters by model, so region numbers in the table keep their
        ' original values.
        If HM.NumRegPoisson > 0 Then ' SISMICIDAD POISSONIANA
            Brinca(ifile, 4)
            PrintLine(ifile, "DEFINITION OF LOCAL POISSONIAN SEISMICITY:")
            Brinca(ifile, 1)
            PrintLine(ifile, "   M0     =  Threshold magnitude")
            PrintLine(ifile, "   LAMBDA =  Expected number of events per unit time at M=Mo")
            PrintLine(ifile, "   BETA   =  Expected value of Beta")
            PrintLine(ifile, "   CBETA  =  Coefficient of variation of Beta")
            PrintLine(ifile, "   EMU    =  Untruncated expected value of the maximum magnitude")
            PrintLine(ifile, "   SMU    =  Untruncated standard deviation of the maximum magnitude")
            PrintLine(ifile, "   M1     =  Lower limit of the maximum magnitude")
            PrintLine(ifile, "   M2     =  Upper limit of the maximum magnitude")
            PrintLine(ifile, "   TEMU   =  Truncated expected value of the maximum magnitude")
            PrintLine(ifile, "   SIZE   =  Area/Length/No. of points")

            Brinca(ifile, 1)
            PrintLine(ifile, "   REGION     M0    LAMBDA       BETA     CBETA      EMU       SMU        M1        M2       TEMU    SIZE    LAMBDA/SIZE  NAME")
            For ii = 1 To HM.Nreg
                If HM.Reg(ii).Model = TipoProceso.Poisson Then
                    Print(ifile, Format$(ii, "     000 "))
                    PrintSismicidadPoissonToFile(ifile, HM.Reg(ii).DatPoiss)
                    Print(ifile, Text.NumberRightJustified(HM.Reg(ii).EMuTrunc, "#0.000", 8) & "  ")
                    Print(ifile, Text.NumberRightJustified(HM.Reg(ii).Area, "scientific", 8) & "  ")
                    ' Rate per unit size: Lambda0 = 0.5 over an Area of 250 gives 2.0E-03 events
                    ' per unit time per unit area, length or point.
                    Print(ifile, Text.NumberRightJustified(HM.Reg(ii).DatPoiss.Lambda0 / HM.Reg(ii).Area, "scientific", 10) & "   ")
                    PrintLine(ifile, HM.Reg(ii).NombreReg)
                End If
            Next
        End If

        If HM.NumRegCaract > 0 Then 'SISMICIDAD CARACTERISTICA
            Brinca(ifile, 2)
            PrintLine(ifile, "DEFINITION OF LOCAL CHARACTERISTIC SEISMICITY:")
            Brinca(ifile, 1)
            PrintLine(ifile, "   EMT  = Median value of the time between characteristic earthquakes (CE)")
            PrintLine(ifile, "   T0   = Time elapsed since the last occurrence of a CE")
            PrintLine(ifile, "   D    = Parameter defining the expected magnitude")
            PrintLine(ifile, "   F    = Parameter defining the expected magnitude")
            PrintLine(ifile, "   SMT  = Standard deviation of the magnitude of the CE")
            PrintLine(ifile, "   MMIN = Minimum possible magnitude of a CE")
            PrintLine(ifile, "   MU   = Maximum magnitude of the CE")
            PrintLine(ifile, "   SIZE = Area/Length/No. of points")

            Brinca(ifile, 1)
            PrintLine(ifile, "   REGION   EMT      T0        D        F      SMT     MMIN      MU      SIZE    NAME")

            For ii = 1 To HM.Nreg
                ' Any model other than Poisson lands in this table, which matches the NumRegCaract
                ' test above.
                If HM.Reg(ii).Model <> TipoProceso.Poisson Then
                    Print(ifile, Format$(ii, "   000"))
                    PrintSismicidadCaracteristicaToFile(ifile, HM.Reg(ii).DatCarac)
                    ' Unlike the Poisson table, SIZE here uses plain Format$ with no right
                    ' justification, so column widths can vary.
                    Print(ifile, Format$(HM.Reg(ii).Area, "scientific") & "  ")
                    PrintLine(ifile, HM.Reg(ii).NombreReg)
                End If
            Next
            PrintLine(ifile, " ")
        End If
    End Sub

    Sub PreparaArchivoDes(ByVal base As String, ByVal ifile As Integer)
        Dim file As String = base & ".des"
        If My.Computer.FileSystem.FileExists(file) Then
            My.Computer.FileSystem.DeleteFile(file)
        End If

        ' NmDes and NrDes are read from HazardModel itself, not from HM. They give the bin counts
        ' that ActualizaDesagrega fills.
        If HM.FILEDES = 1 Then
            FileOpen(ifile, file, OpenMode.Output)
            EscribeCabeza(ifile)

            PrintLine(ifile, "Number of magnitudes: " & HazardModel.NmDes)
            PrintLine(ifile, "Number of distances:  " & HazardModel.NrDes)
        End If

    End Sub


    Sub PreparaArchivoSmx(ByVal base As String, ByVal ifile As Integer, ByVal percentil() As Double)
        Dim file As String = base & ".smx"
        Dim priLine As String
        Dim secLine As String
        If My.Computer.FileSystem.FileExists(file) Then
            My.Computer.FileSystem.DeleteFile(file)
        End If
        If HM.FILESMX = 1 Then
            FileOpen(ifile, file, OpenMode.Output)
            EscribeCabeza(ifile)
            priLine = Space(26)
            secLine = " Longitude  Latitude  NT "
            ' Percentiles are read from index 1, so element 0 of the array is ignored. Each
            ' percentile adds one 30-character block to both heading lines.
            For ib = 1 To UBound(percentil)
                ' For 0.5 this gives "----- Pct=0.5000 -----------  ", which is the same
                ' 30-character width as the " Intensity   Mag   Dist   Src " block below it.
                priLine &= String.Format("----- Pct={0} -----------  ", Format(percentil(ib), "0.0000"))
                secLine &= " Intensity   Mag   Dist   Src "
            Next
            PrintLine(ifile, priLine)
            PrintLine(ifile, secLine)
        End If
    End Sub

    Sub PreparaArchivoFue(ByVal Base As String, ByVal ifile As Integer)
        Dim file As String = Base & ".fue"
        If My.Computer.FileSystem.FileExists(file) Then
            My.Computer.FileSystem.DeleteFile(file)
        End If

        If HM.FILEFUE = 1 Then
            FileOpen(ifile, file, OpenMode.Output)
            EscribeCabeza(ifile)
        End If

    End Sub

    Sub PreparaArchivoMap(ByVal base As String, ByVal ifile As Integer)
        Dim file As String = base & ".map"
        If My.Computer.FileSystem.FileExists(file) Then
            My.Computer.FileSystem.DeleteFile(file)
        End If

        If HM.FILEMAP = 1 Then
            FileOpen(ifile, file, OpenMode.Output)
            EscribeCabeza(ifile)
            PrintLine(ifile, " INTENSITY LEVELS FOR FIXED RETURN PERIODS")
            PrintLine(ifile, "")
            PrintLine(ifile, "  NNP=Flag to show the kind of operation executed.")
            PrintLine(ifile, "  If NNP=0 then interpolation was executed")
            PrintLine(ifile, "     NNP=1 then extrapolation was executed")
            PrintLine(ifile, "     NNP=2 then value was impossible to calculate")
            PrintLine(ifile, "")
            PrintLine(ifile, " FIXED RETURN PERIODS:")

            Print(ifile, "    Long.      Lat.   NT  ")
            ' Exactly five return periods, TR(1) to TR(5), head the columns. A value of 475 prints
            ' as 4.750E+02.
            For i = 1 To 5
                Print(ifile, Format(HM.TR(i), "0.000E+00") & "  ")
            Next
            PrintLine(ifile, "NNP")
        End If

    End Sub

    Sub PreparaArchivoGra(ByVal Base As String, ByVal ifile As Integer)
        Dim file As String = Base & ".gra"
        If My.Computer.FileSystem.FileExists(file) Then
            My.Computer.FileSystem.DeleteFile(file)
        End If

        If HM.FILEGRA = 1 Then
            FileOpen(ifile, file, OpenMode.Output)
            EscribeCabeza(ifile)
        End If

    End Sub

    Sub PreparaArchivoEps(ByVal Base As String, ByVal ifile As Integer, ByVal Percentil() As Double)
        Dim file As String = Base & ".eps"
        If My.Computer.FileSystem.FileExists(file) Then
            My.Computer.FileSystem.DeleteFile(file)
        End If

        If HM.FILEEPS = 1 Then
            ' The normal variable with Central 0 and Dispersion 1 turns each percentile into an
            ' epsilon value for the second heading line.
            Dim VNorm As New VariableAleatoria(TipoDistribucion.Normal)
            VNorm.Central = 0
            VNorm.Dispersion = 1

            FileOpen(ifile, file, OpenMode.Output)
            EscribeCabeza(ifile)
            Dim FirstLine As String = "             "
            Dim SecLine As String = "  INTENSITY  "
            For ib = 1 To UBound(Percentil)
                FirstLine &= "Pct<=" + Format(Percentil(ib), "0.000") & "   "
                ' A percentile of 0.5 maps to eps<=0.000, since that variable is centred on zero.
                SecLine &= "eps<=" + Format(VNorm.InverseCDF(Percentil(ib)), "0.000") & "   "
            Next
            ' A closing column for the full probability is added by hand as "Pct<=1" and
            ' "eps<=inf", because its inverse is unbounded and is not computed.
            FirstLine &= " Pct<=1"
            SecLine &= " eps<=inf"
            PrintLine(ifile, FirstLine)
            PrintLine(ifile, SecLine)
            PrintLine(ifile, "")
            PrintLine(ifile, "")
        End If

    End Sub

#End Region

    '---------ESCRIBE ENCABEZADO-----------------
    Sub EscribeCabeza(ByRef I As Integer)
        ' The same banner opens every output file, and it always carries the current date and the
        ' run title from HM.
        PrintLine(I, "************************************************************")
        PrintLine(I, " Program    " & NOMBRE_VER)
        PrintLine(I, " Run Title: " & HM.TitGen)
        PrintLine(I, " Date:      " & Today())
        PrintLine(I, "************************************************************")
        Brinca(I, 2)
    End Sub

    Sub CeroMatriz(ByRef A(,) As Double)
        ' Both loops start at index 0, so the zeroing also clears the element 0 slots that the
        ' 1-based loops elsewhere never use.
        For i = 0 To UBound(A, 1)
            For j = 0 To UBound(A, 2)
                A(i, j) = 0
            Next
        Next
    End Sub

    Sub CeroVector(ByRef A() As Double)
        For i = 0 To UBound(A)
            A(i) = 0
        Next
    End Sub

    Sub CierraArchivos(ByVal Nt As Integer)
        ' These fixed numbers must match the ifile values passed to the Prepara routines.
        FileClose(7)
        FileClose(9)
        FileClose(11)
        FileClose(13)
        FileClose(15)
        FileClose(16)
        FileClose(17)
        ' Per-intensity files use numbers 27 to 26+Nt. For example, Nt = 3 closes 27, 28 and 29.
        For i = 1 To Nt
            FileClose(26 + i)
        Next
    End Sub

    ''' <summary>
    ''' Adds one scenario's contribution into Desagrega(IT, magnitude bin, distance bin, IA), scaled
    ''' by CteDes. The deaggregation grid stores distance on its X axis and magnitude on its
    ''' latitude axis.
    ''' </summary>
    Sub ActualizaDesagrega(ByVal DistDesagrega As Double, ByVal MallaDesagrega As MallaCalculo, ByVal CteDes As Double, ByVal M0 As Double, ByVal Dm As Double, ByVal Nm As Integer, ByVal WQ() As Double, ByRef Desagrega(,,,) As Double, ByVal IT As Integer, ByVal IA As Integer)
        Dim Contri As Double
        Dim Indices As Point
        Dim Im, Id As Integer
        ' Top of the magnitude range covered by WQ. With M0 = 4, Dm = 0.5 and Nm = 9 this gives
        ' 8.0.
        Dim MMax As Double = M0 + (Nm - 1) * Dm
        Dim MInf, MSup As Double
        Dim Punto As New PointType(DistDesagrega, MallaDesagrega.Lai, 0)
        Indices = New Point
        ' The point places the distance on the X axis at the grid's first latitude, so only the X
        ' index, the distance column, is used.
        Indices = MallaDesagrega.SacaIndices(Punto, TipoInterpolacion.Lineal)
        Id = Indices.X
        ' NmDes magnitude nodes bound NmDes-1 bins, so the loop stops one short of NmDes.
        For Im = 1 To HazardModel.NmDes - 1
            MInf = MallaDesagrega.Latitud(Im)
            MSup = MInf + MallaDesagrega.Dla
            ' The last bin is stretched up to MMax. This way magnitudes above the top grid node
            ' are still counted, here rather than being lost. With a top bin of 7.5 to 7.75 and
            ' MMax = 8.0, the bin becomes 7.5 to 8.0.
            If Im = HazardModel.NmDes - 1 Then
                If MSup < MMax Then MSup = MMax
            End If
            Contri = Crisis.Math.Math.CalContriV(MInf, MSup, WQ, M0, Dm, Nm)
            ' Negative contributions are clamped to zero before accumulation, so a bin total can
            ' only grow.
            Contri = System.Math.Max(0, Contri)
            Desagrega(IT, Im, Id, IA) = Desagrega(IT, Im, Id, IA) + System.Math.Max(0, Contri) * CteDes
        Next
    End Sub

End Module
