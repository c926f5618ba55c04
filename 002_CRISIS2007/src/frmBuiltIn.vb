' Runs a dialog for choosing one of the built-in attenuation models, shown as tabs, and for
' editing its name, truncation value, unit coefficient and model-specific options. The caller
' passes a model index to IniciaBuiltIn to fill the controls, then shows the form modally. After
' OK, the caller reads NewAtt and Tag, which holds the chosen built-in type; after Cancel, Tag is
' 0. Each method maps tab index k-1 to catalog entry MODBI(k), so the tab order must match the
' MODBI numbering.
Option Strict Off
Option Explicit On
Imports Crisis.Attenuation.Attenuation
Imports Crisis.Attenuation.Attenuation.ModeloAtenuacion
Imports Crisis.GeneralFunctions.Enumerations
Friend Class frmBuiltIn
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled only by PantallaaArreglo when OK is pressed, and reset there each time.
    ''' </summary>
    Friend NewAtt As New ModeloAtenuacion

    Public Sub IniciaBuiltIn(ByRef N As Short)
        ArregloaPantalla(N)
    End Sub

    Private Sub cmdCancelar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancelar.Click
        ' Zero marks a cancel, since OK stores TipoBuiltIn = SelectedIndex + 1, which is at least
        ' 1.
        Me.Tag = 0
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub


    '----------------------------------------------------------------
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        '----------------------------------------------------------------
        PantallaaArreglo()
        ' Ends the dialog without disposing it, so NewAtt and Tag stay readable by the caller
        ' (a plain Hide leaves the calling form disabled under Mono).
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        '-----Pasa el valor de retorno
        Me.Tag = NewAtt.TipoBuiltIn

    End Sub

    ''' <summary>
    ''' N = 0 means a new model, which gets the first tab and default values. Any other N reads
    ''' HM.AttMod(N), whose TipoBuiltIn picks both the tab and the catalog entry; for example, type
    ''' 4 selects tab index 3 and MODBI(4).
    ''' </summary>
    Public Sub ArregloaPantalla(ByVal N As Integer)

        Dim numPer As Integer
        '--------------------------------------------
        '-----Pasa los datos guardados en el arreglo a la pantalla
        If N = 0 Then
            '-----Si es el modelo 0, mete valores por defecto
            tabModelos.SelectedIndex = 0
            txtNombre.Text = "Model 0"
            txtTrunc.Text = "0"
            txtUnidades.Text = "1"
            lblOriginalUnits.Text = MODBI(1).UnidadesOriginales
            numPer = MODBI(1).NumPeriodos
            ' Periodo is 1-based, so Tmin uses the first period and Tmax uses period NumPeriodos.
            lblTmin.Text = "Tmin= " & Format(MODBI(1).Periodo(1), "0.000") & " sec"
            lblTmax.Text = "Tmax= " & Format(MODBI(1).Periodo(numPer), "0.000") & " sec"
            lblTypeOfDistance.Text = NombreDistancia(MODBI(1).TipoDis)

        Else
            Dim k As Short
            k = HM.AttMod(N).TipoBuiltIn
            tabModelos.SelectedIndex = k - 1
            txtNombre.Text = HM.AttMod(N).NombreModelo
            txtTrunc.Text = CStr(HM.AttMod(N).WAmaxBI)
            txtUnidades.Text = CStr(HM.AttMod(N).CoefUnidades)
            lblOriginalUnits.Text = MODBI(k).UnidadesOriginales
            numPer = MODBI(k).NumPeriodos
            lblTmin.Text = "Tmin= " & Format(MODBI(k).Periodo(1), "0.000") & " sec"
            lblTmax.Text = "Tmax= " & Format(MODBI(k).Periodo(numPer), "0.000") & " sec"
            lblTypeOfDistance.Text = NombreDistancia(MODBI(k).TipoDis)
            ' Parametros slots are specific to each model type. A stored value outside the values
            ' tested here leaves the option buttons as they were.
            Select Case k
                Case 1
                    '-----Abrahamson and Silva (1997)
                    If HM.AttMod(N).Parametros(1) = 0 Then optFaultType_0.Checked = True
                    If HM.AttMod(N).Parametros(1) = 1 Then optFaultType_1.Checked = True
                    If HM.AttMod(N).Parametros(1) = 2 Then optFaultType_2.Checked = True
                    ' Any nonzero value checks the box. PantallaaArreglo writes 0 or 1 back.
                    chkHW.Checked = CBool(HM.AttMod(N).Parametros(2))
                    If HM.AttMod(N).Parametros(3) = 0 Then optSoil_0.Checked = True
                    If HM.AttMod(N).Parametros(3) = 1 Then optSoil_1.Checked = True
                    txtTrunc.Text = CStr(HM.AttMod(N).WAmaxBI)
                Case 2
                    '-----SEA99
                    If HM.AttMod(N).Parametros(1) = 0 Then optSEARock.Checked = True
                    If HM.AttMod(N).Parametros(1) = 1 Then optSEASoil.Checked = True
                Case 3
                    '-----Garcia et al. (2005) '-----No parámetros extras
                Case 4
                    '-----Youngs (1997)
                    '-----Fault location
                    If HM.AttMod(N).Parametros(1) = 0 Then optInterface.Checked = True
                    If HM.AttMod(N).Parametros(1) = 1 Then optIntraslab.Checked = True
                    '-----soil type
                    If HM.AttMod(N).Parametros(2) = 0 Then optRockY.Checked = True
                    If HM.AttMod(N).Parametros(2) = 1 Then optSoilY.Checked = True
            End Select
        End If

    End Sub

    Public Sub PantallaaArreglo()
        '--------------------------------------------
        '-----Manda la pantalla al arreglo de datos
        Dim k As Short
        ' Tab index 2 gives k = 3, which writes no Parametros.
        k = tabModelos.SelectedIndex + 1
        NewAtt.Initialize(0, 0, 0)
        NewAtt.NombreModelo = txtNombre.Text
        NewAtt.TipoBuiltIn = k
        ' CDbl throws on empty or non-numeric text. The exception leaves cmdOK_Click before
        ' DialogResult is set, so the dialog does not close.
        NewAtt.WAmaxBI = CDbl(txtTrunc.Text)
        ' The distance type comes from the catalog entry, not from a control.
        NewAtt.TipoDis = MODBI(k).TipoDis
        NewAtt.CoefUnidades = CDbl(txtUnidades.Text)

        Select Case k
            Case 1
                '-----Abrahamson and Silva (1997)
                '-----fault type
                If optFaultType_0.Checked Then NewAtt.Parametros(1) = 0
                If optFaultType_1.Checked Then NewAtt.Parametros(1) = 1
                If optFaultType_2.Checked Then NewAtt.Parametros(1) = 2
                '-----HW
                NewAtt.Parametros(2) = chkHW.CheckState
                '-----Soil
                If optSoil_0.Checked Then NewAtt.Parametros(3) = 0
                If optSoil_1.Checked Then NewAtt.Parametros(3) = 1
            Case 2
                '-----SEA99
                If optSEARock.Checked Then
                    NewAtt.Parametros(1) = 0
                Else
                    NewAtt.Parametros(1) = 1
                End If
            Case 3
                '-----Garcia et al. (2005) '-----No parámetros extras
            Case 4
                '-----Youngs (1997)
                '-----fault type
                If optInterface.Checked Then NewAtt.Parametros(1) = 0
                If optIntraslab.Checked Then NewAtt.Parametros(1) = 1
                '-----soil type
                If optRockY.Checked Then NewAtt.Parametros(2) = 0
                If optSoilY.Checked Then NewAtt.Parametros(2) = 1
        End Select

    End Sub
    Private Sub frmBuiltIn_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, CStr(btHelpBuiltInAttModels))
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)
        Dim i As Integer
        ' Tab pages 0 to NUM_MODBI-1 are named from catalog entries 1 to NUM_MODBI, so the form
        ' needs at least NUM_MODBI pages.
        For i = 1 To NUM_MODBI
            tabModelos.TabPages.Item(i - 1).Text = MODBI(i).Nombre
        Next i
    End Sub

    ''' <summary>
    ''' Refreshes the units, period range and distance-type labels whenever the user switches tabs,
    ''' using the same k = SelectedIndex + 1 mapping.
    ''' </summary>
    Private Sub tabModelos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabModelos.SelectedIndexChanged
        Dim numPer As Integer
        Dim k As Integer
        k = tabModelos.SelectedIndex + 1
        lblOriginalUnits.Text = MODBI(k).UnidadesOriginales
        numPer = MODBI(k).NumPeriodos
        lblTmin.Text = "Tmin= " & Format(MODBI(k).Periodo(1), "0.000") & " sec"
        lblTmax.Text = "Tmax= " & Format(MODBI(k).Periodo(numPer), "0.000") & " sec"
        lblTypeOfDistance.Text = NombreDistancia(MODBI(k).TipoDis)
    End Sub
End Class
