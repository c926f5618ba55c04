Imports Crisis.GeneralClasses
Imports Crisis.GeneralFunctions.Enumerations

Friend Class Validar
	Inherits System.Windows.Forms.Form


Private Sub CmdRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdRun.Click

    Dim msg(9) As String
    Dim P_EPSILONEPS() As Double
    Dim cantmax As Integer
    Dim kk As Integer
    Dim MARGEN(100) As Object
    Dim IRET As Integer
    ReDim P_EPSILONEPS(HazardModel.NTMAX)


    msg(0) = "Catastrophic undetected error"
    msg(2) = "Some parameters exceed their maximum values. See file "
    msg(3) = "Errors in general data file. See file "
    msg(4) = "Number of vertex in an auxiliary polygon exceeds maximum value. See file "
    msg(5) = "Source geometry errors. See file "
    msg(6) = "Errors in defining an auxiliary polygon. See file "
    msg(7) = "FILENAM.NAM not found. See file "
    msg(8) = "Errors in attenuation table. See file "
    msg(9) = "User canceled run  "

    GroupErrores.Visible = False
    GroupSuccess.Visible = False
    GroupRun.BringToFront()
    GroupRun.Visible = True

    ' Run, Exit and Save stay disabled for the whole run, so the form cannot be closed or
    ' restarted mid-computation.
    Me.CmdRun.Enabled = False
    Me.cmdExit.Enabled = False
    Me.cmdCancel.Enabled = True
    Me.cmdSave.Enabled = False

    If HM.MALLA.TipoSites = TipoSitios.UNAPORCELULA Then
        cantmax = HM.MALLA.Site_List.NumerodeSitios
        kk = 1
    Else
        cantmax = HM.MALLA.Nlo
        kk = HM.MALLA.Nla
    End If

    ' Sites mode counts one step per listed site; grid mode counts Nlo by Nla points. For example,
    ' a 20 by 15 grid gives a maximum of 300.
    Me.pbsites.Maximum = kk * cantmax
    Me.pbsites.Minimum = 0
    Me.pbsites.Value = 0
    Me.lblTime.Text = "Time elapsed:"
    Me.lblTimeRemaining.Text = "Time remaining:"
    Me.Text = "COMPUTING HAZARD - " & NOMBRE_VER
    Me.txtnom.Text = HM.NomSinPath
    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

    ' The run executes inside this handler, so nothing below runs until CrisisVB6 returns. A
    ' return of 1 means success; any other value indexes msg, so it must be 0 or 2 to 9, with 9
    ' meaning a user cancel.
    IRET = CrisisVB6(pbsites, pbPeriods, lblSite, lblDistances, lblTime, lblTimeRemaining)
    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    Me.cmdCancel.Enabled = False

    If IRET = 1 Then
        Me.Text = "SUCCESSFUL COMPUTATION - " & NOMBRE_VER

        ' The final elapsed time is copied from the run label before the run group is hidden.
        Me.lblTimeFinal.Text = Me.lblTime.Text
        Me.lblDAT.Text = HM.NomSinPathNiExt & ".DAT"
        Me.lblRES.Text = HM.NomSinPathNiExt & ".RES"
        ' Optional outputs whose flag is not 1 show an empty label.
        Me.lblGRA.Text = IIf(HM.FILEGRA = 1, HM.NomSinPathNiExt & ".GRA", "")
        Me.lblMAP.Text = IIf(HM.FILEMAP = 1, HM.NomSinPathNiExt & ".MAP", "")
        Me.lblDES.Text = IIf(HM.FILEDES = 1, HM.NomSinPathNiExt & ".DES", "")
        Me.lblFUE.Text = IIf(HM.FILEFUE = 1, HM.NomSinPathNiExt & ".FUE", "")
        Me.lblSMX.Text = IIf(HM.FILESMX = 1, HM.NomSinPathNiExt & ".SMX", "")
        Me.lblEps.Text = IIf(HM.FILEEPS = 1, HM.NomSinPathNiExt & ".EPS", "")

        Me.GroupErrores.Visible = False
        Me.GroupRun.Visible = False
        Me.GroupSuccess.Visible = True
        frmBas.cmdHazard.Enabled = True
        frmBas.mnuHazardMaps.Enabled = True
        frmBas.mnuResultados.Enabled = True
        frmBas.cmdDesagregar.Enabled = True
        frmBas.mnuDisaggregationCharts.Enabled = True
    Else
        ' On failure the result features on frmBas stay as they were.
        MsgBox("The execution was aborted. " & msg(IRET) & HM.NomSinPathNiExt & ".res", MsgBoxStyle.Critical, "Important")
    End If

    My.Application.DoEvents()
    Me.cmdExit.Enabled = True

End Sub

Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
    Me.Hide()
    Me.Close()
End Sub

Private Sub cmdCancel_Click(ByVal sender As Object, _
                            ByVal e As System.EventArgs) Handles cmdCancel.Click
    Dim respuesta As Microsoft.VisualBasic.MsgBoxResult

    'Confirmar la cancelacion del programa
    respuesta = MsgBox("Do you really want to cancel this run?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, txtnom.Text)
    If respuesta = MsgBoxResult.Yes Then
        ' Setting MATAR_CRISIS is the only cancel signal sent from here.
        MATAR_CRISIS = True
        Application.DoEvents()
    Else
        Me.cmdCancel.Enabled = True
    End If

End Sub

Private Sub cmdSave_Click(ByVal sender As System.Object, _
                          ByVal e As System.EventArgs) Handles cmdSave.Click


    Dim Res As System.Windows.Forms.DialogResult

    Me.CMDialog1Save.Filter = "*.DAT|*.DAT|All files(*.*)|*.*"
    Me.CMDialog1Save.CheckPathExists = True
    Me.CMDialog1Save.DefaultExt = "DAT"
    Me.CMDialog1Save.FileName = HM.SFILE

    'Pedir el nombre del archivo
    Res = CMDialog1Save.ShowDialog()
    If Res = System.Windows.Forms.DialogResult.Cancel Then Exit Sub

    'Fijar el archivo en la estructura de datos y salvar
    Call HM.SetDataFile(CMDialog1Save.FileName)
    Call SalvarArchivoDatos(HM)

    Me.Text = NOMBRE_VER & " - " & HM.NomSinPath
    frmBas.Text = NOMBRE_VER & " - " & HM.NomSinPathNiExt

    Me.cmdSave.Enabled = False

End Sub


    Private Sub Validate_Load(ByVal sender As Object, ByVal e As EventArgs)
        Throw New NotImplementedException()
    End Sub

End Class
