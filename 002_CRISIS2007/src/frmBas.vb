' The main window of the seismic hazard program. On load it builds the shared hazard model HM,
' initializes the attenuation models, and then either reads a data file named on the command line
' or shows the welcome screen. Each toolbar button and menu item opens a modal dialog. HM is
' replaced whenever a file is opened, an XML file is imported or a new model is started, and it is
' kept only after a read that reports no errors. InicializaBotones switches commands on or off by
' their Tag, so the new, open and failed-read paths each call it. New, Open, XML import and Exit
' first offer to save through cmdSave_Click.
Option Strict Off
Option Explicit On
Imports Crisis.Attenuation

Partial Friend Class frmBas
    Inherits System.Windows.Forms.Form

    Private Seguro As Integer

    Public Sub About_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click
        frmabout.ShowDialog()
    End Sub

    Public Sub Exit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
        ' Whatever the answer, End then stops the program at once. With Yes the save dialog runs
        ' first, and cancelling that dialog still ends the program.
        If MsgBox("Save this data file?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Important") = MsgBoxResult.Yes Then
            cmdSave_Click(mnuSave, New System.EventArgs())
        End If
        End
    End Sub

    Private Sub frmBas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F6 toggles the CAPRA button, so it can be shown or hidden at run time whatever Load set.
        If e.KeyCode = Keys.F6 Then
            cmdCapra.Visible = Not cmdCapra.Visible
        End If
    End Sub

    Private Sub frmBas_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        MODO_CAPRA = True
        If Not MODO_CAPRA Then
            cmdCapra.Visible = False
        Else
            cmdCapra.Visible = True
        End If
        '-- Activamos el sistema de ayuda
        HELPNAMESPACE = My.Application.Info.DirectoryPath & "\CRISIS2007NewHelpFile.chm"
        ' The help provider uses the .chm file beside the executable. With ShowHelp on, F1 on this
        ' form opens the topic whose id is IDH_about_crisis.
        hlp.HelpNamespace = HELPNAMESPACE
        hlp.SetHelpKeyword(Me, CStr(IDH_about_crisis))
        hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        hlp.SetShowHelp(Me, True)
        Label2.Text = UCase(My.Application.Info.AssemblyName)
        Label1.Text = "PROGRAM FOR COMPUTING SEISMIC HAZARD"
        Me.Text = Label2.Text
        ' HM is created before any file is read, and its MAPA and COORDCIUD objects are assigned
        ' here explicitly.
        HM = New Crisis.GeneralClasses.HazardModel
        HM.MAPA = New Crisis.GeneralClasses.Clases.Mapita
        HM.COORDCIUD = New Crisis.GeneralClasses.Clases.Lista
        ' The title prefix is the upper-cased assembly name plus the major.minor version; for
        ' example, version 1.2 gives "NAME Ver 1.2". Every later title starts with it.
        NOMBRE_VER = UCase(My.Application.Info.AssemblyName) & " Ver " & CStr(My.Application.Info.Version.Major) & "." & CStr(My.Application.Info.Version.Minor)

        'Inicializamos los modelos de atenuación
        Dim I As Int16
        ' Each attenuation model is initialized with its own index, from 1 up to NUM_MODBI, before
        ' the command-line file is read.
        For I = 1 To Attenuation.ModeloAtenuacion.NUM_MODBI
            Attenuation.ModeloAtenuacion.MODBI(I).Initialize(I)
        Next

        Dim path As String = ""
        ' Command-line arguments are joined with a space after each one, so a path split at its
        ' spaces is put back together; the space after the last one is dropped. With no arguments
        ' the path stays empty and the welcome screen is shown.
        For Each str As String In My.Application.CommandLineArgs
            path = path & str & " "
        Next
        path = RTrim(path)
        If path = "" Then
            frmWelcome.ShowDialog()
            ' Under Mono a dialog shown from Load leaves this form disabled when it closes.
            Me.Enabled = True
            Me.Text = NOMBRE_VER & "- (Untitled)"
            InicializaBotones("Nuevo")
            Exit Sub
        End If

        ' A missing file leaves HM empty and gives the same untitled button state as a start with
        ' no arguments, but without the welcome screen.
        If Not My.Computer.FileSystem.FileExists(path) Then
            MsgBox("The input file " & path & " cannot be found", MsgBoxStyle.Information)
            Me.Text = NOMBRE_VER & "- (Untitled)"
            InicializaBotones("Nuevo")
            Exit Sub
        End If

        HM.SetDataFile(path)
        ' Passes Nothing as sender, so mnuOpen_Click skips the save question and its open dialog
        ' and reads this file.
        mnuOpen_Click(Nothing, New System.EventArgs())

    End Sub

    Private Sub frmBas_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the window goes through Exit_Click, so the user is asked about saving and End
        ' then stops the program.
        Exit_Click(mnuExit, New System.EventArgs())
    End Sub


    Public Sub New_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuNew.Click
        '-Pregunta si se desea almacenar los datos actuales
        If MsgBox("Save this data file?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Important") = MsgBoxResult.Yes Then
            cmdSave_Click(mnuSave, New System.EventArgs())
        End If
        InicializaBotones("Nuevo")
        HM = New Crisis.GeneralClasses.HazardModel
        Me.Text = NOMBRE_VER & " - (Untitled)"
    End Sub

    ''' <summary>
    ''' Enables each toolbar button and menu item whose Tag is "S" or equals the upper-cased first
    ''' letter of Tipo, and disables the rest. For example, "Open" gives "O", so items tagged "O" or
    ''' "S" turn on and items tagged "N" turn off. Only ToolStripButtons in ToolStrip1, top-level
    ''' menu items and their direct sub-items are visited; deeper sub-menus and other item kinds
    ''' keep their state.
    ''' </summary>
    Public Sub InicializaBotones(ByVal Tipo As String)
        Dim vtipo As String
        vtipo = UCase(Mid(Tipo, 1, 1))
        For Each cmdb As ToolStripItem In ToolStrip1.Items
            If TypeOf cmdb Is ToolStripButton Then
                If CStr(cmdb.Tag) = "S" Or CStr(cmdb.Tag) = vtipo Then
                    cmdb.Enabled = True
                Else
                    cmdb.Enabled = False

                End If
            End If
        Next
        For Each cmdm As ToolStripItem In MainMenu1.Items
            If TypeOf cmdm Is ToolStripMenuItem Then
                If CStr(cmdm.Tag) = "S" Or CStr(cmdm.Tag) = vtipo Then
                    cmdm.Enabled = True
                Else
                    cmdm.Enabled = False
                End If
                ' A menu's direct sub-items are updated whether or not the menu itself ended up
                ' enabled.
                Dim m As ToolStripMenuItem = CType(cmdm, ToolStripMenuItem)
                If m.DropDownItems.Count > 0 Then
                    For Each sm As ToolStripItem In m.DropDownItems
                        If TypeOf sm Is ToolStripMenuItem Then
                            If CStr(sm.Tag) = "S" Or CStr(sm.Tag) = vtipo Then
                                sm.Enabled = True
                            Else
                                sm.Enabled = False
                            End If
                        End If
                    Next
                End If
            End If

        Next
    End Sub


    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click, mnuSave.Click
        '-Guarda datos en archivo
        Dim resultado As System.Windows.Forms.DialogResult
        CMDialog1Save.Filter = "*.DAT|*.DAT|All files(*.*)|*.*"
        CMDialog1Save.CheckPathExists = True
        CMDialog1Save.DefaultExt = "DAT"
        ' The dialog starts at the model's current file name, SFILE, so saving an opened file
        ' proposes the same path.
        CMDialog1Save.FileName = HM.SFILE
        resultado = CMDialog1Save.ShowDialog()
        ' On Cancel nothing is written and HM keeps its previous data file.
        If resultado = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' The chosen name is stored in HM before SalvarArchivoDatos runs, so the model carries the
        ' target path and the title then shows the new name.
        HM.SetDataFile(CMDialog1Save.FileName)
        CRISISVB.SalvarArchivoDatos(HM)
        Me.Text = NOMBRE_VER & " - " & HM.NomSinPathNiExt
    End Sub


    Private Sub cmdMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMap.Click, mnuMapa.Click
        frmDatosMapa.ShowDialog()
    End Sub

    Private Sub cmdGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrid.Click, mnuGrid.Click
        points.ShowDialog()
    End Sub

    Private Sub cmdGeometry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGeometry.Click, mnuGeometry.Click
        frmGeom.ShowDialog()
    End Sub

    Private Sub cmdGlobal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGlobal.Click, mnuGlobal.Click
        frmParGlob.ShowDialog()
    End Sub

    Private Sub cmdSeismicity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSeismicity.Click, mnuSeismicity.Click
        frmDS.ShowDialog()
    End Sub

    Private Sub cmdAttenuation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAttenuation.Click, mnuAttenuation.Click

       frmatte.ShowDialog()
    End Sub

    Private Sub cmdOrdinates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOrdinates.Click, mnuOrdinates.Click

        Frminte.ShowDialog()

    End Sub

    Private Sub cmdSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSummary.Click, mnuSummary.Click
        '----------------------------------Resumen----------------------------------

        frmresume.ShowDialog()

    End Sub

    Private Sub cmdValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdValidate.Click, mnuValidate.Click
        '-Validar datos y empezar cálculos
        Validar.ShowDialog()
    End Sub

    Private Sub cmdHazard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHazard.Click, mnuHazardMaps.Click
        frmPeligro.ShowDialog()
    End Sub

    Private Sub cmdDesagregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDesagregar.Click, mnuDisaggregationCharts.Click
        frmDesagregar.ShowDialog()
    End Sub

    Private Sub mnuOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpen.Click, mnuOpen.Click
        Dim Resp As MsgBoxResult

        ' The save question and the open dialog run only for a non-Nothing sender. A call with
        ' Nothing (a start with a data file) reads the file already set in HM.
        If Not sender Is Nothing Then
        Resp = MsgBox("Save this data file?", _
                      MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, _
                      "Important")
        ' Yes saves first and then goes on to the open dialog; No goes on without saving.
        If Resp = MsgBoxResult.Yes Then cmdSave_Click(mnuSave, New System.EventArgs())
        If Resp = MsgBoxResult.Cancel Then Exit Sub


            '-Lee datos del archivo *.DAT
            Dim resultado As System.Windows.Forms.DialogResult
            CMDialog1Open.Filter = "*.DAT|*.DAT|All files(*.*)|*.*"
            CMDialog1Save.Filter = "*.DAT|*.DAT|All files(*.*)|*.*"
            CMDialog1Open.CheckFileExists = True
            resultado = CMDialog1Open.ShowDialog()
            If resultado = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            ' The old model is replaced only after a file is chosen, so cancelling the open dialog
            ' keeps the current data.
            HM = New Crisis.GeneralClasses.HazardModel
            HM.SetDataFile(CMDialog1Open.FileName)
        End If
            ' An upper bound of 0 from LeeDatos is taken as a clean read. Any other bound shows
            ' the errors it lists and returns to the untitled button state.
            Dim errores() As String = HM.LeeDatos()
            If UBound(errores, 1) = 0 Then
                InicializaBotones("Open")
                Me.Text = NOMBRE_VER & " - " & HM.NomSinPathNiExt
            Else
                ' All reported errors are joined one per line into a single message.
                MsgBox("Errors reading data file: " & Join(errores, vbCrLf), MsgBoxStyle.Critical, "Data file")
                ' The half-read model is dropped, so a later Save cannot write it over the file.
                HM = New Crisis.GeneralClasses.HazardModel
                InicializaBotones("Nuevo")
                Me.Text = NOMBRE_VER
            End If
    End Sub

    Private Sub mnuOutputFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOutputFiles.Click
        frmoutput.ShowDialog()
    End Sub

    Private Sub cmdOpenBatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenBatch.Click, mnuOpenBatch.Click
        'Abre archivo para ejecución en batch
        Dim Resultado As System.Windows.Forms.DialogResult
        CMDialog1Open.Filter = "*.DAT|*.DAT|All files(*.*)|*.*"
        CMDialog1Save.Filter = "*.DAT|*.DAT|All files(*.*)|*.*"
        CMDialog1Open.CheckFileExists = True
        Resultado = CMDialog1Open.ShowDialog()
        If Resultado = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' The batch file is set on the current model rather than a new one, and frmBatch is then
        ' shown over it.
        HM.SetBatchFile(CMDialog1Open.FileName)
        frmBatch.ShowDialog()

    End Sub

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click, mnuIndex.Click
        ' Opens the help file at its table of contents rather than at a topic.
        Help.ShowHelp(Me, modHelp.HELPNAMESPACE, HelpNavigator.TableOfContents)
    End Sub

    Private Sub cmdCapra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCapra.Click
        frmCAPRA.ShowDialog()
    End Sub

    Private Sub cmdCatalogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCatalogo.Click
        frmCatalogo.ShowDialog()
    End Sub

    Private Sub cmdGMPE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGMPE.Click
        ' frmGMPE is started through Inicia instead of ShowDialog, so how that window appears
        ' depends on Inicia.
        frmGMPE.Inicia()
    End Sub

    Private Sub btnLeeXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeeXML.Click
        Dim Resp As MsgBoxResult

        ' This is the same save question as in mnuOpen_Click, but here it is always asked, because
        ' this handler has no start-up path.
        Resp = MsgBox("Save this data file?", _
                      MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, _
                      "Important")
        If Resp = MsgBoxResult.Yes Then cmdSave_Click(mnuSave, New System.EventArgs())
        If Resp = MsgBoxResult.Cancel Then Exit Sub


        '-Lee datos del archivo *.XML
        Dim resultado As System.Windows.Forms.DialogResult
        ' Only the open dialog's filter changes to XML; mnuOpen_Click and cmdOpenBatch set it back
        ' to .DAT before their next use.
        CMDialog1Open.Filter = "*.xml|*.xml|All files(*.*)|*.*"
        CMDialog1Open.CheckFileExists = True
        resultado = CMDialog1Open.ShowDialog()
        If resultado = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        Dim errors As String = ""
        ' ImportXML returns a model and fills errors through its second argument. The model is
        ' kept only when errors stays empty; otherwise a plain HazardModel replaces it, as after a
        ' failed .DAT read.
        HM = Crisis.GeneralClasses.HazardModel.ImportXML(CMDialog1Open.FileName, errors)
        If errors = "" Then
            InicializaBotones("Open")
            Me.Text = NOMBRE_VER & " - " & HM.NomSinPathNiExt
        Else
            HM = New Crisis.GeneralClasses.HazardModel
            MsgBox("Errors reading data file: " & vbCrLf & errors, MsgBoxStyle.Critical, "Data file")
            InicializaBotones("Nuevo")
            Me.Text = NOMBRE_VER
        End If
    End Sub


End Class
