' Computes seismic hazard for each point of the site grid. For every site inside the valid
' polygons, each active source is split into weighted focal points. At each focal point the
' attenuation model's exceedance probability is multiplied by the magnitude density and integrated
' over magnitude with Simpson's rule. This gives per-source rates G and second moments GM, which
' are summed into site totals Y_T and VarT_T, with optional percentile, disaggregation and
' envelope results. Results go to the text files prepared below (numbers 7 to 17) and to binary
' files 26+period. MATAR_CRISIS can abort the run with return value 9; a normal run returns 1.
Imports Crisis.Geometry
Imports Crisis.GeneralClasses
Imports Crisis.GeneralClasses.Clases
Imports Crisis.Attenuation
Imports Crisis.Attenuation.Attenuation
Imports System.Math
Imports ERN.RandomFunctions
Imports Crisis.Math.Math
Imports Crisis.GeneralFunctions
Imports Crisis.GeneralFunctions.Text
Imports Crisis.GeneralFunctions.Enumerations

Partial Module CRISISVB


#Region "Numerical Calculation Subroutines"


    'Calculates the convolutions
    Function CRISISVB6(ByRef pbsites As ProgressBar, ByRef pbperiods As ProgressBar, ByRef lblsite As Label, ByRef lbldistances As Label, ByRef lbltime As Label, ByRef lbltimeremaining As Label) As Integer


        ' Index into HM.AttMod, chosen again for each source at each site by GetPreferredModel.
        Dim ModoAtenuacion As Integer
        ' Disaggregation grid: Loi and Dlo bin the focal distance, and Latitud and Dla bin the
        ' magnitude, as used in the disaggregation blocks.
        Dim MallaDesagrega As MallaCalculo
        ' Equals UBound of the percentile vector, so slots 1..NumPercentiles are percentiles and
        ' slot 0 of every percentile dimension holds the plain result.
        Dim NumPercentiles As Integer


        ' Grid size: NSitios columns (Nlo) are scanned inside NumRec rows (Nla), giving
        ' NSitios*NumRec points for the progress bar.
        Dim NSitios As Integer
        Dim FACTORMU As Double
        Dim K As Integer, SITIO As Integer
        Dim M As Integer
        Dim SITE As PointType
        Dim SITEKM As PointType

        'Variables to Store Percentiles
        Dim PERCENTILES() As Double
        Dim NumRec As Integer
        Dim I1 As Integer
        Dim Probabe As Double
        ' Zero single written as a placeholder for sites outside the polygons, so every binary
        ' period file gets NA values per grid point.
        Dim LF As Single
        ' Focal points of the current source; each Foco carries a weight Peso, and these weights
        ' scale every integral below.
        Dim Partes As SubRecursiva
        Dim ProfFoco As Double
        Dim c1 As Double

        'VECTORES PARA ARREGLO SIMPSON
        Dim SFAC() As ERN.RandomFunctions.VariableAleatoria
        ' SAT1 holds magnitude samples, RDSimp the distance for each sample, and SFAC the
        ' intensity distribution for each sample in the Poisson branch.
        Dim SAT1() As Double, RDSimp() As Double
        ' QSimp is the integrand P*density and PPFACSIm is P*P*density; the latter feeds the
        ' second moment SM used for the variance.
        Dim QSimp() As Double, PPFACSIm() As Double
        Dim SM() As Double, SM2(,) As Double
        ' FCD(magnitude sample, percentile) holds the percentile-truncated integrands, integrated
        ' column by column with SimpsonTercioMatriz.
        Dim FCD(,) As Double
        Dim SM3 As Double, PPFAC As Double
        Dim I17 As Integer
        Dim SM1arreglo As Double
        Dim ValorI As Double
        Dim densidad As Double

        Dim I21 As Integer

        'Accumulated results
        Dim Ref1(,,) As Double
        ' G(intensity, period, percentile) is the rate for the current source only, and GM is its
        ' second-moment term; both are reset for each source.
        Dim G(,,) As Double, GM(,) As Double
        ' Site totals summed over all sources: Y_T for rates (slot 0 plain, 1.. percentiles) and
        ' VarT_T for variances.
        Dim Y_T(,,) As Double, VarT_T(,) As Double
        Dim VarT As Double
        Dim Probabilidad As Double

        Dim TOT_TIME As Double
        Dim TiempoInicial As Double
        Dim TiempoRegion As Double
        Dim TIMELocal As Double
        Dim Npunto As Integer
        Dim ttime As Double

        'VARIABLES PARA DISAGGREGATION
        Dim InxDesagrega As Integer
        Dim PesoDesagrega As Double
        Dim Contrib As Double
        ' Indexed as (period, magnitude bin, distance bin, intensity level) and accumulated across
        ' sources for one site.
        Dim CONTRIBUCIONC(,,,) As Double

        Dim DatJB1 As ParamJB

        Dim aj As Double
        Dim ak As Double

        'Variables to obtain the complete response spectra
        Dim Sa2 As Double
        Dim Mu As Double
        Dim RD1 As Double
        Dim ProfCalaca As Double
        Dim Calaca As ERN.RandomFunctions.VariableAleatoria
        ' Envelope per percentile and period, with the magnitude, distance and source index that
        ' produced each maximum.
        Dim Y(,) As Double, MagnitudSmx(,) As Double, DistanciaSmx(,) As Double
        Dim IndiceSmx(,) As Integer

        'Variables for the characteristic model
        Dim EMt As Double, sMt As Double, M0 As Double, EMag As Double
        Dim XX1() As Double, RDCarac() As Double
        Dim FSSAT() As Double, FPFAC() As Double
        Dim FCDCDM(,) As Double
        Dim FAFC As Double
        Dim probabEx As Double
        Dim MPProbX As Double
        Dim MPProbXSA As Double
        Dim Probx As Double

        Dim Numero As Integer

        Dim MagMax, MagInf, MagSup As Double

        Dim raya As String = "___________________________________________________________________________________"


        '****************************************************************************
        '*         Initializes variables to store each site parameters               *
        '****************************************************************************

        LF = 0

        ' Cleared at start so the abort checks inside the loops react only to a request made
        ' during this run.
        MATAR_CRISIS = False
        TOT_TIME = 0R
        SITIO = 0

        ' Slot 0 is 1 and slots 1..5 are normal probabilities; every percentile array below is
        ' sized from this vector.
        PERCENTILES = PercentilesDeCalculo()

        NumPercentiles = UBound(PERCENTILES)


        ' Each region is triangulated once for the whole run, before any focal points are
        ' requested for any site.
        For I1 = 1 To HM.Nreg
            HM.Reg(I1).Triangula()
        Next I1

        MallaDesagrega = HM.CalculaMallaDesagregacion()


        ' Fixed file numbers used by the later Print calls: 7 graphs, 9 map, 11 per-source, 13
        ' disaggregation, 15 percentiles, 16 summary, 17 envelope.
        PreparaArchivoGra(HM.NomSinExt, 7)
        PreparaArchivoMap(HM.NomSinExt, 9)
        PreparaArchivoFue(HM.NomSinExt, 11)
        PreparaArchivoDes(HM.NomSinExt, 13)
        PreparaArchivoEps(HM.NomSinExt, 15, PERCENTILES)
        PreparaArchivoRes(HM.NomSinExt, 16)
        PreparaArchivoSmx(HM.NomSinExt, 17, PERCENTILES)

        ' One binary file per period, named with suffix .B1, .B2 and so on, and opened as file
        ' 26+Numero; with NT=3 that gives files 27, 28 and 29.
        For Numero = 1 To HM.NT


            Dim ff = HM.NomSinExt & ".B" & Trim(Str(Numero))

            ' Deleted first because Binary mode does not truncate an existing file, so a shorter
            ' run would otherwise leave stale bytes at the end.
            If My.Computer.FileSystem.FileExists(ff) Then
                My.Computer.FileSystem.DeleteFile(ff)
            End If

            FileOpen(26 + Numero, ff, OpenMode.Binary)
        Next


        '*******************************************************
        '                 PROGRESS BAR
        '*******************************************************

        NSitios = HM.MALLA.Nlo
        NumRec = HM.MALLA.Nla

        ' The bar advances once per grid point, including points skipped outside the polygons.
        pbsites.Maximum = NumRec * NSitios
        pbsites.Minimum = 0
        pbsites.Value = 0

        pbperiods.Maximum = HM.NT
        pbperiods.Minimum = 0

        '*******************************************************

        Brinca(16, 4)


        For K = 1 To NumRec
            For M = 1 To NSitios

                ' Reallocated, and therefore zeroed, for every grid point; it keeps each source's
                ' plain rate for the per-source file.
                ReDim Ref1((Ordenadas.NA), HM.NT, HM.Nreg)


                SITE = HM.MALLA.LongLat(M, K)

                ' Seconds since midnight; the difference is converted to minutes after the site is
                ' finished.
                TiempoInicial = Microsoft.VisualBasic.Timer


                pbsites.Value = pbsites.Value + 1

                lblsite.Text = "Site: " & HM.MALLA.SitioToString(M, K)


                '*****************************************************
                '*    Determines if the site is within valid polygons    *
                '*****************************************************

                If HM.MALLA.DentroPoligonosReductores(SITE) = 0 Then

                    ' Outside sites still write NA zero values per period, so the binary files
                    ' keep the same layout as for computed sites and stay aligned with the grid
                    ' order.
                    For J2 = 1 To HM.NT
                        For IM2 = 1 To Ordenadas.NA


                            ' A record number of -1 means FilePut writes at the current file
                            ' position, appending one Single.
                            FilePut(26 + J2, LF, -1)


                        Next IM2


                    Next J2

                Else


                    ' Counts only computed sites; the printed site number therefore skips grid
                    ' points outside the polygons.
                    SITIO = SITIO + 1

                    If HM.FILERES = 1 Then
                        Brinca(16, 1)
                        PrintLine(16, raya)


                        Print(16, "Longitude and latitude of this site: ")
                        PrintLine(16, HM.MALLA.SitioToString(M, K))


                        PrintLine(16, "Number of site:", TAB(40), NumberRightJustified(SITIO, "0", 8))

                        Brinca(16, 1)
                        PrintLine(16, "SUMMARY OF COMPUTATIONS FOR THIS SITE")

                        PrintLine(16, " Considered   Points used to    Occurrence      Time elapsed     Attenuation model")
                        PrintLine(16, "  Region       integrate           Model            (sec)    ")


                    End If

                    ' The envelope starts at zero for each site, so a spectral value is stored
                    ' only if it is larger than both zero and the previous maximum.
                    ReDim Y(NumPercentiles, HM.NT), MagnitudSmx(NumPercentiles, HM.NT), DistanciaSmx(NumPercentiles, HM.NT), IndiceSmx(NumPercentiles, HM.NT)
                    ReDim Y_T(Ordenadas.NA, HM.NT, NumPercentiles), VarT_T(Ordenadas.NA, HM.NT)
                    ' Disaggregation totals are cleared per site and then summed over sources,
                    ' periods being the first index.
                    ReDim CONTRIBUCIONC(HM.NT, HazardModel.NmDes, HazardModel.NrDes, Ordenadas.NA)


                    '*********************************************************************
                    '*   Calculates the convolutions for each source and each periods    *
                    '*********************************************************************

                    For L = 1 To HM.Nreg


                        ' Cleared per source; an inactive source leaves them at zero, so the
                        ' accumulation after the If adds nothing and Ref1 records 0 for it.
                        ReDim G(Ordenadas.NA, HM.NT, NumPercentiles), GM(Ordenadas.NA, HM.NT)


                        'Calculates the time the program is begining to work with a particular source

                        TiempoRegion = Microsoft.VisualBasic.Timer

                        ' Inactive sources skip all computation and reporting but still pass
                        ' through the accumulation loop.
                        If HM.Reg(L).Activa Then


                            ' The attenuation model can differ between sources and between sites
                            ' for the same source.
                            ModoAtenuacion = HM.Reg(L).GetPreferredModel(SITE)

                            'Gets the focal distances of the source


                            SITEKM = SITE.KiloNormaliza(HM.Reg(L).Vertices.Vertice(1))
                            ' ObtieneFocos takes the site in kilometres relative to the first
                            ' vertex of the region, along with HM.RMAX, HM.FACT_MIN and
                            ' HM.DIST_MIN.
                            Partes = New SubRecursiva()
                            Partes.ObtieneFocos(HM.Reg(L), SITEKM, HM.RMAX, HM.FACT_MIN, HM.DIST_MIN)

                            ' Shown per source so the user can see how finely the current region
                            ' was split.
                            lbldistances.Text = "Number of distances in Region " & CStr(L) & ": " & CStr(Partes.NumFocos)


                            '****************************************************************************
                            '*                COMPLETE SURFACE SUBROUTINE for Poisson Model             *
                            '****************************************************************************
                            If HM.Reg(L).Model = TipoProceso.Poisson Then

                                '   captura de informacion para la fuente
                                aj = HM.Reg(L).DatPoiss.Lambda0
                                ' aj scales the integrated sums into rates (G = SM2*aj, GM =
                                ' SM*aj*aj); ak is the lower magnitude limit of the integration.
                                ak = HM.Reg(L).DatPoiss.M0

                                'Sets the counter for the periods progress bar.


                                pbperiods.Value = 0


                                ' In the Poisson branch periods are the outer loop and focal
                                ' points the inner one; SM2 and SM gather focal points, Beta
                                ' branches and Mu branches before the rate is applied.
                                For J = 1 To HM.NT


                                    ' Cleared per period so sums from one period never carry into
                                    ' the next.
                                    ReDim SM2(Ordenadas.NA, NumPercentiles), SM(Ordenadas.NA)


                                    For InxFoco = 1 To Partes.NumFocos


                                        ' Depth is taken once per focal point and reused for all
                                        ' magnitude samples and branches.
                                        ProfFoco = Partes.Focos(InxFoco).SacaProf(SITEKM)


                                        '       ****************************************************************************
                                        '       ****************************************************************************
                                        '       ****************************************************************************

                                        For InxBeta = 1 To HM.Reg(L).Nbeta

                                            For I4 = 1 To HM.Reg(L).NumMu

                                                ' Step between the NM magnitude samples spanning
                                                ' ak..Mu; with ak=4.5, Mu=7.5 and NM=13 the step is
                                                ' 0.25, giving samples 4.5, 4.75, …, 7.5.
                                                FACTORMU = (HM.Reg(L).Mu(I4).Value - ak) / (HazardModel.NM - 1)

                                                c1 = HM.Reg(L).Beta(InxBeta).Value / (Exp(-HM.Reg(L).Beta(InxBeta).Value * ak) - Exp(-HM.Reg(L).Beta(InxBeta).Value * HM.Reg(L).Mu(I4).Value))


                                                ReDim RDSimp(HazardModel.NM), SFAC(HazardModel.NM), SAT1(HazardModel.NM)


                                                ' Distance is recomputed for each magnitude because
                                                ' SacaRDCalaca receives the magnitude, so rupture
                                                ' geometry may depend on it.
                                                For JZ = 1 To HazardModel.NM
                                                    SAT1(JZ) = ak + (JZ - 1) * FACTORMU
                                                    RDSimp(JZ) = Partes.Focos(InxFoco).SacaRDCalaca(HM.Reg(L).TipoFuente, HM.Reg(L).Rrup_K1, HM.Reg(L).Rrup_K2, HM.AttMod(ModoAtenuacion).TipoDis, SITEKM, SAT1(JZ), HM.DIST_DES, False)
                                                    ' SFAC holds one intensity distribution per
                                                    ' magnitude sample, reused for all NA intensity
                                                    ' levels of this period.
                                                    SFAC(JZ) = HM.AttMod(ModoAtenuacion).Calaca(HM.Ospec(J).T, SAT1(JZ), RDSimp(JZ), ProfFoco)
                                                Next JZ

                                                'Execute the numerical integration scheme
                                                For InxIM = 1 To Ordenadas.NA


                                                    ValorI = HM.Ospec(J).IntensityLevel(InxIM)

                                                    ReDim QSimp(HazardModel.NM), PPFACSIm(HazardModel.NM), FCD(HazardModel.NM, NumPercentiles)
                                                    For JW3 = 1 To HazardModel.NM
                                                        ' Magnitude density from PM for this Beta and Mu
                                                        ' branch, evaluated at the sample magnitude with
                                                        ' lower limit ak.
                                                        densidad = PM(SAT1(JW3), ak, HM.Reg(L).Beta(InxBeta).Value, HM.Reg(L).Mu(I4).Value)


                                                        ' Probability that the intensity exceeds ValorI
                                                        ' given this magnitude and distance.
                                                        PPFAC = SFAC(JW3).ProbEx(ValorI)


                                                        QSimp(JW3) = PPFAC * densidad
                                                        ' Squaring P before multiplying by the density gives
                                                        ' the second-moment integrand behind the variance
                                                        ' computed later.
                                                        PPFACSIm(JW3) = QSimp(JW3) * PPFAC

                                                        Probabe = PPFAC


                                                        If HM.FILEEPS = 1 Then
                                                            For i17 = 1 To NumPercentiles

                                                                ' Example: with P=0.3 and percentile 0.841,
                                                                ' ProbConPercentil gives max(0, 0.3-0.159) = 0.141.
                                                                PPFAC = ProbConPercentil(Probabe, PERCENTILES(i17))
                                                                FCD(JW3, i17) = PPFAC * densidad

                                                            Next i17
                                                        End If
                                                    Next JW3


                                                    ' Both integrals use step FACTORMU over NM samples;
                                                    ' the first gives the rate contribution and the
                                                    ' second the second moment.
                                                    SM1arreglo = SimpsonTercioVector(QSimp, HazardModel.NM, FACTORMU)
                                                    SM3 = SimpsonTercioVector(PPFACSIm, HazardModel.NM, FACTORMU)


                                                    ' Each contribution is weighted by the Beta weight,
                                                    ' the Mu weight and the focal weight, so branch
                                                    ' weights act as a weighted average.
                                                    SM2(InxIM, 0) = (SM2(InxIM, 0) + SM1arreglo * HM.Reg(L).Beta(InxBeta).Weight * HM.Reg(L).Mu(I4).Weight * Partes.Focos(InxFoco).Peso)
                                                    SM(InxIM) = (SM(InxIM) + SM3 * HM.Reg(L).Beta(InxBeta).Weight * HM.Reg(L).Mu(I4).Weight * Partes.Focos(InxFoco).Peso)


                                                    If HM.FILEEPS = 1 Then
                                                        For i17 = 1 To NumPercentiles


                                                            ' Percentile column i17 of FCD is integrated the
                                                            ' same way and stored in slot i17.
                                                            SM1arreglo = SimpsonTercioMatriz(FCD, i17, HazardModel.NM, FACTORMU)
                                                            SM3 = SimpsonTercioVector(PPFACSIm, HazardModel.NM, FACTORMU)

                                                            SM2(InxIM, i17) = SM2(InxIM, i17) + (SM1arreglo * HM.Reg(L).Beta(InxBeta).Weight * HM.Reg(L).Mu(I4).Weight * Partes.Focos(InxFoco).Peso)

                                                        Next i17
                                                    End If


                                                    '*******************************************************************************************************
                                                    '            THIS CODE TO CALCULATES DISAGREGATION
                                                    '*******************************************************************************************************

                                                    If HM.FILEDES = 1 Then


                                                        ' Distance bin = Int((d-Loi)/Dlo)+1, clamped to
                                                        ' 1..NrDes; with Loi=0, Dlo=20 and d=45 this gives
                                                        ' Int(2.25)+1 = 3.
                                                        InxDesagrega = CInt(Int((Partes.Focos(InxFoco).DistDesagrega - MallaDesagrega.Loi) / MallaDesagrega.Dlo) + 1)

                                                        If InxDesagrega > HazardModel.NrDes Then
                                                            InxDesagrega = HazardModel.NrDes
                                                        End If
                                                        If InxDesagrega < 1 Then InxDesagrega = 1

                                                        ' Includes aj, so disaggregation values are already
                                                        ' in rate units, like G = SM2*aj.
                                                        PesoDesagrega = HM.Reg(L).Beta(InxBeta).Weight * HM.Reg(L).Mu(I4).Weight * Partes.Focos(InxFoco).Peso * aj

                                                        ' Only NmDes-1 magnitude bins receive values; the
                                                        ' last one is widened so that sampled magnitudes
                                                        ' above the grid top still fall in a bin.
                                                        For LatInx = 1 To HazardModel.NmDes - 1

                                                            MagInf = MallaDesagrega.Latitud(LatInx)
                                                            MagSup = MagInf + MallaDesagrega.Dla

                                                            If LatInx = HazardModel.NmDes - 1 Then
                                                                ' Largest sampled magnitude, ak+(NM-1)*FACTORMU,
                                                                ' which equals Mu for this branch.
                                                                MagMax = ak + (HazardModel.NM - 1) * FACTORMU
                                                                If MagSup < MagMax Then
                                                                    MagSup = MagMax
                                                                End If
                                                            End If

                                                            ' CalContriV works on the QSimp samples that start
                                                            ' at ak with step FACTORMU; negative results are
                                                            ' clipped to zero before weighting.
                                                            Contrib = CalContriV(MagInf, MagSup, QSimp, ak, FACTORMU, HazardModel.NM)
                                                            CONTRIBUCIONC(J, LatInx, InxDesagrega, InxIM) = CONTRIBUCIONC(J, LatInx, InxDesagrega, InxIM) + System.Math.Max(0R, Contrib) * PesoDesagrega
                                                        Next LatInx


                                                    End If

                                                    ' Lets the form repaint and handle input, which is
                                                    ' where an abort request can arrive.
                                                    System.Windows.Forms.Application.DoEvents()

                                                Next InxIM


                                            Next I4


                                        Next InxBeta

                                        ' Checked after every focal point: all files are closed
                                        ' and 9 is returned, leaving partial output.
                                        If MATAR_CRISIS = True Then
                                            CierraArchivos(HM.NT)
                                            Return 9
                                        End If


                                    Next InxFoco


                                    '***********************************************************************************
                                    '                           BALANCES
                                    '***********************************************************************************

                                    For IM = 1 To Ordenadas.NA

                                        ' SM2 is summed over all focal points and branches, so the
                                        ' rate aj is applied once here; GM uses aj squared to
                                        ' match the squared probabilities.
                                        G(IM, J, 0) = SM2(IM, 0) * aj
                                        GM(IM, J) = (SM(IM) * aj * aj)

                                        'Percentile results
                                        If HM.FILEEPS = 1 Then
                                            For InxPer = 1 To NumPercentiles
                                                G(IM, J, InxPer) = SM2(IM, InxPer) * aj
                                            Next InxPer
                                        End If
                                    Next IM

                                    pbperiods.Value += 1

                                Next J

                            Else

                                'Events of the other Pointsource, area and smooth seismicity


                                '****************************************************************************
                                '*          COMPLETE SURFACE SUBROUTINE for Characteristic Model            *
                                '****************************************************************************

                                '   captura de parámetros del modelo característico
                                EMt = HM.Reg(L).DatCarac.EMt
                                ' Characteristic model: EMt scales the rate, EMag and sMt are the
                                ' mean and deviation of magnitude, and M0..Mu are the magnitude
                                ' limits.
                                sMt = HM.Reg(L).DatCarac.sMt
                                M0 = HM.Reg(L).DatCarac.M0
                                Mu = HM.Reg(L).DatCarac.Mu
                                EMag = HM.Reg(L).DatCarac.EMag

                                ' Magnitude step from M0 to Mu; the next line's c1 normalizes a
                                ' normal density on [M0, Mu] and divides it by EMt, and is applied
                                ' after all focal points.
                                FACTORMU = (Mu - M0) / (HazardModel.NM - 1)


                                'FACTOR PARA CALCULAR EL NOMALIZADOR
                                c1 = 1 / (EMt * Sqrt(2 * System.Math.PI) * sMt * (VariableAleatoria.FNorAc((Mu - EMag) / sMt) - VariableAleatoria.FNorAc((M0 - EMag) / sMt)))

                                '****************************************************************************
                                '*   COMPLETE SURFACE SUBROUTINE for every faultsource or pointsource     *
                                '****************************************************************************

                                For InxFoco = 1 To Partes.NumFocos

                                    'Sets the counter for the periods progress bar.

                                    pbperiods.Value = 0


                                    ' Focal points are the outer loop here, so G and GM are summed
                                    ' directly for every focal point and period.
                                    ProfFoco = Partes.Focos(InxFoco).SacaProf(SITEKM)  'profundidad con el factor aleatorio



                                    For J = 1 To HM.NT
                                        ReDim RDCarac(HazardModel.NM), SFAC(HazardModel.NM), XX1(HazardModel.NM)
                                        For JZ = 1 To HazardModel.NM


                                            ' Same sampling as the Poisson branch, but the samples
                                            ' start at M0.
                                            XX1(JZ) = M0 + (JZ - 1) * FACTORMU
                                            RDCarac(JZ) = Partes.Focos(InxFoco).SacaRDCalaca(HM.Reg(L).TipoFuente, HM.Reg(L).Rrup_K1, HM.Reg(L).Rrup_K2, HM.AttMod(ModoAtenuacion).TipoDis, SITEKM, XX1(JZ), HM.DIST_DES, False)

                                            SFAC(JZ) = HM.AttMod(ModoAtenuacion).Calaca(HM.Ospec(J).T, XX1(JZ), RDCarac(JZ), ProfFoco)


                                        Next JZ

                                        'Execute the numerical integration scheme
                                        For InxIM = 1 To Ordenadas.NA

                                            'INTENSIDAD
                                            ValorI = HM.Ospec(J).IntensityLevel(InxIM)
                                            ' Reallocated, and so zeroed, for each intensity
                                            ' level.
                                            ReDim FSSAT(HazardModel.NM), FPFAC(HazardModel.NM), FCDCDM(HazardModel.NM, NumPercentiles)


                                            'Multiplies the Conditional Probability Function by the
                                            'density probability function.

                                            For InxMag = 1 To HazardModel.NM

                                                ' Unnormalized Gaussian kernel; at EMag+sMt it is
                                                ' exp(-0.5) ≈ 0.607, and the constant factor comes
                                                ' later through c1.
                                                FAFC = Exp(-0.5 * ((((XX1(InxMag) - EMag) / (sMt)) ^ 2)))
                                                Probx = SFAC(InxMag).ProbEx(ValorI)

                                                FSSAT(InxMag) = Probx * FAFC
                                                ' P squared times the kernel gives the second-moment
                                                ' integrand, as in the Poisson branch.
                                                FPFAC(InxMag) = FSSAT(InxMag) * Probx

                                                probabEx = Probx
                                                If HM.FILEEPS = 1 Then
                                                    For InxPer = 1 To NumPercentiles
                                                        Probx = ProbConPercentil(probabEx, PERCENTILES(InxPer))
                                                        FCDCDM(InxMag, InxPer) = Probx * FAFC
                                                    Next InxPer
                                                End If
                                            Next InxMag

                                            '***********************************************************************************************
                                            '             ACCUMULATED PROBABILITY is the varible that saves the actual PP part
                                            '***********************************************************************************************

                                            MPProbX = SimpsonTercioVector(FSSAT, HazardModel.NM, FACTORMU)
                                            ' MPProbX integrates the rate integrand and MPProbXSA
                                            ' the second-moment integrand, both with step
                                            ' FACTORMU.
                                            MPProbXSA = SimpsonTercioVector(FPFAC, HazardModel.NM, FACTORMU)

                                            ' Weighted by the focal weight only; there are no Beta
                                            ' or Mu branches in this model.
                                            G(InxIM, J, 0) = G(InxIM, J, 0) + MPProbX * Partes.Focos(InxFoco).Peso

                                            GM(InxIM, J) = GM(InxIM, J) + MPProbXSA * Partes.Focos(InxFoco).Peso

                                            'Percentile results
                                            If HM.FILEEPS = 1 Then
                                                For InxPer = 1 To NumPercentiles
                                                    MPProbX = SimpsonTercioMatriz(FCDCDM, InxPer, HazardModel.NM, FACTORMU)
                                                    G(InxIM, J, InxPer) = G(InxIM, J, InxPer) + (MPProbX * Partes.Focos(InxFoco).Peso)
                                                Next InxPer
                                            End If


                                            '*******************************************************************************************************************
                                            '       THIS CODE TO DISAGREGATION AND CONTRIBUTION
                                            '*******************************************************************************************************************
                                            If HM.FILEDES = 1 Then

                                                ' Distance bin index with the same formula and
                                                ' clamping as in the Poisson branch.
                                                InxDesagrega = CInt(Int((Partes.Focos(InxFoco).DistDesagrega - MallaDesagrega.Loi) / MallaDesagrega.Dlo) + 1)
                                                If InxDesagrega > HazardModel.NrDes Then InxDesagrega = HazardModel.NrDes
                                                If InxDesagrega < 1 Then InxDesagrega = 1

                                                For LatInx = 1 To HazardModel.NmDes - 1
                                                    MagInf = MallaDesagrega.Latitud(LatInx)
                                                    MagSup = MagInf + MallaDesagrega.Dla
                                                    If LatInx = HazardModel.NmDes - 1 Then
                                                        MagMax = M0 + (HazardModel.NM - 1) * FACTORMU
                                                        If MagSup < MagMax Then MagSup = MagMax
                                                    End If

                                                    ' c1 is applied here per contribution because G only
                                                    ' receives c1 after the focal loop; there is no aj
                                                    ' factor in this branch.
                                                    Contrib = CalContriV(MagInf, MagSup, FSSAT, M0, FACTORMU, HazardModel.NM) * Partes.Focos(InxFoco).Peso * c1
                                                    CONTRIBUCIONC(J, LatInx, InxDesagrega, InxIM) = CONTRIBUCIONC(J, LatInx, InxDesagrega, InxIM) + System.Math.Max(0.0#, Contrib)
                                                Next LatInx


                                            End If

                                            System.Windows.Forms.Application.DoEvents()

                                        Next InxIM 'expected exceedance rate

                                        ' The period bar restarts for each focal point, so it
                                        ' shows progress within the current focal point.
                                        pbperiods.Value += 1


                                    Next J
                                    ' Abort is checked once per focal point, after all periods.
                                    If MATAR_CRISIS = True Then
                                        CierraArchivos(HM.NT)
                                        Return 9
                                    End If


                                Next InxFoco

                                ' Final scaling after every focal point has been added: rates get
                                ' c1, and GM gets c1/EMt.
                                For InxIM = 1 To Ordenadas.NA

                                    For J = 1 To HM.NT


                                        '***********************************************************************************
                                        '                        BALANCES TOTALES
                                        '***********************************************************************************

                                        G(InxIM, J, 0) = G(InxIM, J, 0) * c1

                                        GM(InxIM, J) = GM(InxIM, J) * c1 / EMt

                                        'Percentile results
                                        If HM.FILEEPS = 1 Then
                                            For InxPer = 1 To NumPercentiles
                                                G(InxIM, J, InxPer) = G(InxIM, J, InxPer) * c1
                                            Next InxPer
                                        End If

                                    Next J


                                Next InxIM

                            End If

                            ' The envelope uses one scenario per source: the focal position with
                            ' minimum distance, plus a single magnitude.
                            If HM.FILESMX = 1 Then

                                'Calculamos la distancia minima de todas las fallas
                                DatJB1 = HM.Reg(L).SacaPosDistFocalMinima(SITEKM)


                                ' Poisson sources use EMuTrunc and characteristic sources use
                                ' DatCarac.Mu as the scenario magnitude.
                                If HM.Reg(L).Model = TipoProceso.Poisson Then
                                    Mu = HM.Reg(L).EMuTrunc
                                Else
                                    Mu = HM.Reg(L).DatCarac.Mu
                                End If


                                ' Distance and depth for that scenario, computed once per source
                                ' and reused for all periods.
                                RD1 = DatJB1.SacaRDCalaca(HM.Reg(L).TipoFuente, HM.Reg(L).Rrup_K1, HM.Reg(L).Rrup_K2, HM.AttMod(ModoAtenuacion).TipoDis, SITEKM, Mu, HM.DIST_DES, False)


                                ProfCalaca = DatJB1.SacaProf(SITEKM)

                                'Calculates the complete response spectra in order to form a surface hazard map

                                For J = 1 To HM.NT


                                    ' Intensity distribution for this period; each percentile is
                                    ' read from it by inverse CDF, so percentile 0.5 gives the
                                    ' median.
                                    Calaca = HM.AttMod(ModoAtenuacion).Calaca(HM.Ospec(J).T, Mu, RD1, ProfCalaca)


                                    For InxPer = 1 To NumPercentiles

                                        Sa2 = Calaca.InverseCDF(PERCENTILES(InxPer))

                                        ' The envelope keeps, per percentile and period, the
                                        ' largest value seen over all sources. It records the
                                        ' magnitude (MagnitudSmx), the distance (DistanciaSmx) and the source
                                        ' number (IndiceSmx) that produced it.
                                        If Sa2 > (Y(InxPer, J)) Then
                                            Y(InxPer, J) = Sa2
                                            MagnitudSmx(InxPer, J) = Mu
                                            IndiceSmx(InxPer, J) = L
                                            DistanciaSmx(InxPer, J) = RD1
                                        End If
                                    Next InxPer



                                Next J


                            End If ' if calculate response saturation spectra


                            ' Timer counts seconds since midnight, so a negative span has crossed
                            ' it and one day (86400 s) is added back.
                            TiempoRegion = Microsoft.VisualBasic.Timer - TiempoRegion
                            If TiempoRegion < 0 Then TiempoRegion += 86400

                            ' Summary row only for sources that produced focal points.
                            If HM.FILERES = 1 And Partes.NumFocos > 0 Then

                                If HM.Reg(L).Model = TipoProceso.Poisson Then
                                    Print(16, NumberRightJustified(L, "#0", 6))
                                    Print(16, TAB(20), NumberRightJustified(Partes.NumFocos, "#0", 4))
                                    Print(16, TAB(34), "Poisson")
                                    Print(16, TAB(52), NumberRightJustified(TiempoRegion, "#0.000", 7))
                                    PrintLine(16, TAB(70), ModoAtenuacion)

                                Else
                                    Print(16, NumberRightJustified(L, "#0", 6))
                                    Print(16, TAB(20), NumberRightJustified(Partes.NumFocos, "#0", 4))
                                    Print(16, TAB(31), "Characteristic")
                                    Print(16, TAB(52), NumberRightJustified(TiempoRegion, "#0.000", 7))
                                    PrintLine(16, TAB(70), ModoAtenuacion)

                                End If

                            End If

                        End If ' if the region is active 

                        '*******************************************************************************************************************
                        '                   ACCUMULATION  All the Hazard to get total spectra for each periods T
                        '*******************************************************************************************************************

                        For J = 1 To HM.NT
                            For IM = 1 To Ordenadas.NA


                                ' Stores this source's plain rate for the per-source file;
                                ' inactive sources store 0.
                                Ref1(IM, J, L) = G(IM, J, 0)

                                Y_T(IM, J, 0) = (Y_T(IM, J, 0) + G(IM, J, 0))


                                ' Variance of this source = GM - G², clipped at zero, then summed
                                ' over sources into VarT_T.
                                VarT = System.Math.Max(GM(IM, J) - ((G(IM, J, 0)) * (G(IM, J, 0))), 0)


                                VarT_T(IM, J) = (VarT_T(IM, J) + VarT)

                                'Percentile results
                                If HM.FILEEPS = 1 Then
                                    For InxPer = 1 To NumPercentiles
                                        Y_T(IM, J, InxPer) = (Y_T(IM, J, InxPer) + (G(IM, J, InxPer)))
                                    Next InxPer
                                End If
                            Next IM
                        Next J

                        System.Windows.Forms.Application.DoEvents()

                    Next L 'SOURCE

                    ' Lists the plain total rate for each intensity level and period in the
                    ' summary file.
                    If HM.FILERES = 1 Then

                        PrintLine(16, "")
                        PrintLine(16, "INTENSITY versus EXPECTED EXCEEDANCE RATE")
                        For J = 1 To HM.NT


                            PrintLine(16, "")
                            PrintLine(16, "Intensity " & J)

                            For IM = 1 To Ordenadas.NA
                                ValorI = HM.Ospec(J).IntensityLevel(IM)
                                PrintLine(16, Format(ValorI, "0.00000E+00") & "  " & Format(Y_T(IM, J, 0), "0.00000E+00"))

                            Next IM

                        Next J

                    End If

                    'Imprime en el archivo que contiene la suma de los graficos de amenaza


                    For J = 1 To HM.NT


                        ' Appends NA Singles per period for this site, matching the placeholder
                        ' layout written for outside sites.
                        For IM = 1 To Ordenadas.NA

                            ValorI = HM.Ospec(J).IntensityLevel(IM)
                            FilePut(26 + J, CSng(Y_T(IM, J, 0)), -1)

                        Next IM

                    Next J

                    ' Graph file: intensity, total rate and summed variance per level.
                    If HM.FILEGRA = 1 Then

                        PrintLine(7, HM.MALLA.SitioToString(M, K))
                        For J = 1 To HM.NT

                            PrintLine(7, "  INTENSITY " & J)


                            For IM = 1 To Ordenadas.NA
                                ValorI = HM.Ospec(J).IntensityLevel(IM)
                                PrintLine(7, Format(ValorI, "0.00000E+00") & "  " & Format(Y_T(IM, J, 0), "0.00000E+00") & "  " & Format(VarT_T(IM, J), "0.00000E+00") & "  ")
                            Next IM

                        Next J


                    End If


                    ' Each line holds the intensity, the five percentile rates, and the plain
                    ' total last.
                    If HM.FILEEPS = 1 Then

                        PrintLine(15, HM.MALLA.SitioToString(M, K))
                        For J = 1 To HM.NT
                            PrintLine(15, "  INTENSITY " & J)
                            For IM = 1 To Ordenadas.NA
                                ValorI = HM.Ospec(J).IntensityLevel(IM)
                                Print(15, Format(ValorI, "0.00000E+00") & "  ")
                                For i11 = 1 To NumPercentiles
                                    Print(15, Format(Y_T(IM, J, i11), "0.00000E+00") & "  ")
                                Next i11
                                Print(15, Format(Y_T(IM, J, 0), "0.00000E+00") & "  ")
                                PrintLine(15, "  ")


                            Next IM

                        Next J

                    End If

                    '*************************************************************************
                    '*  saves the hazard disaggregation information
                    '*************************************************************************
                    If HM.FILEFUE = 1 Then
                        ' Per-source file: the header lists source numbers, and each row gives one
                        ' intensity followed by each source's rate from Ref1.
                        PrintLine(11, HM.MALLA.SitioToString(M, K))

                        Print(11, "SOURCES:    ")
                        For I21 = 1 To HM.Nreg
                            Print(11, Space(5) & NumberRightJustified(I21, "#0", 3) & Space(4))
                        Next I21


                        PrintLine(11, "")

                        For J = 1 To HM.NT
                            PrintLine(11, "  INTENSITY " & J)


                            For IM = 1 To Ordenadas.NA


                                ValorI = HM.Ospec(J).IntensityLevel(IM)

                                Print(11, Format(ValorI, "0.00000E+00") & " ")
                                For IR = 1 To HM.Nreg
                                    Print(11, Format(Ref1(IM, J, IR), "0.00000E+00") & " ")

                                Next IR

                                PrintLine(11, "")
                            Next IM

                        Next J

                    End If


                    ' Each block is a table with distance-bin values across and magnitude-bin
                    ' values down, filled from CONTRIBUCIONC.
                    If HM.FILEDES = 1 Then


                        PrintLine(13, HM.MALLA.SitioToString(M, K))

                        For J = 1 To HM.NT

                            For IM = 1 To Ordenadas.NA

                                ValorI = HM.Ospec(J).IntensityLevel(IM)

                                Brinca(13, 1)


                                ' Period and intensity index are printed with three digits.
                                PrintLine(13, "INTENSITY " & Format(J, "000") & " IA " & Format(IM, "000") & " Sa= " & Format(ValorI, "scientific"))

                                Print(13, "           ")
                                For JW = 1 To HazardModel.NrDes
                                    Print(13, NumberRightJustified(MallaDesagrega.Longitud(JW), "#0.000", 11))
                                Next JW

                                PrintLine(13, " ")
                                For LI = 1 To HazardModel.NmDes

                                    Print(13, NumberRightJustified(MallaDesagrega.Latitud(LI), "#0.000", 11))
                                    For JW = 1 To HazardModel.NrDes
                                        Print(13, NumberRightJustified(CONTRIBUCIONC(J, LI, JW, IM), "0.0000E+00", 11))
                                    Next JW
                                    PrintLine(13, "  ")
                                Next LI
                            Next IM
                        Next J


                        PrintLine(13, "  ")

                    End If


                    'Prints the results at the location

                    For J = 1 To HM.NT

                        ' posi holds the interpolated intensity and Kont the status from
                        ' AInterpola for each of the five return periods.
                        Dim Kont(5) As Integer, posi(5) As Double


                        For IP = 1 To 5

                            ' Target rate is the inverse of the return period; TR=475 gives about
                            ' 0.0021.
                            Probabilidad = 1 / HM.TR(IP)
                            Kont(IP) = 0
                            ' Interpolation uses the log of the intensity levels as abscissa and
                            ' the total rates as values.
                            Dim FV(Ordenadas.NA) As Double, X12(Ordenadas.NA) As Double

                            For IM = 1 To Ordenadas.NA
                                FV(IM) = Y_T(IM, J, 0)
                                X12(IM) = Log(HM.Ospec(J).IntensityLevel(IM))
                            Next IM

                            ' Finds the intensity whose total rate equals Probabilidad and writes
                            ' the status into Kont(IP).
                            posi(IP) = Interpolation.AInterpola(X12, FV, Ordenadas.NA, Probabilidad, Kont(IP))

                        Next IP

                        ' Map line: longitude, latitude, period number, the five intensities, then
                        ' the five status codes.
                        If HM.FILEMAP = 1 Then


                            Print(9, NumberRightJustified(SITE.x, "#0.0000", 10))
                            Print(9, NumberRightJustified(SITE.y, "#0.0000", 10))

                            Print(9, NumberRightJustified(J, "#0", 4))
                            For LP = 1 To 5

                                Print(9, NumberRightJustified(posi(LP), "0.000E+00", 11))

                            Next LP

                            Print(9, " ")
                            For LP = 1 To 5
                                Print(9, Trim(Str(Kont(LP))))
                            Next LP
                            ' Hierarchical site lists also print the city and state of site M.
                            If HM.MALLA.TipoSites = TipoSitios.Jerarquizado Then
                                Print(9, "   " & HM.MALLA.Site_List.Sitio(M).Ciudad & "  " & HM.MALLA.Site_List.Sitio(M).Estado)
                            End If
                            PrintLine(9, "")

                        End If

                    Next J

                    '*************************************************************************
                    '*   saves the maximum envelope of response spectra
                    '*************************************************************************
                    If HM.FILESMX = 1 Then


                        'archivos SMX magnitud y distancia media al sitio (HERRAMIENTA SISMICA)

                        For LI = 1 To HM.NT


                            ' Envelope line per period: for each percentile, the maximum value,
                            ' magnitude, distance and source index.
                            Print(17, NumberRightJustified(SITE.x, "#0.0000", 10))
                            Print(17, NumberRightJustified(SITE.y, "#0.0000", 10))
                            Print(17, NumberRightJustified(LI, "#0", 4))

                            For JL = 1 To NumPercentiles
                                Print(17, NumberRightJustified(Y(JL, LI), "0.000E+00", 11))
                                Print(17, NumberRightJustified(MagnitudSmx(JL, LI), "0.000", 7))
                                Print(17, NumberRightJustified(DistanciaSmx(JL, LI), "#.00", 7))
                                Print(17, NumberRightJustified(IndiceSmx(JL, LI), "0", 5))
                            Next JL

                            If HM.MALLA.TipoSites = TipoSitios.Jerarquizado Then
                                Print(17, "   " & HM.MALLA.Site_List.Sitio(M).Ciudad & "  " & HM.MALLA.Site_List.Sitio(M).Estado)
                            End If
                            PrintLine(17, "")
                        Next LI

                    End If


                    ' Converts the seconds elapsed at this site to minutes.
                    TIMELocal = (Microsoft.VisualBasic.Timer - TiempoInicial) / 60
                    ' Timer restarts at midnight, so a negative span has crossed it.
                    If TIMELocal < 0 Then TIMELocal += 1440
                    TOT_TIME = TOT_TIME + TIMELocal

                    'To generate the output message

                    Print(16, "Time elapsed for this site:  " & NumberRightJustified(TIMELocal, "#0.000", 8) & " min. ")
                    PrintLine(16, "Time elapsed until now:      " & NumberRightJustified(TOT_TIME, "#0.000", 8) & " min")

                    If HM.FILERES = 1 Then
                        PrintLine(16, raya)
                        Brinca(16, 1)
                    End If

                End If 'in the site

                ' Number of grid points processed so far, including those outside the polygons.
                Npunto = (K - 1) * NSitios + M

                ' Remaining-time estimate: average time per point so far times the points left;
                ' with 100 points, 20 done and 10 min spent, it shows 40 min.
                ttime = (NSitios * NumRec - Npunto) * TOT_TIME / Npunto

                lbltime.Text = "Time elapsed (min): " & Format(TOT_TIME, "#0.000")
                lbltimeremaining.Text = "Time remaining (min): " & Format(ttime, "#0.000")

                My.Application.DoEvents()

            Next M

        Next K

        ' Final summary in file 16, written after all grid points.
        Brinca(16, 2)
        PrintLine(16, "Time elapsed (min): " & Format(TOT_TIME, "#0.000"))
        PrintLine(16, "Run ended on " & CStr(Today) & " at " & CStr(TimeOfDay))

        ' All files are closed on normal completion as well as on abort.
        CierraArchivos(HM.NT)

        ' Return value 1 signals completion; 9 signals an abort.
        Return 1


    End Function

#End Region



    ''' <summary>
    ''' Percentiles (probabilities) of the .eps and .smx outputs in slots 1..5: Phi(eps) for eps = 0,
    ''' 0.5, 1, 1.5 and 2, the epsilon levels of the old .smx code (0.5, 0.691, 0.841, 0.933, 0.977).
    ''' Slot 0 stands for the untruncated case (probability 1).
    ''' </summary>
    Function PercentilesDeCalculo() As Double()
        Dim Pct(5) As Double
        ' With percentile 1, ProbConPercentil returns P-(1-1) = P, so slot 0 reproduces the plain
        ' exceedance probability.
        Pct(0) = 1
        For i As Integer = 1 To 5
            ' i=1..5 gives eps = 0, 0.5, 1, 1.5, 2.
            Pct(i) = VariableAleatoria.FNorAc((i - 1) * 0.5)
        Next
        Return Pct
    End Function

    ''' <summary>
    ''' From the exceedance probability P of a lognormal intensity, the probability that the
    ''' intensity is exceeded with epsilon at most Phi^-1(percentil): max(0, P - (1 - percentil)).
    ''' </summary>
    Function ProbConPercentil(ByVal P As Double, ByVal percentil As Double) As Double
        ' Example: with P=0.05 and percentile 0.977 the result is max(0, 0.05-0.023) = 0.027; any
        ' P at or below 1-percentil gives 0.
        Return System.Math.Max(0, P - (1 - percentil))
    End Function

End Module
