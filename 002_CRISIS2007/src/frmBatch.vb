' Runs a hazard computation for each data file listed in a batch file and, if asked, merges the
' branches' .gra results into one logic-tree file. On load, the form lists the raw lines of
' HM.BatchFile. Ejecutar parses paths and weights, skips files whose results are current
' (CalcularGra), builds a fresh global HM for each file and calls CRISISVB6. LogicTreeCombination
' then reads every branch's .gra file in lockstep and writes weighted moments and lognormal
' percentiles. Cancelar and Ejecutar share the MATAR_CRISIS flag, and at the end Ejecutar restores
' the model that HM held before.
Option Strict Off
Option Explicit On

Imports Crisis.GeneralFunctions
Imports Crisis.Attenuation
Imports ERN.RandomFunctions
Imports System.Math
Imports System.IO

Partial Public Class frmBatch

    Public Sub New()
        InitializeComponent()
        ' Ejecutar has no Handles clause, so this line is what connects it to the Run button.
        AddHandler cmdRun.Click, AddressOf Ejecutar
    End Sub

    Private Sub Cargar(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim NumFichero As Integer
        Dim Linea As String
        ' When the batch file is missing, the form closes from inside its own Load event and
        ' nothing else is set up.
        If Not My.Computer.FileSystem.FileExists(HM.BatchFile) Then
            MsgBox("Data file for batch run " & HM.BatchFile & " does not exist", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Reading batch data file")
            Me.Close()
            Exit Sub
        End If
        hlp.HelpNamespace = modHelp.HELPNAMESPACE
        Me.hlp.SetHelpKeyword(Me, IDH_batch_execution.ToString())
        Me.hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
        Me.hlp.SetShowHelp(Me, True)
        cmdRun.Enabled = True

        cmdExit.Enabled = True
        cmdCancel.Enabled = False
        ListLog.Items.Clear()
        Me.Text = "BATCH RUN - " & NOMBRE_VER & " " & HM.BatchFile

        listDataFiles.Items.Clear()

        ' Lines are listed exactly as read, blank ones included; Ejecutar trims them and skips
        ' empty ones when it parses paths and weights.
        NumFichero = FreeFile()
        FileOpen(NumFichero, HM.BatchFile, OpenMode.Input)
        While Not EOF(NumFichero)
            Linea = LineInput(NumFichero)
            listDataFiles.Items.Add(Linea)
        End While
        FileClose(NumFichero)
    End Sub
    Private Sub Salir(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Closes the branch handles at indexes 1 to NumArchivos, since index 0 is unused, then closes
    ''' the combined output. It leaves only Exit enabled.
    ''' </summary>
    Sub PreparaSalida(ByVal NumArchivos As Integer, ByVal Ifile() As Integer, ByVal Ifile0 As Integer)
        Dim I As Integer

        cmdCancel.Enabled = False
        cmdRun.Enabled = False
        cmdExit.Enabled = True

        For I = 1 To NumArchivos
            FileClose(Ifile(I))
        Next

        FileClose(Ifile0)
    End Sub

    ''' <summary>
    ''' The flag is set only after the user confirms; Ejecutar checks it after each file and then
    ''' stops the batch.
    ''' </summary>
    Private Sub Cancelar(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Dim Resp As MsgBoxResult

        Resp = MsgBox("Do you really want to cancel this run?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)

        If Resp = MsgBoxResult.Yes Then
            MATAR_CRISIS = True
            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub
    ''' <summary>
    ''' Returns True when the .gra file beside the data file is missing or not strictly newer. If
    ''' both files have the same write time, the file is computed again.
    ''' </summary>
    Private Function CalcularGra(ByVal ArchDat As String) As Boolean
        Dim ArchGra As String
        Dim RutaGra As String
        Dim FechaGra As Date
        Dim FechaDat As Date

        ArchGra = Path.GetFileNameWithoutExtension(ArchDat)

        RutaGra = Path.GetDirectoryName(ArchDat) + "\" + ArchGra + ".gra"

        If Not File.Exists(RutaGra) Then
            Return True 'Si no existe el fichero, se calcula el peligro
        Else
            FechaDat = File.GetLastWriteTime(ArchDat)
            FechaGra = File.GetLastWriteTime(RutaGra)
            If FechaDat < FechaGra Then
                Return False
            Else
                Return True
            End If
        End If


    End Function

    ''' <summary>
    ''' Merges branch results stored in the same 1-based layout, with ArchivosDat(0) unused so that
    ''' UBound gives the branch count. Each Prob(I) is used as given, without normalising. Returns
    ''' "" on success or an error message, and closes all files on both paths.
    ''' </summary>
    Private Function LogicTreeCombination(ByVal ArchResAgr As String, ByVal ArchivosDat() As String, ByVal Prob() As Double) As String
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim n As Integer
        Dim N1 As Integer
        Dim Intensidades(,) As Double
        Dim Lambda1(,) As Double
        Dim Lambda2(,) As Double
        Dim Mu As Double
        Dim Sigma2 As Double
        Dim Sigma As Double
        Dim SigmaLn As Double
        Dim Mediana As Double
        Dim SG05 As Double
        Dim SG16 As Double
        Dim SG50 As Double
        Dim SG84 As Double
        Dim SG95 As Double
        Dim M1 As Double, M2 As Double, Vari As Double

        Dim Ifile() As Integer, IFile0 As Integer
        Dim Linea As String = ""
        Const LineasTitulo As Integer = 7
        Dim NumArchivos As Integer

        NumArchivos = UBound(ArchivosDat, 1)
        IFile0 = FreeFile()
        FileOpen(IFile0, ArchResAgr, OpenMode.Output)

        ReDim Ifile(NumArchivos)

        Try
        ' Each branch starts with seven header lines; they are read from every file to keep the
        ' readers aligned, but only the first file's headers are copied.
        For I = 1 To NumArchivos
            Ifile(I) = FreeFile()
            FileOpen(Ifile(I), Crisis.GeneralFunctions.Text.QuitaExtension(ArchivosDat(I)) & ".gra", OpenMode.Input)
            For J = 1 To LineasTitulo
                Linea = LineInput(Ifile(I))
                If I = 1 Then
                    PrintLine(IFile0, Linea)
                End If
            Next
        Next

            ' All branches read into this one array, so the intensity values written out are those
            ' read from the last branch.
            ReDim Intensidades(Crisis.Attenuation.Attenuation.Ordenadas.NA, HM.NT)
            ' Reading is purely sequential, so this loop order and the polygon skip must match the
            ' order in which the .gra site blocks were written.
            For n = 1 To HM.MALLA.Nla
                For N1 = 1 To HM.MALLA.Nlo
                    ' The run writes .gra blocks only for the sites inside the reducing polygons.
                    If HM.MALLA.DentroPoligonosReductores(HM.MALLA.LongLat(N1, n)) = 0 Then Continue For
                    ReDim Lambda1(Crisis.Attenuation.Attenuation.Ordenadas.NA, HM.NT)
                    ReDim Lambda2(Crisis.Attenuation.Attenuation.Ordenadas.NA, HM.NT)

                    For I = 1 To Crisis.Attenuation.Attenuation.Ordenadas.NA
                        For J = 1 To HM.NT
                            Lambda1(I, J) = 0.0
                            Lambda2(I, J) = 0.0
                        Next
                    Next

                    ' For each site, every branch holds a site header line (copied from branch 1
                    ' only), then for each period a header line followed by NA triples of
                    ' intensity, mean and variance.
                    For I = 1 To NumArchivos
                        Linea = LineInput(Ifile(I))
                        If I = 1 Then
                            PrintLine(IFile0, Linea)
                        End If
                        For J = 1 To HM.NT
                            Linea = LineInput(Ifile(I))
                            For K = 1 To Crisis.Attenuation.Attenuation.Ordenadas.NA
                                Input(Ifile(I), Intensidades(K, J))
                                Input(Ifile(I), M1)
                                Input(Ifile(I), Vari)
                                ' The second raw moment is variance plus mean squared, so the
                                ' weighted sums give the mixture's mean and second moment.
                                ' Example: weights 0.6 and 0.4, means 0.01 and 0.02, variances 0
                                ' give Mu = 0.014 and Lambda2 = 0.00022.
                                M2 = Vari + M1 * M1

                                Lambda1(K, J) = Lambda1(K, J) + (M1 * Prob(I))
                                Lambda2(K, J) = Lambda2(K, J) + (M2 * Prob(I))
                            Next
                        Next
                    Next

                    For J = 1 To HM.NT
                        PrintLine(IFile0, "INTENSITY " & J)
                        For K = 1 To Crisis.Attenuation.Attenuation.Ordenadas.NA
                            Mu = Lambda1(K, J)
                            Sigma2 = Lambda2(K, J) - Mu * Mu
                            ' Sigma here is the squared coefficient of variation. Continuing the
                            ' example: Sigma2 = 0.00022 - 0.000196 = 0.000024, so Sigma is about
                            ' 0.1224.
                            Sigma = Sigma2 / Mu / Mu
                            ' With every branch at zero rate there is no spread, and the median
                            ' and percentiles are 0.
                            If Mu = 0 Then Sigma = 0

                            ' These are lognormal parameters matched to Mu and the coefficient of
                            ' variation. In the example, SigmaLn = sqrt(ln 1.1224), about 0.340,
                            ' and Mediana = 0.014 * exp(-0.0577), about 0.0132.
                            SigmaLn = Sqrt(Log(1 + Sigma))
                            Mediana = Mu * Exp(-(SigmaLn ^ 2) / 2)

                            ' Each percentile scales the median by exp(FNorInv(p) * SigmaLn); when
                            ' SigmaLn is 0, all of them equal the median.
                            SG05 = Mediana * Exp(VariableAleatoria.FNorInv(0.05) * SigmaLn)
                            SG16 = Mediana * Exp(VariableAleatoria.FNorInv(0.16) * SigmaLn)
                            SG50 = Mediana
                            SG84 = Mediana * Exp(VariableAleatoria.FNorInv(0.84) * SigmaLn)
                            SG95 = Mediana * Exp(VariableAleatoria.FNorInv(0.95) * SigmaLn)

                            ' Each intensity gets one row of eight columns: intensity, mean,
                            ' variance, then the 5th, 16th, 50th, 84th and 95th percentiles.
                            PrintLine(IFile0, String.Concat(Format(Intensidades(K, J), "0.00000E+00"), "  ", Format(Mu, "0.00000E+00"), "  ", Format(Sigma2, "0.00000E+00"), "  ", _
                            Format(SG05, "0.00000E+00"), "  ", Format(SG16, "0.00000E+00"), "  ", _
                            Format(SG50, "0.00000E+00"), "  ", Format(SG84, "0.00000E+00"), "  ", _
                            Format(SG95, "0.00000E+00"), "  "))
                        Next
                    Next
                Next
            Next
            Call PreparaSalida(NumArchivos, Ifile, IFile0)
            LogicTreeCombination = ""
        Catch ex As Exception
            Call PreparaSalida(NumArchivos, Ifile, IFile0)
            LogicTreeCombination = "Errors while computing logic-tree combination: " & ex.Message
        End Try

    End Function


    ''' <summary>
    ''' Scrolls the log to its last entry and leaves Run disabled, so the form must be reopened to
    ''' run another batch.
    ''' </summary>
    Private Sub Terminamos()
        ListLog.SelectedIndex = ListLog.Items.Count - 1
        cmdCancel.Enabled = False
        cmdRun.Enabled = False
        cmdExit.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs every data file of the list whose .gra results are missing or older (CalcularGra), and
    ''' when chkLogicTree is ticked combines the branches' .gra files.
    ''' Batch file layout: one data file per line, its path (absolute, or relative to the batch
    ''' file's folder) optionally followed by a comma and the branch weight, for example
    ''' "branch1.DAT, 0.6". Blank lines are skipped. Weights are needed only for the logic-tree
    ''' combination, which is written next to the batch file as "<batch name>_LogicTree.gra".
    ''' </summary>
    Private Sub Ejecutar(ByVal sender As Object, ByVal e As EventArgs)
        ' The batch file name is kept here because HM is replaced for every data file.
        Dim ArchivoBatch As String = HM.BatchFile
        ' This reference lets the model that was open before the batch be put back at the end.
        Dim ModeloActual As Crisis.GeneralClasses.HazardModel = HM
        Dim Archivos() As String
        Dim Pesos() As Double
        Dim NumArchivos As Integer = 0
        Dim ConPesos As Boolean = True
        Dim Cancelado As Boolean = False
        Dim Linea As String
        Dim Coma As Integer
        Dim IRET As Integer
        Dim Errores() As String
        Dim Resultado As String
        Dim ArchResAgr As String = Crisis.GeneralFunctions.Text.QuitaExtension(ArchivoBatch) & "_LogicTree.gra"

        ' The arrays are sized for every list line and trimmed after parsing to the non-blank
        ' count, with index 0 unused.
        ReDim Archivos(listDataFiles.Items.Count), Pesos(listDataFiles.Items.Count)
        For Each Item As Object In listDataFiles.Items
            Linea = Trim(CStr(Item))
            If Linea = "" Then Continue For
            NumArchivos = NumArchivos + 1
            ' InStrRev finds the last comma, so the weight must come last. Example: "branch1.DAT,
            ' 0.6" gives Coma = 12, path "branch1.DAT" and weight Val(" 0.6") = 0.6; a non-numeric
            ' weight gives 0.
            Coma = InStrRev(Linea, ",")
            If Coma > 0 Then
                Pesos(NumArchivos) = Val(Mid(Linea, Coma + 1))
                Linea = Trim(Linea.Substring(0, Coma - 1))
            Else
                ' One line without a weight turns off the logic-tree combination for the whole
                ' batch.
                ConPesos = False
            End If
            ' Path.Combine returns the second path unchanged when it is rooted, so absolute paths
            ' are kept and relative ones resolve against the batch file's folder.
            Archivos(NumArchivos) = Path.Combine(Path.GetDirectoryName(ArchivoBatch), Linea)
        Next
        ReDim Preserve Archivos(NumArchivos), Pesos(NumArchivos)

        cmdRun.Enabled = False
        cmdExit.Enabled = False
        cmdCancel.Enabled = True
        ListLog.Items.Clear()
        listErrores.Items.Clear()
        ' The flag is cleared so that a cancel from an earlier run does not stop this one.
        MATAR_CRISIS = False

        For I As Integer = 1 To NumArchivos
            txtnom.Text = Archivos(I)
            If Not File.Exists(Archivos(I)) Then
                listErrores.Items.Add(Archivos(I) & ": file does not exist")
                ListLog.Items.Add("Data file " & Archivos(I) & " does not exist")
                Continue For
            End If
            If Not CalcularGra(Archivos(I)) Then
                ListLog.Items.Add("Results of " & Archivos(I) & " are up to date; not computed")
                Continue For
            End If
            ListLog.Items.Add("Computing " & Archivos(I) & " (started " & CStr(TimeOfDay) & ")")
            ListLog.SelectedIndex = ListLog.Items.Count - 1
            My.Application.DoEvents()
            Try
                ' A new model for each file keeps settings read for one branch out of the next.
                HM = New Crisis.GeneralClasses.HazardModel
                HM.SetDataFile(Archivos(I))
                Errores = HM.LeeDatos()
                ' LeeDatos returns an array of error texts, and an upper bound of 0 counts as no
                ' errors.
                If UBound(Errores, 1) <> 0 Then
                    For Each Texto As String In Errores
                        If Texto <> "" Then listErrores.Items.Add(Archivos(I) & ": " & Texto)
                    Next
                    ListLog.Items.Add("Errors reading data file " & Archivos(I) & "; not computed")
                    Continue For
                End If
                ' The .gra file is always written in a batch: it tells later runs that the file is
                ' done (CalcularGra) and it is what the logic-tree combination reads.
                HM.FILEGRA = 1
                ' A return value of 9 is treated below as a cancellation, the same as
                ' MATAR_CRISIS.
                IRET = CRISISVB6(pbsites, pbPeriods, lblSite, lblDistances, lblTime, lblTimeRemaining)
            Catch ex As Exception
                ' After a failure, the open output files are closed and the partial .gra is
                ' deleted so that CalcularGra does not take it as current.
                CierraArchivos(HM.NT)
                If File.Exists(HM.NomSinExt & ".gra") Then File.Delete(HM.NomSinExt & ".gra")
                listErrores.Items.Add(Archivos(I) & ": " & ex.Message)
                ListLog.Items.Add("Errors computing " & Archivos(I) & ": " & ex.Message)
                Continue For
            End Try
            If IRET = 9 Or MATAR_CRISIS Then
                ' The unfinished .gra is dropped, or the next run would take it as up to date.
                If File.Exists(HM.NomSinExt & ".gra") Then File.Delete(HM.NomSinExt & ".gra")
                ListLog.Items.Add("Batch run cancelled by the user while computing " & Archivos(I))
                Cancelado = True
                Exit For
            End If
            ListLog.Items.Add("Finished " & Archivos(I) & " (" & CStr(TimeOfDay) & ")")
        Next

        If chkLogicTree.Checked And Not Cancelado Then
            ' The combination also needs at least one non-blank line, since it reads Archivos(1)
            ' for the grid.
            If Not ConPesos Or NumArchivos = 0 Then
                ListLog.Items.Add("Logic-tree combination not done: every data file line needs its branch weight after a comma")
            Else
                ' The combination walks the grid and periods of HM, so the first branch is loaded.
                Try
                    ' HM.LeeDatos must run before LogicTreeCombination, which takes HM.NT and
                    ' HM.MALLA from the first branch; exceptions from loading are reported like
                    ' combination errors.
                    HM = New Crisis.GeneralClasses.HazardModel
                    HM.SetDataFile(Archivos(1))
                    HM.LeeDatos()
                    Resultado = LogicTreeCombination(ArchResAgr, Archivos, Pesos)
                Catch ex As Exception
                    Resultado = "Errors while computing logic-tree combination: " & ex.Message
                End Try
                If Resultado = "" Then
                    ListLog.Items.Add("Logic-tree combination written to " & ArchResAgr)
                Else
                    listErrores.Items.Add(Resultado)
                    ListLog.Items.Add(Resultado)
                End If
            End If
        End If

        ' The model that was open before the batch is given back to the main window.
        HM = ModeloActual
        ' Terminamos then leaves only Exit enabled.
        ListLog.Items.Add("Batch run ended on " & CStr(Today) & " at " & CStr(TimeOfDay))
        Call Terminamos()
    End Sub

End Class
