' Computes seismic hazard over a grid of sites, writing exceedance rates for every intensity level
' of every intensity measure to up to seven text reports and to one binary file per intensity
' measure. Sites outside the reducing polygons get only zero blocks in the binary files. For every
' other site, each active source is split into weighted foci by SubRecursiva, and an attenuation
' random variable is built for each focus and magnitude sample. Exceedance probabilities are then
' integrated over magnitude under either a Poisson model, with beta and Mu branches, or a
' characteristic-magnitude model. Per-source arrays AT1/AT1s are folded into the site totals
' AT1t/AT1tS, which feed the reports, the return-period interpolation and the binary blocks. All
' files are opened before the site loop and closed at the end, or by CierraArchivos when
' MATAR_CRISIS stops the run.
Imports Crisis.GeneralClasses
Imports Crisis.GeneralClasses.Clases
Imports Crisis.Geometry
Imports Crisis.Attenuation.Attenuation
Imports Crisis.GeneralFunctions.Enumerations
Imports ERN.RandomFunctions

Partial Module CRISISVB


  ''' <summary>
  ''' Runs the whole grid for the current model, moving the two progress bars and four labels passed
  ''' in as it goes. The return value stays 0 while running, becomes 9 when MATAR_CRISIS stops the
  ''' run between foci, and becomes 1 after every site is processed and every file is closed.
  ''' </summary>
  Public Function CRISISVB6Antiguo(ByRef pbsites As System.Windows.Forms.ProgressBar, ByRef pbperiods As System.Windows.Forms.ProgressBar, _
          ByRef lblsite As System.Windows.Forms.Label, ByRef lbldistances As System.Windows.Forms.Label, _
          ByRef lbltime As System.Windows.Forms.Label, ByRef lbltimeremaining As System.Windows.Forms.Label) As Integer

    'Define local variables
    Dim Il As Integer        'Longitude index
    Dim Ip As Integer        'Latitude index
    Dim It As Integer        'Intensity index
    Dim Itr As Integer       'Intensity index used for array resets
    Dim Ia As Integer        'Acceleration index
    Dim Idis As Integer      'Percentile index
    Dim Im As Integer        'Magnitude index
    Dim Im_des As Integer    'Magnitude index for disaggregation
    Dim Ir_des As Integer    'Distance index for disaggregation
    Dim Ireg As Integer      'Source index
    Dim jT As Integer        'Beta index
    Dim jmu As Integer       'Mu index
    Dim i_focosatte As Integer
    Dim i As Integer
    Dim iint As Integer
    Dim Nlo As Integer, Nla As Integer
    Dim ModeloEspectral As Integer
    Dim num_dist As Integer
    Dim NumFocos As Integer
    Dim TotalFocos As Integer
    Dim NumSitio As Integer
    Dim NumSitioActual As Integer

    Dim Mu As Double          'Upper magnitude of the characteristic model
    Dim AreaNormal As Double     'Normalization of the truncated normal distribution of magnitudes
    Dim Centro As Double      'Expected characteristic magnitude
    Dim VarSmx As VariableAleatoria
    Dim IntensidadSmx As Double
    Dim Intensidad As Double
    Dim Contrib As Double
    Dim ProbOcurreMw As Double
    Dim BbNw As Double
    Dim rr As Double
    Dim D_T As Double
    Dim Lambda0 As Double
    Dim delfun As Double
    Dim EMu As Double
    Dim Mplu1 As Double
    Dim Xmin0, Xmax0 As Double, Truncada0 As Boolean   'Own limits of an attenuation variable, kept while it is cut
    Dim Epsilon As Double
    Dim DMt_T As Double
    Dim ProbExced As Double
    Dim facmagm As Double
    Dim M0 As Double
    Dim Mag As Double
    Dim lat_inf As Double
    Dim lat_sup As Double
    Dim ProfFoco As Double
    Dim R_Dist As Double
    Dim Bm As ParamJB
    Dim ProbJoint As Double
    Dim ProbCondIML As Double
    Dim t_T As Double
    Dim DMs As Double
    Dim VarFuente As Double
    Dim TasaObjetivo As Double
    Dim TasaCero As Single
    Dim Site_Coord As New PointType
    Dim RP As New PointType
    Dim Partes As SubRecursiva
    Dim TiempoIntegraGlobal As Double
    Dim TimerRegionDesAg As Double
    Dim TimerRegion As Double
    Dim TimerLocal As Double
    Dim TimerGlobal As Double
    Dim TiempoRestante As Double

    ' Slots 1 to 5 are used, one per return period HM.TR(i). They are refilled for each intensity
    ' measure just before its map-file line is written.
    Dim IntensidadTR(5) As Double
    Dim BanderaTR(5) As Integer
    ' Entries run from 1 to HM.NT, and entry i is always opened as file number 26 + i, so
    ' FilePut(26 + It, ...) reaches the file for intensity measure It.
    Dim Archivo(HM.NT) As String   'Name of files to store the binary results
    ' Keeps the untruncated rate of every source for the current site, so the per-source report
    ' can print all sources side by side after the source loop has ended.
    Dim AT1Fuente(Ordenadas.NCMAX, HazardModel.NTMAX, HazardModel.NREGMAX) As Double   'Exceedance rates for each source
    Dim Separador As String = "___________________________________________________________________________________"
    Dim MallaDes As New MallaCalculo
    ' Indexed by intensity measure, magnitude bin, distance bin and intensity level. It is zeroed
    ' once per site and filled only when FILEDES is 1.
    Dim Iss(HazardModel.NTMAX, HazardModel.NmDes, HazardModel.NrDes, Ordenadas.NA) As Double   ' Deaggregation array
    Dim Percentiles_Calculo As Double() = PercentilesDeCalculo()
    ' Percentile index 0 holds the full, untruncated rate, and indices 1 to nPercentiles hold the
    ' truncated variants. That is why arrays are cleared from 0 but filled and printed from 1.
    Dim nPercentiles As Integer = UBound(Percentiles_Calculo, 1)
    Dim Frec(HazardModel.NM) As Double
    Dim FrecAcu(HazardModel.NM) As Double
    ' Rebuilt for each magnitude sample at every intensity level, before SimpsonTercioMatriz reads
    ' one of its columns.
    Dim P_Unitaria_Total(HazardModel.NM, nPercentiles) As Double
    Dim AT1t(Ordenadas.NCMAX, HazardModel.NTMAX, nPercentiles) As Double   'Total exceedance rates
    Dim Epsilon_vector(Ordenadas.NCMAX, nPercentiles) As Double
    Dim AT1(Ordenadas.NCMAX, HazardModel.NTMAX, nPercentiles) As Double    'Exceedance rates of the current source
    Dim SmRup(HazardModel.NM) As Double
    Dim A(HazardModel.NM) As VariableAleatoria
    Dim LnIm(Ordenadas.NA) As Double
    Dim TasaIm(Ordenadas.NA) As Double
    Dim FrecAcu_des(Ordenadas.NCMAX) As Double
    Dim AT1s(Ordenadas.NCMAX, HazardModel.NTMAX) As Double   'Second moment of the current source
    Dim AT1tS(Ordenadas.NCMAX, HazardModel.NTMAX) As Double  'Total variance

    ' Arrays that store the highest intensities for the SMX file
    Dim MatrizSmx(5, HM.NT) As Double
    Dim MagnitudSmx(5, HM.NT) As Double
    Dim DistanciaSmx(5, HM.NT) As Double
    Dim IndiceSmx(5, HM.NT) As Integer

    TiempoIntegraGlobal = 0
    TimerRegionDesAg = 0
    TasaCero = 0
    MATAR_CRISIS = False   ' Si vale true, CRISIS se apaga
    TimerGlobal = 0
    CRISISVB6Antiguo = 0
    TotalFocos = 0
    NumSitio = 0

    ' Every region is triangulated once, before any site is processed or any focus is generated.
    For Ireg = 1 To HM.Nreg
      HM.Reg(Ireg).Triangula()
    Next

    '  Let's get the disaggregation mesh
    MallaDes = HM.CalculaMallaDesagregacion()

    ' Setting up HAZGRIDFILE 
    PreparaArchivoGra(HM.NomSinExt, 7)

    ' Setting up HAZMAPFILE 
    PreparaArchivoMap(HM.NomSinExt, 9)

    ' Setting up DSGFUEFILE 
    PreparaArchivoFue(HM.NomSinExt, 11)

    ' Setting up DSGDESFILE 
    PreparaArchivoDes(HM.NomSinExt, 13)

    ' Setting up DSGEPSILONFILE 
    PreparaArchivoEps(HM.NomSinExt, 15, Percentiles_Calculo)

    ' Setting up HAZSITESFILE 
    PreparaArchivoRes(HM.NomSinExt, 16)

    ' Setting up SMXGRIDFILE 
    PreparaArchivoSmx(HM.NomSinExt, 17, Percentiles_Calculo)

    'Prepare the binary output files, one per intensity
    For i = 1 To HM.NT
      ' For example, NomSinExt "run" with i = 3 gives "run.B3", which is opened as file number 29.
      Archivo(i) = HM.NomSinExt + ".B" + Trim(Str(i))
      ' Deleting an existing file first means that no bytes from an earlier, longer run remain
      ' after the new blocks, because Binary mode does not truncate.
      If My.Computer.FileSystem.FileExists(Archivo(i)) Then My.Computer.FileSystem.DeleteFile(Archivo(i))
      FileOpen(26 + i, Archivo(i), OpenMode.Binary)
    Next

    Nlo = HM.MALLA.Nlo
    Nla = HM.MALLA.Nla
    ' The bar counts every grid node, because it is advanced before the polygon test, including
    ' sites whose rates are only written as zeros.
    pbsites.Maximum = Nla * Nlo
    pbsites.Minimum = 0
    pbsites.Value = 0
    pbperiods.Maximum = HM.NT
    pbperiods.Minimum = 0
    Brinca(16, 4)

    ' Sites are visited latitude-major: all longitudes of one latitude, then the next. The binary
    ' blocks and NumSitioActual follow this same order.
    For Ip = 1 To Nla          ' Latitudes
      For Il = 1 To Nlo        ' Longitudes
        Site_Coord = HM.MALLA.LongLat(Il, Ip)
        ' reset timers
        TimerLocal = DateAndTime.Timer
        pbsites.Value = pbsites.Value + 1
        lblsite.Text = "Site: " + HM.MALLA.SitioToString(Il, Ip)

        ' Get if site is outside of polygons
        ' Sites outside the polygons still get NA zero records per intensity. Each binary file
        ' then keeps one fixed-size block per grid site, in grid order.
        If HM.MALLA.DentroPoligonosReductores(Site_Coord) = 0 Then
          For It = 1 To HM.NT
            For Ia = 1 To Ordenadas.NA  'Exceedance rates are 0
              ' TasaCero is a Single, so each zero takes the same 4 bytes as the CSng rates
              ' written for computed sites.
              FilePut(26 + It, TasaCero, -1)
            Next
          Next
        Else
          ' Counts computed sites only, so the site numbers in the results file skip the sites
          ' that lie outside the polygons.
          NumSitio = NumSitio + 1

          If HM.FILERES = 1 Then
            Brinca(16, 1)
            PrintLine(16, Separador)
            ' Writing longitude and latitude of current site
            Print(16, "Longitude and latitude of this site: ")
            PrintLine(16, HM.MALLA.SitioToString(Il, Ip))
            PrintLine(16, "Number of site:", TAB(40), _
                  Crisis.GeneralFunctions.Text.NumberRightJustified(NumSitio, "0", 8))

            Brinca(16, 1)
            PrintLine(16, "SUMMARY OF COMPUTATIONS FOR THIS SITE")
            PrintLine(16, " Considered   Points used to    Occurrence      Time elapsed     Attenuation model")
            PrintLine(16, "  Region       integrate           Model            (sec)    ")
          End If

          ' Reset of the SMX records for the site
          If HM.FILESMX = 1 Then
            For i = 1 To 5
              For Itr = 1 To HM.NT
                MatrizSmx(i, Itr) = 0.0
              Next
            Next
          End If

          ' Site totals are cleared once per site. The per-source arrays are cleared again for
          ' each source just below.
          For i = 1 To Ordenadas.NA
            For Itr = 1 To HM.NT
              For Idis = 0 To nPercentiles
                AT1t(i, Itr, Idis) = 0
              Next
              AT1tS(i, Itr) = 0
            Next
          Next

          ' Reset disaggregation array
          For It = 1 To HM.NT
            For Im_des = 1 To HazardModel.NmDes
              For Ir_des = 1 To HazardModel.NrDes
                For Ia = 1 To Ordenadas.NA
                  Iss(It, Im_des, Ir_des, Ia) = 0
                Next
              Next
            Next
          Next

          ' Each pass leaves that source's rates in AT1/AT1s, then adds them into the site totals
          ' at the bottom of the loop.
          For Ireg = 1 To HM.Nreg

            For i = 1 To Ordenadas.NA
              For Itr = 1 To HM.NT
                For Idis = 0 To nPercentiles
                  AT1(i, Itr, Idis) = 0
                Next
                AT1s(i, Itr) = 0
              Next
            Next

            ' An inactive source keeps the zeros just written, so it still gets a zero column in
            ' AT1Fuente and adds nothing to AT1t or AT1tS.
            If HM.Reg(Ireg).Activa = False Then

            Else 'Processing active source

              TimerRegion = DateAndTime.Timer

              ' Get active models
              ModeloEspectral = HM.Reg(Ireg).GetPreferredModel(Site_Coord)

              RP = Site_Coord.KiloNormaliza(HM.Reg(Ireg).Vertices.Vertice(1))  ' RP is site coordinate referred to the kilometer zero of the source.

              Partes = New SubRecursiva
              TimerRegionDesAg = DateAndTime.Timer
              ' Splits the source into foci around RP, limited by RMAX, FACT_MIN and DIST_MIN.
              ' Each focus supplies a weight Peso, a depth and distances. The time spent is added
              ' only to TiempoIntegraGlobal.
              Partes.ObtieneFocos(HM.Reg(Ireg), RP, HM.RMAX, HM.FACT_MIN, HM.DIST_MIN)
              num_dist = Partes.NumFocos
              TimerRegionDesAg = DateAndTime.Timer - TimerRegionDesAg
              TiempoIntegraGlobal += TimerRegionDesAg

              ' In the Poisson branch, intensity measures form the outer loop. All foci and
              ' branches are summed into Epsilon_vector and FrecAcu_des before a single scaling by
              ' Lambda0.
              If HM.Reg(Ireg).Model = TipoProceso.Poisson Then 'Poisson distribution
                Lambda0 = HM.Reg(Ireg).DatPoiss.Lambda0
                M0 = HM.Reg(Ireg).DatPoiss.M0
                pbperiods.Value = 0
                For It = 1 To HM.NT
                  ' Used only for the results-file row and for TotalFocos.
                  NumFocos = num_dist

                  'Set to 0 the accumulated frequencies
                  For Ia = 1 To Ordenadas.NA
                    For Idis = 0 To nPercentiles
                      Epsilon_vector(Ia, Idis) = 0
                    Next
                  Next
                  CeroVector(FrecAcu_des)

                  lbldistances.Text = "Number of distances in Region " + CStr(Ireg) + ": " + CStr(num_dist)

                  For i_focosatte = 1 To num_dist

                    ProfFoco = Partes.Focos(i_focosatte).SacaProf(RP)

                    ' Every beta and Mu pair is a weighted branch. Its weights multiply the focus
                    ' weight in every sum below.
                    For jT = 1 To HM.Reg(Ireg).Nbeta
                      For jmu = 1 To HM.Reg(Ireg).NumMu
                        ' Splits M0..Mu into NM - 1 equal steps. For example, M0 = 5, Mu = 8 and
                        ' NM = 31 give delfun = 0.1, so Im = 1 is magnitude 5 and Im = 31 is
                        ' magnitude 8.
                        delfun = (HM.Reg(Ireg).Mu(jmu).Value - M0) / (HazardModel.NM - 1)
                        BbNw = HM.Reg(Ireg).Beta(jT).Value / (Math.Exp(-HM.Reg(Ireg).Beta(jT).Value * M0) - Math.Exp(-HM.Reg(Ireg).Beta(jT).Value * HM.Reg(Ireg).Mu(jmu).Value))

                        For Im = 1 To HazardModel.NM
                          Mag = M0 + (Im - 1) * delfun
                          ' The distance is recomputed for each magnitude because Mag is passed to
                          ' the distance routine. A(Im) then uses that distance, the focus depth
                          ' and the period of intensity measure It.
                          SmRup(Im) = Partes.Focos(i_focosatte).SacaRDCalaca(HM.Reg(Ireg).TipoFuente, _
                                                                            HM.Reg(Ireg).Rrup_K1, HM.Reg(Ireg).Rrup_K2, _
                                                                            HM.AttMod(ModeloEspectral).TipoDis, RP, _
                                                                            Mag, HM.DIST_DES, False)
                          A(Im) = HM.AttMod(ModeloEspectral).Calaca(HM.Ospec(It).T, Mag, SmRup(Im), ProfFoco)
                        Next Im

                        For Ia = 1 To Ordenadas.NA
                          Intensidad = HM.Ospec(It).IntensityLevel(Ia)   ' Selects the IM value for computation

                          For Im = 1 To HazardModel.NM   'reference magnitude for integration
                            Mag = M0 + (Im - 1) * delfun
                            ' Frec is the magnitude integrand, made of exceedance probability
                            ' times the PM factor. FrecAcu multiplies by the probability once
                            ' more, so it integrates the squared exceedance probability used for
                            ' the second moment.
                            facmagm = Crisis.Math.Math.PM(Mag, M0, HM.Reg(Ireg).Beta(jT).Value, HM.Reg(Ireg).Mu(jmu).Value)
                            ProbExced = A(Im).ProbEx(Intensidad)
                            Frec(Im) = ProbExced * facmagm
                            FrecAcu(Im) = Frec(Im) * ProbExced

                            If HM.FILEEPS = 1 Then
                              ' The cut is undone after the percentiles, so later levels read the
                              ' model's own distribution.
                              Xmin0 = A(Im).Xmin : Xmax0 = A(Im).Xmax : Truncada0 = A(Im).Truncada
                              For Idis = 1 To nPercentiles
                                ' Idis = 1, 2, 3 gives Mplu1 = 1, 1.5, 2 dispersions. The values
                                ' held in Percentiles_Calculo are not used here.
                                Mplu1 = 1 + (Idis - 1) * 0.5
                                A(Im).Xmin = 0.0
                                ' Caps the distribution at the median shifted up Mplu1 dispersions
                                ' in log space. Exceedance of levels near or above that cap
                                ' therefore shrinks or vanishes.
                                A(Im).Xmax = A(Im).Central * Math.Exp(Mplu1 * A(Im).Dispersion)
                                A(Im).Truncada = True
                                ProbExced = A(Im).ProbEx(Intensidad)
                                P_Unitaria_Total(Im, Idis) = ProbExced * facmagm
                              Next
                              A(Im).Xmin = Xmin0 : A(Im).Xmax = Xmax0 : A(Im).Truncada = Truncada0
                            End If
                          Next

                          ' Both integrals run over the NM magnitude samples, spaced delfun apart.
                          ProbJoint = Crisis.Math.Math.SimpsonTercioVector(Frec, HazardModel.NM, delfun)
                          ProbCondIML = Crisis.Math.Math.SimpsonTercioVector(FrecAcu, HazardModel.NM, delfun)
                          ' Incrementa la probabilidad con todos los focos
                          Epsilon_vector(Ia, 0) = Epsilon_vector(Ia, 0) + ProbJoint * HM.Reg(Ireg).Beta(jT).Weight * HM.Reg(Ireg).Mu(jmu).Weight * Partes.Focos(i_focosatte).Peso
                          ' The second-moment integral gets exactly the same beta, Mu and focus
                          ' weights as the first moment.
                          FrecAcu_des(Ia) = FrecAcu_des(Ia) + ProbCondIML * HM.Reg(Ireg).Beta(jT).Weight * HM.Reg(Ireg).Mu(jmu).Weight * Partes.Focos(i_focosatte).Peso

                          If HM.FILEEPS = 1 Then
                            For Idis = 1 To nPercentiles
                              ' Integrates column Idis of P_Unitaria_Total, the capped integrand,
                              ' over the same magnitude grid.
                              ProbJoint = Crisis.Math.Math.SimpsonTercioMatriz(P_Unitaria_Total, Idis, HazardModel.NM, delfun)
                              ProbCondIML = Crisis.Math.Math.SimpsonTercioVector(FrecAcu, HazardModel.NM, delfun)
                              Epsilon_vector(Ia, Idis) = Epsilon_vector(Ia, Idis) + ProbJoint * HM.Reg(Ireg).Beta(jT).Weight * HM.Reg(Ireg).Mu(jmu).Weight * Partes.Focos(i_focosatte).Peso
                            Next
                          End If

                          ' Disaggregation only if FILEDES enabled
                          If HM.FILEDES = 1 Then

                            ' Maps the focus distance to a distance bin. For example,
                            ' DistDesagrega 37 with Loi 0 and Dlo 10 gives Int(3.7) + 1 = 4.
                            ' Out-of-range values are clamped to 1..NrDes.
                            Ir_des = CInt(Int((Partes.Focos(i_focosatte).DistDesagrega - MallaDes.Loi) / MallaDes.Dlo) + 1)
                            If Ir_des > HazardModel.NrDes Then Ir_des = HazardModel.NrDes
                            If Ir_des < 1 Then Ir_des = 1
                            ' Lambda0 is included here, so Iss is already in rate units, whereas
                            ' AT1 gets Lambda0 only after all foci are summed.
                            rr = HM.Reg(Ireg).Beta(jT).Weight * HM.Reg(Ireg).Mu(jmu).Weight * Partes.Focos(i_focosatte).Peso * Lambda0

                            ' Disaggregation
                            For Im_des = 1 To HazardModel.NmDes - 1
                              lat_inf = MallaDes.Latitud(Im_des)
                              lat_sup = lat_inf + MallaDes.Dla

                              If Im_des = HazardModel.NmDes - 1 Then
                                ' This is the top sample, Mu. For example, if the last bin ends at
                                ' 7.9 and Mu is 8, lat_sup is raised to 8 so that the top of the
                                ' magnitude range is still counted.
                                Mag = M0 + (HazardModel.NM - 1) * delfun
                                ' Is again the upper limit of the last band of integration has to be Mag(NM)
                                If lat_sup < Mag Then lat_sup = Mag
                              End If

                              Contrib = Crisis.Math.Math.CalContriV(lat_inf, lat_sup, Frec, M0, delfun, HazardModel.NM) 'Computes contribution to the current bin
                              ' Add the contribution in all disaggr. bins
                              Iss(It, Im_des, Ir_des, Ia) = Iss(It, Im_des, Ir_des, Ia) + Math.Max(0, Contrib) * rr
                            Next

                          End If
                          ' Lets the form process events at every intensity level, so the labels
                          ' and bars repaint during long integrations.
                          System.Windows.Forms.Application.DoEvents()
                        Next Ia

                      Next jmu

                    Next jT

                    ' Checked once per focus, after all of that focus's branches and levels. Files
                    ' are closed before returning 9, leaving partial outputs.
                    If MATAR_CRISIS Then
                      CierraArchivos(HM.NT)
                      CRISISVB6Antiguo = 9   ' End of Crisis
                      Exit Function
                    End If

                  Next i_focosatte

                  For Ia = 1 To Ordenadas.NA
                    ' For example, a weighted sum of 0.02 with Lambda0 = 0.5 gives a rate of 0.01.
                    AT1(Ia, It, 0) = Epsilon_vector(Ia, 0) * Lambda0
                    ' This is a second moment, so it scales with Lambda0 squared rather than
                    ' Lambda0.
                    AT1s(Ia, It) = FrecAcu_des(Ia) * Lambda0 * Lambda0

                    If HM.FILEEPS = 1 Then
                      For Idis = 1 To nPercentiles
                        AT1(Ia, It, Idis) = Epsilon_vector(Ia, Idis) * Lambda0
                      Next
                    End If

                  Next
                  ' Advances one step per intensity measure. The bar is reset for each Poisson
                  ' source.
                  pbperiods.Value = pbperiods.Value + 1

                Next It

              Else   'Characteristic model
                EMu = HM.Reg(Ireg).DatCarac.EMt
                t_T = HM.Reg(Ireg).DatCarac.T0
                D_T = HM.Reg(Ireg).DatCarac.D
                DMt_T = HM.Reg(Ireg).DatCarac.F
                DMs = HM.Reg(Ireg).DatCarac.sMt         'standard deviation for the characteristic magnitude
                M0 = HM.Reg(Ireg).DatCarac.M0           'lower level of magnitude for the whole source
                Mu = HM.Reg(Ireg).DatCarac.Mu           'upper level of magnitude for truncation
                NumFocos = num_dist

                ' For example, D = 5, F = 0.5 and T0 = 100 give 5 + 0.5 * ln(100), about 7.30. A
                ' value below M0 is raised to M0.
                Centro = D_T + DMt_T * Math.Log(t_T)
                If M0 > Centro Then Centro = M0

                delfun = (Mu - M0) / (HazardModel.NM - 1)
                ' The probability mass of a normal with mean Centro and deviation DMs between M0
                ' and Mu, taken from FNorAc at the two standardized bounds.
                AreaNormal = VariableAleatoria.FNorAc((Mu - Centro) / DMs) - VariableAleatoria.FNorAc((M0 - Centro) / DMs)
                ' Since 6.2832 is 2π to four decimals, this is the normalizing constant of that
                ' truncated normal, divided further by EMu.
                ProbOcurreMw = 1 / (EMu * Math.Sqrt(6.2832) * DMs * AreaNormal)

                lbldistances.Text = "Number of distances in Region " + CStr(Ireg) + ": " + CStr(num_dist)

                For i_focosatte = 1 To num_dist
                  ' Reset here for every focus, so during this branch the bar shows progress
                  ' through the intensity measures of the current focus only.
                  pbperiods.Value = 0
                  ProfFoco = Partes.Focos(i_focosatte).SacaProf(RP)

                  For It = 1 To HM.NT
                    For Im = 1 To HazardModel.NM      'Build a random variable for each magnitude
                      Mag = M0 + (Im - 1) * delfun
                      SmRup(Im) = Partes.Focos(i_focosatte).SacaRDCalaca(HM.Reg(Ireg).TipoFuente, _
                                                                        HM.Reg(Ireg).Rrup_K1, HM.Reg(Ireg).Rrup_K2, _
                                                                        HM.AttMod(ModeloEspectral).TipoDis, RP, _
                                                                        Mag, HM.DIST_DES, False)
                      A(Im) = HM.AttMod(ModeloEspectral).Calaca(HM.Ospec(It).T, Mag, SmRup(Im), ProfFoco)
                    Next Im

                    For Ia = 1 To Ordenadas.NA
                      Intensidad = HM.Ospec(It).IntensityLevel(Ia)    ' Selects the IM value for computation

                      For Im = 1 To HazardModel.NM     ' Reference magnitude for integration
                        Mag = M0 + (Im - 1) * delfun
                        ' An unnormalized Gaussian weight centred on Centro. ProbOcurreMw supplies
                        ' the missing constant later.
                        facmagm = Math.Exp(-0.5 * ((Mag - Centro) / DMs) ^ 2)
                        ProbExced = A(Im).ProbEx(Intensidad)
                        Frec(Im) = ProbExced * facmagm
                        FrecAcu(Im) = Frec(Im) * ProbExced

                        If HM.FILEEPS = 1 Then
                          Xmin0 = A(Im).Xmin : Xmax0 = A(Im).Xmax : Truncada0 = A(Im).Truncada
                          For Idis = 1 To nPercentiles
                            Mplu1 = 1 + (Idis - 1) * 0.5
                            A(Im).Xmin = 0.0
                            A(Im).Xmax = A(Im).Central * Math.Exp(Mplu1 * A(Im).Dispersion)
                            A(Im).Truncada = True
                            ProbExced = A(Im).ProbEx(Intensidad)
                            P_Unitaria_Total(Im, Idis) = ProbExced * facmagm
                          Next
                          A(Im).Xmin = Xmin0 : A(Im).Xmax = Xmax0 : A(Im).Truncada = Truncada0
                        End If
                      Next

                      ProbJoint = Crisis.Math.Math.SimpsonTercioVector(Frec, HazardModel.NM, delfun)
                      ProbCondIML = Crisis.Math.Math.SimpsonTercioVector(FrecAcu, HazardModel.NM, delfun)
                      ' Only the focus weight applies, because this branch has no beta or Mu
                      ' branches.
                      AT1(Ia, It, 0) = AT1(Ia, It, 0) + ProbJoint * Partes.Focos(i_focosatte).Peso
                      AT1s(Ia, It) = AT1s(Ia, It) + ProbCondIML * Partes.Focos(i_focosatte).Peso

                      If HM.FILEEPS = 1 Then
                        For Idis = 1 To nPercentiles
                          ProbJoint = Crisis.Math.Math.SimpsonTercioMatriz(P_Unitaria_Total, Idis, HazardModel.NM, delfun)
                          AT1(Ia, It, Idis) = AT1(Ia, It, Idis) + ProbJoint * Partes.Focos(i_focosatte).Peso
                        Next
                      End If

                      ' Disaggregation only if FILEDES enabled
                      If HM.FILEDES = 1 Then
                        Ir_des = CInt(Int((Partes.Focos(i_focosatte).DistDesagrega - MallaDes.Loi) / MallaDes.Dlo) + 1)
                        If Ir_des > HazardModel.NrDes Then Ir_des = HazardModel.NrDes
                        If Ir_des < 1 Then Ir_des = 1

                        ' Disaggregation
                        For Im_des = 1 To HazardModel.NmDes - 1
                          lat_inf = MallaDes.Latitud(Im_des)
                          lat_sup = lat_inf + MallaDes.Dla

                          If Im_des = HazardModel.NmDes - 1 Then
                            Mag = M0 + (HazardModel.NM - 1) * delfun
                            ' Is again the upper limit of the last band of integration has to be Mag(NM)
                            If lat_sup < Mag Then lat_sup = Mag
                          End If

                          ' Iss is not rescaled after the loop, so ProbOcurreMw and the focus
                          ' weight are applied to each contribution here.
                          Contrib = Crisis.Math.Math.CalContriV(lat_inf, lat_sup, Frec, M0, delfun, HazardModel.NM) * Partes.Focos(i_focosatte).Peso * ProbOcurreMw 'Computes contribution to the current bin
                          ' Add the contribution in all disaggr. bins
                          Iss(It, Im_des, Ir_des, Ia) = Iss(It, Im_des, Ir_des, Ia) + Math.Max(0, Contrib)
                        Next

                      End If

                      System.Windows.Forms.Application.DoEvents()
                    Next Ia

                    pbperiods.Value = pbperiods.Value + 1
                  Next It

                  ' The same per-focus abort check as in the Poisson branch.
                  If MATAR_CRISIS Then
                    CierraArchivos(HM.NT)
                    CRISISVB6Antiguo = 9   ' End of Crisis
                    Exit Function
                  End If
                Next i_focosatte

                'Scale the accumulated distributions
                For Ia = 1 To Ordenadas.NA
                  For It = 1 To HM.NT
                    ' Applies the normalization left out of facmagm. The second moment is also
                    ' divided by EMu, and the percentile rates get the same factor as the base
                    ' rate.
                    AT1(Ia, It, 0) = AT1(Ia, It, 0) * ProbOcurreMw
                    AT1s(Ia, It) = AT1s(Ia, It) * ProbOcurreMw / EMu
                    If HM.FILEEPS = 1 Then
                      For Idis = 1 To nPercentiles
                        AT1(Ia, It, Idis) = AT1(Ia, It, Idis) * ProbOcurreMw
                      Next
                    End If
                  Next
                Next
              End If

              If HM.FILESMX = 1 Then
                ' SMX uses a single point, the focus position at minimum focal distance from RP,
                ' rather than the integrated foci.
                Bm = HM.Reg(Ireg).SacaPosDistFocalMinima(RP)
                ' Poisson sources use EMuTrunc as the magnitude, and characteristic sources use
                ' Mu.
                If HM.Reg(Ireg).Model = TipoProceso.Poisson Then
                  Mag = HM.Reg(Ireg).EMuTrunc
                Else
                  Mag = Mu
                End If
                R_Dist = Bm.SacaRDCalaca(HM.Reg(Ireg).TipoFuente, _
                                         HM.Reg(Ireg).Rrup_K1, HM.Reg(Ireg).Rrup_K2, _
                                         HM.AttMod(ModeloEspectral).TipoDis, RP, _
                                         Mag, HM.DIST_DES, False)

                ProfFoco = Bm.SacaProf(RP)
                For It = 1 To HM.NT
                  VarSmx = HM.AttMod(ModeloEspectral).Calaca(HM.Ospec(It).T, Mag, R_Dist, ProfFoco)
                  For i = 1 To 5
                    ' Epsilon takes the values 0, 0.5, 1, 1.5 and 2 for i = 1 to 5. Each value
                    ' shifts the median by that many dispersions in log space.
                    Epsilon = (i - 1) * 0.5
                    IntensidadSmx = VarSmx.Central * Math.Exp(Epsilon * VarSmx.Dispersion)   'Acceleration of index i
                    ' MatrizSmx was reset to zero for this site, so the first source yielding a
                    ' positive intensity fills each slot. Later sources replace it only when their
                    ' intensity is strictly larger.
                    If IntensidadSmx > MatrizSmx(i, It) Then
                      MatrizSmx(i, It) = IntensidadSmx
                      MagnitudSmx(i, It) = Mag
                      IndiceSmx(i, It) = Ireg
                      DistanciaSmx(i, It) = R_Dist
                    End If
                  Next
                Next
              End If

              TimerRegion = DateAndTime.Timer - TimerRegion
              ' Accumulated for active sources only. NumFocos is the focus count set in whichever
              ' branch just ran.
              TotalFocos = TotalFocos + NumFocos
              ' Writes one row per active source with foci, using columns for region, foci, model
              ' name, seconds and attenuation model index.
              If HM.FILERES = 1 And NumFocos > 0 Then
                If HM.Reg(Ireg).Model = TipoProceso.Poisson Then
                  Print(16, Crisis.GeneralFunctions.Text.NumberRightJustified(Ireg, "#0", 6))
                  Print(16, TAB(20), Crisis.GeneralFunctions.Text.NumberRightJustified(NumFocos, "#0", 4))
                  Print(16, TAB(34), "Poisson")
                  Print(16, TAB(52), Crisis.GeneralFunctions.Text.NumberRightJustified(TimerRegion, "#0.000", 7))
                  PrintLine(16, TAB(70), ModeloEspectral)
                Else
                  Print(16, Crisis.GeneralFunctions.Text.NumberRightJustified(Ireg, "#0", 6))
                  Print(16, TAB(20), Crisis.GeneralFunctions.Text.NumberRightJustified(NumFocos, "#0", 4))
                  Print(16, TAB(31), "Characteristic")
                  Print(16, TAB(52), Crisis.GeneralFunctions.Text.NumberRightJustified(TimerRegion, "#0.000", 7))
                  PrintLine(16, TAB(70), ModeloEspectral)
                End If
              End If

            End If 'End source active

            'Add the contribution of this source to the global total
            For It = 1 To HM.NT
              For Ia = 1 To Ordenadas.NA
                AT1Fuente(Ia, It, Ireg) = AT1(Ia, It, 0)
                AT1t(Ia, It, 0) = AT1t(Ia, It, 0) + AT1(Ia, It, 0)

                ' The source variance is the second moment minus the squared mean. Rounding can
                ' make it slightly negative, so it is clamped at 0.
                VarFuente = AT1s(Ia, It) - AT1(Ia, It, 0) * AT1(Ia, It, 0)

                If VarFuente < 0 Then VarFuente = 0

                ' The site variance is the plain sum of the per-source variances.
                AT1tS(Ia, It) = AT1tS(Ia, It) + VarFuente

                If HM.FILEEPS = 1 Then
                  For Idis = 1 To nPercentiles
                    AT1t(Ia, It, Idis) = AT1t(Ia, It, Idis) + AT1(Ia, It, Idis)
                  Next
                End If
              Next Ia
            Next It
            System.Windows.Forms.Application.DoEvents()
          Next Ireg

          '--------------------------------End of source loop

          If HM.FILERES = 1 Then
            ' Lists the level and total rate for each intensity measure. It is written only when
            ' FILERES is 1.
            PrintLine(16, "")
            PrintLine(16, "INTENSITY versus EXPECTED EXCEEDANCE RATE")
            For It = 1 To HM.NT
              PrintLine(16, "")
              PrintLine(16, "Intensity " + CStr(It))
              For Ia = 1 To Ordenadas.NA
                Intensidad = HM.Ospec(It).IntensityLevel(Ia)
                PrintLine(16, Format(Intensidad, "0.00000E+00") + "  " + Format(AT1t(Ia, It, 0), "0.00000E+00"))
              Next Ia
            Next It
          End If

          ' Writes NA Singles to each intensity file, the same block size as the zero blocks
          ' written for outside sites, keeping one block per grid node in grid order.
          For It = 1 To HM.NT
            For Ia = 1 To Ordenadas.NA
              Intensidad = HM.Ospec(It).IntensityLevel(Ia)
              FilePut(26 + It, CSng(AT1t(Ia, It, 0)), -1)
            Next Ia
          Next It

          ' Grid file: for each level, the intensity, the total rate and the total variance.
          If HM.FILEGRA = 1 Then
            PrintLine(7, HM.MALLA.SitioToString(Il, Ip))
            For It = 1 To HM.NT
              PrintLine(7, "  INTENSITY " + CStr(It))
              For Ia = 1 To Ordenadas.NA
                Intensidad = HM.Ospec(It).IntensityLevel(Ia)
                PrintLine(7, Format(Intensidad, "0.00000E+00") + "  " + Format(AT1t(Ia, It, 0), "0.00000E+00") + "  " + _
                             Format(AT1tS(Ia, It), "0.00000E+00") + "  ")
              Next Ia
            Next It
          End If

          ' Epsilon file: the intensity followed by the truncated rates for indices 1 to
          ' nPercentiles. Index 0 is not printed here.
          If HM.FILEEPS = 1 Then
            PrintLine(15, HM.MALLA.SitioToString(Il, Ip))
            For It = 1 To HM.NT
              PrintLine(15, "  INTENSITY " + CStr(It))
              For Ia = 1 To Ordenadas.NA
                Intensidad = HM.Ospec(It).IntensityLevel(Ia)
                Print(15, Format(Intensidad, "0.00000E+00") + "  ")

                For Idis = 1 To nPercentiles
                  Print(15, Format(AT1t(Ia, It, Idis), "0.00000E+00") + "  ")
                Next

                PrintLine(15, "  ")
              Next Ia
            Next It
          End If

          ' Sources file: a header with every source index, then one row per level with each
          ' source's untruncated rate from AT1Fuente.
          If HM.FILEFUE = 1 Then
            PrintLine(11, HM.MALLA.SitioToString(Il, Ip))
            Print(11, "SOURCES:    ")

            For i = 1 To HM.Nreg
              Print(11, Space(5) + Crisis.GeneralFunctions.Text.NumberRightJustified(i, "#0", 3) + Space(4))
            Next
            PrintLine(11, "")
            For It = 1 To HM.NT
              PrintLine(11, "  INTENSITY " + CStr(It))

              For Ia = 1 To Ordenadas.NA
                Intensidad = HM.Ospec(It).IntensityLevel(Ia)
                Print(11, Format(Intensidad, "0.00000E+00") + " ")
                For Ireg = 1 To HM.Nreg
                  Print(11, Format(AT1Fuente(Ia, It, Ireg), "0.00000E+00") + " ")
                Next Ireg
                PrintLine(11, "")
              Next Ia
            Next It
          End If

          'Writing disaggregation information
          If HM.FILEDES = 1 Then
            PrintLine(13, HM.MALLA.SitioToString(Il, Ip))
            For It = 1 To HM.NT

              For Ia = 1 To Ordenadas.NA

                Intensidad = HM.Ospec(It).IntensityLevel(Ia)

                Brinca(13, 1)

                PrintLine(13, "INTENSITY " + Format(It, "000") + _
                      " IA " + Format(Ia, "000") + " Sa= " + Format(Intensidad, "scientific"))
                Print(13, "           ")
                ' Write the distances to header
                For Ir_des = 1 To HazardModel.NrDes
                  Print(13, Crisis.GeneralFunctions.Text.NumberRightJustified(MallaDes.Longitud(Ir_des), "#0.000", 11))
                Next
                PrintLine(13, " ")
                ' Write disaggregation information
                For Im_des = 1 To HazardModel.NmDes
                  Print(13, Crisis.GeneralFunctions.Text.NumberRightJustified(MallaDes.Latitud(Im_des), "#0.000", 11))
                  'Print out the disaggregation grid
                  For Ir_des = 1 To HazardModel.NrDes
                    Print(13, Crisis.GeneralFunctions.Text.NumberRightJustified(Iss(It, Im_des, Ir_des, Ia), "0.0000E+00", 11))
                  Next
                  PrintLine(13, "  ")
                Next
              Next Ia
            Next It
            PrintLine(13, "  ")
          End If

          For It = 1 To HM.NT
            For i = 1 To 5
              ' For example, HM.TR(i) = 475 gives a target rate of about 0.002105.
              TasaObjetivo = 1 / HM.TR(i)
              BanderaTR(i) = 0
              For iint = 1 To Ordenadas.NA
                ' Set input data for interpolation routine.
                TasaIm(iint) = AT1t(iint, It, 0)
                LnIm(iint) = Math.Log(HM.Ospec(It).IntensityLevel(iint))
              Next

              ' Interpolates against the log of each intensity level and the total rates,
              ' returning the intensity that matches the target rate. BanderaTR(i) receives the
              ' routine's flag.
              IntensidadTR(i) = Crisis.GeneralFunctions.Interpolation.AInterpola(LnIm, TasaIm, Ordenadas.NA, TasaObjetivo, BanderaTR(i))
            Next

            ' Map line: coordinates, intensity-measure index, the five return-period intensities
            ' and their five flags.
            If HM.FILEMAP = 1 Then
              Print(9, Crisis.GeneralFunctions.Text.NumberRightJustified(Site_Coord.x, "#0.0000", 10))
              Print(9, Crisis.GeneralFunctions.Text.NumberRightJustified(Site_Coord.y, "#0.0000", 10))
              Print(9, Crisis.GeneralFunctions.Text.NumberRightJustified(It, "#0", 4))
              For i = 1 To 5
                Print(9, Crisis.GeneralFunctions.Text.NumberRightJustified(IntensidadTR(i), "0.000E+00", 11))
              Next
              Print(9, " ")
              For i = 1 To 5
                Print(9, Trim(Str(BanderaTR(i))))
              Next
              ' For regular site lists, the city and state are read by the longitude index Il
              ' alone.
              If HM.MALLA.TipoSites = TipoSitios.Regular Then
                Print(9, "   " + HM.MALLA.Site_List.Sitio(Il).Ciudad + "  " + HM.MALLA.Site_List.Sitio(Il).Estado)
              End If
              PrintLine(9, "")
            End If
          Next It

          ' Writing data out in SMX file
          If HM.FILESMX = 1 Then
            For It = 1 To HM.NT
              Print(17, Crisis.GeneralFunctions.Text.NumberRightJustified(Site_Coord.x, "#0.0000", 10))
              Print(17, Crisis.GeneralFunctions.Text.NumberRightJustified(Site_Coord.y, "#0.0000", 10))
              Print(17, Crisis.GeneralFunctions.Text.NumberRightJustified(It, "#0", 4))

              For i = 1 To 5
                Print(17, Crisis.GeneralFunctions.Text.NumberRightJustified(MatrizSmx(i, It), "0.000E+00", 11))
                Print(17, Crisis.GeneralFunctions.Text.NumberRightJustified(MagnitudSmx(i, It), "0.000", 7))
                Print(17, Crisis.GeneralFunctions.Text.NumberRightJustified(DistanciaSmx(i, It), "#.00", 7))
                Print(17, Crisis.GeneralFunctions.Text.NumberRightJustified(IndiceSmx(i, It), "0", 5))
              Next i

              If HM.MALLA.TipoSites = TipoSitios.Regular Then
                Print(17, "   " + HM.MALLA.Site_List.Sitio(Il).Ciudad + "  " + HM.MALLA.Site_List.Sitio(Il).Estado)
              End If
              PrintLine(17, "")

            Next It
          End If

          ' Timer is in seconds, so this converts the site's time to minutes, which TimerGlobal
          ' accumulates.
          TimerLocal = (DateAndTime.Timer - TimerLocal) / 60
          TimerGlobal += TimerLocal
          Print(16, "Time elapsed for this site:  " + Crisis.GeneralFunctions.Text.NumberRightJustified(TimerLocal, "#0.000", 8) + " min. ")
          PrintLine(16, "Time elapsed until now:      " + Crisis.GeneralFunctions.Text.NumberRightJustified(TimerGlobal, "#0.000", 8) + " min")
          If HM.FILERES = 1 Then
            PrintLine(16, Separador)
            Brinca(16, 1)
          End If

        End If

        ' Counts every node in visit order. For example, Nlo = 10, Nla = 5 at Ip = 2 and Il = 3
        ' gives site 13, so 37 remaining sites are estimated at TimerGlobal / 13 each.
        NumSitioActual = (Ip - 1) * Nlo + Il
        TiempoRestante = (Nlo * Nla - NumSitioActual) * TimerGlobal / NumSitioActual
        lbltime.Text = "Time elapsed (min): " + Format(TimerGlobal, "#0.000")
        lbltimeremaining.Text = "Time remaining (min): " + Format(TiempoRestante, "#0.000")
        My.Application.DoEvents()

      Next Il ' this takes off at longitude loop
    Next Ip ' this takes off at latitude loop

    ' Writes the total time and end stamp to the results file.
    Brinca(16, 2)
    PrintLine(16, "Time elapsed (min): " + Format(TimerGlobal, "#0.000"))
    PrintLine(16, "Run ended on " + CStr(Today) + " at " + CStr(TimeOfDay))
    ' Closes every report file and each binary file 27 to 26 + NT before returning 1.
    FileClose(7)
    FileClose(9)
    FileClose(11)
    FileClose(13)
    FileClose(15)
    FileClose(16)
    FileClose(17)
    For i = 1 To HM.NT
      FileClose(26 + i)
    Next

    CRISISVB6Antiguo = 1

  End Function

End Module
