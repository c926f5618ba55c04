' Writes plain-text descriptions of a seismic hazard model's inputs to a file already opened under
' a VB file number. One routine prints a source region's geometry, one prints the grid of
' calculation sites, and one prints an attenuation model with its per-period parameters. Each
' routine writes fixed-width lines with Print and PrintLine, aligns numbers with
' NumberRightJustified, and separates sections with Brinca. The caller opens the file and closes
' it afterwards. The attenuation routine also calls LeeTablaAtenuacion on the model it is given
' before printing anything.
Imports CRISIS2007.CRISIS2007
Imports Crisis.GeneralClasses
Imports Crisis.GeneralClasses.Clases
Imports Crisis.Attenuation.Attenuation

Imports Crisis.GeneralFunctions
Imports Crisis.GeneralFunctions.Enumerations
Imports Crisis.GeneralFunctions.Text
Imports Crisis.Geometry.Geometry
Imports Crisis.Math.ExtendedMath
Imports Crisis.Tsunami.Tsunami
Imports Crisis.Graph.Graph
Imports Crisis.Graph.CrisisDraw
Imports ERN.HazardGrid.HazardGrid
Imports BingTileSystem.Mapas
Imports Crisis.Graph2.GraphParent
Imports Crisis.Graph.GraphParentExports


Partial Module CRISISVB

    ''' <summary>
    ''' Prints one region as a block: its header, the model and activity flags, the source type and
    ''' its vertex table, then any special attenuation polygons. N is used only as the number shown
    ''' in the header.
    ''' </summary>
    Public Sub PrintGeoMetryToFile(ByVal ifile As Integer, ByVal R As RegionSismo, ByVal N As Integer, ByVal AttMod() As ModeloAtenuacion)
        Dim Formatv As String = "###0.0000"
        Dim kf, KV As Integer
        Brinca(ifile, 1)
        PrintLine(ifile, "----------")
        PrintLine(ifile, "REGION: " & Format(N, "##0") & "  " & R.NombreReg)
        ' Any Model value other than POISSON is labelled as the characteristic model.
        If R.Model = TipoProceso.POISSON Then
            PrintLine(ifile, "  Poisson model")
        Else
            PrintLine(ifile, "  Characterisitic model")
        End If
        If R.Activa Then
            PrintLine(ifile, "  SOURCE IS ACTIVE")
        Else
            PrintLine(ifile, "  SOURCE IS NOT ACTIVE")
        End If
        ' A TipoFuente outside these three cases prints no source-type line and the block
        ' continues.
        Select Case R.TipoFuente
            Case TipoSource.AREA_SOURCE
                PrintLine(ifile, "  Area source")
            Case TipoSource.FAULT_SOURCE
                PrintLine(ifile, "  Line fault")
            Case TipoSource.POINT_SOURCE
                PrintLine(ifile, "  Point source")
        End Select
        ' Imo(0) holds the region's default model, used as an index into AttMod. An index outside
        ' AttMod's bounds raises an exception before any vertices are written.
        PrintLine(ifile, "  Attenuation model: " & AttMod(R.Imo(0)).NombreModelo)
        PrintLine(ifile, "  Number of vertex : " & CStr(R.Vertices.Nver))
        PrintLine(ifile, "     Long          Lat       Depth(km)")
        ' Vertices are read from 1 through Nver, so slot 0 is never printed. When Nver is 0, only
        ' the column header appears.
        For KV = 1 To R.Vertices.Nver
            Print(ifile, "  " & NumberRightJustified(R.Vertices.Vertice(KV).x, Formatv, 9) & "    ")
            Print(ifile, NumberRightJustified(R.Vertices.Vertice(KV).y, Formatv, 9) & "    ")
            PrintLine(ifile, NumberRightJustified(R.Vertices.Vertice(KV).z, Formatv, 9))
        Next KV
        If R.Npolate > 0 Then
            Brinca(ifile, 1)
            PrintLine(ifile, "    This region has special attenuation polygons:")
            PrintLine(ifile, "    No. of special poligons: " & CStr(R.Npolate))
            For kf = 1 To R.Npolate
                Brinca(ifile, 1)
                PrintLine(ifile, "       Polygon " & CStr(kf) & "    " & R.PolAte(kf).NombrePol)
                PrintLine(ifile, "       Number of vertex: " & CStr(R.PolAte(kf).Nver))
                PrintLine(ifile, "          Long          Lat ")
                ' Polygon vertices print only longitude and latitude; no depth column is written
                ' here.
                For KV = 1 To R.PolAte(kf).Nver
                    Print(ifile, "       " & NumberRightJustified(R.PolAte(kf).Vertice(KV).x, Formatv, 9) & "    ")
                    PrintLine(ifile, NumberRightJustified(R.PolAte(kf).Vertice(KV).y, Formatv, 9) & "    ")
                Next KV
                ' Imo(kf) pairs with polygon kf and is printed as a raw model index, not as a
                ' model name like the region's default.
                PrintLine(ifile, "        Attenuation model assigned: " & CStr(R.Imo(kf)))
            Next kf
        End If
    End Sub 'PrintGeoMetryToFile

    ''' <summary>
    ''' Prints either the regular grid's origin, increments and counts, or the name of the site-list
    ''' file, depending on TipoSites. It then prints any polygons that modify the grid.
    ''' </summary>
    Public Sub PrintMallaCalculoToFile(ByVal ifile As Integer, ByVal M As Clases.MallaCalculo)
        Dim Formato As String = "#0"
        Dim FormatV As String = "###0.0000"
        Dim Kpol As Integer
        Brinca(ifile, 2)
        PrintLine(ifile, "INITIAL GRID OF POINTS ")
        If M.TipoSites = TipoSitios.MALLA Then
            ' TAB(50) starts each value at column 50 so all the labels line up, whatever their
            ' length.
            PrintLine(ifile, " Initial site longitude:      ", TAB(50), NumberRightJustified(M.Loi, FormatV, 9))
            PrintLine(ifile, " Initial site latitude:       ", TAB(50), NumberRightJustified(M.Lai, FormatV, 9))
            PrintLine(ifile, " Longitude increment:         ", TAB(50), NumberRightJustified(M.Dlo, FormatV, 9))
            PrintLine(ifile, " Latitude increment:          ", TAB(50), NumberRightJustified(M.Dla, FormatV, 9))
            PrintLine(ifile, " No. of points in longitude:  ", TAB(50), NumberRightJustified(M.Nlo, Formato, 9))
            PrintLine(ifile, " No. of points in latitude:   ", TAB(50), NumberRightJustified(M.Nla, Formato, 9))
        Else
            PrintLine(ifile, " File of list of sites:        ", TAB(50), M.Site_List.Archivo)
        End If
        If M.NPolGrid > 0 Then
            Brinca(ifile, 2)
            PrintLine(ifile, "THE INITIAL GRID WAS MODIFIED WITH THE FOLLOWING POLYGONS:")
            PrintLine(ifile, "   Number of polygons:  " & CStr(M.NPolGrid))
            For Kpol = 1 To M.NPolGrid
                PrintLine(ifile, "")
                PrintLine(ifile, "     Polygon " & CStr(Kpol) & ". Number of vertex: " & CStr(M.PolGrid(Kpol).Nver))
                PrintLine(ifile, "       LONG            LAT")
                For KV As Integer = 1 To M.PolGrid(Kpol).Nver
                    Print(ifile, "    " & NumberRightJustified(M.PolGrid(Kpol).Vertice(KV).x, FormatV, 9) & "     ")
                    PrintLine(ifile, NumberRightJustified(M.PolGrid(Kpol).Vertice(KV).y, FormatV, 9))
                Next
            Next
        End If
    End Sub 'PrintMallaCalculoToFile

    Public Sub PrintAttenuationModelToFile(ByVal ifile As Integer, ByVal OrdEsp() As Crisis.Attenuation.Attenuation.Ordenadas, ByVal I As Integer, ByVal AM As ModeloAtenuacion)
        Dim V As String
        Dim N1 As Double
        Dim K1, K2, NPA As Integer
        Dim tt As Double
        Dim STR(4) As String
        Dim TipoDis As TipoDistancia

        Brinca(ifile, 1)
        PrintLine(ifile, "--------------------------------------------------------------------------------------------------------")

        ' This runs before any AM field is read below, so anything it sets on AM is reflected in
        ' the printed values.
        AM.LeeTablaAtenuacion(OrdEsp)

        PrintLine(ifile, "Model:             ", NumberRightJustified(I, "#0", 8) & "   " & AM.NombreModelo)
        ' A TipoBuiltIn of 0 marks a user table model. Any other value indexes the built-in
        ' catalogue MODBI.
        If AM.TipoBuiltIn = 0 Then

            PrintLine(ifile, "Model type:        ", NumberRightJustified(0.0, "#0", 8) & "   " & "User model")
        Else
            PrintLine(ifile, "Model type:        ", NumberRightJustified(AM.TipoBuiltIn, "#0", 8) & "   " & "Built-In model " & ModeloAtenuacion.MODBI(AM.TipoBuiltIn).Nombre)
        End If

        TipoDis = AM.TipoDis
        ' Out-of-range distance codes fall back to ESFERICA only for the name lookup. The next
        ' line still prints the raw AM.TipoDis, so a code of -1 shows "-1" next to the spherical
        ' name.
        If TipoDis > HazardModel.NMAXDIST Or TipoDis < 0 Then TipoDis = TipoDistancia.ESFERICA
        PrintLine(ifile, "Type of distance:  ", NumberRightJustified(AM.TipoDis, "#0", 8) & "   " & NombreDistancia(TipoDis))
        If AM.TipoBuiltIn = 0 Then
            PrintLine(ifile, "No. of magnitudes: ", NumberRightJustified(AM.NMag, "#0", 8))
            PrintLine(ifile, "Lower magnitude:   ", NumberRightJustified(AM.Minf, "#0.00", 8))
            ' The magnitude axis is evenly spaced. For example, Minf 4.5, NMag 10 and DMag 0.5
            ' give an upper magnitude of 4.5 + 9×0.5 = 9.00.
            N1 = AM.Minf + (AM.NMag - 1) * AM.DMag
            PrintLine(ifile, "Upper magnitude:   ", NumberRightJustified(N1, "#0.00", 8))
            PrintLine(ifile, "No. of distances:  ", NumberRightJustified(AM.NRaD, "#0", 8))
            ' Rinf and DRad are on a natural-log scale, so Exp converts them back to distances.
            ' With Rinf = ln 5, DRad = 1 and NRaD = 3, the lower distance is 5.00 and the upper is
            ' 5·e² ≈ 36.95.
            PrintLine(ifile, "Lower distance:    ", NumberRightJustified(Math.Exp(AM.Rinf), "#0.00", 8))
            N1 = Math.Exp(AM.Rinf + (AM.NRaD - 1) * AM.DRad)
            PrintLine(ifile, "Upper distance:    ", NumberRightJustified(N1, "#0.00", 8))
        Else
            ' STR is replaced by the built-in model's parameter names and read from index 1 up to
            ' NumParametros. The "0" format prints each parameter without decimals.
            STR = ModeloAtenuacion.MODBI(AM.TipoBuiltIn).NombreParametroBuiltIn(AM.Parametros)
            For K1 = 1 To ModeloAtenuacion.MODBI(AM.TipoBuiltIn).NumParametros
                PrintLine(ifile, "Parameter " & CStr(K1) & ":       ", NumberRightJustified(AM.Parametros(K1), "0", 8) & "   " & STR(K1))
            Next
            PrintLine(ifile, "Units coefficient: ", NumberRightJustified(AM.CoefUnidades, "#0.0000", 8))

        End If

        Brinca(ifile, 1)
        PrintLine(ifile, "Values of parameters for different periods")
        PrintLine(ifile, "Period  Sigma0     Depth   Truncation                           Values of Sigma for different magnitudes (Only if Sigma_0=-1) ")

        ' One row per period: the index, Sigma0 (or "Built-in"), CoefH, and the truncation value
        ' with its label.
        For NPA = 1 To AM.NumPeriodos
            V = NumberRightJustified(NPA, "0", 4)
            If AM.TipoBuiltIn = 0 Then
                V = V & NumberRightJustified(AM.Sla(NPA).Valor(0), "0.000", 10)
            Else
                V = V & "  Built-in"
            End If

            V = V & NumberRightJustified(AM.CoefH(NPA), "0.000", 10)
            ' The sign of WAmax chooses the label: 0 means no truncation, positive means an
            ' absolute limit, and negative means a limit counted in sigmas. STR(0) holds the
            ' label.
            tt = AM.WAmax(NPA)
            If tt = 0 Then

                STR(0) = "  No truncation             "
            ElseIf tt > 0 Then

                STR(0) = "  Absolute value truncation "
            ElseIf tt < 0 Then

                STR(0) = "  Truncation in sigmas      "

            End If
            V = V & NumberRightJustified(AM.WAmax(NPA), "0.000", 10) & STR(0)
            If AM.TipoBuiltIn = 0 Then
                ' A negative Valor(0) means sigma depends on magnitude. In that case Valor(1)
                ' through Valor(NMag) are appended in 7-character columns, matching the header's
                ' Sigma_0=-1 note.
                If AM.Sla(NPA).Valor(0) < 0 Then

                    For K2 = 1 To AM.NMag
                        V = V & NumberRightJustified(AM.Sla(NPA).Valor(K2), "0.000", 7)
                    Next K2
                End If
            End If
            PrintLine(ifile, V)
        Next NPA

        PrintLine(ifile, "--------------------------------------------------------------------------------------------------------")
    End Sub


End Module
