Imports Crisis.GeneralClasses
Imports Crisis.GeneralClasses.Clases
Imports Crisis.GeneralFunctions.Enumerations
Imports Crisis.Geometry

''' <summary>
''' Computation sites of HM.MALLA: a regular grid (first longitude and latitude, increments and
''' number of lines) or a file listing the sites, plus the polygons that limit the grid (sites
''' outside all of them are skipped). The polygons are edited in a working copy; OK writes
''' everything to HM.MALLA, Cancel leaves it as it was.
''' </summary>
Friend Class points
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Neither option sits in a container, so the two form one radio group. A single handler reacts
    ''' to both.
    ''' </summary>
    Friend WithEvents optMalla As New RadioButton
    Friend WithEvents optLista As New RadioButton
    Friend txtLoi As New TextBox
    Friend txtLai As New TextBox
    Friend txtDlo As New TextBox
    Friend txtDla As New TextBox
    Friend txtNlo As New TextBox
    Friend txtNla As New TextBox
    Friend txtArchivo As New TextBox
    Friend WithEvents cmdArchivo As New Button
    Friend WithEvents comboPol As New ComboBox
    Friend WithEvents cmdAddPol As New Button
    Friend WithEvents cmdDelPol As New Button
    Friend GridPol As New DataGridView
    Friend WithEvents cmdOK As New Button
    Friend WithEvents cmdCancel As New Button
    Friend CMDialog1Open As New OpenFileDialog
    Friend hlp As New HelpProvider

    ' Working copy of the grid polygons: one list of (longitude, latitude) per polygon.
    Friend Pols As New List(Of List(Of Double()))
    ''' <summary>
    ''' Index in Pols of the polygon currently shown in GridPol, or -1 when none. GuardaPoligono
    ''' writes the table back only to this index, so it must always name the polygon whose rows are
    ''' in the table.
    ''' </summary>
    Private PolActivo As Integer = -1

    Public Sub New()
        MyBase.New()
        Dim lbl As Label
        optMalla.Text = "Regular grid"
        optMalla.AutoSize = True
        optMalla.Location = New System.Drawing.Point(12, 12)
        optLista.Text = "List of sites"
        optLista.AutoSize = True
        optLista.Location = New System.Drawing.Point(12, 210)
        Me.Controls.AddRange(New Control() {optMalla, optLista})
        ' x = 12 lines the boxes up under optMalla. Each label is indented 18 pixels and each box
        ' placed 190 pixels to the right.
        PonCampo("First longitude", txtLoi, 12, 40)
        PonCampo("First latitude", txtLai, 12, 68)
        PonCampo("Longitude increment", txtDlo, 12, 96)
        PonCampo("Latitude increment", txtDla, 12, 124)
        PonCampo("Number of lines, longitude", txtNlo, 12, 152)
        PonCampo("Number of lines, latitude", txtNla, 12, 180)
        txtArchivo.Location = New System.Drawing.Point(30, 238)
        txtArchivo.Width = 200
        cmdArchivo.Text = "Browse..."
        cmdArchivo.Location = New System.Drawing.Point(235, 236)
        Me.Controls.AddRange(New Control() {txtArchivo, cmdArchivo})

        lbl = New Label
        lbl.AutoSize = True
        lbl.Location = New System.Drawing.Point(340, 12)
        lbl.Text = "Polygons limiting the grid"
        comboPol.DropDownStyle = ComboBoxStyle.DropDownList
        comboPol.Location = New System.Drawing.Point(340, 36)
        comboPol.Width = 110
        cmdAddPol.Text = "Add"
        cmdAddPol.Location = New System.Drawing.Point(455, 35)
        cmdAddPol.Width = 50
        cmdDelPol.Text = "Delete"
        cmdDelPol.Location = New System.Drawing.Point(510, 35)
        cmdDelPol.Width = 55
        GridPol.Location = New System.Drawing.Point(340, 66)
        GridPol.Size = New System.Drawing.Size(225, 200)
        GridPol.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        GridPol.Columns.Add("Long", "Longitude")
        GridPol.Columns.Add("Lat", "Latitude")
        Me.Controls.AddRange(New Control() {lbl, comboPol, cmdAddPol, cmdDelPol, GridPol})

        cmdOK.Text = "OK"
        cmdOK.Location = New System.Drawing.Point(190, 285)
        cmdCancel.Text = "Cancel"
        cmdCancel.Location = New System.Drawing.Point(300, 285)
        Me.Controls.AddRange(New Control() {cmdOK, cmdCancel})
        Me.ClientSize = New System.Drawing.Size(580, 322)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.CancelButton = cmdCancel
        CMDialog1Open.Filter = "All files(*.*)|*.*"
        CMDialog1Open.CheckFileExists = True
    End Sub

    Private Sub PonCampo(ByVal texto As String, ByVal txt As TextBox, ByVal x As Integer, ByVal y As Integer)
        Dim lbl As New Label
        lbl.AutoSize = True
        lbl.Location = New System.Drawing.Point(x + 18, y + 3)
        lbl.Text = texto
        txt.Location = New System.Drawing.Point(x + 190, y)
        txt.Width = 90
        Me.Controls.Add(lbl)
        Me.Controls.Add(txt)
    End Sub

    ''' <summary>
    ''' The grid boxes and the file name are filled whichever mode is active, so switching the
    ''' option shows the model's stored values.
    ''' </summary>
    Private Sub points_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i, j As Integer
        Dim P As List(Of Double())
        Me.Text = "Computation sites - " & NOMBRE_VER
        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, IDH_grid_or_list_of_sites.ToString)
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)

        With HM.MALLA
            txtLoi.Text = .Loi
            txtLai.Text = .Lai
            txtDlo.Text = .Dlo
            txtDla.Text = .Dla
            txtNlo.Text = .Nlo
            txtNla.Text = .Nla
            txtArchivo.Text = .Site_List.Archivo
            ' Setting Checked fires CheckedChanged, which enables the boxes of the chosen mode.
            ' Any TipoSites other than Malla is shown as a list of sites.
            If .TipoSites = TipoSitios.Malla Then optMalla.Checked = True Else optLista.Checked = True
            ' The 1-based polygons and vertices of HM.MALLA are copied into 0-based lists. Edits
            ' therefore reach HM only through PantallaAarreglo.
            Pols.Clear()
            For i = 1 To .NPolGrid
                P = New List(Of Double())
                For j = 1 To .PolGrid(i).Nver
                    P.Add(New Double() {.PolGrid(i).Vertice(j).x, .PolGrid(i).Vertice(j).y})
                Next
                Pols.Add(P)
            Next
        End With
        PolActivo = -1
        LlenaCombo(0)
    End Sub

    Private Sub LlenaCombo(ByVal activo As Integer)
        Dim i As Integer
        ' Set to -1 before the grid is cleared and the selection changes. The SelectedIndexChanged
        ' handler calls GuardaPoligono first, which would otherwise overwrite a polygon with the
        ' empty table.
        PolActivo = -1
        comboPol.Items.Clear()
        For i = 1 To Pols.Count
            comboPol.Items.Add("Polygon " & i)
        Next
        GridPol.Rows.Clear()
        GridPol.Enabled = Pols.Count > 0
        cmdDelPol.Enabled = Pols.Count > 0
        ' Items.Clear left no selection, so setting SelectedIndex fires
        ' comboPol_SelectedIndexChanged, which loads the polygon's vertices and sets PolActivo.
        ' With no polygons, the table and Delete stay disabled.
        If Pols.Count > 0 Then comboPol.SelectedIndex = activo
    End Sub

    ''' <summary>
    ''' Keeps the rows of the active polygon's table in the working copy; rows that are not two
    ''' numbers are dropped.
    ''' </summary>
    Private Sub GuardaPoligono()
        Dim fila As DataGridViewRow
        ' The guard also covers -1 while LlenaCombo rebuilds the combo.
        If PolActivo < 0 Or PolActivo >= Pols.Count Then Exit Sub
        GridPol.EndEdit()
        ' The vertex list is rebuilt from the table, so table order becomes vertex order. For
        ' example, rows (-99, 19), (blank, 20) and (-98, 19.5) leave two vertices. IsNewRow skips
        ' the blank entry row at the bottom.
        Pols(PolActivo).Clear()
        For Each fila In GridPol.Rows
            If Not fila.IsNewRow AndAlso IsNumeric(fila.Cells(0).Value) AndAlso IsNumeric(fila.Cells(1).Value) Then
                Pols(PolActivo).Add(New Double() {CDbl(fila.Cells(0).Value), CDbl(fila.Cells(1).Value)})
            End If
        Next
    End Sub

    Private Sub comboPol_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comboPol.SelectedIndexChanged
        Dim v As Double()
        ' This must run before PolActivo changes, while the table still holds the previous
        ' polygon's rows.
        GuardaPoligono()
        PolActivo = comboPol.SelectedIndex
        GridPol.Rows.Clear()
        If PolActivo < 0 Then Exit Sub
        For Each v In Pols(PolActivo)
            GridPol.Rows.Add(v(0), v(1))
        Next
    End Sub

    Private Sub cmdAddPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddPol.Click
        ' The current edits are saved first because LlenaCombo clears the table. The new empty
        ' polygon becomes the selected one.
        GuardaPoligono()
        Pols.Add(New List(Of Double()))
        LlenaCombo(Pols.Count - 1)
    End Sub

    Private Sub cmdDelPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelPol.Click
        If PolActivo < 0 Then Exit Sub
        ' The deleted polygon's rows are not saved, since they are discarded. The previous polygon
        ' is selected next. For example, deleting index 2 selects index 1, and deleting index 0
        ' selects the new first polygon, if one remains.
        Pols.RemoveAt(PolActivo)
        LlenaCombo(System.Math.Max(0, PolActivo - 1))
    End Sub

    ''' <summary>
    ''' This runs for both the button being unchecked and the one being checked, and it reads the
    ''' current state each time. Only the active mode's fields can be edited.
    ''' </summary>
    Private Sub optMalla_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMalla.CheckedChanged, optLista.CheckedChanged
        Dim t As TextBox
        For Each t In New TextBox() {txtLoi, txtLai, txtDlo, txtDla, txtNlo, txtNla}
            t.Enabled = optMalla.Checked
        Next
        txtArchivo.Enabled = optLista.Checked
        cmdArchivo.Enabled = optLista.Checked
    End Sub

    Private Sub cmdArchivo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdArchivo.Click
        CMDialog1Open.Title = "File of sites"
        CMDialog1Open.FileName = txtArchivo.Text
        ' This only picks the name. The file is read in PantallaAarreglo.
        If CMDialog1Open.ShowDialog() = DialogResult.OK Then txtArchivo.Text = CMDialog1Open.FileName
    End Sub

    ''' <summary>
    ''' Writes the screen to HM.MALLA when the grid has numeric limits, positive increments and at
    ''' least one line each way (or the site file can be read), and each polygon has at least three
    ''' vertices; otherwise returns what is wrong and leaves HM unchanged.
    ''' </summary>
    Friend Function PantallaAarreglo() As String
        Dim i, j As Integer
        Dim t As TextBox
        Dim L As Lista = Nothing
        Dim P As Poligono

        ' Saving first makes the polygon in the table count in the vertex check below.
        GuardaPoligono()
        If optMalla.Checked Then
            For Each t In New TextBox() {txtLoi, txtLai, txtDlo, txtDla, txtNlo, txtNla}
                If Not IsNumeric(t.Text) Then Return "Not a number: " & t.Text
            Next
            If CDbl(txtDlo.Text) <= 0 Or CDbl(txtDla.Text) <= 0 Then Return "The increments must be greater than zero"
            ' A number of lines must equal its whole part, so "2.5" and "0" are rejected, and CInt
            ' later gets a whole number.
            If CDbl(txtNlo.Text) < 1 Or CDbl(txtNla.Text) < 1 Or CDbl(txtNlo.Text) <> Int(CDbl(txtNlo.Text)) Or CDbl(txtNla.Text) <> Int(CDbl(txtNla.Text)) Then Return "The numbers of lines must be whole numbers, at least 1"
        Else
            L = New Lista
            ' The same Lista that passed the read is stored in Site_List on success. A failed read
            ' leaves Site_List as it was.
            If Not L.LeeArchSitios(txtArchivo.Text) Then Return "Cannot read the file of sites " & txtArchivo.Text
        End If
        ' Polygons are checked in both modes. Having no polygons at all is allowed.
        For i = 0 To Pols.Count - 1
            If Pols(i).Count < 3 Then Return "Polygon " & (i + 1) & " has fewer than 3 vertices"
        Next

        ' In list mode the grid fields of HM.MALLA keep their old values. In grid mode Site_List
        ' is kept as it was.
        With HM.MALLA
            If optMalla.Checked Then
                .TipoSites = TipoSitios.Malla
                .Loi = CDbl(txtLoi.Text)
                .Lai = CDbl(txtLai.Text)
                .Dlo = CDbl(txtDlo.Text)
                .Dla = CDbl(txtDla.Text)
                .Nlo = CInt(txtNlo.Text)
                .Nla = CInt(txtNla.Text)
            Else
                .TipoSites = TipoSitios.UNAPORCELULA
                .Site_List = L
            End If
            .NPolGrid = Pols.Count
            ' The array is sized 0..Count and index 0 stays unused, since polygons are 1-based
            ' here as in Load. Each vertex gets 0 as its third coordinate.
            ReDim .PolGrid(Pols.Count)
            For i = 1 To Pols.Count
                P = New Poligono(Pols(i - 1).Count)
                For j = 1 To Pols(i - 1).Count
                    P.AddVertice(j, New PointType(Pols(i - 1)(j - 1)(0), Pols(i - 1)(j - 1)(1), 0))
                Next
                .PolGrid(i) = P
            Next
        End With
        Return ""
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' On an error the form stays open with the user's entries and working polygons, and
        ' HM.MALLA is untouched.
        Dim msg As String = PantallaAarreglo()
        If msg <> "" Then
            MsgBox(msg, MsgBoxStyle.Exclamation, "Computation sites")
            Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Closing discards Pols and the boxes. Load rebuilds them from HM.MALLA the next time the
        ' form is shown.
        Me.Close()
    End Sub
End Class
