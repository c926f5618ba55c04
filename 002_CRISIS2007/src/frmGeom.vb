' Edits the geometry of the seismic sources held in the shared model HM: each source's type (area,
' line or point), its two K coefficients, its alive flag and its vertex list, with one source
' shown at a time in a grid. regActiva is the 1-based index of the source on screen.
' ArregloApantalla copies that source from HM into the controls, and PantallaAarreglo copies the
' controls back, so handlers that change regActiva save the screen first and reload it afterwards.
' Newdraw_Click pushes the grid vertices into HM, sets the Seleccionada flags and redraws five
' plots into GRAPH_MOS bitmaps, which the Paint handlers copy to the picture boxes. While
' cargaforma is 0, the check and option handlers skip their redraw, so setting controls from code
' does not trigger drawing.
Imports Crisis.GeneralClasses
Imports Crisis.GeneralFunctions.Enumerations
Imports Crisis.Geometry
Imports System.IO
Partial Friend Class frmGeom
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Off-screen drawers for the five picture boxes, created in frmGeom_Load. Each holds the
	''' bitmap its Paint handler copies and the pixel-to-coordinate mapping its MouseMove handler
	''' reads.
	''' </summary>
	Dim G_PicFuente As Crisis.Graph.Graficas.GRAPH_MOS
	Dim G_PicActual As Crisis.Graph.Graficas.GRAPH_MOS
	Dim G_PicGlobal As Crisis.Graph.Graficas.GRAPH_MOS
	Dim G_PicHx As Crisis.Graph.Graficas.GRAPH_MOS
	Dim G_PicHy As Crisis.Graph.Graficas.GRAPH_MOS
	''' <summary>
	''' 1-based index into HM.Reg of the source on screen, or 0 when HM.Nreg is 0; ArregloApantalla
	''' selects combo item regActiva - 1 for it.
	''' </summary>
	Dim regActiva As Short
	''' <summary>
	''' 0 while code sets controls, so the change handlers return without redrawing;
	''' ArregloApantalla sets it to 1. With no sources, ArregloApantalla returns before that point,
	''' so the value left by frmGeom_Load (0) stays.
	''' </summary>
	Dim cargaforma As Short

	''' <summary>
	''' Loads the active source into the controls. With no sources it disables the editing controls,
	''' zeroes the counters, empties the grid and the name list, and returns. Otherwise it fills the
	''' type, K pair, alive flag, vertex grid and name list, then selects the active name.
	''' </summary>
	Public Sub ArregloApantalla()
		If HM.Nreg > 0 Then
			Comnewname.Enabled = True
			Newdraw.Enabled = True
			cmdDel.Enabled = True
			Combonom.Enabled = True
            Grid.Enabled = True
            txtNV.Enabled = True
            Frame1.Enabled = True
            Frame2.Enabled = True
            Rangeframe.Enabled = True
        Else
			Comnewname.Enabled = False
			Newdraw.Enabled = False
			cmdDel.Enabled = False
			Combonom.Enabled = False
            Grid.Enabled = False
            txtNV.Enabled = False
            Frame1.Enabled = False
            Frame2.Enabled = False
            Rangeframe.Enabled = False
            TxtNreg.Text = HM.Nreg
            Txtregactiva.Text = 0
            txtNV.Text = 0
            Grid.RowCount = 0
            Combonom.Items.Clear()
            Exit Sub
        End If

        ' Setting Checked raises Option1_CheckedChanged only when the state actually changes, so
        ' the K boxes and, for a point, the frame visibility are also set here directly.
        Select Case HM.Reg(regActiva).TipoFuente
            Case TipoSource.Area
                Me.Option1.Checked = True
                Me.txtK1.Text = HM.Reg(regActiva).Rrup_K1
                Me.txtK2.Text = HM.Reg(regActiva).Rrup_K2
            Case TipoSource.Line
                Me.Option2.Checked = True
                Me.txtK3.Text = HM.Reg(regActiva).Rrup_K1
                Me.txtK4.Text = HM.Reg(regActiva).Rrup_K2
            Case TipoSource.Point
                Me.Option3.Checked = True
                Me.frameArea.Visible = False
                Me.frameLinea.Visible = False
        End Select
        ' chkViva's change handler redraws unless cargaforma is 0, so it is held at 0 while the
        ' flag is loaded from the source.
        cargaforma = 0
        Me.chkViva.Checked = HM.Reg(regActiva).Activa
        cargaforma = 1

		TxtNreg.Text = HM.Nreg
		Txtregactiva.Text = regActiva
		txtNV.Text = HM.Reg(regActiva).Vertices.Nver

		' The row count is set before the loop because row i - 1 receives vertex i; vertices are
		' numbered from 1 and grid rows from 0.
		Grid.RowCount = HM.Reg(regActiva).Vertices.Nver

		For i As Integer = 1 To HM.Reg(regActiva).Vertices.Nver
			Grid.Item("Longitude", i - 1).Value = HM.Reg(regActiva).Vertices.Vertice(i).x
			Grid.Item("Latitude", i - 1).Value = HM.Reg(regActiva).Vertices.Vertice(i).y
			Grid.Item("Depth", i - 1).Value = HM.Reg(regActiva).Vertices.Vertice(i).z
		Next i

		' The list is rebuilt in source order, so item k - 1 is always source k, which the combo
		' handlers rely on.
		Combonom.Items.Clear()
		For i As Integer = 1 To HM.Nreg
			Combonom.Items.Add(HM.Reg(i).NombreReg)
		Next i

		' This raises Combonom_SelectedIndexChanged, which returns at once because the new index +
		' 1 equals regActiva.
		Combonom.SelectedIndex = regActiva - 1
    End Sub
    ''' <summary>
    ''' Stores the screen into the active source: alive flag, type, K pair, and each grid row as a
    ''' vertex. A vertex count too small for the type only shows a message; everything is still
    ''' stored.
    ''' </summary>
    Public Sub PantallaAarreglo()
        If HM.Nreg <= 0 Then Exit Sub
        ' nv first comes from txtNV for the count check, for example an area with 2 vertices shows
        ' the message and then carries on. It is replaced by the grid row count further down.
        Dim nv As Integer = txtNV.Text
        Select Case HM.Reg(regActiva).TipoFuente
            Case TipoSource.Area
                If nv < 3 Then MsgBox("Wrong number of vertex to do an area source", vbCritical, "Important")
            Case TipoSource.Line
                If nv < 2 Then MsgBox("Wrong number of vertex to do a line source", vbCritical, "Important")
            Case TipoSource.Point
                If nv < 1 Then MsgBox("There is not any point in the active source", vbCritical, "Important")
        End Select

        HM.Reg(regActiva).Activa = Me.chkViva.Checked

        ' The K pair is read from the text boxes of the checked type only. A point source keeps
        ' whatever K values it had.
        ' A pair with a box that is not a number stays as stored.
        If Me.Option1.Checked = True Then
            HM.Reg(regActiva).TipoFuente = TipoSource.Area
            If IsNumeric(Me.txtK1.Text) And IsNumeric(Me.txtK2.Text) Then
                HM.Reg(regActiva).Rrup_K1 = Me.txtK1.Text
                HM.Reg(regActiva).Rrup_K2 = Me.txtK2.Text
            End If
        End If
        If Me.Option2.Checked = True Then
            HM.Reg(regActiva).TipoFuente = TipoSource.Line
            If IsNumeric(Me.txtK3.Text) And IsNumeric(Me.txtK4.Text) Then
                HM.Reg(regActiva).Rrup_K1 = Me.txtK3.Text
                HM.Reg(regActiva).Rrup_K2 = Me.txtK4.Text
            End If
        End If
        If Me.Option3.Checked = True Then
            HM.Reg(regActiva).TipoFuente = TipoSource.Point
        End If

        ' The grid row count, not txtNV, decides how many vertices are written: AddVertice(j, ...)
        ' is called for j = 1..nv.
        nv = CShort(Grid.RowCount)
        Dim emensj As String = ""

        ' Each row is converted on its own, so one bad row does not stop the others. If Depth in
        ' row 3 does not convert, "vertex 3" joins the message, rows 1, 2 and 4 are stored, and
        ' AddVertice is not called for index 3.
        For j As Integer = 1 To nv
            Try
                HM.Reg(regActiva).Vertices.AddVertice(j, New PointType(CDbl(Grid.Item("Longitude", j - 1).Value), CDbl(Grid.Item("Latitude", j - 1).Value), CDbl(Grid.Item("Depth", j - 1).Value)))
            Catch ex As Exception
                emensj += "Please give valid coordinates to vertex " & j & vbCrLf
            End Try
        Next j
        If emensj <> "" Then
            MsgBox(emensj, vbCritical, "Invalid vertex coordinates")
        End If

    End Sub

	''' <summary>
	''' Adds a new empty source after the last one and makes it active. It is refused once HM.Nreg
	''' reaches HazardModel.NREGMAX.
	''' </summary>
	Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
		If HM.Nreg >= HazardModel.NREGMAX Then
			MsgBox(" The number of sources exceeds the limit equal to " & HazardModel.NREGMAX, vbExclamation, "Important")
			Exit Sub
        End If
        ' The screen is saved before regActiva moves to the new source; otherwise ArregloApantalla
        ' would reload over the unsaved edits of the old one.
        PantallaAarreglo()

		' The new source is appended, so its index is HM.Nreg.
		HM.AddRegion(New Clases.RegionSismo(0, 0))
		regActiva = HM.Nreg
		' The default name uses that index: the fourth source becomes "Source 4". Str puts a
		' leading space before positive numbers, and Trim removes it.
		HM.Reg(regActiva).NombreReg = "Source " & Trim(Str(regActiva))

		ArregloApantalla()
	End Sub

	''' <summary>
	''' Deletes the active source after a Yes answer, then shows the source that takes its place.
	''' </summary>
	Private Sub cmdDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDel.Click
		Dim Resp As MsgBoxResult
		If HM.Nreg = 0 Then
			Exit Sub
		End If
		Resp = MsgBox("Do you really want to delete the active source?", MsgBoxStyle.YesNo, "Confirmation")
		If Resp <> MsgBoxResult.Yes Then
			Exit Sub
		End If

		' The active source is not saved first, since it is the one being removed.
		HM.DeleteRegion(regActiva)

        ' regActiva keeps its index, which now holds the next source; it moves down to the new
        ' last source if it is past the end, and to 0 when none remain. Deleting source 3 of 3
        ' leaves regActiva = 2.
        If HM.Nreg = 0 Then
            regActiva = 0
        End If
		If regActiva > HM.Nreg Then
			regActiva = HM.Nreg
        End If
		ArregloApantalla()
        ' With no sources left, Newdraw_Click blanks all five plots.
        Newdraw_Click(Newdraw, New System.EventArgs())
	End Sub

	''' <summary>
	''' Switches the active source to the one picked in the name list, saving the old one first.
	''' </summary>
	Private Sub Combonom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combonom.SelectedIndexChanged
		Dim regNueva As Short

        regNueva = Combonom.SelectedIndex + 1
        ' Returns early when the index was set by code to the current source, so the screen is not
        ' saved and reloaded over itself, and when no item is selected (Mono's RemoveAt in Rename).
        If regNueva = regActiva Or regNueva = 0 Then Exit Sub
        ' The old source is saved while regActiva still points to it, before the switch.
        PantallaAarreglo()

        regActiva = regNueva
        ArregloApantalla()

        Txtregactiva.Text = regActiva
        txtNV.Text = HM.Reg(regActiva).Vertices.Nver

        ' The new active source is redrawn and highlighted in every plot.
        Newdraw_Click(Newdraw, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' The map, city, grid and triangle check boxes only trigger a redraw; DibujaPlano reads their
    ''' states when drawing.
    ''' </summary>
    Private Sub Checkcity_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Checkcity.CheckStateChanged
        If cargaforma = 0 Then Exit Sub
        Newdraw_Click(Newdraw, New System.EventArgs())
    End Sub

    Private Sub Checkgrid_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Checkgrid.CheckStateChanged
        If cargaforma = 0 Then Exit Sub
        Newdraw_Click(Newdraw, New System.EventArgs())
    End Sub

    Private Sub Checkmap_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Checkmap.CheckStateChanged
        If cargaforma = 0 Then Exit Sub
        Newdraw_Click(Newdraw, New System.EventArgs())
    End Sub

    Private Sub checkTrian_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles checkTrian.CheckStateChanged
		If cargaforma = 0 Then
            Exit Sub
        End If
        Newdraw_Click(Newdraw, New System.EventArgs())
	End Sub

	''' <summary>
	''' Renames the active source through an input box. Empty input changes nothing, and InputBox
	''' returns an empty string on Cancel. A name containing a comma is rejected with a message and
	''' the old name is kept.
	''' </summary>
	Private Sub Comnewname_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Comnewname.Click
		Dim Nom, Nomsal As String
		Dim IPos As Integer

		If Combonom.Items.Count <= 0 Then
			Exit Sub
		End If
		Nomsal = HM.Reg(regActiva).NombreReg

		Nom = InputBox("Give the new source name: ", "Renaming source", HM.Reg(regActiva).NombreReg)
		If Nom = "" Then
			Exit Sub
		End If
		IPos = InStr(1, Nom, ",")
		If IPos <> 0 Then
			MsgBox("Please enter the name of the source without the comma sign(,)", MsgBoxStyle.Critical, "Important")
			Nom = Nomsal
		End If
		HM.Reg(regActiva).NombreReg = Nom

		' The item is replaced in place at regActiva - 1. Removing the selected item leaves no
		' selection, so SelectedIndex is set again; the change handler ignores it because it
		' equals the active source.
		Combonom.Items.RemoveAt(regActiva - 1)
		Combonom.Items.Insert(regActiva - 1, HM.Reg(regActiva).NombreReg)

		Combonom.SelectedIndex = regActiva - 1


	End Sub


	''' <summary>
	''' Handles all three type buttons, which raise it both when unchecked and when checked; only
	''' the checked button's block runs. It shows that type's K frame and fills its boxes from the
	''' stored pair, so switching from area to line carries the same K1 and K2 into txtK3 and txtK4.
	''' TipoFuente itself is set by PantallaAarreglo and Newdraw_Click.
	''' </summary>
	Private Sub Option1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option3.CheckedChanged, Option2.CheckedChanged, Option1.CheckedChanged
        If Option1.Checked Then
            Label2.Text = "Vertex"
            Me.frameArea.Visible = True
            Me.frameLinea.Visible = False
            Me.txtK1.Text = HM.Reg(regActiva).Rrup_K1
            Me.txtK2.Text = HM.Reg(regActiva).Rrup_K2
        End If
        If Option2.Checked Then
            Label2.Text = "Vertex"
            Me.frameArea.Visible = False
            Me.frameLinea.Visible = True
            Me.txtK3.Text = HM.Reg(regActiva).Rrup_K1
            Me.txtK4.Text = HM.Reg(regActiva).Rrup_K2
        End If
        If Option3.Checked Then
            Label2.Text = "Points"
            Me.frameArea.Visible = False
            Me.frameLinea.Visible = False
        End If
	End Sub

	''' <summary>
	''' Range mode: the first and last source numbers become editable, and Newdraw_Click reads them
	''' at draw time.
	''' </summary>
	Private Sub Optrange_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Optrange.CheckedChanged
		If cargaforma = 0 Then
            Exit Sub
        Else
            If Optrange.Checked = True Then
                TxtNRI.Enabled = True
                TxtNRF.Enabled = True
                Newdraw_Click(Newdraw, New System.EventArgs())
            End If
		End If
	End Sub

	''' <summary>
	''' Active mode: only the active source is drawn in the selection plots, so the range boxes are
	''' disabled.
	''' </summary>
	Private Sub Optregactiva_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Optregactiva.CheckedChanged
		If cargaforma = 0 Then
            Exit Sub
        Else
            If Optregactiva.Checked = True Then
                TxtNRI.Enabled = False
                TxtNRF.Enabled = False
                Newdraw_Click(Newdraw, New System.EventArgs())
            End If
		End If
	End Sub

	''' <summary>
	''' Selection mode opens frmselfuentes modally to set the Seleccionada flags. If it leaves no
	''' source selected, the form falls back to Active mode, whose handler redraws.
	''' </summary>
	Private Sub Optselection_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Optselection.CheckedChanged
		Dim i As Integer
		If HM.Nreg < 1 Or cargaforma = 0 Then
            Exit Sub
        Else
            If Me.Optselection.Checked = True Then
                TxtNRI.Enabled = False
                TxtNRF.Enabled = False
                frmselfuentes.ShowDialog()
                Dim nsel As Integer = 0
                ' nsel only records whether any source is selected; the loop stops at the first
                ' one found.
                For i = 1 To HM.Nreg
                    If HM.Reg(i).Seleccionada Then
                        nsel = 1
                        Exit For
                    End If
                Next i
                If nsel > 0 Then
                    Newdraw_Click(Newdraw, New System.EventArgs())
                Else
                    Optregactiva.Checked = True
                End If
			End If
		End If
	End Sub

	''' <summary>
	''' Shows the pointer's logical coordinates, rounded to 5 decimals, as a tooltip, using the
	''' mapping from the drawer's last Ventana call.
	''' </summary>
	Private Sub Picglobal_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picglobal.MouseMove
		Dim x, y As Double
		x = G_PicGlobal.PixToLogX(eventArgs.X)
		x = System.Math.Round(x, 5)
		y = G_PicGlobal.PixToLogY(eventArgs.Y)
		y = System.Math.Round(y, 5)
		ToolTip1.SetToolTip(Picglobal, "X= " & x & ", Y= " & y)
	End Sub

	Private Sub Pichx_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pichx.MouseMove
		Dim x, y As Double
		x = G_PicHx.PixToLogX(eventArgs.X)
		x = System.Math.Round(x, 5)
		y = G_PicHx.PixToLogY(eventArgs.Y)
		y = System.Math.Round(y, 5)
		ToolTip1.SetToolTip(Pichx, "X= " & x & ", Y= " & y)
	End Sub

	Private Sub pichy_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Pichy.MouseMove
		Dim x, y As Double
		x = G_PicHy.PixToLogX(eventArgs.X)
		x = System.Math.Round(x, 5)
		y = G_PicHy.PixToLogY(eventArgs.Y)
		y = System.Math.Round(y, 5)
		ToolTip1.SetToolTip(Pichy, "X= " & x & ", Y= " & y)
	End Sub

	''' <summary>
	''' Copies only the invalidated rectangle of the drawer's bitmap, pixel for pixel; until a
	''' bitmap exists the box is left unpainted.
	''' </summary>
	Private Sub PicFuente_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicFuente.Paint
		If G_PicFuente.BM Is Nothing Then Exit Sub
		e.Graphics.DrawImage(G_PicFuente.BM, e.ClipRectangle, e.ClipRectangle, System.Drawing.GraphicsUnit.Pixel)
	End Sub

	Private Sub Picactual_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picactual.Paint
		If G_PicActual.BM Is Nothing Then Exit Sub
		e.Graphics.DrawImage(G_PicActual.BM, e.ClipRectangle, e.ClipRectangle, System.Drawing.GraphicsUnit.Pixel)
	End Sub

	Private Sub Picglobal_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picglobal.Paint
		If G_PicGlobal.BM Is Nothing Then Exit Sub
		e.Graphics.DrawImage(G_PicGlobal.BM, e.ClipRectangle, e.ClipRectangle, System.Drawing.GraphicsUnit.Pixel)
	End Sub

	Private Sub Pichx_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Pichx.Paint
		If G_PicHx.BM Is Nothing Then Exit Sub
		e.Graphics.DrawImage(G_PicHx.BM, e.ClipRectangle, e.ClipRectangle, System.Drawing.GraphicsUnit.Pixel)
	End Sub

	Private Sub Pichy_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Pichy.Paint
		If G_PicHy.BM Is Nothing Then Exit Sub
		e.Graphics.DrawImage(G_PicHy.BM, e.ClipRectangle, e.ClipRectangle, System.Drawing.GraphicsUnit.Pixel)
	End Sub

    ''' <summary>
    ''' Adds an empty row after the current row, or at the end when there is none, up to
    ''' Max_Vertices. The source's vertex array is then resized to the new row count.
    ''' </summary>
    Private Sub InsertRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertRow.Click
        If Grid.RowCount >= Clases.RegionSismo.Max_Vertices Then
            MsgBox("Sources can have only up to " & Clases.RegionSismo.Max_Vertices & " vertex", MsgBoxStyle.Critical, "Adding vertex") : Exit Sub
        End If
        If Grid.CurrentRow Is Nothing Then
            Grid.Rows.Add()
        Else
            Grid.Rows.Insert(Grid.CurrentRow.Index + 1)
        End If

        txtNV.Text = Grid.RowCount
        ' The new count goes through txtNV.Text and is converted back to a number for
        ' RedimVertices.
        HM.Reg(regActiva).RedimVertices(txtNV.Text)
    End Sub

    ''' <summary>
    ''' Removes the current row but always keeps at least one, then resizes the vertex array to
    ''' match.
    ''' </summary>
    Private Sub DeleteRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteRow.Click
        If Grid.RowCount = 1 Then Exit Sub
        Grid.Rows.Remove(Grid.CurrentRow)
        txtNV.Text = Grid.RowCount
        HM.Reg(regActiva).RedimVertices(txtNV.Text)
    End Sub

    Private Sub chkViva_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkViva.CheckStateChanged
        If cargaforma = 0 Then Exit Sub
        Newdraw_Click(Newdraw, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' A right click on the grid opens the insert/delete menu at the pointer.
    ''' </summary>
    Private Sub Grid_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mnuEditar.Show(Grid, e.Location)
        End If
    End Sub

    ''' <summary>
    ''' Changing the view tab redraws so the plots shown are current.
    ''' </summary>
    Private Sub tabPlanes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabPlanes.Click
        If cargaforma = 0 Then Exit Sub
        Newdraw_Click(Newdraw, New System.EventArgs())
    End Sub

    Private Sub cmdBrune_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Lets the user pick a preset K pair for an area source from frmRuptureArea. Aa and Ka hold
    ''' six pairs at indices 1..6, and index 0 is never read.
    ''' </summary>
    Private Sub cmdChooseRA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChooseRA.Click

        Dim elem As Control
        Dim opt As RadioButton
        Dim irsp As Integer

        Dim Aa As Double()
        Dim Ka As Double()

        ReDim Aa(6)
        ReDim Ka(6)
        Aa(1) = 0.005642
        Ka(1) = 1.1513
        Aa(2) = 0.003809
        Ka(2) = 1.1513
        Aa(3) = 0.011
        Ka(3) = 1.036
        Aa(4) = 0.00571
        Ka(4) = 1.128
        Aa(5) = 0.0207
        Ka(5) = 0.944
        Aa(6) = 0.0101
        Ka(6) = 1.048

        ' Every radio button on the dialog is cleared first. Then the one whose pair equals the
        ' stored K1 and K2 exactly is checked, so a pair typed by hand leaves none checked.
        For Each elem In frmRuptureArea.Controls
            If TypeOf elem Is RadioButton Then
                opt = CType(elem, RadioButton)
                opt.Checked = False
            End If
        Next elem

        If HM.Reg(regActiva).Rrup_K1 = Aa(1) And HM.Reg(regActiva).Rrup_K2 = Ka(1) Then frmRuptureArea.optSKS.Checked = True
        If HM.Reg(regActiva).Rrup_K1 = Aa(2) And HM.Reg(regActiva).Rrup_K2 = Ka(2) Then frmRuptureArea.optBrune.Checked = True
        If HM.Reg(regActiva).Rrup_K1 = Aa(3) And HM.Reg(regActiva).Rrup_K2 = Ka(3) Then frmRuptureArea.optWC_SS.Checked = True
        If HM.Reg(regActiva).Rrup_K1 = Aa(4) And HM.Reg(regActiva).Rrup_K2 = Ka(4) Then frmRuptureArea.optWC_R.Checked = True
        If HM.Reg(regActiva).Rrup_K1 = Aa(5) And HM.Reg(regActiva).Rrup_K2 = Ka(5) Then frmRuptureArea.optWC_N.Checked = True
        If HM.Reg(regActiva).Rrup_K1 = Aa(6) And HM.Reg(regActiva).Rrup_K2 = Ka(6) Then frmRuptureArea.optWC_G.Checked = True

        ' The dialog returns the chosen preset number through its Tag; 0 or less leaves the K pair
        ' as it was. Tag = 3 writes 0.011 and 1.036 into txtK1, txtK2 and the source.
        frmRuptureArea.ShowDialog()
        irsp = frmRuptureArea.Tag
        If irsp > 0 Then
            Me.txtK1.Text = Aa(irsp)
            Me.txtK2.Text = Ka(irsp)
            HM.Reg(regActiva).Rrup_K1 = Aa(irsp)
            HM.Reg(regActiva).Rrup_K2 = Ka(irsp)
        End If


    End Sub

    ''' <summary>
    ''' Same as cmdChooseRA_Click for a line source: frmRuptureLength offers eight presets at
    ''' indices 1..8, and the result goes into txtK3, txtK4 and the source.
    ''' </summary>
    Private Sub cmdChooseRL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChooseRL.Click
        Dim elem As Control
        Dim opt As RadioButton
        Dim irsp As Integer

        Dim Aa As Double()
        Dim Ka As Double()

        ReDim Aa(8)
        ReDim Ka(8)
        Aa(1) = 0.0002818
        Ka(1) = 1.7039
        Aa(2) = 0.0013804
        Ka(2) = 1.4506
        Aa(3) = 0.0097724
        Ka(3) = 1.1513
        Aa(4) = 0.0006026
        Ka(4) = 1.5888
        Aa(5) = 0.0026915
        Ka(5) = 1.4276
        Aa(6) = 0.0038019
        Ka(6) = 1.3355
        Aa(7) = 0.0131826
        Ka(7) = 1.1513
        Aa(8) = 0.0036308
        Ka(8) = 1.3585

        For Each elem In frmRuptureLength.Controls
            If TypeOf elem Is RadioButton Then
                opt = CType(elem, RadioButton)
                opt.Checked = False
            End If
        Next elem

        If HM.Reg(regActiva).Rrup_K1 = Aa(1) And HM.Reg(regActiva).Rrup_K2 = Ka(1) Then frmRuptureLength.opt_WC_SRL_SS.Checked = True
        If HM.Reg(regActiva).Rrup_K1 = Aa(2) And HM.Reg(regActiva).Rrup_K2 = Ka(2) Then frmRuptureLength.opt_WC_SRL_R.Checked = True
        If HM.Reg(regActiva).Rrup_K1 = Aa(3) And HM.Reg(regActiva).Rrup_K2 = Ka(3) Then frmRuptureLength.opt_WC_SRL_N.Checked = True
        If HM.Reg(regActiva).Rrup_K1 = Aa(4) And HM.Reg(regActiva).Rrup_K2 = Ka(4) Then frmRuptureLength.opt_WC_SRL_G.Checked = True
        If HM.Reg(regActiva).Rrup_K1 = Aa(5) And HM.Reg(regActiva).Rrup_K2 = Ka(5) Then frmRuptureLength.opt_WC_RLD_SS.Checked = True
        If HM.Reg(regActiva).Rrup_K1 = Aa(6) And HM.Reg(regActiva).Rrup_K2 = Ka(6) Then frmRuptureLength.opt_WC_RLD_R.Checked = True
        If HM.Reg(regActiva).Rrup_K1 = Aa(7) And HM.Reg(regActiva).Rrup_K2 = Ka(7) Then frmRuptureLength.opt_WC_RLD_N.Checked = True
        If HM.Reg(regActiva).Rrup_K1 = Aa(8) And HM.Reg(regActiva).Rrup_K2 = Ka(8) Then frmRuptureLength.opt_WC_RLD_G.Checked = True

        ' Tag = 7, for example, writes 0.0131826 and 1.1513 into txtK3, txtK4 and the source.
        frmRuptureLength.ShowDialog()
        irsp = frmRuptureLength.Tag
        If irsp > 0 Then
            Me.txtK3.Text = Aa(irsp)
            Me.txtK4.Text = Ka(irsp)
            HM.Reg(regActiva).Rrup_K1 = Aa(irsp)
            HM.Reg(regActiva).Rrup_K2 = Ka(irsp)
        End If

    End Sub

    ''' <summary>
    ''' Leaving either box writes both values, so the stored pair always matches the fault boxes
    ''' while both hold numbers.
    ''' </summary>
    Private Sub txtK3_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtK3.Leave, txtK4.Leave
        ' If either box does not hold a number, neither stored value changes: "0.01" with "abc"
        ' writes nothing.
        If Not (IsNumeric(Me.txtK3.Text) And IsNumeric(Me.txtK4.Text)) Then Exit Sub
        HM.Reg(regActiva).Rrup_K1 = Me.txtK3.Text
        HM.Reg(regActiva).Rrup_K2 = Me.txtK4.Text
    End Sub

    ''' <summary>
    ''' Leaving either box writes both values, so the stored pair always matches the area boxes
    ''' while both hold numbers.
    ''' </summary>
    Private Sub txtK1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtK2.Leave, txtK1.Leave
        ' Same rule for the area boxes: both must be numeric before either value is stored.
        If Not (IsNumeric(Me.txtK1.Text) And IsNumeric(Me.txtK2.Text)) Then Exit Sub
        HM.Reg(regActiva).Rrup_K1 = Me.txtK1.Text
        HM.Reg(regActiva).Rrup_K2 = Me.txtK2.Text
    End Sub

    Private Sub ImpShape(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSHP.Click
        ' The current source's edits are stored before the screen is loaded again.
        PantallaAarreglo()
        ' Importa receives the active index; the screen was already stored by the line above.
        importShape.Importa("Fuentes", regActiva)

        ' The last source in HM becomes active, whatever Importa did to the list.
        regActiva = HM.Nreg
        ArregloApantalla()

        ' Newdraw_Click does not read its sender, so any value can be passed.
        Newdraw_Click("Desde cmdSHP", New System.EventArgs())

    End Sub

    ''' <summary>
    ''' Saves the screen, then writes all sources to a shapefile in the folder of HM.SFILE, under a
    ''' name the user gives without extension. HM.ExportToShape returns an empty string on success,
    ''' or the error text otherwise.
    ''' </summary>
    Private Sub ExpShape(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExpSHP.Click
        PantallaAarreglo()

        If HM.Nreg <= 0 Then
            MsgBox("There are no regions to export", MsgBoxStyle.Information, "Exporting SHP file")
            Exit Sub
        End If
        Dim NomShapeSal As String
        Dim nShape As String = HM.NomSinPathNiExt
        nShape = InputBox("Give the name (without extension) of the shp file to be created", "Exporting SHP file", nShape)
        ' An empty name or Cancel stops the export.
        If nShape = "" Then Exit Sub
        ' A backslash joins the folder and the name, and no extension is added here: "zones"
        ' becomes "<folder>\zones".
        NomShapeSal = Path.GetDirectoryName(HM.SFILE) & "\" & nShape
        Dim mensaje As String = HM.ExportToShape(NomShapeSal)
        If mensaje <> "" Then
            MsgBox("Shape file could not be exported: " & mensaje, MsgBoxStyle.Critical, "Exporting shape file")
        Else
            MsgBox("Shape file was exported: " & NomShapeSal, MsgBoxStyle.Information, "Exporting shape file")
        End If

    End Sub



    ''' <summary>
    ''' Prepares the form: help topic, title, drawers and the initial options, all with cargaforma
    ''' at 0. It then loads the first source and draws.
    ''' </summary>
    Private Sub frmGeom_Load(ByVal sender As Object, ByVal e As EventArgs)
        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, CStr(IDH_geometry_of_the_sources))
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)
        Me.Text = "GEOMETRY OF THE SEISMIC SOURCES - " & NOMBRE_VER

        ' The Paint and MouseMove handlers use these objects, so they exist before the first paint.
        G_PicFuente = New Crisis.Graph.Graficas.GRAPH_MOS(PicFuente)
        G_PicActual = New Crisis.Graph.Graficas.GRAPH_MOS(Picactual)
        G_PicGlobal = New Crisis.Graph.Graficas.GRAPH_MOS(Picglobal)
        G_PicHx = New Crisis.Graph.Graficas.GRAPH_MOS(Pichx)
        G_PicHy = New Crisis.Graph.Graficas.GRAPH_MOS(Pichy)

        ' The handlers that redraw do nothing while cargaforma is 0.
        cargaforma = 0
        ' The first source is active on opening, or none when the model is empty.
        If HM.Nreg > 0 Then regActiva = 1 Else regActiva = 0
        ' Map and cities can be ticked only when the model holds them; the map starts ticked when
        ' it is available.
        Checkmap.Enabled = Not HM.MAPA.IsEmpty
        Checkmap.Checked = Checkmap.Enabled
        Checkcity.Enabled = Not HM.COORDCIUD.IsEmpty
        Optregactiva.Checked = True
        TxtNRI.Enabled = False
        TxtNRF.Enabled = False
        ' The range boxes default to all sources, 1..Nreg.
        TxtNRI.Text = "1"
        TxtNRF.Text = CStr(HM.Nreg)
        lblciudad.Text = ""
        ' Under Mono the auto-sized bounds labels, with their 3D border, clip their own text; the
        ' designer's size holds the numbers.
        For Each l As Label In New Label() {Txtxs, Txtxi, txtys, txtyi}
            l.AutoSize = False
            l.Size = New Size(67, 19)
        Next

        ArregloApantalla()
        Newdraw_Click(Newdraw, e)
    End Sub

    ''' <summary>
    ''' Done: the active source's edits go to HM, then the screen closes.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs)
        PantallaAarreglo()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws the sources chosen under "Sources to draw" (Active, Range or Selection): in plan on
    ''' the Long-Lat tab, and in the longitude-depth and latitude-depth planes; the active source
    ''' alone and all sources in plan. Map, cities, grid and triangles are drawn as ticked.
    ''' </summary>
    Private Sub Newdraw_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim i, nri, nrf As Integer
        Dim xmin, xmax, ymin, ymax As Double

        ' Before frmGeom_Load has created the drawers there is nothing to draw on.
        If G_PicFuente Is Nothing Then Exit Sub
        ' With no active source, every drawer is cleared and each box is repainted blank.
        If HM.Nreg <= 0 Or regActiva <= 0 Then
            For Each g As Crisis.Graph.Graficas.GRAPH_MOS In New Crisis.Graph.Graficas.GRAPH_MOS() {G_PicFuente, G_PicActual, G_PicGlobal, G_PicHx, G_PicHy}
                g.Limpia()
            Next
            PicFuente.Invalidate() : Picactual.Invalidate() : Picglobal.Invalidate() : Pichx.Invalidate() : Pichy.Invalidate()
            Exit Sub
        End If

        ' The type and the vertices typed in the grid are drawn at once: the rows that hold
        ' numbers are copied into the active source. Done (PantallaAarreglo) reports the others.
        If Option1.Checked Then HM.Reg(regActiva).TipoFuente = TipoSource.Area
        If Option2.Checked Then HM.Reg(regActiva).TipoFuente = TipoSource.Line
        If Option3.Checked Then HM.Reg(regActiva).TipoFuente = TipoSource.Point
        ' The vertex array is resized to the row count first, so indices 1..RowCount exist for
        ' AddVertice. Rows with any non-numeric cell are skipped here.
        If Grid.RowCount <> HM.Reg(regActiva).Vertices.Nver Then HM.Reg(regActiva).RedimVertices(Grid.RowCount)
        For i = 1 To Grid.RowCount
            If IsNumeric(Grid.Item("Longitude", i - 1).Value) And IsNumeric(Grid.Item("Latitude", i - 1).Value) And IsNumeric(Grid.Item("Depth", i - 1).Value) Then
                HM.Reg(regActiva).Vertices.AddVertice(i, New PointType(CDbl(Grid.Item("Longitude", i - 1).Value), CDbl(Grid.Item("Latitude", i - 1).Value), CDbl(Grid.Item("Depth", i - 1).Value)))
            End If
        Next i

        ' Escala and the drawing take the sources from the Seleccionada flags. Active and Range
        ' set them; Selection keeps those frmselfuentes set.
        If Optrange.Checked Then
            ' Both ends are clamped to 1..Nreg, and nrf to at least nri. With Nreg = 5, "0" and
            ' "9" give 1..5, and "4" and "2" give 4..4. Val reads the leading number, so text such
            ' as "abc" gives 0 and then 1.
            nri = System.Math.Max(1, System.Math.Min(HM.Nreg, CInt(Val(TxtNRI.Text))))
            nrf = System.Math.Max(nri, System.Math.Min(HM.Nreg, CInt(Val(TxtNRF.Text))))
            For i = 1 To HM.Nreg
                HM.Reg(i).Seleccionada = (i >= nri And i <= nrf)
            Next i
        ElseIf Not Optselection.Checked Then
            For i = 1 To HM.Nreg
                HM.Reg(i).Seleccionada = (i = regActiva)
            Next i
        End If

        ' Only the plan view passes the grid and city switches to Escala; both depth views pass 0
        ' for each. Each DibujaPlano draws sources only when Escala returned nonzero, inside the
        ' bounds left in xmin..ymax.
        Dim indgrid As Short = IIf(Checkgrid.Checked, 1, 0)
        Dim indciud As Short = IIf(Checkcity.Checked And Checkcity.Enabled, 1, 0)
        Dim hay As Boolean = Escala(PicFuente, 1, HM.Nreg, indgrid, indciud, xmin, xmax, ymin, ymax, 1, 0) <> 0
        DibujaPlano(G_PicFuente, PicFuente, hay, xmin, xmax, ymin, ymax, 1)
        ' The bound labels show the plan window of the selected sources to three decimals.
        Txtxi.Text = Format(xmin, "0.000")
        Txtxs.Text = Format(xmax, "0.000")
        txtyi.Text = Format(ymin, "0.000")
        txtys.Text = Format(ymax, "0.000")
        ' Plano 2 and 3 give the longitude-depth and latitude-depth views of the same selected
        ' sources.
        hay = Escala(Pichx, 1, HM.Nreg, 0, 0, xmin, xmax, ymin, ymax, 2, 0) <> 0
        DibujaPlano(G_PicHx, Pichx, hay, xmin, xmax, ymin, ymax, 2)
        hay = Escala(Pichy, 1, HM.Nreg, 0, 0, xmin, xmax, ymin, ymax, 3, 0) <> 0
        DibujaPlano(G_PicHy, Pichy, hay, xmin, xmax, ymin, ymax, 3)

        ' The active source alone and all the sources; the flags are put back afterwards.
        Dim sel(HM.Nreg) As Boolean
        For i = 1 To HM.Nreg
            sel(i) = HM.Reg(i).Seleccionada
            HM.Reg(i).Seleccionada = (i = regActiva)
        Next i
        hay = Escala(Picactual, 1, HM.Nreg, 0, 0, xmin, xmax, ymin, ymax, 1, 0) <> 0
        DibujaPlano(G_PicActual, Picactual, hay, xmin, xmax, ymin, ymax, 1)
        ' For the global plan every source is flagged, and afterwards the saved flags are put
        ' back.
        For i = 1 To HM.Nreg
            HM.Reg(i).Seleccionada = True
        Next i
        hay = Escala(Picglobal, 1, HM.Nreg, 0, 0, xmin, xmax, ymin, ymax, 1, 0) <> 0
        DibujaPlano(G_PicGlobal, Picglobal, hay, xmin, xmax, ymin, ymax, 1)
        For i = 1 To HM.Nreg
            HM.Reg(i).Seleccionada = sel(i)
        Next i
    End Sub

    ''' <summary>
    ''' One view of the selected sources in the window (xmin..xmax, ymin..ymax); plano 1 = plan,
    ''' 2 = longitude-depth, 3 = latitude-depth. The active source is red with its first vertex
    ''' circled red and its second blue; sources that are not alive are grey.
    ''' </summary>
    Private Sub DibujaPlano(ByVal g As Crisis.Graph.Graficas.GRAPH_MOS, ByVal pic As PictureBox, ByVal hay As Boolean, ByVal xmin As Double, ByVal xmax As Double, ByVal ymin As Double, ByVal ymax As Double, ByVal plano As Short)
        ' The drawer is always cleared, so when hay is False only the frame is drawn and shown.
        g.Limpia()
        If hay Then
            g.Ventana(xmin, xmax, ymin, ymax)
            If plano = 1 Then
                ' Map, grid and cities belong to the plan view only, and are drawn before the
                ' sources so the sources lie on top.
                If Checkmap.Checked And Checkmap.Enabled Then g.DibujaMapa(HM.MAPA, Color.DarkGray)
                If Checkgrid.Checked Then g.DibujaMalla(HM.MALLA, Color.SeaGreen)
                If Checkcity.Checked And Checkcity.Enabled Then g.DibujaCiudades(HM.COORDCIUD, Color.Purple, True)
                ' Triangles of the area sources, from km about their first vertex back to degrees.
                If checkTrian.Checked Then
                    For i As Integer = 1 To HM.Nreg
                        If HM.Reg(i).Seleccionada And HM.Reg(i).TipoFuente = TipoSource.Area And HM.Reg(i).Vertices.Nver >= 3 Then
                            ' Triangles are drawn only when Triangula() returns an empty
                            ' collection. TriKN(u) gives triangle u, and a source with Nver
                            ' vertices gives Nver - 2 of them, so 5 vertices give 3.
                            If HM.Reg(i).Triangula().Count = 0 Then
                                Dim o As PointType = HM.Reg(i).Vertices.Vertice(1)
                                For u As Integer = 1 To HM.Reg(i).Vertices.Nver - 2
                                    Dim t As Triangulo = HM.Reg(i).TriKN(u)
                                    Dim a As PointType = t.V1.DesKiloNormaliza(o), b As PointType = t.V2.DesKiloNormaliza(o), c As PointType = t.V3.DesKiloNormaliza(o)
                                    ' Each array has an extra 0 at index 0 ahead of the three
                                    ' corners, and 3 is passed as the point count.
                                    g.Contorno(New Double() {0, a.x, b.x, c.x}, New Double() {0, a.y, b.y, c.y}, 3, Color.LightSteelBlue)
                                Next u
                            End If
                        End If
                    Next i
                End If
            End If
            ' Other selected sources are drawn first, and the active one last, so it lies over
            ' them.
            For i As Integer = 1 To HM.Nreg
                If HM.Reg(i).Seleccionada And i <> regActiva Then g.DibujaFuente(HM.Reg(i), IIf(HM.Reg(i).Activa, Color.Blue, Color.Gray), 1, plano)
            Next i
            If HM.Reg(regActiva).Seleccionada Then
                g.DibujaFuente(HM.Reg(regActiva), Color.Red, 2, plano)
                ' The red and blue circles mark the first and second vertex, showing the vertex
                ' order; they appear only in plan, for sources with at least two vertices.
                If plano = 1 And HM.Reg(regActiva).Vertices.Nver >= 2 Then
                    g.Circulo(HM.Reg(regActiva).Vertices.Vertice(1).x, HM.Reg(regActiva).Vertices.Vertice(1).y, 5, Color.Red)
                    g.Circulo(HM.Reg(regActiva).Vertices.Vertice(2).x, HM.Reg(regActiva).Vertices.Vertice(2).y, 5, Color.Blue)
                End If
            End If
        End If
        ' Every call ends by framing the plot and handing the bitmap to its picture box.
        g.Marco(Color.Black)
        g.Muestra(pic)
    End Sub

    ''' <summary>
    ''' Same coordinate tooltip as the other plots, with the city under the pointer shown in
    ''' lblciudad.
    ''' </summary>
    Private Sub Picfuente_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim x, y As Double
        x = System.Math.Round(G_PicFuente.PixToLogX(e.X), 5)
        y = System.Math.Round(G_PicFuente.PixToLogY(e.Y), 5)
        ToolTip1.SetToolTip(PicFuente, "X= " & x & ", Y= " & y)
        ' The city drawn within 5 pixels of the pointer, if cities are shown.
        lblciudad.Text = ""
        If Checkcity.Checked And Checkcity.Enabled Then lblciudad.Text = G_PicFuente.CiudadEnPixel(HM.COORDCIUD, e.X, e.Y)
    End Sub

    ''' <summary>
    ''' Same coordinate tooltip for the plot of the active source alone.
    ''' </summary>
    Private Sub Picactual_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim x, y As Double
        x = System.Math.Round(G_PicActual.PixToLogX(e.X), 5)
        y = System.Math.Round(G_PicActual.PixToLogY(e.Y), 5)
        ToolTip1.SetToolTip(Picactual, "X= " & x & ", Y= " & y)
    End Sub

End Class
