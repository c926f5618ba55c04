' Shows the program's welcome screen and, on request, writes a complete sample input file and a
' list of getting-started tips. On load the form is cut short so the tip list sits below the
' visible client area; the Cmdinitial handler grows the form to reveal the list, writes
' EXAMPLE1.DAT into the Example folder under the application directory, fills the list, and
' disables its own button. The Exit button only hides the form, so the button state and list
' contents stay with the same instance. An assembly name containing "PSM" switches the labels to
' Spanish and hides the tips button, so that variant never writes the example file.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Friend Class frmWelcome
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set to True once the example file has been written and closed; it is never set back to
	''' False.
	''' </summary>
	Dim generoarchivo As Boolean
	
	Private Sub Cmdexit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmdexit.Click
		' Hide keeps this form object alive, so a later Show presents the same disabled button and
		' filled list rather than a fresh form.
		Me.Hide()
	End Sub
	
	Private Sub Cmdinitial_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cmdinitial.Click
		Dim difference As Integer
		Dim CurDir As String

		' The difference is the non-client height (title bar and borders). Adding it to
		' Listtip.Bottom plus 6 makes the client area end 6 pixels below the list; for example,
		' with a difference of 30 and Listtip.Bottom at 300, the height becomes 336.
		difference = Me.Height - Me.ClientSize.Height
		Me.Height = Listtip.Bottom + difference + 6
		
		lbltip.Text = "Initial Tips"
		
		' If the Example folder does not exist, ChDir raises an error and this handler catches
		' nothing, so no file is written and the tips never appear.
		CurDir = My.Application.Info.DirectoryPath & "\Example"
		ChDir(CurDir)
		' OpenMode.Output creates the file or truncates an existing one, so any earlier
		' EXAMPLE1.DAT is replaced. File number 66 must not already be open elsewhere.
		FileOpen(66, CurDir & "\EXAMPLE1.DAT", OpenMode.Output)
		' The file is purely line-ordered, with one record per PrintLine and comma-separated
		' fields. Inserting, dropping or reordering a line shifts every later record out of place.
		PrintLine(66, "[CRISIS2007 format. Be careful when editing this file by hand]")
		PrintLine(66, "1,1,1,1,1,0,0,0")
		PrintLine(66, "Guerrero")

		'One kind of probability function (gamma)
		PrintLine(66, "16,5,3,15")

		PrintLine(66, "0.005,1,1500,gal")
		PrintLine(66, "0.15,1,1500,gal")
		PrintLine(66, "0.3,1,1500,gal")
		PrintLine(66, "500,3,11,100,200,500,1000,5000")
		PrintLine(66, "-101,15,0.5,0.5,6,8")
		'One perimeter
		PrintLine(66, "1")
		' This count must equal the number of coordinate lines that follow: here 21 lines, each
		' holding two values.
		PrintLine(66, "21")
		PrintLine(66, "-118.0234,32.92167")
		PrintLine(66, "-116.119,27.02991")
		PrintLine(66, "-112.9726,22.96377")
		PrintLine(66, "-108.5842,21.55307")
		PrintLine(66, "-107.0938,21.55307")
		PrintLine(66, "-107.011,19.47851")
		PrintLine(66, "-100.1386,15.41237")
		PrintLine(66, "-95.00502,14.41658")
		PrintLine(66, "-91.85863,13.42079")
		PrintLine(66, "-89.12624,16.6571")
		PrintLine(66, "-85.97984,18.5657")
		PrintLine(66, "-86.39384,22.29991")
		PrintLine(66, "-91.19623,22.05096")
		PrintLine(66, "-91.77583,19.81044")
		PrintLine(66, "-95.25342,19.89342")
		PrintLine(66, "-96.74381,23.95956")
		PrintLine(66, "-95.99862,27.27886")
		PrintLine(66, "-99.8074,30.51518")
		PrintLine(66, "-105.6862,32.92167")
		PrintLine(66, "-111.3994,33.2536")
		PrintLine(66, "-115.7878,34.1664")

		'HAZARD GRID FILES: NAME INCLUDES FULL PATH
		PrintLine(66, My.Application.Info.DirectoryPath & "\Example\ATCOSTAmv2.atn")
		' Each path is built from the current install directory, so the written file points at
		' grid files in that location only.
		PrintLine(66, My.Application.Info.DirectoryPath & "\Example\Dfv2.atn")
		PrintLine(66, My.Application.Info.DirectoryPath & "\Example\Guerrerov2.atn")

		' ATTENUATION FUNCTION: 1 FILE USED TO COMPUTE SPECTRAL ACCELS.
		' FIRST FIELD INCLUDES PATH
		PrintLine(66, "BUILT-INNormal Daniel")
		PrintLine(66, "3,0,1")
		' ATTENUATION FUNCTION USED FOR PSEUDOVELOCITY
		' THE FIRST PARAMETER HOLDS THE PATH
		PrintLine(66, "BUILT-INA&S Other not HW Rock")
		PrintLine(66, "1,2,0,0,0,1")

		' TEMPORAL FOR LOOPING + FREEE-FIELD INTENSITY + POISSON ALL INCLUDIND
		PrintLine(66, "Baja California interplaca sur")
		' This parameter line is repeated unchanged for most of the zones below; only its first
		' and third fields vary in later blocks.
		PrintLine(66, "1,0,5,True,0.003809254,1.151293")

		' The vertex count precedes the vertices; 8 here means the next 8 three-value lines belong
		' to this zone, and the 7-value line after them closes the vertex list.
		PrintLine(66, "8")

		PrintLine(66, "-108,22,5")
		PrintLine(66, "-107.36,22.48,5")
		PrintLine(66, "-108.25,23.67,5")
		PrintLine(66, "-107.83,23.98,5")
		PrintLine(66, "-110.55,27.61,5")
		PrintLine(66, "-110.97,27.29,5")
		PrintLine(66, "-111.86,28.48,5")
		PrintLine(66, "-112.5,28,5")

		PrintLine(66, "4.26,1.674,0.082,7.231,0.157,7,4.5")

		'OCURRENCE TIMES FALSE
		PrintLine(66, "0")

		PrintLine(66, "Sierra_Madre_Occidental")
		PrintLine(66, "1,0,5,True,0.003809254,1.151293")
		PrintLine(66, "5")
		PrintLine(66, "-110,29,5")
		PrintLine(66, "-110.55,27.61,5")
		PrintLine(66, "-108.65,25,5")
		PrintLine(66, "-106,25,5")
		PrintLine(66, "-106,29,5")
		PrintLine(66, "0.116,2.88,0.03,5.8,0.006,5.8,4.5")
		PrintLine(66, "0")

		PrintLine(66, "Cuencas_Y_Sierras")
		PrintLine(66, "1,0,5,True,0.003809254,1.151293")
		PrintLine(66, "7")
		PrintLine(66, "-110,34,5")
		PrintLine(66, "-110,29,5")
		PrintLine(66, "-106,29,5")
		PrintLine(66, "-106,25,5")
		PrintLine(66, "-104,25,5")
		PrintLine(66, "-104,29,5")
		PrintLine(66, "-105,34,5")
		PrintLine(66, "0.269,2.88,0.03,5.8,0.006,5.8,4.5")
		PrintLine(66, "0")

		PrintLine(66, "Interfaz_Pacífico-Rivera")
		PrintLine(66, "1,0,5,True,0.003809254,1.151293")
		PrintLine(66, "6")
		PrintLine(66, "-110,18.5,5")
		PrintLine(66, "-106,18.5,5")
		PrintLine(66, "-106,20,5")
		PrintLine(66, "-108,20,5")
		PrintLine(66, "-108,22,5")
		PrintLine(66, "-110,22,5")
		PrintLine(66, "3.409,1.736,0.088,7.2,0.01,6.5,4.5")
		PrintLine(66, "0")

		PrintLine(66, "Golfo_de_México")
		PrintLine(66, "1,0,5,True,0.003809254,1.151293")
		PrintLine(66, "5")
		PrintLine(66, "-97,21,5")
		PrintLine(66, "-94.5,18.5,5")
		PrintLine(66, "-92.2,18.5,5")
		PrintLine(66, "-91,17.7,5")
		PrintLine(66, "-91,21,5")
		PrintLine(66, "0.094,2.88,0.03,5.8,0.006,5.8,4.5")
		PrintLine(66, "0")
		PrintLine(66, "Sismicidad_difusa_1")
		PrintLine(66, "1,0,5,True,0.003809254,1.151293")

		' 14 vertices follow, in the lines up to the 7-value line, so this count and those lines
		' must be edited together.
		PrintLine(66, "14")
		PrintLine(66, "-105,34,5")
		PrintLine(66, "-104,29,5")
		PrintLine(66, "-104,27.5,5")
		PrintLine(66, "-99.5,27.5,5")
		PrintLine(66, "-99.5,22,5")
		PrintLine(66, "-104,22,5")
		PrintLine(66, "-104,25,5")
		PrintLine(66, "-108.65,25,5")
		PrintLine(66, "-106,21.5,5")
		PrintLine(66, "-105.5,20,5")
		PrintLine(66, "-100,20,5")
		PrintLine(66, "-100,21,5")
		PrintLine(66, "-97,21,5")
		PrintLine(66, "-97,34,5")
		PrintLine(66, "0.658,2.88,0.03,5.8,0.006,5.8,4.5")
		PrintLine(66, "0")

		PrintLine(66, "Sismicidad_difusa_2")
		PrintLine(66, "1,0,5,True,0.003809254,1.151293")
		PrintLine(66, "6")
		PrintLine(66, "-116.3,34.51,5")
		PrintLine(66, "-113.53,30.82,5")
		PrintLine(66, "-111.81,28.53,5")
		PrintLine(66, "-110.55,27.61,5")
		PrintLine(66, "-110,29,5")
		PrintLine(66, "-110,34,5")
		PrintLine(66, "0.18,2.88,0.03,5.8,0.006,5.8,4.5")
		PrintLine(66, "0")

		'NEW S2007: PLANAR SOURCES
		PrintLine(66, "Subducción_Michoacán")
		' The planar blocks start with 2 rather than 1 in the first field, and their vertices
		' carry 15 or 30 as the third value.
		PrintLine(66, "2,0,1,True,0.003809254,1.151293")
		PrintLine(66, "4")
		PrintLine(66, "-103.135,17.701,15")
		PrintLine(66, "-101.701,17.044,15")
		PrintLine(66, "-101.499,17.709,30")
		PrintLine(66, "-102.916,18.393,30")
		PrintLine(66, "25.6,6,7.5,0,0.27,7,8.4")
		' Unlike the zones above, a 1 here is followed by a named polygon with a count of 4 and
		' four two-value points.
		PrintLine(66, "1")
		PrintLine(66, "Ley_especial_DF")
		PrintLine(66, "4")
		PrintLine(66, "-99.4,19")
		PrintLine(66, "-98.9,19")
		PrintLine(66, "-98.9,19.55")
		PrintLine(66, "-99.4,19.55")

		' A bare number line like this one comes between the end of one block's polygon and the
		' next block's name; the blocks below use 2 or 3 in this position.
		PrintLine(66, "2")
		PrintLine(66, "Subducción Colima 1")
		PrintLine(66, "2,0,1,True,0.003809254,1.151293")
		PrintLine(66, "4")
		PrintLine(66, "-103.868,18.3,15")
		PrintLine(66, "-103.135,17.701,15")
		PrintLine(66, "-102.916,18.393,30")
		PrintLine(66, "-103.612,18.761,30")
		PrintLine(66, "47.5,18,7.5,0,0.27,7,8.4")
		PrintLine(66, "1")
		PrintLine(66, "Ley_especial_DF")
		PrintLine(66, "4")
		PrintLine(66, "-99.4,19")
		PrintLine(66, "-98.9,19")
		PrintLine(66, "-98.9,19.55")
		PrintLine(66, "-99.4,19.55")

		PrintLine(66, "2")
		PrintLine(66, "Subducción Jalisco")
		PrintLine(66, "2,0,1,True,0.003809254,1.151293")
		PrintLine(66, "8")
		PrintLine(66, "-104.457,18.717,15")
		PrintLine(66, "-104.182,19.173,15")
		PrintLine(66, "-105,20,15")
		PrintLine(66, "-105.13,20.256,15")
		PrintLine(66, "-105.5,21,30")
		PrintLine(66, "-106,21,30")
		PrintLine(66, "-105.7,20,30")
		PrintLine(66, "-105,19.1,30")
		PrintLine(66, "19.8,57,7.5,0,0.27,7,8.4")
		PrintLine(66, "2")
		PrintLine(66, "Ley_especial_DF")
		PrintLine(66, "4")
		PrintLine(66, "-99.4,19")
		PrintLine(66, "-98.9,19")
		PrintLine(66, "-98.9,19.55")
		PrintLine(66, "-99.4,19.55")

		
		'Una nueva zona de Templor (Guerrero)
		PrintLine(66, "2")
		PrintLine(66, "Zona_Guerrero")
		PrintLine(66, "6")
		PrintLine(66, "-99.5,16.8")
		PrintLine(66, "-98.9,16.2")
		PrintLine(66, "-98,16.5")
		PrintLine(66, "-98,17.2")
		PrintLine(66, "-98.7,17.41")
		PrintLine(66, "-99.4,17.5")
		
		PrintLine(66, "3")
		PrintLine(66, "Jalisco_nuevo")
		PrintLine(66, "1,0,1,True,0.003809254,1.151293")
		PrintLine(66, "8")
		PrintLine(66, "-106,21,15")
		PrintLine(66, "-105.7,20,15")
		PrintLine(66, "-105,19.1,15")
		PrintLine(66, "-104,18.4,15")
		PrintLine(66, "-103.73,18.84,30")
		PrintLine(66, "-104,19,30")
		PrintLine(66, "-105,20,30")
		PrintLine(66, "-105.5,21,30")
		PrintLine(66, "2.014,1.827,0.11,7.2,0.01,6.9,4.5")
		PrintLine(66, "1")
		PrintLine(66, "Ley_especial_DF")
		PrintLine(66, "4")
		PrintLine(66, "-99.4,19")
		PrintLine(66, "-98.9,19")
		PrintLine(66, "-98.9,19.55")
		PrintLine(66, "-99.4,19.55")

		PrintLine(66, "2")
		PrintLine(66, "Gro-Mich nuevo")
		PrintLine(66, "1,0,1,True,0.003809254,1.151293")
		PrintLine(66, "11")
		PrintLine(66, "-104,18.4,15")
		PrintLine(66, "-103,17.6,15")
		PrintLine(66, "-102,17.15,15")
		PrintLine(66, "-101,16.8,15")
		PrintLine(66, "-100,16.45,15")
		PrintLine(66, "-99,16.1,15")
		PrintLine(66, "-98.82,16.81,30")
		PrintLine(66, "-100,17.2,30")
		PrintLine(66, "-101,17.5,30")
		PrintLine(66, "-102,17.9,30")
		PrintLine(66, "-103.73,18.84,30")
		PrintLine(66, "4.792,1.547,0.077,7.2,0.01,6.9,4.5")
		PrintLine(66, "1")
		PrintLine(66, "Ley_especial_DF")
		PrintLine(66, "4")
		PrintLine(66, "-99.4,19")
		PrintLine(66, "-98.9,19")
		PrintLine(66, "-98.9,19.55")
		PrintLine(66, "-99.4,19.55")

		PrintLine(66, "2")
		PrintLine(66, "Prof.Interm_Oeste_nueva")
		PrintLine(66, "1,0,4,True,0.003809254,1.151293")
		' 15 vertex lines follow; they switch from 30 to 100 in the third value partway through
		' the list.
		PrintLine(66, "15")
		PrintLine(66, "-105.5,21,30")
		PrintLine(66, "-105,20,30")
		PrintLine(66, "-104,19,30")
		PrintLine(66, "-102,17.9,30")
		PrintLine(66, "-101,17.5,30")
		PrintLine(66, "-100,17.2,30")
		PrintLine(66, "-99,16.85,30")
		PrintLine(66, "-99,19.1,100")
		PrintLine(66, "-100,19.2,100")
		PrintLine(66, "-101,19.1,100")
		PrintLine(66, "-102,19.2,100")
		PrintLine(66, "-103,19.3,100")
		PrintLine(66, "-103.3,19.3,100")
		PrintLine(66, "-104,19.8,100")
		PrintLine(66, "-105,21,100")
		PrintLine(66, "2.161,1.699,0.097,7.9,0.1,6.8,4.5")
		PrintLine(66, "0")

		PrintLine(66, "Prof.Int.centro_nueva")
		PrintLine(66, "1,0,4,True,0.003809254,1.151293")
		PrintLine(66, "10")
		PrintLine(66, "-99,16.85,30")
		PrintLine(66, "-98,16.6,30")
		PrintLine(66, "-97,16.4,30")
		PrintLine(66, "-96,16.2,30")
		PrintLine(66, "-95,15.9,30")
		PrintLine(66, "-95,17.2,100")
		PrintLine(66, "-96,18.3,100")
		PrintLine(66, "-97,18.8,100")
		PrintLine(66, "-98,18.9,100")
		PrintLine(66, "-99,19.1,100")
		PrintLine(66, "1.714,1.576,0.11,7.88,0.1,7,4.5")
		PrintLine(66, "0")

		PrintLine(66, "Prof.Int.Este_nueva")
		PrintLine(66, "1,0,4,True,0.003809254,1.151293")
		PrintLine(66, "6")
		PrintLine(66, "-95,15.9,30")
		PrintLine(66, "-94,15.4,30")
		PrintLine(66, "-92.3,14.08,30")
		PrintLine(66, "-91.9,15.15,100")
		PrintLine(66, "-94,16.5,100")
		PrintLine(66, "-95,17.2,100")
		PrintLine(66, "2.78,1.761,0.087,7.84,0.213,7,4.5")
		PrintLine(66, "0")

		PrintLine(66, "Eje_Volcánico_Norte")
		PrintLine(66, "1,0,5,True,0.003809254,1.151293")

		PrintLine(66, "8")
		PrintLine(66, "-105.5,20,15")
		PrintLine(66, "-104,19,15")
		PrintLine(66, "-103.15,18.5,15")
		PrintLine(66, "-99,18.5,15")
		PrintLine(66, "-94.5,18.5,15")
		PrintLine(66, "-97,21,15")
		PrintLine(66, "-100,21,15")
		PrintLine(66, "-100,20,15")
		PrintLine(66, "0.249,1.884,0.223,7.39,0.2,6.9,4.5")
		PrintLine(66, "0")

		'WHICH ARE THE CAPAS FOR HAZARD MAPS
		PrintLine(66, My.Application.Info.DirectoryPath & "\Example\Mapamex.asc")
		'WHICH ARE THE CAPAS FOR CITIES
		PrintLine(66, My.Application.Info.DirectoryPath & "\Example\Ciudades.asc")
		' Closing releases file number 66 and completes the write before the tips are shown.
		FileClose(66)

		generoarchivo = True

		Listtip.Items.Add("1. - Choose the OPEN command from the File menu.")
		' Empty strings serve as blank spacer rows between tips in the list.
		Listtip.Items.Add("")
		Listtip.Items.Add("2. - Open the file - EXAMPLE1.DAT - in the folder Example located in the directory where CRISIS was installed.")
		Listtip.Items.Add("")
		Listtip.Items.Add("3. - Choose the different commands from CRISIS to learn how they work.")
		Listtip.Items.Add("")
		Listtip.Items.Add("The EXAMPLE1.DAT shows you the kind of information required by CRISIS for computing seismic hazard.")
		Listtip.Items.Add("")
		' This sentence is split across two list items, so it appears on two consecutive rows.
		Listtip.Items.Add("4. -The folder EXAMPLE contains seismic hazard results, but you can execute again the EXAMPLE1.DAT to ")
		Listtip.Items.Add("observe the different results that CRISIS produces.")
		Listtip.Items.Add("")
		Listtip.Items.Add("The help file includes more information about the way CRISIS works.")

		' Selecting the first item makes the list start at the top with tip 1 highlighted.
		Listtip.SelectedIndex = 0

		Listtip.Visible = True
		' Disabling the button stops a second click from rewriting the file and adding a duplicate
		' set of tips to the list.
		Cmdinitial.Enabled = False
	End Sub

	Private Sub frmWelcome_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim difference As Integer

		' The height is set so the client area ends 6 pixels above Listtip.Top, clipping the list
		' and the controls below it; for example, with a difference of 30 and Listtip.Top at 200,
		' the height becomes 224.
		difference = Me.Height - Me.ClientSize.Height
		Me.Height = Listtip.Top + difference - 6

		' The same NOMBRE_VER value supplies both the window caption and the name label.
		Me.Text = NOMBRE_VER
		lblNombre.Text = NOMBRE_VER

		' InStr returns 0 when "PSM" does not occur in the assembly name; with the default binary
		' comparison, "psm" in lowercase would not match.
		If InStr(1, My.Application.Info.AssemblyName, "PSM") = 0 Then
			FRMRevision1.Text = "Written by: "
			Label7.Text = "PROGRAM FOR COMPUTING SEISMIC HAZARD"
		Else
			' Version.Revision is the fourth component of the assembly version number.
			FRMRevision1.Text = "Revision - " & My.Application.Info.Version.Revision & ". Escrito por: "
			' Hiding Cmdinitial in this branch means the example file and the tips are never
			' produced for this variant.
			Cmdinitial.Visible = False
			Label7.Text = "PROGRAMA PARA VISUALIZAR EL PELIGRO SÍSMICO"
			lbltip.Visible = False
		End If

		' The list is also made invisible, not just clipped, until Cmdinitial sets it visible
		' again.
		Listtip.Visible = False
	End Sub
End Class
