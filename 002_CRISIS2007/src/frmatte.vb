' Edits how attenuation models are attached to seismic sources held in HM: it keeps the list of
' models (HM.AttMod), gives each source (HM.Reg) a general model in Imo(0), and lets each source
' carry special polygons, each with its own model in Imo(1..Npolate). Data moves between HM and
' the controls through two routines: ArregloApantalla copies the active source and polygon onto
' the screen, and PantallaAarreglo writes the labels and vertex grid back. Any handler that
' changes RegActiva or PolActivo calls PantallaAarreglo before the change and ArregloApantalla
' after it. The flag cargaforma keeps handlers fired during loading from doing that work early.
' Two plots are kept: a plan view of sources and polygons, and the active model drawn as median,
' 16th and 84th percentile curves against distance or period.
Option Strict Off
Option Explicit On
Imports WELTEZO.MiniGraph
Imports ERN.RandomFunctions
Imports Crisis.GeneralClasses.HazardModel
Imports Crisis.GeneralClasses.Clases
Imports Crisis.Attenuation.Attenuation
Imports Crisis.Geometry


Friend Class frmatte
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Plan-view graph of PicFuente, created on the first DibujarMapa call; the Paint and MouseMove
    ''' handlers check it before using it.
    ''' </summary>
    Dim G_PicFuente As Crisis.Graph.Graficas.GRAPH_MOS
    ''' <summary>
    ''' Attenuation plot, replaced by a new graph on every curve or spectrum drawing; CopiarCurva
    ''' reads the curves of the latest one.
    ''' </summary>
    Dim G_PicAtt As MiniGRAPH

    ''' <summary>
    ''' RegActiva is the 1-based index in HM.Reg of the source shown on screen, kept equal to
    ''' numRegActiva.Value.
    ''' </summary>
    Dim RegActiva As Short, CambiaNV As Boolean = True

    ''' <summary>
    ''' Per-source 0/1 flags filled by Salir, used from index 1 to HM.Nreg.
    ''' </summary>
    Dim cont(NREGMAX) As Short

    Dim NTi As Short

    Dim nmodi As Short

    ''' <summary>
    ''' cargaforma is 0 while the form loads or a model is being added and 1 otherwise; the source
    ''' selector and the map check boxes ignore changes while it is 0. PolActivo is the 1-based
    ''' polygon index inside the active source, or 0 when that source has no special polygons.
    ''' </summary>
    Dim cargaforma As Short, PolActivo As Short, regactiva1 As Short
    Dim Kenter As Boolean

    Public Sub New()
        InitializeComponent()
        ' These handlers are attached here rather than with Handles: pointer coordinates for the
        ' map, and a redraw when Draw is clicked.
        AddHandler PicFuente.MouseMove, AddressOf Picfuente_MouseMove
        AddHandler Draw.Click, AddressOf DibujarMapa
    End Sub

    Private Sub ComNewname_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Comnewname.Click
        ' Change the name of a special region
        '
        Dim str As String

        ' An empty name list means the active source has no polygons, so PolActivo would be 0 and
        ' there is nothing to rename.
        If Me.Combonom.Items.Count <= 0 Then Exit Sub
        Dim nombreAnterior As String = HM.Reg(RegActiva).PolAte(PolActivo).NombrePol

        ' The prompt opens with the current name; an empty answer, which is also what Cancel
        ' returns, leaves the name unchanged.
        str = InputBox("Give the particular region name: ", "Naming region", HM.Reg(Me.RegActiva).PolAte(Me.PolActivo).NombrePol)
        If str = "" Then Exit Sub
        ' InStr gives the 1-based position of the comma or 0, so any comma makes the test true and
        ' the old name is kept.
        Dim b As Integer = InStr(1, str, ",")

        If b Then
            MsgBox("Please enter the name of the region without the comma sign (,)", MsgBoxStyle.Critical, "Important")
            str = nombreAnterior
        End If

        HM.Reg(RegActiva).PolAte(PolActivo).Nombra(str)

        ' The list is 0-based and PolActivo is 1-based. The entry is replaced in place and
        ' reselected; the resulting SelectedIndexChanged returns at once because the index again
        ' equals PolActivo.
        Me.Combonom.Items.RemoveAt(Me.PolActivo - 1)
        Me.Combonom.Items.Insert(Me.PolActivo - 1, HM.Reg(RegActiva).PolAte(PolActivo).NombrePol)
        Me.Combonom.SelectedIndex = Me.PolActivo - 1


    End Sub

    Private Sub EliminarModelo(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click

        ' Delete an attenuation model
        '
        Dim IMODEL As Integer

        If HM.Nmod <= 0 Then Exit Sub
        ' numMod shows the 1-based number of the model to remove; 0 when there are no models,
        ' which the check below rejects.
        IMODEL = CInt(numMod.Value)
        If IMODEL <= 0 Or IMODEL > HM.Nmod Then Exit Sub

        ' The models after the deleted one move down one place, so every reference is renumbered
        ' in the loop that follows.
        HM.DeleteAttMod(IMODEL)

        ' The selector is reset to model 1, or to 0 with an empty range when the last model was
        ' removed.
        If HM.Nmod > 0 Then
            numMod.Minimum = 1
            numMod.Maximum = HM.Nmod
            numMod.Value = 1
        Else
            numMod.Minimum = 0
            numMod.Maximum = 0
            numMod.Value = 0
        End If
        ' Every source's general model and polygon models are patched: a reference to the deleted
        ' model becomes 0 (none) and higher numbers drop by one. Example: deleting model 2 of 4
        ' turns 2 into 0, 3 into 2 and 4 into 3, and leaves 1 as it is.
        For K As Integer = 1 To HM.Nreg
            If HM.Reg(K).Imo(0) = IMODEL Then
                HM.Reg(K).Imo(0) = 0
            ElseIf HM.Reg(K).Imo(0) > IMODEL Then
                HM.Reg(K).Imo(0) = HM.Reg(K).Imo(0) - 1
            End If
            For J As Integer = 1 To HM.Reg(K).Npolate
                If HM.Reg(K).Imo(J) = IMODEL Then
                    HM.Reg(K).Imo(J) = 0
                ElseIf HM.Reg(K).Imo(J) > IMODEL Then
                    HM.Reg(K).Imo(J) = HM.Reg(K).Imo(J) - 1
                End If
            Next J
        Next K

        ' Rebuilds the model lists and the selections from the renumbered references.
        ArregloApantalla()

    End Sub

    Private Sub Salir(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        '
        ' Leave up or ending the form
        '
        Dim I As Integer, SCU As Integer

        SCU = 0
        ' Saves the screen first so that a general model just chosen for the active source is
        ' counted.
        PantallaAarreglo()
        ' A source counts only when its general model Imo(0) is nonzero; polygon models are not
        ' checked here.
        For I = 1 To HM.Nreg
            If HM.Reg(I).Imo(0) <> 0 Then
                cont(I) = 1
            Else
                cont(I) = 0
            End If
        Next I
        For I = 1 To HM.Nreg
            SCU = SCU + cont(I)
        Next I

        Dim result As MsgBoxResult

        ' SCU reaches HM.Nreg only when every source has a general model; otherwise the user must
        ' confirm leaving.
        If SCU = HM.Nreg Then
            Me.Close()
        Else
            result = MsgBox("There are sources without an attenuation file. Exit anyway?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.Question, "Important")
            If result = MsgBoxResult.Yes Then

                Me.Close()

            Else

                Exit Sub

            End If

        End If

    End Sub

    Private Sub Cargar(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '
        ' Load the form and initialization
        ' 
        Dim I As Integer
        ' Kept at 0 while the controls are filled, so the value-changed handlers they trigger skip
        ' their work.
        cargaforma = 0

        'Setting help
        hlp.HelpNamespace = HELPNAMESPACE
        ' Links the form to the attenuation topic of the help file, opened by topic ID.
        hlp.SetHelpKeyword(Me, CStr(IDH_attenuation_data))
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)

        Me.Text = "ATTENUATION DATA - " & NOMBRE_VER

        ' Without spectral ordinates numIt has no range, so the form closes at once.
        If HM.NT <= 0 Then
            MsgBox("Please give first the number of spectral ordinates", MsgBoxStyle.Critical)
            Me.Close()
            Exit Sub
        End If
        lblNT.Text = CStr(HM.NT)
        ' numIt selects a spectral ordinate from 1 to HM.NT for the plots.
        numIt.Minimum = 1
        numIt.Maximum = HM.NT
        numIt.Value = 1
        OptActive.Checked = True

        ' The city and map check boxes are enabled only when city coordinates or a map are loaded.
        If HM.COORDCIUD.IsEmpty Then
            Checkcity.Enabled = False
        Else
            Checkcity.Enabled = True
        End If
        If HM.MAPA.IsEmpty Then
            Checkmap.Enabled = False
        Else
            Checkmap.Enabled = True
        End If
        TxtNMOD.Text = HM.Nmod
        ' A model list longer than MODMAX is cut to MODMAX entries, keeping the first ones.
        If HM.Nmod > MODMAX Then
            MsgBox("Only " & MODMAX & " attenuation models are supported. The number of attenuation models will be limited to " & MODMAX, MsgBoxStyle.Exclamation, "Important")
            ReDim Preserve HM.AttMod(MODMAX)
        End If

        Me.comboGeneralModel.Items.Clear()
        Me.comboParticularModel.Items.Clear()
        ' With models, numMod spans 1..Nmod and both model lists are filled; without them every
        ' range is 0 and the model name box and delete button are disabled.
        If HM.Nmod > 0 Then
            Me.TxtModelo.Text = HM.AttMod(1).NombreModelo
            Me.TxtModelo.Enabled = True

            Me.cmdDelete.Enabled = True
            numMod.Minimum = 1
            numMod.Maximum = HM.Nmod
            For I = 1 To HM.Nmod
                Me.comboGeneralModel.Items.Add(HM.AttMod(I).NombreModelo)
                Me.comboParticularModel.Items.Add(HM.AttMod(I).NombreModelo)
            Next

            numMod.Value = 1

        Else
            Me.TxtModelo.Text = ""
            Me.TxtModelo.Enabled = False
            Me.cmdDelete.Enabled = False
            numMod.Minimum = 0
            numMod.Maximum = 0
            numMod.Value = 0
        End If
        ' The form cannot work without sources, so it closes; otherwise every source is marked
        ' selected for the map scaling.
        If HM.Nreg = 0 Then
            MsgBox("There are no sources to which assign attenuation models", MsgBoxStyle.Critical)
            Me.Close()
            Exit Sub
        Else
            For I = 1 To HM.Nreg
                HM.Reg(I).Seleccionada = True
            Next
        End If


        'Crea el dibujo de los tipos de fuente

        lblNREG.Text = CStr(HM.Nreg)
        RegActiva = 1
        numRegActiva.Minimum = 1
        numRegActiva.Maximum = HM.Nreg
        numRegActiva.Value = 1
        ' The first polygon of source 1 starts active, or 0 when it has none.
        If HM.Reg(RegActiva).Npolate > 0 Then
            PolActivo = 1
        Else
            PolActivo = 0
        End If
        ' The screen is filled before cargaforma becomes 1, then the map and the active model's
        ' plot are drawn once.
        ArregloApantalla()
        cargaforma = 1
        DibujarMapa(Draw, New System.EventArgs)
        cmdDrawAttenuation_Click(Draw, New System.EventArgs)

    End Sub

    Private Sub Cerrar(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        '
        ' Cerrar la forma
        '
        Dim I As Integer
        Dim Ok As Boolean()
        Dim MsgError As String, Ti As Double()

        ' Lee las tablas de atenuación para ver si hay errores
        If (HM.Nmod = 0 Or HM.NT = 0) Then
            Exit Sub
        End If
        ReDim Ok(HM.Nmod)
        ReDim Ti(HM.NT)

        ' Re-enables the main form's menus and toolbar buttons.
        frmBas.mnuGeometry.Enabled = True
        frmBas.mnuGrid.Enabled = True
        frmBas.mnuGlobal.Enabled = True
        frmBas.mnuMapa.Enabled = True
        frmBas.cmdMap.Enabled = True
        frmBas.cmdGrid.Enabled = True
        frmBas.cmdGeometry.Enabled = True
        frmBas.cmdGlobal.Enabled = True

        ' Every model table is read again against the spectral ordinates; each error text gets its
        ' own message, and closing still goes ahead.
        For I = 1 To HM.Nmod
            Ok(I) = False
            MsgError = HM.AttMod(I).LeeTablaAtenuacion(HM.Ospec)
            If MsgError <> "" Then
                Ok(I) = False
                MsgBox(MsgError, MsgBoxStyle.Critical, "Error in attenuation tables")

            End If
        Next I

        cargaforma = 0


    End Sub

    Private Sub TxtModelo_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtModelo.DoubleClick
        ' Permite leer un modelo de atenuación 
        '
        Dim IMODEL As Integer
        Dim result As System.Windows.Forms.DialogResult

        IMODEL = CInt(numMod.Value)
        ' TipoBuiltIn 0 marks a model read from a user table file; any other value opens the
        ' built-in model dialog for this model number.
        If HM.AttMod(IMODEL).TipoBuiltIn = 0 Then 'User-defined attenuation table
            Me.cmdialog2Open.Filter = "*.ATN|*.ATN|All files(*.*)|*.*"
            Me.cmdialog2Open.CheckFileExists = True
            result = Me.cmdialog2Open.ShowDialog()
            If result = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            Me.TxtModelo.Text = cmdialog2Open.FileName
            HM.AttMod(IMODEL).NombreModelo = TxtModelo.Text
        Else
            frmBuiltIn.IniciaBuiltIn(CType(IMODEL, Short))
            ' Cancel leaves the model as it was.
            If frmBuiltIn.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
            Me.TxtModelo.Text = frmBuiltIn.NewAtt.NombreModelo
            HM.SetAttMod(IMODEL, frmBuiltIn.NewAtt)
        End If
        ' The general list is rebuilt to show the new name and reselects the source's general
        ' model; Imo(0) = 0 gives index -1, which leaves nothing selected.
        comboGeneralModel.Items.Clear()
        For I As Integer = 1 To HM.Nmod
            comboGeneralModel.Items.Add(HM.AttMod(I).NombreModelo)
        Next
        comboGeneralModel.SelectedIndex = HM.Reg(RegActiva).Imo(0) - 1


    End Sub

    Private Sub TxtModelo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtModelo.Leave

        Dim IMODEL As Integer
        Dim comboindex As Integer

        IMODEL = CInt(numMod.Value)
        ' Saved so the same entry can be reselected once the list is rebuilt.
        comboindex = comboGeneralModel.SelectedIndex

        If Me.TxtModelo.Text <> HM.AttMod(IMODEL).NombreModelo Then
            ' Comprueba que la tabla existe y si existe, las modifica
            ' si no, restaura el nombre 
            If Dir(Me.TxtModelo.Text) = "" Or Me.TxtModelo.Text = "" Then
                MsgBox("Attenuation table " & TxtModelo.Text & " does not exist", MsgBoxStyle.Critical)
                Me.TxtModelo.Text = HM.AttMod(IMODEL).NombreModelo
            Else
                ' Only the general list is refreshed here; the special-model list picks up the new
                ' name on the next ArregloApantalla.
                HM.AttMod(IMODEL).NombreModelo = TxtModelo.Text
                comboGeneralModel.Items.Clear()
                For I As Integer = 1 To HM.Nmod
                    comboGeneralModel.Items.Add(HM.AttMod(I).NombreModelo)
                Next
                comboGeneralModel.SelectedIndex = comboindex
            End If
        End If

    End Sub

    Private Sub cmdAddUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddBuiltIn.Click, cmdAddUser.Click
        '
        'Añade un modelo definido por el usuario
        '
        Dim tiposmodelos As Short
        Dim ok As Boolean = False
        Dim result As System.Windows.Forms.DialogResult
        Dim Att As ModeloAtenuacion
        Dim Ti(HM.NT) As Double

        Att = New ModeloAtenuacion

        ' For a Button, ToString includes its Text, so the kind of model depends on whether the
        ' clicked button's caption contains lowercase "user".
        If sender.ToString.Contains("user") Then
            tiposmodelos = 0
        Else
            tiposmodelos = 1
        End If

        ' At MODMAX models no more can be added.
        If HM.Nmod = MODMAX Then
            MsgBox("Only " & MODMAX & " attenuation models are supported", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Suppresses the source and map handlers until the new model is in place.
        cargaforma = 0

        Select Case tiposmodelos
            Case 0
                Me.cmdialog2Open.Filter = "*.ATN|*.ATN|All files(*.*)|*.*"
                Me.cmdialog2Open.CheckFileExists = True
                result = Me.cmdialog2Open.ShowDialog()
                If result = Windows.Forms.DialogResult.Cancel Then
                    ok = False
                Else
                    ok = True
                    ' A user model starts from an empty initialisation and keeps only the file
                    ' path as its name; the table is read later by LeeTablaAtenuacion.
                    Att.Initialize(0, 0, 0)
                    Me.TxtModelo.Text = cmdialog2Open.FileName
                    Att.NombreModelo = cmdialog2Open.FileName
                End If

            Case 1
                frmBuiltIn.IniciaBuiltIn(0)
                frmBuiltIn.ShowDialog()
                ' The built-in dialog reports acceptance through its Tag; 0 means the user
                ' cancelled.
                If CInt(frmBuiltIn.Tag) = 0 Then
                    ok = False
                Else
                    ok = True
                    Me.TxtModelo.Text = frmBuiltIn.NewAtt.NombreModelo
                    Att = frmBuiltIn.NewAtt
                End If
        End Select

        If ok Then
            ' The new model is appended, so its number is HM.Nmod, and numMod is set to it so the
            ' screen shows the new model.
            HM.AddAttMod(Att)
            'Tiene que hacerse antes de arreglo a pantalla().

            TxtNMOD.Text = HM.Nmod
            numMod.Minimum = 1
            numMod.Maximum = HM.Nmod
            numMod.Value = HM.Nmod

            Me.TxtModelo.Enabled = True

            Me.cmdDelete.Enabled = True
            ArregloApantalla()
        End If

        cargaforma = 1

    End Sub

    Private Sub InsertRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertRow.Click
        ' Inserts after the current row, or appends when there is none. lblNV must follow,
        ' because PantallaAarreglo sizes the grid from it.
        If Grid.CurrentRow Is Nothing Then
            Grid.Rows.Add()
        Else
            Grid.Rows.Insert(Grid.CurrentRow.Index + 1)
        End If
        lblNV.Text = Grid.RowCount

    End Sub

    Private Sub DeleteRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteRow.Click
        ' One row is always kept, so the last vertex row cannot be deleted.
        If Grid.RowCount = 1 Then Exit Sub
        Grid.Rows.Remove(Grid.CurrentRow)
        lblNV.Text = Grid.RowCount
    End Sub

    Private Sub PicFuente_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PicFuente.Paint
        '
        If G_PicFuente.BM Is Nothing Then
            Exit Sub
        End If
        ' Copies only the invalidated rectangle of the stored bitmap, pixel for pixel.
        e.Graphics.DrawImage(G_PicFuente.BM, e.ClipRectangle, e.ClipRectangle, System.Drawing.GraphicsUnit.Pixel)

    End Sub

    Private Sub numIt_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numIt.ValueChanged
        'Gestiona el valor del índice espectral para dibujo de las curvas de modelos y atenuaciones
        cmdDrawAttenuation_Click("Desde numIT_ValueCahnged", New System.EventArgs)
    End Sub

    Private Sub numMod_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numMod.ValueChanged

        ' With no models numMod is 0, and no model would exist for that number.
        If HM.Nmod <= 0 Then Exit Sub

        TxtModelo.Text = HM.AttMod(CInt(numMod.Value)).NombreModelo
        cmdDrawAttenuation_Click("Desde nummod_ValueChanged", New System.EventArgs)

    End Sub

    Private Sub Grid_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid.MouseClick

        ' Only a right click opens the vertex editing menu, at the pointer position in the grid.
        If e.Button <> Windows.Forms.MouseButtons.Right Then
            Exit Sub
        End If
        mnuEditar.Show(Grid, e.Location)

    End Sub

    Private Sub TxtModelo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TxtModelo.MouseMove
        ToolTip1.SetToolTip(TxtModelo, TxtModelo.Text)
    End Sub

    Private Sub numRegActiva_ValueChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numRegActiva.ValueChanged

        ' Ignored during loading. Otherwise the old source's screen values are saved before
        ' RegActiva changes, and its first polygon, or 0, becomes active.
        If cargaforma = 0 Then Exit Sub
        PantallaAarreglo()
        RegActiva = CShort(numRegActiva.Value)
        If HM.Reg(RegActiva).Npolate > 0 Then
            PolActivo = 1
        Else
            PolActivo = 0
        End If
        ArregloApantalla()
        DibujarMapa(Draw, New System.EventArgs)

    End Sub

    Private Sub Checkcity_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Checkcity.CheckedChanged, Checkmap.CheckedChanged, Checkgrid.CheckedChanged

        ' Ignored during loading, when Cargar draws the map itself after cargaforma becomes 1.
        If cargaforma = 0 Then Exit Sub
        DibujarMapa(Draw, New System.EventArgs)

    End Sub

    Private Sub cmdAddPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddPol.Click
        '    Agrega un polígono
        '
        Dim NV As Integer

        ' NV is the count after adding; an add that would bring it to Max_RegEspAt is refused, so
        ' a source keeps at most Max_RegEspAt - 1 polygons.
        NV = HM.Reg(RegActiva).Npolate + 1
        If NV >= RegionSismo.Max_RegEspAt Then
            MsgBox(" Only " & CStr(RegionSismo.Max_RegEspAt) & " polygons are allowed", MsgBoxStyle.Critical, "Important")
            Exit Sub
        End If
        ' The grid still holds the old active polygon and is saved before PolActivo moves to the
        ' new one.
        PantallaAarreglo()
        HM.Reg(RegActiva).RedimPoligonos(HM.Reg(RegActiva).Npolate + 1)
        PolActivo = HM.Reg(RegActiva).Npolate
        ' The new polygon becomes the last one, gets a default name with its number and no model
        ' (0) until one is picked.
        HM.Reg(RegActiva).PolAte(PolActivo) = New Poligono(3)
        HM.Reg(RegActiva).PolAte(PolActivo).Nombra("Special region " & PolActivo)
        HM.Reg(RegActiva).Imo(PolActivo) = 0
        ArregloApantalla()

    End Sub

    Private Sub cmdDelPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelPol.Click
        ' Delete a polygon
        '
        Dim Msg As MsgBoxResult, I As Integer

        ' A source without polygons has nothing to delete.
        If HM.Reg(RegActiva).Npolate = 0 Then Exit Sub

        Msg = MsgBox("Do you really want to delete the active region?", MsgBoxStyle.YesNo, "Confirmation")
        If Msg = MsgBoxResult.No Then
            Exit Sub

        End If

        ' Saves the edits of the active polygon first, since they are copied down with the others.
        PantallaAarreglo()

        ' Polygons after the active one, with their models, are copied down one place before the
        ' last slot is removed. The last remaining polygon then becomes active, or 0 when none remain.
        For I = PolActivo To HM.Reg(RegActiva).Npolate - 1
            HM.Reg(RegActiva).PolAte(I).IgualaCon(HM.Reg(RegActiva).PolAte(I + 1))
            HM.Reg(RegActiva).Imo(I) = HM.Reg(RegActiva).Imo(I + 1)
        Next
        HM.Reg(RegActiva).RedimPoligonos(HM.Reg(RegActiva).Npolate - 1)
        PolActivo = HM.Reg(RegActiva).Npolate
        ' Npolate is 0 after the last polygon is removed, leaving no active polygon.
        If PolActivo < 0 Then
            PolActivo = 0
        End If
        ArregloApantalla()

    End Sub

    Private Sub Combonom_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Combonom.MouseMove
        ToolTip1.SetToolTip(Combonom, Combonom.SelectedItem)
    End Sub

    Private Sub Combonom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combonom.SelectedIndexChanged

        ' SelectedIndex is 0-based; the -1 of an empty selection becomes 0.
        Dim I As Short = CShort(Combonom.SelectedIndex + 1)
        ' Returning here stops the save-and-reload cycle when ArregloApantalla sets SelectedIndex
        ' itself, and when no item is selected (Mono's RemoveAt in Rename).
        If I = PolActivo Or I = 0 Then Exit Sub
        PantallaAarreglo()
        PolActivo = I
        ArregloApantalla()
        DibujarMapa(Draw, New System.EventArgs)

    End Sub

    Private Sub comboParticularModel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles comboParticularModel.MouseMove
        ToolTip1.SetToolTip(comboParticularModel, comboParticularModel.SelectedItem)
    End Sub

    Private Sub OptActive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptActive.CheckedChanged, optAll.CheckedChanged
        ' Change from showing only active attenuation to showing all
        DibujarMapa("Desde active-all", New System.EventArgs)

    End Sub

    Private Sub comboGeneralModel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboGeneralModel.SelectedIndexChanged

        ' The label holds the 1-based model number that PantallaAarreglo writes into Imo(0); no
        ' selection (-1) gives 0, meaning no model.
        lblGeneralModel.Text = comboGeneralModel.SelectedIndex + 1

    End Sub

    Private Sub comboParticularModel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboParticularModel.SelectedIndexChanged

        ' Same for the active polygon's model, written into Imo(PolActivo).
        lblAssignedSpecialModel.Text = comboParticularModel.SelectedIndex + 1

    End Sub

    Private Sub cmdSHP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSHP.Click

        ' After the shapefile import the last polygon of the active source becomes active.
        importShape.Importa("PolAte", RegActiva)
        PolActivo = HM.Reg(RegActiva).Npolate
        ArregloApantalla()

    End Sub

    Private Sub cmdDrawAttenuation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrawAttenuation.Click

        Dim Res As String
        ' ActiveModel is 0 when no model exists, so nothing is drawn.
        If ActiveModel <= 0 Then Exit Sub
        ' The table is read before the labels are set, so they show values from the current file;
        ' on error the old plot stays.
        Res = HM.AttMod(ActiveModel).LeeTablaAtenuacion(HM.Ospec)
        If Res <> "" Then
            MsgBox("Errors in active attenuation table " & HM.AttMod(ActiveModel).NombreModelo & ": " & Res, MsgBoxStyle.Critical, "Drawing active attenuation model")
            Exit Sub
        End If

        ' These values belong to the spectral ordinate chosen in numIt.
        lblWAmax.Text = "Truncation parameter= " & HM.AttMod(ActiveModel).WAmax(NumPeriod)
        lblDistance.Text = HM.AttMod(ActiveModel).TipoDis.ToString

        ' Only table models show their sigma (value 0 of Sla) and depth coefficient; built-in
        ' models show fixed text.
        If HM.AttMod(ActiveModel).TipoBuiltIn = 0 Then
            lblSigma0.Text = "Sigma_0= " & HM.AttMod(ActiveModel).Sla(NumPeriod).Valor(0)
            lblCoefH.Text = "Coefficient of H= " & HM.AttMod(ActiveModel).CoefH(NumPeriod)
        Else
            lblSigma0.Text = "Sigma_0= Built in"
            lblCoefH.Text = "Coefficient of H= Built-In"
        End If

        ' The radio buttons choose between intensity against distance for one period and intensity
        ' against period for one distance.
        If Me.optCurve.Checked Then
            DrawAttenuationCurve()
        Else
            DrawSpectrum()
        End If


    End Sub

    Private Sub optCurve_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSpectrum.CheckedChanged, optCurve.CheckedChanged

        cmdDrawAttenuation_Click("Desde cambio de opción", New System.EventArgs)

    End Sub

    Private Sub txtDistancia_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDistancia.Validating, txtDepth.Validating
        ' Both boxes share this check. Example: distance 10 with depth 20 is rejected, and
        ' e.Cancel keeps the focus in the box being left.
        If Distancia < Profundidad Then
            MsgBox("Distance cannot be smaller than depth", MsgBoxStyle.Exclamation, "Setting distance or depth")
            e.Cancel = True
        End If
    End Sub

    Sub ArregloApantalla()
        ' Poner el modelo activo en la pantalla y en los combos

        Dim I As Integer, NPA As Integer
        Me.TxtNMOD.Text = HM.Nmod
        If HM.Nmod > 0 Then
            ' The name box shows the model chosen in numMod, not the model assigned to the source.
            Me.TxtModelo.Text = HM.AttMod(CInt(Me.numMod.Value)).NombreModelo
        End If
        Me.comboParticularModel.Items.Clear()
        Me.comboGeneralModel.Items.Clear()
        For I = 1 To HM.Nmod
            Me.comboParticularModel.Items.Add(HM.AttMod(I).NombreModelo)
            Me.comboGeneralModel.Items.Add(HM.AttMod(I).NombreModelo)
        Next I

        Me.TxtRegActiva.Text = HM.Reg(RegActiva).NombreReg

        ' Negative references are treated as 0; SelectedIndex is then NPA - 1, so 0 leaves the
        ' general list with no selection.
        NPA = Math.Max(HM.Reg(RegActiva).Imo(0), 0)

        Me.lblGeneralModel.Text = CStr(NPA)
        Me.comboGeneralModel.SelectedIndex = NPA - 1

        Me.lblPolActivo.Text = CStr(Me.PolActivo)

        Me.lblNoSpecialRegions.Text = CStr(HM.Reg(Me.RegActiva).Npolate)
        ' With polygons, their names are listed and PolActivo selected; the Combonom handler fired
        ' by this returns because the index already equals PolActivo.
        If HM.Reg(Me.RegActiva).Npolate > 0 Then
            Me.comboParticularModel.Enabled = True
            Me.Combonom.Enabled = True
            Combonom.Items.Clear()
            For I = 1 To HM.Reg(Me.RegActiva).Npolate
                Me.Combonom.Items.Add(HM.Reg(Me.RegActiva).PolAte(I).NombrePol)
            Next I
            Me.Combonom.SelectedIndex = Me.PolActivo - 1

            Me.lblAssignedSpecialModel.Text = CStr(HM.Reg(Me.RegActiva).Imo(Me.PolActivo))
            ' A polygon with model 0 gets index -1, clearing the special-model selection.
            Me.comboParticularModel.SelectedIndex = HM.Reg(Me.RegActiva).Imo(Me.PolActivo) - 1

            If Me.PolActivo > 0 Then ' hay polígonos
                Me.lblNV.Text = CStr(HM.Reg(RegActiva).PolAte(Me.PolActivo).Nver)
                ' The grid gets one row per vertex, and row i shows vertex i + 1 as text in the
                ' Longitude and Latitude columns.
                Me.Grid.RowCount() = HM.Reg(RegActiva).PolAte(Me.PolActivo).Nver
                For Each row As DataGridViewRow In Grid.Rows
                    row.Cells("Longitude").Value = CStr(HM.Reg(RegActiva).PolAte(Me.PolActivo).Vertice(row.Index + 1).x)
                    row.Cells("Latitude").Value = CStr(HM.Reg(RegActiva).PolAte(Me.PolActivo).Vertice(row.Index + 1).y)
                Next row
            End If
        Else
            Me.lblAssignedSpecialModel.Text = "0"
            Me.Combonom.Items.Clear()
            Me.Combonom.Enabled = False
            Me.comboParticularModel.Enabled = False
            Me.lblNV.Text = "0"
            ' No polygons: the grid is emptied and the polygon controls are disabled, so
            ' PantallaAarreglo has nothing to read back.
            Me.Grid.RowCount = 0
            ' No hay regiones especiales

        End If

    End Sub

    ''' <summary>
    ''' Writes the screen back into HM for the current RegActiva and PolActivo; it must run before
    ''' either changes, or the edits are lost or go to the wrong polygon.
    ''' </summary>
    Sub PantallaAarreglo()

        ' The general model is always written, from the number shown in lblGeneralModel.
        HM.Reg(Me.RegActiva).Imo(0) = CShort(Me.lblGeneralModel.Text)

        If HM.Reg(Me.RegActiva).Npolate <= 0 Or Me.PolActivo = 0 Then Exit Sub ' no special regions

        HM.Reg(Me.RegActiva).Imo(Me.PolActivo) = CShort(Me.lblAssignedSpecialModel.Text)

        ' The grid is sized from lblNV, which is why the row insert and delete handlers keep that
        ' label equal to the row count.
        Me.Grid.RowCount() = CInt(Me.lblNV.Text)
        For Each row As DataGridViewRow In Grid.Rows
            ' Each row becomes vertex row.Index + 1, with longitude as x, latitude as y and z set
            ' to 0.
            HM.Reg(Me.RegActiva).PolAte(Me.PolActivo).AddVertice(row.Index + 1, New PointType(CDbl(row.Cells("Longitude").Value()), CDbl(row.Cells("Latitude").Value()), 0))
        Next
    End Sub

    Private Sub DrawSpectrum()
        'Dibuja los espectros para un periodo dado

        Dim errores As New ArrayList
        ' A new graph replaces the previous one on every drawing.
        G_PicAtt = New MiniGRAPH(1, Color.LightCoral, Color.Beige, "0.000", "0.0", "T (sec)", "Intensity")

        Dim Res As String = HM.AttMod(ActiveModel).LeeTablaAtenuacion(HM.Ospec)
        If Res <> "" Then
            errores.Add("Errors reading attenuation table " & HM.AttMod(ActiveModel).NombreModelo & ": " & Res)
            ' A table error skips all drawing, so PicAtt keeps the previous plot and the message
            ' is shown at the end.
            GoTo CuelgaDibuja
        End If

        Dim Ti(HM.NT) As Double
        Dim Mi(HM.NT) As VariableAleatoria
        ' For each spectral ordinate the model gives a random variable of intensity at that period
        ' for the typed magnitude, distance and depth.
        For k = 1 To HM.NT
            Ti(k) = HM.Ospec(k).T
            Mi(k) = HM.AttMod(ActiveModel).Calaca(HM.Ospec(k).T, Magnitud, Distancia, Profundidad)
        Next
        ' The median and the 16th and 84th percentiles are taken from each variable's inverse CDF.
        Dim mediana As Double() = CalculaPercentiles(Mi, 50)
        Dim mip16 As Double() = CalculaPercentiles(Mi, 16)
        Dim mip84 As Double() = CalculaPercentiles(Mi, 84)

        ' The median curve is built with a different style from the two percentile curves, which
        ' share one.
        Dim Cm As New Curva(2, CL_Curva_Media)
        Dim C84 As New Curva(1, CL_Curva_Plus)
        Dim C16 As New Curva(1, CL_Curva_Plus)

        Cm.SetValues(Ti, mediana, 0)
        C16.SetValues(Ti, mip16, 0)
        C84.SetValues(Ti, mip84, 0)

        G_PicAtt.AddCurva(Cm)
        G_PicAtt.AddCurva(C16)
        G_PicAtt.AddCurva(C84)

        ' The note on the plot records the magnitude, distance type, distance and depth used.
        G_PicAtt.SetRemark(String.Format("Spectrum for M={0}, {1}={2} Km, H={3} Km", Magnitud, HM.AttMod(ActiveModel).TipoDis.ToString, Distancia, Profundidad))
        G_PicAtt.DibujaENPictureBox(Me.PicAtt, True, True, False, False)

CuelgaDibuja:
        If errores.Count > 0 Then
            MsgBox(Crisis.GeneralFunctions.Text.ArrayListToString(errores), MsgBoxStyle.Exclamation, "Problems drawing spectra")
        End If

    End Sub
    Private Sub DrawAttenuationCurve()
        ' draw the attenuation curve for a spectral frequency

        Dim errores As New ArrayList
        G_PicAtt = New MiniGRAPH(1, Color.LightCoral, Color.Beige, "0.0", "0", "undefined", "Intensity")

        G_PicAtt.SetRemark("Intensity in " & HM.Ospec(NumPeriod).Unidades & " for T=" & HM.Ospec(NumPeriod).T.ToString & " seg")
        Dim Res As String = HM.AttMod(ActiveModel).LeeTablaAtenuacion(HM.Ospec)
        If Res <> "" Then
            errores.Add("Errors in attenuation table " & HM.AttMod(ActiveModel).NombreModelo & ": " & Res)
            GoTo CuelgaDibuja
        End If

        ' Distances follow the model's own log grid: ln R = Rinf + (k - 1)·DRad. Example: Rinf =
        ' 0, DRad = ln 10 and NRaD = 3 give R = 1, 10 and 100 km.
        Dim R(HM.AttMod(ActiveModel).NRaD) As Double
        Dim Mi(HM.AttMod(ActiveModel).NRaD) As VariableAleatoria
        For k = 1 To HM.AttMod(ActiveModel).NRaD
            R(k) = HM.AttMod(ActiveModel).Rinf + (k - 1) * HM.AttMod(ActiveModel).DRad
            R(k) = Math.Exp(R(k))
            ' All points use the period of the spectral ordinate chosen in numIt.
            Mi(k) = HM.AttMod(ActiveModel).Calaca(HM.Ospec(NumPeriod).T, Magnitud, R(k), Profundidad)
        Next
        Dim mediana As Double() = CalculaPercentiles(Mi, 50)
        Dim mip16 As Double() = CalculaPercentiles(Mi, 16)
        Dim mip84 As Double() = CalculaPercentiles(Mi, 84)

        Dim Cm As New Curva(2, CL_Curva_Media)
        Dim C84 As New Curva(1, CL_Curva_Plus)
        Dim C16 As New Curva(1, CL_Curva_Plus)

        Cm.SetValues(R, mediana, 0)
        C16.SetValues(R, mip16, 0)
        C84.SetValues(R, mip84, 0)

        G_PicAtt.AddCurva(Cm)
        G_PicAtt.AddCurva(C16)
        G_PicAtt.AddCurva(C84)

        ' The x-axis title names the model's distance type in km.
        G_PicAtt.setTitutloX(HM.AttMod(ActiveModel).TipoDis.ToString & " (Km)")

        G_PicAtt.DibujaENPictureBox(Me.PicAtt, True, True, True, True)

CuelgaDibuja:
        If errores.Count > 0 Then
            MsgBox(Crisis.GeneralFunctions.Text.ArrayListToString(errores), MsgBoxStyle.Exclamation, "Drawing attenuation curves")
        End If

    End Sub

    Private Sub CopiarCurva(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        ' Coprear la curva actual en el clipboard
        Dim cadena As String = ""
        Dim x, y As String

        If G_PicAtt Is Nothing Then
            Exit Sub
        End If
        If G_PicAtt.NumCurvas <= 0 Then Exit Sub

        ' Writes the curves one after another, one "x  y" line per point in scientific format,
        ' with a blank line after each curve.
        For I = 1 To G_PicAtt.NumCurvas
            For J As Integer = 1 To G_PicAtt.Curve(I).NumPuntos
                x = Format(G_PicAtt.Curve(I).X(J), "scientific")
                y = Format(G_PicAtt.Curve(I).Y(J), "scientific")
                cadena = cadena & x & "  " & y & vbCrLf
            Next
            cadena = cadena & vbCrLf
        Next

        ' A clipboard failure only shows a message; the text is discarded either way.
        Try
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(cadena)
        Catch ex As Exception ' Couldn't copy to clipboard for some reason
            MsgBox("Copy to clipboard failed. Please, try again", MsgBoxStyle.Critical, "Copying to clipboard")
        Finally
            cadena = ""
        End Try

    End Sub

    Function CalculaPercentiles(ByVal A() As VariableAleatoria, ByVal Per As Double) As Double()
        ' Arrays here are 1-based: index 0 of A is not read, and index 0 of the result stays 0.
        ' Example: Per = 84 gives prob = 0.84 for each InverseCDF call.
        Dim NT = UBound(A)
        Dim prob As Double = Per / 100
        Dim val(NT) As Double
        For j = 1 To NT
            val(j) = A(j).InverseCDF(prob)
        Next
        Return val
    End Function
    Public ReadOnly Property ActiveModel() As Integer

        Get
            ' Number of the model chosen in numMod; 0 when there are no models.
            Return CInt(numMod.Value)
        End Get
    End Property
    Public ReadOnly Property Distancia() As Double

        Get
            ' Distance, depth and magnitude are read from their text boxes on every access with
            ' CDbl, which uses the current culture's number format.
            Return CDbl(txtDistancia.Text)
        End Get
    End Property
    Public ReadOnly Property Profundidad() As Double

        Get
            Return CDbl(txtDepth.Text)
        End Get
    End Property
    Public ReadOnly Property NumPeriod() As Integer

        Get
            Return CInt(numIt.Value)
        End Get
    End Property
    Public ReadOnly Property Magnitud() As Double

        Get
            Return CDbl(txtMag.Text)
        End Get
    End Property


    Private Sub Picfuente_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If G_PicFuente Is Nothing Then Exit Sub
        ' Pixel position is turned into map coordinates and rounded to 5 decimals for the tooltip.
        Dim x As Double = System.Math.Round(G_PicFuente.PixToLogX(e.X), 5)
        Dim y As Double = System.Math.Round(G_PicFuente.PixToLogY(e.Y), 5)
        ToolTip1.SetToolTip(PicFuente, "X= " & x & ", Y= " & y)
        ' The city drawn within 5 pixels of the pointer, if cities are shown.
        lblciudad.Text = ""
        If Checkcity.Checked And Checkcity.Enabled Then lblciudad.Text = G_PicFuente.CiudadEnPixel(HM.COORDCIUD, e.X, e.Y)
    End Sub

    ''' <summary>
    ''' Plan view in PicFuente of the active source (Active) or of all sources (All), each with its
    ''' special attenuation regions (the active region thicker), over the map, cities and grid as
    ''' ticked. Load calls it before a source is active (RegActiva = 0): it then only clears.
    ''' </summary>
    Private Sub DibujarMapa(ByVal sender As Object, ByVal e As EventArgs)
        Dim xmin, xmax, ymin, ymax As Double
        Dim nri, nrf As Short
        ' The graph is created once and cleared on every redraw.
        If G_PicFuente Is Nothing Then G_PicFuente = New Crisis.Graph.Graficas.GRAPH_MOS(PicFuente)
        G_PicFuente.Limpia()
        ' Only a source index inside 1..Nreg is drawn; otherwise just the frame appears.
        If RegActiva >= 1 And RegActiva <= HM.Nreg Then
            ' The region being typed in the grid is drawn as it stands.
            If cargaforma = 1 Then PantallaAarreglo()
            ' Load marks every source selected, so Escala takes the whole range nri..nrf.
            If optAll.Checked Then nri = 1 : nrf = HM.Nreg Else nri = RegActiva : nrf = RegActiva
            ' Escala takes 1/0 flags for whether the grid and the cities are included in the range
            ' it fits.
            Dim indgrid As Short = IIf(Checkgrid.Checked, 1, 0)
            Dim indciud As Short = IIf(Checkcity.Checked And Checkcity.Enabled, 1, 0)
            ' Escala fills the window limits and returns nonzero when they can be used; otherwise
            ' nothing but the frame is drawn.
            If Escala(PicFuente, nri, nrf, indgrid, indciud, xmin, xmax, ymin, ymax, 1, 1) <> 0 Then
                G_PicFuente.Ventana(xmin, xmax, ymin, ymax)
                If Checkmap.Checked And Checkmap.Enabled Then G_PicFuente.DibujaMapa(HM.MAPA, Color.DarkGray)
                If Checkgrid.Checked Then G_PicFuente.DibujaMalla(HM.MALLA, Color.SeaGreen)
                If indciud = 1 Then G_PicFuente.DibujaCiudades(HM.COORDCIUD, Color.Purple, True)
                For i As Integer = nri To nrf
                    ' The active source is drawn in red with weight 2 and the others in blue with
                    ' weight 1; the active polygon of the active source is orange and thicker, all
                    ' others green.
                    G_PicFuente.DibujaFuente(HM.Reg(i), IIf(i = RegActiva, Color.Red, Color.Blue), IIf(i = RegActiva, 2, 1))
                    For k As Integer = 1 To HM.Reg(i).Npolate
                        If i = RegActiva And k = PolActivo Then
                            G_PicFuente.DibujaPoligono(HM.Reg(i).PolAte(k), Color.DarkOrange, 3, True)
                        Else
                            G_PicFuente.DibujaPoligono(HM.Reg(i).PolAte(k), Color.Green, 1, True)
                        End If
                    Next k
                Next i
            End If
        End If
        ' The frame and the display run on every call, so the picture is always replaced, even
        ' when nothing was drawn.
        G_PicFuente.Marco(Color.Black)
        G_PicFuente.Muestra(PicFuente)
    End Sub

End Class
