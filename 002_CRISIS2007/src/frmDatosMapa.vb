Imports Crisis.GeneralClasses
Imports Crisis.GeneralClasses.Clases

''' <summary>
''' Map and cities files of the model. Browse reads the chosen file into a new Mapita or Lista,
''' which replaces HM.MAPA or HM.COORDCIUD only when the read succeeds; Clear puts an empty one in
''' its place (saved as "Empty").
''' </summary>
Friend Class frmDatosMapa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read-only: only Muestra fills these boxes, with the file name held by HM.MAPA or
    ''' HM.COORDCIUD, or "Empty" when that object reports IsEmpty.
    ''' </summary>
    Friend txtMapa As New TextBox
    Friend txtCiudades As New TextBox
    Friend WithEvents cmdMapa As New Button
    Friend WithEvents cmdBorraMapa As New Button
    Friend WithEvents cmdCiudades As New Button
    Friend WithEvents cmdBorraCiudades As New Button
    Friend WithEvents cmdExit As New Button
    ''' <summary>
    ''' Both Browse buttons share this dialog, and each handler sets Title and the starting FileName
    ''' before showing it. Because CheckFileExists is set in New, the dialog accepts only files that
    ''' exist.
    ''' </summary>
    Friend CMDialog1Open As New OpenFileDialog
    Friend hlp As New HelpProvider

    Public Sub New()
        MyBase.New()
        ' The rows are 58 pixels apart. In each row the label sits at y, and the box and its two
        ' buttons sit about 20 pixels lower.
        PonFila("Map file", txtMapa, cmdMapa, cmdBorraMapa, 12)
        PonFila("Cities file", txtCiudades, cmdCiudades, cmdBorraCiudades, 70)
        cmdExit.Text = "Exit"
        cmdExit.Location = New System.Drawing.Point(200, 130)
        Me.Controls.Add(cmdExit)
        Me.ClientSize = New System.Drawing.Size(480, 168)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.CancelButton = cmdExit
        CMDialog1Open.Filter = "*.asc|*.asc|All files(*.*)|*.*"
        CMDialog1Open.CheckFileExists = True
    End Sub

    ''' <summary>
    ''' Lays out one row but does not wire any events. The buttons passed in are WithEvents fields,
    ''' so their Click handlers below already apply.
    ''' </summary>
    Private Sub PonFila(ByVal texto As String, ByVal txt As TextBox, ByVal cmdLee As Button, ByVal cmdBorra As Button, ByVal y As Integer)
        Dim lbl As New Label
        lbl.AutoSize = True
        lbl.Location = New System.Drawing.Point(12, y)
        lbl.Text = texto
        txt.ReadOnly = True
        txt.Location = New System.Drawing.Point(12, y + 20)
        txt.Width = 290
        cmdLee.Text = "Browse..."
        cmdLee.Location = New System.Drawing.Point(310, y + 18)
        cmdBorra.Text = "Clear"
        cmdBorra.Location = New System.Drawing.Point(390, y + 18)
        Me.Controls.AddRange(New Control() {lbl, txt, cmdLee, cmdBorra})
    End Sub

    Private Sub frmDatosMapa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = "Map and cities files - " & NOMBRE_VER
        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, IDH_map_and_cities_file_selection.ToString)
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)
        Muestra()
    End Sub

    Private Sub Muestra()
        ' IIf evaluates both arguments, so Archivo is read even when the object is empty.
        txtMapa.Text = IIf(HM.MAPA.IsEmpty, "Empty", HM.MAPA.Archivo)
        txtCiudades.Text = IIf(HM.COORDCIUD.IsEmpty, "Empty", HM.COORDCIUD.Archivo)
    End Sub

    ''' <summary>
    ''' Reads the map file into HM.MAPA; False, with HM unchanged, when it cannot be read.
    ''' </summary>
    Friend Function LeeMapa(ByVal archivo As String) As Boolean
        ' The file goes into a fresh Mapita rather than into HM.MAPA itself, so a failed read
        ' cannot damage the map the model already holds.
        Dim M As New Mapita
        If Not M.LeeMapa(archivo) Then Return False
        HM.MAPA = M
        Muestra()
        Return True
    End Function

    ''' <summary>
    ''' Reads the cities file into HM.COORDCIUD; False, with HM unchanged, when it cannot be read.
    ''' </summary>
    Friend Function LeeCiudades(ByVal archivo As String) As Boolean
        ' The pattern matches LeeMapa: the file is read into a new Lista, and it is swapped into
        ' HM only after LeeArchSitios returns True.
        Dim L As New Lista
        If Not L.LeeArchSitios(archivo) Then Return False
        HM.COORDCIUD = L
        Muestra()
        Return True
    End Function

    Private Sub cmdMapa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMapa.Click
        CMDialog1Open.Title = "Map file"
        ' The dialog opens at the file the model currently uses.
        CMDialog1Open.FileName = HM.MAPA.Archivo
        If CMDialog1Open.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' A cancelled dialog has already returned above, so the message shows only for a read
        ' failure. In that case HM.MAPA keeps its previous value.
        If Not LeeMapa(CMDialog1Open.FileName) Then MsgBox("Cannot read map file " & CMDialog1Open.FileName, MsgBoxStyle.Critical, NOMBRE_VER)
    End Sub

    Private Sub cmdCiudades_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCiudades.Click
        CMDialog1Open.Title = "Cities file"
        CMDialog1Open.FileName = HM.COORDCIUD.Archivo
        If CMDialog1Open.ShowDialog() <> DialogResult.OK Then Exit Sub
        If Not LeeCiudades(CMDialog1Open.FileName) Then MsgBox("Cannot read cities file " & CMDialog1Open.FileName, MsgBoxStyle.Critical, NOMBRE_VER)
    End Sub

    Private Sub cmdBorraMapa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBorraMapa.Click
        ' Clear takes effect at once. Exit has no cancel step, so this cannot be undone from this
        ' form.
        HM.MAPA = New Mapita
        Muestra()
    End Sub

    Private Sub cmdBorraCiudades_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBorraCiudades.Click
        HM.COORDCIUD = New Lista
        Muestra()
    End Sub

    ''' <summary>
    ''' Every change reaches HM as soon as Browse or Clear succeeds, so closing has nothing left to
    ''' write.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
End Class
