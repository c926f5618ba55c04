' Checks the hazard model held in HM for problems, lets the user save it to a data file, and runs
' the computation through CrisisVB6 while showing its progress. On load the form shows the error
' group and calls ValidaModelo, which fills List1 and returns the number of problems; Run is
' enabled only when that number is zero. Run switches to the progress group and keeps the other
' buttons disabled until CrisisVB6 returns, then shows either the success group with the output
' file names or a message chosen by the return code. Cancel sets the shared flag MATAR_CRISIS, and
' Save validates again because saving changes the file name.
Imports Crisis.GeneralClasses
Imports Crisis.GeneralFunctions.Enumerations

Friend Class Validar
	Inherits System.Windows.Forms.Form


Private Sub CmdRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdRun.Click

    ' Indexed by the return code of CrisisVB6. Code 1 means success, so it has no text. Each
    ' failure text ends with "See file ", and the message box completes it with the model name
    ' plus ".res".
    Dim msg(9) As String
    Dim cantmax As Integer
    Dim cantfilas As Integer
    Dim IRET As Integer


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

    Me.CmdRun.Enabled = False
    Me.cmdExit.Enabled = False
    Me.cmdCancel.Enabled = True
    Me.cmdSave.Enabled = False

    ' The progress maximum is rows times columns. A site list counts as one row of NumerodeSitios
    ' entries. A grid of 20 longitudes by 15 latitudes gives 300 steps.
    If HM.MALLA.TipoSites = TipoSitios.UNAPORCELULA Then
        cantmax = HM.MALLA.Site_List.NumerodeSitios
        cantfilas = 1
    Else
        cantmax = HM.MALLA.Nlo
        cantfilas = HM.MALLA.Nla
    End If

    Me.pbsites.Maximum = cantfilas * cantmax
    Me.pbsites.Minimum = 0
    Me.pbsites.Value = 0
    Me.lblTime.Text = "Time elapsed:"
    Me.lblTimeRemaining.Text = "Time remaining:"
    Me.Text = "COMPUTING HAZARD - " & NOMBRE_VER
    Me.txtnom.Text = HM.NomSinPath
    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

    ' The progress bars and labels are handed to the computation so it can update them. The button
    ' states set above hold until it returns.
    IRET = CrisisVB6(pbsites, pbPeriods, lblSite, lblDistances, lblTime, lblTimeRemaining)
    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    Me.cmdCancel.Enabled = False

    ' Only a return code of 1 counts as success; any other code goes to the message below.
    If IRET = 1 Then
        Me.Text = "SUCCESSFUL COMPUTATION - " & NOMBRE_VER

        Me.lblTimeFinal.Text = Me.lblTime.Text
        Me.lblDAT.Text = HM.NomSinPathNiExt & ".DAT"
        Me.lblRES.Text = HM.NomSinPathNiExt & ".RES"
        ' Optional outputs are listed only when their flag is 1. With FILEGRA = 1 and the name
        ' Model, the label reads "Model.GRA"; otherwise the label is left empty.
        Me.lblGRA.Text = IIf(HM.FILEGRA = 1, HM.NomSinPathNiExt & ".GRA", "")
        Me.lblMAP.Text = IIf(HM.FILEMAP = 1, HM.NomSinPathNiExt & ".MAP", "")
        Me.lblDES.Text = IIf(HM.FILEDES = 1, HM.NomSinPathNiExt & ".DES", "")
        Me.lblFUE.Text = IIf(HM.FILEFUE = 1, HM.NomSinPathNiExt & ".FUE", "")
        Me.lblSMX.Text = IIf(HM.FILESMX = 1, HM.NomSinPathNiExt & ".SMX", "")
        Me.lblEps.Text = IIf(HM.FILEEPS = 1, HM.NomSinPathNiExt & ".EPS", "")

        Me.GroupErrores.Visible = False
        Me.GroupRun.Visible = False
        Me.GroupSuccess.Visible = True
        ' Results now exist, so the main form's result and disaggregation commands are enabled.
        frmBas.cmdHazard.Enabled = True
        frmBas.mnuHazardMaps.Enabled = True
        frmBas.mnuResultados.Enabled = True
        frmBas.cmdDesagregar.Enabled = True
        frmBas.mnuDisaggregationCharts.Enabled = True
    Else
        ' For example, IRET = 8 with the model Model shows "The execution was aborted. Errors in
        ' attenuation table. See file Model.res".
        MsgBox("The execution was aborted. " & msg(IRET) & HM.NomSinPathNiExt & ".res", MsgBoxStyle.Critical, "Important")
    End If

    ' Pending window messages are processed before Exit and Save are enabled again. Run stays
    ' disabled after a run until the form is loaded again or the model is saved.
    My.Application.DoEvents()
    Me.cmdExit.Enabled = True
    Me.cmdSave.Enabled = True

End Sub

Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
    ' The form is hidden before it is closed.
    Me.Hide()
    Me.Close()
End Sub

Private Sub cmdCancel_Click(ByVal sender As Object, _
                            ByVal e As System.EventArgs) Handles cmdCancel.Click
    Dim respuesta As Microsoft.VisualBasic.MsgBoxResult

    'Confirmar la cancelacion del programa
    respuesta = MsgBox("Do you really want to cancel this run?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, txtnom.Text)
    ' A Yes only sets the shared flag MATAR_CRISIS and lets pending messages run. A No leaves the
    ' run going, with Cancel still available.
    If respuesta = MsgBoxResult.Yes Then
        MATAR_CRISIS = True
        Application.DoEvents()
    Else
        Me.cmdCancel.Enabled = True
    End If

End Sub

Private Sub cmdSave_Click(ByVal sender As System.Object, _
                          ByVal e As System.EventArgs) Handles cmdSave.Click


    Dim Res As System.Windows.Forms.DialogResult

    ' The dialog starts at the model's current file name. Cancelling returns before anything in HM
    ' changes.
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

    ' Save stays disabled until the form is loaded again.
    Me.cmdSave.Enabled = False
    ' Saving gives an untitled model its name, so validate again.
    Me.CmdRun.Enabled = (ValidaModelo() = 0)

End Sub


    ''' <summary>
    ''' Shows the validation group with the problems of the model, and enables Run only when
    ''' there are none. Exit and Save are enabled again, since a previous run leaves the form as
    ''' it ended.
    ''' </summary>
    Private Sub Validate_Load(ByVal sender As Object, ByVal e As EventArgs)
        Me.Text = "Validate - " & NOMBRE_VER
        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, IDH_validate_data_save_and_start_execution.ToString())
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)

        GroupRun.Visible = False
        GroupSuccess.Visible = False
        GroupErrores.Visible = True
        GroupErrores.BringToFront()
        Me.cmdExit.Enabled = True
        Me.cmdSave.Enabled = True
        Me.cmdCancel.Enabled = False
        Me.CmdRun.Enabled = (ValidaModelo() = 0)
    End Sub

    ''' <summary>
    ''' Lists in List1 every problem that would stop or spoil a run, and returns how many there
    ''' are. The model must have a file name, since the run writes its results next to it.
    ''' </summary>
    Friend Function ValidaModelo() As Integer
        ' Every problem is collected, rather than stopping at the first one, so the user sees them
        ' all at once.
        Dim errores As New List(Of String)
        Dim i, k, nmin As Integer
        Dim nom As String

        ' General data and limits
        If HM.SFILE = "" Then errores.Add("The data file has no name yet: save it first")
        If HM.Nreg < 1 Then errores.Add("There are no sources")
        If HM.Nreg > HazardModel.NREGMAX Then errores.Add("Number of sources exceeds " & HazardModel.NREGMAX)
        If HM.Nmod < 1 Then errores.Add("There are no attenuation models")
        If HM.Nmod > HazardModel.MODMAX Then errores.Add("Number of attenuation models exceeds " & HazardModel.MODMAX)
        If HM.NT < 1 Then errores.Add("There are no spectral ordinates")
        If HM.NT > HazardModel.NTMAX Then errores.Add("Number of spectral ordinates exceeds " & HazardModel.NTMAX)
        ' The number of intensity levels must lie between 1 and NCMAX, inclusive.
        If Crisis.Attenuation.Attenuation.Ordenadas.NA < 1 Or Crisis.Attenuation.Attenuation.Ordenadas.NA > Crisis.Attenuation.Attenuation.Ordenadas.NCMAX Then errores.Add("Number of intensity levels must be between 1 and " & Crisis.Attenuation.Attenuation.Ordenadas.NCMAX)
        ' The loop stops at NTMAX, so when NT is too large (already reported above) only that many
        ' ordinates are checked. Limits 0.01 and 2 pass; a lower limit of 0, or an upper limit
        ' equal to the lower, fails.
        For i = 1 To System.Math.Min(HM.NT, HazardModel.NTMAX)
            If HM.Ospec(i).Amin <= 0 Or HM.Ospec(i).Amax <= HM.Ospec(i).Amin Then errores.Add("Spectral ordinate " & i & ": limits must satisfy 0 < lower < upper")
        Next
        If HM.RMAX <= 0 Or HM.FACT_MIN <= 0 Or HM.DIST_MIN <= 0 Then errores.Add("Global parameters: distances and ratio must be greater than zero")
        ' Each of the five return periods TR(1) to TR(5) must be positive.
        For i = 1 To 5
            If HM.TR(i) <= 0 Then errores.Add("Global parameters: return period " & i & " must be greater than zero")
        Next

        ' Computation sites
        If HM.MALLA.TipoSites = TipoSitios.UNAPORCELULA Then
            If HM.MALLA.Site_List.NumerodeSitios < 1 Then errores.Add("The list of sites is empty")
        Else
            ' A grid needs at least one line in each direction and positive spacing in both.
            If HM.MALLA.Nlo < 1 Or HM.MALLA.Nla < 1 Or HM.MALLA.Dlo <= 0 Or HM.MALLA.Dla <= 0 Then errores.Add("Grid of sites: increments and numbers of lines must be greater than zero")
        End If
        ' Each grid polygon must be a closed area, so it needs at least 3 vertices.
        For k = 1 To HM.MALLA.NPolGrid
            If HM.MALLA.PolGrid(k).Nver < 3 Then errores.Add("Grid polygon " & k & " has fewer than 3 vertices")
        Next

        ' Attenuation tables
        For i = 1 To HM.Nmod
            ' When TipoBuiltIn is zero, NombreModelo is taken as a file path that must exist.
            ' Other values skip this check.
            If HM.AttMod(i).TipoBuiltIn = 0 AndAlso Not System.IO.File.Exists(HM.AttMod(i).NombreModelo) Then errores.Add("Attenuation model " & i & ": file not found " & HM.AttMod(i).NombreModelo)
        Next

        ' Sources: geometry, seismicity, attenuation models and special regions
        For i = 1 To HM.Nreg
            With HM.Reg(i)
                nom = "Source " & i & " (" & .NombreReg & "): "
                Select Case .TipoFuente
                    Case TipoSource.Area : nmin = 3
                    Case TipoSource.Line : nmin = 2
                    Case Else : nmin = 1
                End Select
                If .Vertices.Nver < nmin Then errores.Add(nom & "needs at least " & nmin & " vertices")
                If .Vertices.Nver > Clases.RegionSismo.Max_Vertices Then errores.Add(nom & "number of vertices exceeds " & Clases.RegionSismo.Max_Vertices)
                ' Poisson sources check Lambda0, Beta and M0 against Emu; all others are checked
                ' with the characteristic data. The comparisons are strict, so M0 = 4.5 with Emu =
                ' 4.5 is an error.
                If .Model = TipoProceso.Poisson Then
                    If .DatPoiss.Lambda0 < 0 Or .DatPoiss.EBeta <= 0 Then errores.Add(nom & "Lambda0 cannot be negative and Beta must be greater than zero")
                    If .DatPoiss.M0 >= .DatPoiss.Emu Then errores.Add(nom & "M0 must be smaller than the expected maximum magnitude")
                Else
                    If .DatCarac.EMt <= 0 Then errores.Add(nom & "the expected time between events must be greater than zero")
                    If .DatCarac.M0 >= .DatCarac.Mu Then errores.Add(nom & "M0 must be smaller than Mu")
                End If
                ' Imo(0) is the source's own attenuation model, and Imo(1) to Imo(Npolate) belong
                ' to its special regions. Each must be an index from 1 to Nmod.
                If .Imo(0) < 1 Or .Imo(0) > HM.Nmod Then errores.Add(nom & "has no attenuation model")
                For k = 1 To .Npolate
                    If .PolAte(k).Nver < 3 Then errores.Add(nom & "special region " & k & " has fewer than 3 vertices")
                    If .Imo(k) < 1 Or .Imo(k) > HM.Nmod Then errores.Add(nom & "special region " & k & " has no attenuation model")
                Next
            End With
        Next

        ' The list is rebuilt on each call. When there are no problems, the hint line is shown but
        ' not counted, so the return value is still 0.
        List1.Items.Clear()
        If errores.Count = 0 Then
            List1.Items.Add("No errors found. Press Run to start the computation.")
        Else
            List1.Items.AddRange(errores.ToArray())
        End If
        Return errores.Count
    End Function

End Class
