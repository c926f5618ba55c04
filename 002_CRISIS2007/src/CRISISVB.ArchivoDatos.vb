' Writes a hazard model to disk in three forms: a text report of program limits and project
' settings, the full project data file, and fixed-width rows of seismicity parameters. Every
' routine except SalvarArchivoDatos writes to a VB file number that the caller has already opened.
' SalvarArchivoDatos opens and closes its own file and writes sections in a fixed order. Each
' count comes just before the items it counts, so reordering any step changes the file layout.
Imports System.Data.OleDb
Imports Crisis.GeneralFunctions.Text
Imports Crisis.GeneralClasses
Imports crisis.GeneralFunctions
Imports Crisis.GeneralClasses.Clases
Imports Crisis.GeneralClasses.MathElem
Imports ERN.FileTypes
Imports Crisis.Attenuation.Attenuation
Imports ERN.HazardGrid
Imports Crisis.Geometria
Imports Crisis.Geometria.Geom
Partial Module CRISISVB

  'Imprime Parametros Generales ---------------------------------------------------------------------------------------------------
  Sub EscribeParametrosGenerales(ByVal ifile As Integer, ByVal H As HazardModel)
    ' Format "#0" prints whole numbers with no decimals. Each value is right-justified in 9
    ' characters starting at column 50, so the numbers end at column 58.
    Dim fDEC1 As String = "#0"
    Brinca(ifile, 2)
    PrintLine(ifile, " MAXIMUM VALUES OF PARAMETERS SET IN THE PROGRAM")
    PrintLine(ifile, " Attenuation Models:               ", TAB(50), NumberRightJustified(HazardModel.MODMAX, fDEC1, 9))
    PrintLine(ifile, " Intensity levels:                 ", TAB(50), NumberRightJustified(Ordenadas.NCMAX, fDEC1, 9))
    PrintLine(ifile, " Structural periods:               ", TAB(50), NumberRightJustified(HazardModel.NTMAX, fDEC1, 9))
    PrintLine(ifile, " Number of regions:                ", TAB(50), NumberRightJustified(HazardModel.NREGMAX, fDEC1, 9))
    PrintLine(ifile, " Magnitudes in attenuation models: ", TAB(50), NumberRightJustified(ModeloAtenuacion.Max_No_Mag, fDEC1, 9))
    PrintLine(ifile, " Distances in attenuation models:  ", TAB(50), NumberRightJustified(ModeloAtenuacion.Max_No_R, fDEC1, 9))
    PrintLine(ifile, " Subsources per region:            ", TAB(50), NumberRightJustified(RegionSismo.Max_Focos, fDEC1, 9))
    Brinca(ifile, 2)
    PrintLine(ifile, " VALUES OF PARAMETERS FOR THE PRESENT PROJECT")
    PrintLine(ifile, " Number of regions or seismic sources: ", TAB(50), NumberRightJustified(H.Nreg, fDEC1, 9))
    PrintLine(ifile, " Number of attenuation models:         ", TAB(50), NumberRightJustified(H.Nmod, fDEC1, 9))
    PrintLine(ifile, " Number of structural periods:         ", TAB(50), NumberRightJustified(H.NT, fDEC1, 9))
    PrintLine(ifile, " Number of intensity levels:           ", TAB(50), NumberRightJustified(Ordenadas.NA, fDEC1, 9))
    PrintLine(ifile, " Number of magnitudes for integration: ", TAB(50), NumberRightJustified(HazardModel.NM, fDEC1, 9))
    ' TAB(59 - Len(name)) makes the text end at column 58, level with the numbers above. For
    ' example, a 5-character name starts at column 54 and ends at column 58.
    PrintLine(ifile, " Type of computation sites:            ", TAB(59 - Len(H.MALLA.NombreTipoSitios)), H.MALLA.NombreTipoSitios)
    PrintLine(ifile, " Max. dist. of integration:            ", TAB(50), NumberRightJustified(H.RMAX, "#0.000", 9))
    PrintLine(ifile, " Min. distance/Triangle size ratio     ", TAB(50), NumberRightJustified(H.FACT_MIN, "#0.000", 9))
    PrintLine(ifile, " Minimum triangle size (km)            ", TAB(50), NumberRightJustified(H.DIST_MIN, "#0.000", 9))
  End Sub

  ''' <summary>
  ''' Each blank line holds a single space. An Nblank of zero or less writes nothing.
  ''' </summary>
  Sub Brinca(ByVal ifile As Integer, ByVal Nblank As Short)
    Dim i As Integer
    For i = 1 To Nblank
      PrintLine(ifile, " ")
    Next
  End Sub

	''' <summary>
	''' Writes the whole model as comma-separated lines to H.SFILE. The result of the function is
	''' never assigned.
	''' </summary>
	Function SalvarArchivoDatos(ByVal H As HazardModel) As Boolean

		Dim ifile As Integer

		' FreeFile supplies an unused file number. Output mode creates the file or overwrites an
		' existing one.
		ifile = FreeFile()
		FileOpen(ifile, H.SFILE, OpenMode.Output)
		PrintLine(ifile, "[CRISIS2007 format. Be careful when editing this file by hand]")
		' Eight fields go on one line, and the site type sits between FILEDES and FILESMX. That
		' type decides which form the sites line takes further down.
		PrintLine(ifile, H.FILERES & "," & H.FILEGRA & "," & H.FILEMAP & "," & H.FILEFUE & "," & H.FILEDES & "," & H.MALLA.TipoSites & "," & H.FILESMX & "," & H.FILEEPS)
		PrintLine(ifile, H.TitGen)

		' --------- Datos generales
		PrintLine(ifile, H.Nreg & "," & H.Nmod & "," & H.NT & "," & Ordenadas.NA)
		Dim i, j, k As Integer
		' Spectral ordinates are indexed from 1, with one line per structural period, so NT lines
		' follow the counts line.
		For i = 1 To H.NT
			PrintLine(ifile, H.Ospec(i).ToLine(","))
		Next
		
		' After the integration limits come exactly five return periods, TR(1) to TR(5), followed
		' by DIST_DES.
		PrintLine(ifile, H.RMAX & "," & H.FACT_MIN & "," & H.DIST_MIN & "," & H.TR(1) & "," & H.TR(2) & "," & H.TR(3) & "," & H.TR(4) & "," & H.TR(5) & "," & H.DIST_DES)
		' --------- fichero de sites o sitios
		If H.MALLA.TipoSites = TipoSitios.Malla Then
			' For a grid, the line holds its origin, spacing and point counts. Any other site type
			' writes only the name of the site list file.
			PrintLine(ifile, H.MALLA.Loi & "," & H.MALLA.Lai & "," & H.MALLA.Dlo & "," & H.MALLA.Dla & "," & H.MALLA.Nlo & "," & H.MALLA.Nla)
		Else
			PrintLine(ifile, H.MALLA.Site_List.Archivo)
		End If

		' --------- Poligono que define el area donde se procesan los datos
		PrintLine(ifile, H.MALLA.NPolGrid)
        ' Each polygon is written as its vertex count followed by one x,y line per vertex.
        For i = 1 To H.MALLA.NPolGrid
            PrintLine(ifile, H.MALLA.PolGrid(i).Nver)
            For j = 1 To H.MALLA.PolGrid(i).Nver
                PrintLine(ifile, H.MALLA.PolGrid(i).Vertice(j).x & "," & H.MALLA.PolGrid(i).Vertice(j).y)
            Next
        Next

        ' --------- Modelos de atenuacion
		For i = 1 To H.Nmod
			' Type 0 stores only the model name. Any other type adds a "BUILT-IN" prefix and a
			' parameter line. That line is built with Print, which leaves the line open, and
			' PrintLine finishes it.
			If H.AttMod(i).TipoBuiltIn = 0 Then
				PrintLine(ifile, H.AttMod(i).NombreModelo)
			Else
				PrintLine(ifile, "BUILT-IN" & H.AttMod(i).NombreModelo)
				Print(ifile, H.AttMod(i).TipoBuiltIn & ",")
				' The parameter count comes from the built-in table for that type. A type with 3
				' parameters gives "type,p1,p2,p3,WAmaxBI,CoefUnidades".
				For j = 1 To ModeloAtenuacion.MODBI(H.AttMod(i).TipoBuiltIn).NumParametros
					Print(ifile, H.AttMod(i).Parametros(j) & ",")
				Next
				PrintLine(ifile, H.AttMod(i).WAmaxBI & "," & H.AttMod(i).CoefUnidades)
			End If
		Next

        ' --------- Regiones sismogenicas
        For i = 1 To H.Nreg
            PrintLine(ifile, H.Reg(i).NombreReg)
            ' Only Imo(0) goes here. Imo(k) for each attenuation polygon k is written after that
            ' polygon's vertices.
            PrintLine(ifile, H.Reg(i).Model & "," & H.Reg(i).TipoFuente & "," & H.Reg(i).Imo(0) & "," & H.Reg(i).Activa & "," & H.Reg(i).Rrup_K1 & "," & H.Reg(i).Rrup_K2)
            PrintLine(ifile, H.Reg(i).Vertices.Nver)
            For j = 1 To H.Reg(i).Vertices.Nver
                ' Unlike the grid polygons, source vertices carry a z coordinate as well as x and
                ' y.
                PrintLine(ifile, H.Reg(i).Vertices.Vertice(j).x & "," & H.Reg(i).Vertices.Vertice(j).y & "," & H.Reg(i).Vertices.Vertice(j).z)
            Next
            ' A Poisson source writes eight values. Any other model is written as characteristic
            ' with seven values.
            If H.Reg(i).Model = TipoProceso.Poisson Then
                ' El modelo es de tipo Poissoniano
                PrintLine(ifile, H.Reg(i).DatPoiss.Lambda0 & "," & H.Reg(i).DatPoiss.EBeta & "," & H.Reg(i).DatPoiss.cBeta & "," & H.Reg(i).DatPoiss.Emu & "," & H.Reg(i).DatPoiss.sMu & "," & H.Reg(i).DatPoiss.M1 & "," & H.Reg(i).DatPoiss.M0 & "," & H.Reg(i).DatPoiss.M2)
            Else
                ' El modelo es de tipo caracteristico
                PrintLine(ifile, H.Reg(i).DatCarac.EMt & "," & H.Reg(i).DatCarac.T0 & "," & H.Reg(i).DatCarac.D & "," & H.Reg(i).DatCarac.F & "," & H.Reg(i).DatCarac.sMt & "," & H.Reg(i).DatCarac.M0 & "," & H.Reg(i).DatCarac.Mu)
            End If
            ' When Npolate is zero, only the count line is written for this source.
            PrintLine(ifile, H.Reg(i).Npolate)
            For k = 1 To H.Reg(i).Npolate
                PrintLine(ifile, H.Reg(i).PolAte(k).NombrePol)
                PrintLine(ifile, H.Reg(i).PolAte(k).Nver)
                For j = 1 To H.Reg(i).PolAte(k).Nver
                    PrintLine(ifile, H.Reg(i).PolAte(k).Vertice(j).x & "," & H.Reg(i).PolAte(k).Vertice(j).y)
                Next
                PrintLine(ifile, H.Reg(i).Imo(k))
            Next
        Next

        ' Fichero mapa ciudad del que se extrae la metadata
        If Not H.MAPA.IsEmpty() Then
            ' "Empty" stands in for a missing file, so the line is always present.
            PrintLine(ifile, H.MAPA.Archivo)
        Else
            PrintLine(ifile, "Empty")
        End If

		' Fichero de coordenadas de ciudades de las que hay output
		If Not H.COORDCIUD.IsEmpty() Then
			PrintLine(ifile, H.COORDCIUD.Archivo)
		Else
			PrintLine(ifile, "Empty")
		End If

		' Closing the file releases the file number taken from FreeFile.
		FileClose(ifile)

	End Function

#Region "Seismicity Parameters Poisson File"
	''' <summary>
	''' Writes 80 characters, eight fields of 10 each, without ending the line, so the caller must
	''' finish it. M0 comes first here, unlike in the data file.
	''' </summary>
	Public Sub PrintSismicidadPoissonToFile(ByVal ifile As Integer, ByVal SP As SismicidadPoisson)
		Print(ifile, NumberRightJustified(SP.M0, "#0.000", 8) & "  ")
		' Lambda0 alone uses the "scientific" format, while the other fields use three decimals.
		Print(ifile, NumberRightJustified(SP.Lambda0, "scientific", 8) & "  ")
		Print(ifile, NumberRightJustified(SP.EBeta, "#0.000", 8) & "  ")
		Print(ifile, NumberRightJustified(SP.cBeta, "#0.000", 8) & "  ")
		Print(ifile, NumberRightJustified(SP.Emu, "#0.000", 8) & "  ")
		Print(ifile, NumberRightJustified(SP.sMu, "#0.000", 8) & "  ")
		Print(ifile, NumberRightJustified(SP.M1, "#0.000", 8) & "  ")
		Print(ifile, NumberRightJustified(SP.M2, "#0.000", 8) & "  ")
	End Sub

	''' <summary>
	''' Writes 70 characters without ending the line, so the caller closes the row just as for the
	''' Poisson row.
	''' </summary>
	Public Sub PrintSismicidadCaracteristicaToFile(ByVal ifile As Integer, ByVal SC As SismicidadCaracteristica)
		' Same layout as the Poisson row: each field takes 8 characters plus two spaces, in the
		' order of the header EMT, T0, D, F, SMT, MMIN, MU.
		Print(ifile, NumberRightJustified(SC.EMt, "#0.000", 8) & "  ")
		Print(ifile, NumberRightJustified(SC.T0, "#0.000", 8) & "  ")
		Print(ifile, NumberRightJustified(SC.D, "#0.000", 8) & "  ")
		Print(ifile, NumberRightJustified(SC.F, "#0.000", 8) & "  ")
		Print(ifile, NumberRightJustified(SC.sMt, "#0.000", 8) & "  ")
		Print(ifile, NumberRightJustified(SC.M0, "#0.000", 8) & "  ")
		Print(ifile, NumberRightJustified(SC.Mu, "#0.000", 8) & "  ")
	End Sub
#End Region

End Module
