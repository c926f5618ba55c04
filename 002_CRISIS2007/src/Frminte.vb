Imports Crisis.GeneralClasses
Imports Crisis.Attenuation.Attenuation

''' <summary>
''' Spectral ordinates: their number HM.NT, and for each one the period T (s), the lower and upper
''' intensity limits and the units (HM.Ospec(1..NT)); also Ordenadas.NA, the number of intensity
''' levels between the limits at which exceedance rates are computed. OK writes them to HM.
''' </summary>
Friend Class Frminte
    Inherits System.Windows.Forms.Form

    Friend WithEvents numNT As New NumericUpDown
    Friend txtNA As New TextBox
    Friend Grid As New DataGridView
    Friend WithEvents cmdOK As New Button
    Friend WithEvents cmdCancel As New Button
    Friend hlp As New HelpProvider

    Public Sub New()
        MyBase.New()
        Dim lbl1 As New Label
        Dim lbl2 As New Label
        lbl1.AutoSize = True
        lbl1.Location = New System.Drawing.Point(12, 15)
        lbl1.Text = "Number of spectral ordinates"
        lbl2.AutoSize = True
        lbl2.Location = New System.Drawing.Point(12, 43)
        lbl2.Text = "Number of intensity levels"
        txtNA.Location = New System.Drawing.Point(230, 40)
        txtNA.Width = 60
        Grid.Location = New System.Drawing.Point(12, 72)
        Grid.Size = New System.Drawing.Size(440, 250)
        Grid.AllowUserToAddRows = False
        Grid.AllowUserToDeleteRows = False
        Grid.RowHeadersWidth = 50
        Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        Grid.Columns.Add("T", "Period T (s)")
        Grid.Columns.Add("Amin", "Lower limit")
        Grid.Columns.Add("Amax", "Upper limit")
        Grid.Columns.Add("Unidades", "Units")
        ' Set after the columns exist: raising Minimum fires ValueChanged, which adds a row.
        numNT.Location = New System.Drawing.Point(230, 12)
        numNT.Width = 60
        numNT.Minimum = 1
        numNT.Maximum = HazardModel.NTMAX
        cmdOK.Text = "OK"
        cmdOK.Location = New System.Drawing.Point(140, 335)
        cmdCancel.Text = "Cancel"
        cmdCancel.Location = New System.Drawing.Point(240, 335)
        Me.Controls.AddRange(New Control() {lbl1, numNT, lbl2, txtNA, Grid, cmdOK, cmdCancel})
        Me.ClientSize = New System.Drawing.Size(464, 372)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.CancelButton = cmdCancel
    End Sub

    Private Sub Frminte_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer
        Me.Text = "Spectral ordinates - " & NOMBRE_VER
        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, IDH_intensities_screen.ToString)
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)

        Grid.Rows.Clear()
        For i = 1 To HM.NT
            Grid.Rows.Add(HM.Ospec(i).T, HM.Ospec(i).Amin, HM.Ospec(i).Amax, HM.Ospec(i).Unidades)
        Next
        ' A model with no ordinates starts with one empty row.
        numNT.Value = System.Math.Max(1, HM.NT)
        numNT_ValueChanged(Nothing, Nothing)
        txtNA.Text = Ordenadas.NA
    End Sub

    ''' <summary>
    ''' Adds empty rows or drops the last ones so the table has NT rows, numbered 1..NT.
    ''' </summary>
    Private Sub numNT_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numNT.ValueChanged
        Dim i As Integer
        Do While Grid.Rows.Count < numNT.Value
            Grid.Rows.Add()
        Loop
        Do While Grid.Rows.Count > numNT.Value
            Grid.Rows.RemoveAt(Grid.Rows.Count - 1)
        Loop
        For i = 0 To Grid.Rows.Count - 1
            Grid.Rows(i).HeaderCell.Value = (i + 1).ToString
        Next
    End Sub

    ''' <summary>
    ''' Writes the table to HM when every row holds a period >= 0, limits with 0 &lt; lower &lt;
    ''' upper, and units without a comma (the .DAT separator), and the number of levels is
    ''' 1..Ordenadas.NCMAX; otherwise returns what is wrong and leaves HM unchanged.
    ''' </summary>
    Friend Function PantallaAarreglo() As String
        Dim i, nt As Integer
        Dim v(2) As Double
        Dim j As Integer
        Dim unidades As String

        Grid.EndEdit()
        If Not IsNumeric(txtNA.Text) Then Return "Number of intensity levels is not a number"
        If CInt(txtNA.Text) < 1 Or CInt(txtNA.Text) > Ordenadas.NCMAX Then Return "Number of intensity levels must be between 1 and " & Ordenadas.NCMAX
        nt = numNT.Value
        For i = 1 To nt
            For j = 0 To 2
                If Not IsNumeric(Grid.Rows(i - 1).Cells(j).Value) Then Return "Ordinate " & i & ": " & Grid.Columns(j).HeaderText & " is not a number"
                v(j) = CDbl(Grid.Rows(i - 1).Cells(j).Value)
            Next
            If v(0) < 0 Then Return "Ordinate " & i & ": the period cannot be negative"
            If v(1) <= 0 Or v(2) <= v(1) Then Return "Ordinate " & i & ": the limits must satisfy 0 < lower < upper"
            unidades = CStr(Grid.Rows(i - 1).Cells(3).Value & "")
            If unidades.Contains(",") Then Return "Ordinate " & i & ": the units cannot contain a comma"
        Next

        ReDim Preserve HM.Ospec(nt)
        For i = 1 To nt
            If HM.Ospec(i) Is Nothing Then HM.Ospec(i) = New Ordenadas
            HM.Ospec(i).T = CDbl(Grid.Rows(i - 1).Cells(0).Value)
            HM.Ospec(i).Amin = CDbl(Grid.Rows(i - 1).Cells(1).Value)
            HM.Ospec(i).Amax = CDbl(Grid.Rows(i - 1).Cells(2).Value)
            HM.Ospec(i).Unidades = CStr(Grid.Rows(i - 1).Cells(3).Value & "").Trim
        Next
        HM.NT = nt
        Ordenadas.NA = CInt(txtNA.Text)
        Return ""
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim msg As String = PantallaAarreglo()
        If msg <> "" Then
            MsgBox(msg, MsgBoxStyle.Exclamation, "Spectral ordinates")
            Exit Sub
        End If
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class
