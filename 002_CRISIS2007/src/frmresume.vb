Imports Crisis.GeneralClasses
Imports Crisis.GeneralFunctions.Enumerations

''' <summary>
''' Read-only summary of the sources: one row per source with its geometry type, whether it is
''' alive, its seismicity model and parameters, and its general and special attenuation models.
''' </summary>
Friend Class frmresume
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled at the end of Load with the counts taken while building the rows.
    ''' </summary>
    Friend lblTotales As New Label
    Friend Grid As New DataGridView
    Friend WithEvents cmdExit As New Button
    Friend hlp As New HelpProvider

    Public Sub New()
        MyBase.New()
        ' Sized before the anchored controls are added, so the anchors keep these margins.
        Me.ClientSize = New System.Drawing.Size(884, 455)
        lblTotales.AutoSize = True
        lblTotales.Location = New System.Drawing.Point(12, 10)
        Grid.Location = New System.Drawing.Point(12, 32)
        Grid.Size = New System.Drawing.Size(860, 380)
        Grid.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Grid.ReadOnly = True
        Grid.AllowUserToAddRows = False
        Grid.AllowUserToDeleteRows = False
        Grid.RowHeadersVisible = False
        ' Each column is sized to its widest cell, so long parameter strings widen the grid and
        ' bring up a horizontal scroll bar.
        Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Grid.Columns.Add("No", "No.")
        Grid.Columns.Add("Nombre", "Source")
        Grid.Columns.Add("Tipo", "Type")
        Grid.Columns.Add("Activa", "Alive")
        Grid.Columns.Add("Modelo", "Seismicity model")
        Grid.Columns.Add("Parametros", "Seismicity parameters")
        Grid.Columns.Add("Atenuacion", "Attenuation model")
        Grid.Columns.Add("Especiales", "Special regions (model)")
        cmdExit.Text = "Exit"
        ' With only a bottom anchor, the button keeps its distance from the bottom edge and stays
        ' horizontally centred when the form is resized.
        cmdExit.Anchor = AnchorStyles.Bottom
        cmdExit.Location = New System.Drawing.Point(405, 420)
        Me.Controls.AddRange(New Control() {lblTotales, Grid, cmdExit})
        Me.StartPosition = FormStartPosition.CenterParent
        Me.CancelButton = cmdExit
    End Sub

    Private Sub frmresume_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' np and nc start at 0 and count sources by seismicity model. Every source falls into
        ' exactly one branch, so np + nc equals HM.Nreg.
        Dim i, k, np, nc As Integer
        Dim par, esp As String
        Me.Text = "Summary of data - " & NOMBRE_VER
        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, IDH_summary_of_the_sources.ToString)
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)

        Grid.Rows.Clear()
        For i = 1 To HM.Nreg
            With HM.Reg(i)
                ' Any model other than Poisson is counted and shown as characteristic.
                If .Model = TipoProceso.Poisson Then
                    np += 1
                    par = "Lambda0=" & .DatPoiss.Lambda0 & "  Beta=" & .DatPoiss.EBeta & "  CV(Beta)=" & .DatPoiss.cBeta & _
                          "  M0=" & .DatPoiss.M0 & "  E(Mu)=" & .DatPoiss.Emu & "  s(Mu)=" & .DatPoiss.sMu & _
                          "  M1=" & .DatPoiss.M1 & "  M2=" & .DatPoiss.M2
                Else
                    nc += 1
                    par = "EMt=" & .DatCarac.EMt & "  T0=" & .DatCarac.T0 & "  D=" & .DatCarac.D & "  F=" & .DatCarac.F & _
                          "  s(Mt)=" & .DatCarac.sMt & "  M0=" & .DatCarac.M0 & "  Mu=" & .DatCarac.Mu
                End If
                esp = ""
                ' Special regions are numbered 1..Npolate, and Imo(k) is the model of region k,
                ' while Imo(0) is the general model. For example, region Norte with model 2 and
                ' region Sur with model 0 give "Norte (2 …), Sur (None)".
                For k = 1 To .Npolate
                    esp = esp & IIf(k > 1, ", ", "") & .PolAte(k).NombrePol & " (" & NombreModelo(.Imo(k)) & ")"
                Next
                ' The values are added in the order the columns were created in New.
                Grid.Rows.Add(i, .NombreReg, NombreTipo(.TipoFuente), IIf(.Activa, "Yes", "No"), _
                              IIf(.Model = TipoProceso.Poisson, "Poisson", "Characteristic"), par, NombreModelo(.Imo(0)), esp)
            End With
        Next
        lblTotales.Text = HM.Nreg & " sources: " & np & " Poisson, " & nc & " characteristic.  " & HM.Nmod & " attenuation models."
    End Sub

    ''' <summary>
    ''' Area, Line and Point get fixed labels. Any other value falls back to its enum name, or to
    ''' its number if it has no name.
    ''' </summary>
    Private Function NombreTipo(ByVal t As TipoSource) As String
        Select Case t
            Case TipoSource.Area : Return "Area"
            Case TipoSource.Line : Return "Line"
            Case TipoSource.Point : Return "Point"
        End Select
        Return t.ToString
    End Function

    Private Function NombreModelo(ByVal m As Integer) As String
        ' An index outside 1..Nmod, such as 0, gives "None" instead of indexing AttMod. For
        ' example, m = 3 with Nmod = 2 gives "None".
        If m < 1 Or m > HM.Nmod Then Return "None"
        Return m & " " & HM.AttMod(m).NombreModelo
    End Function

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
End Class
