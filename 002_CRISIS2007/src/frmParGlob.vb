Imports Crisis.GeneralClasses
Imports Crisis.GeneralFunctions.Enumerations

''' <summary>
''' Global parameters of the run: title, maximum integration distance, minimum distance/size
''' ratio and minimum triangle size of the spatial integration, the five fixed return periods of
''' the .map file and the distance type of the disaggregation. OK writes them to HM; Cancel leaves
''' HM as it was.
''' </summary>
Friend Class frmParGlob
    Inherits System.Windows.Forms.Form

    Friend txtTitulo As New TextBox
    Friend txtRMAX As New TextBox
    Friend txtFactMin As New TextBox
    Friend txtDistMin As New TextBox
    ''' <summary>
    ''' Only indices 1 to 5 are created, in New, matching HM.TR(1..5).
    ''' </summary>
    Friend txtTR(5) As TextBox
    Friend WithEvents comboDistDes As New ComboBox
    Friend WithEvents cmdOK As New Button
    Friend WithEvents cmdCancel As New Button
    Friend hlp As New HelpProvider

    Public Sub New()
        MyBase.New()
        Dim i As Integer
        ' The layout steps 28 pixels per row and 36 after the combo. Worked through: 12 plus 4
        ' fields at 28 each gives 124, plus 5 return periods gives 264 for the combo, then 300 for
        ' the buttons, so the client height is 340.
        Dim y As Integer = 12
        PonCampo("Run title", txtTitulo, y, 300) : y += 28
        PonCampo("Maximum integration distance (km)", txtRMAX, y, 80) : y += 28
        PonCampo("Minimum distance/triangle size ratio", txtFactMin, y, 80) : y += 28
        PonCampo("Minimum triangle size (km)", txtDistMin, y, 80) : y += 28
        For i = 1 To 5
            txtTR(i) = New TextBox
            PonCampo("Fixed return period " & i & " (years)", txtTR(i), y, 80) : y += 28
        Next
        comboDistDes.DropDownStyle = ComboBoxStyle.DropDownList
        ' The item index equals the TipoDistancia value: items 0..NMAXDIST are added in order.
        ' That lets SelectedIndex be stored in HM.DIST_DES and set back from it on Load. A value
        ' with no enum name is listed as its number.
        For i = 0 To HazardModel.NMAXDIST
            comboDistDes.Items.Add(CType(i, TipoDistancia).ToString)
        Next
        PonCampo("Distance type for disaggregation", comboDistDes, y, 150) : y += 36
        cmdOK.Text = "OK"
        cmdOK.Location = New System.Drawing.Point(140, y)
        cmdCancel.Text = "Cancel"
        cmdCancel.Location = New System.Drawing.Point(240, y)
        Me.Controls.AddRange(New Control() {cmdOK, cmdCancel})
        Me.ClientSize = New System.Drawing.Size(555, y + 40)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.AcceptButton = cmdOK
        Me.CancelButton = cmdCancel
    End Sub

    ''' <summary>
    ''' The label is shifted 3 pixels down so its text lines up with the control's text. Every
    ''' control starts at x = 240 with the width it is given.
    ''' </summary>
    Private Sub PonCampo(ByVal texto As String, ByVal c As Control, ByVal y As Integer, ByVal ancho As Integer)
        Dim lbl As New Label
        lbl.AutoSize = True
        lbl.Location = New System.Drawing.Point(12, y + 3)
        lbl.Text = texto
        c.Location = New System.Drawing.Point(240, y)
        c.Width = ancho
        Me.Controls.Add(lbl)
        Me.Controls.Add(c)
    End Sub

    Private Sub frmParGlob_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer
        Me.Text = "Global parameters - " & NOMBRE_VER
        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, IDH_global_parameters.ToString)
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)

        txtTitulo.Text = HM.TitGen
        ' The values are shown through implicit string conversion and read back with IsNumeric and
        ' CDbl. Both conversions use the current culture.
        txtRMAX.Text = HM.RMAX
        txtFactMin.Text = HM.FACT_MIN
        txtDistMin.Text = HM.DIST_MIN
        For i = 1 To 5
            txtTR(i).Text = HM.TR(i)
        Next
        ' If HM.DIST_DES is outside 0..NMAXDIST, setting SelectedIndex throws.
        comboDistDes.SelectedIndex = HM.DIST_DES
    End Sub

    ''' <summary>
    ''' Writes the screen to HM when every value is a positive number; otherwise returns what is
    ''' wrong and leaves HM unchanged.
    ''' </summary>
    Friend Function PantallaAarreglo() As String
        Dim i As Integer
        ' The title is not checked. Each of these eight boxes must hold a number greater than
        ' zero, and the first bad box stops the check. For example, a maximum distance of "0"
        ' returns "Must be greater than zero: 0".
        Dim caja() As TextBox = {txtRMAX, txtFactMin, txtDistMin, txtTR(1), txtTR(2), txtTR(3), txtTR(4), txtTR(5)}
        For i = 0 To caja.Length - 1
            If Not IsNumeric(caja(i).Text) Then Return "Not a number: " & caja(i).Text
            If CDbl(caja(i).Text) <= 0 Then Return "Must be greater than zero: " & caja(i).Text
        Next
        ' Nothing is written until every box has passed, so HM is never left half updated.
        HM.TitGen = txtTitulo.Text
        HM.RMAX = CDbl(txtRMAX.Text)
        HM.FACT_MIN = CDbl(txtFactMin.Text)
        HM.DIST_MIN = CDbl(txtDistMin.Text)
        For i = 1 To 5
            HM.TR(i) = CDbl(txtTR(i).Text)
        Next
        HM.DIST_DES = comboDistDes.SelectedIndex
        Return ""
    End Function

    ''' <summary>
    ''' On an error the dialog stays open with the user's entries so they can be corrected. Because
    ''' AcceptButton is cmdOK, pressing Enter runs this same check.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim msg As String = PantallaAarreglo()
        If msg <> "" Then
            MsgBox(msg, MsgBoxStyle.Exclamation, "Global parameters")
            Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
