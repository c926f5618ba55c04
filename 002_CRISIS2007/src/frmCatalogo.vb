' Computes seismic hazard maps from an earthquake catalogue rather than from source geometries.
' LeerCatalogo fills the shared arrays EventSet and ModAt from the chosen .cat file, one slot per
' event starting at 1. CalcularPeligro runs on the hazard button and must read the catalogue
' before its grid loop, since both arrays are replaced on each run. It then splits each event into
' five weighted point sub-events through GetSubEvents and accumulates exceedance rates at every
' grid point of HM.MALLA. The per-period output files of the currently loaded model (HM.NomSinExt)
' are overwritten.
Imports Crisis.GeneralClasses
Imports Crisis.Geometry
Imports Crisis.GeneralFunctions
Imports System.Collections
Imports System.Math
Imports System.Windows.Forms

Partial Public Class frmCatalogo

    ''' <summary>
    ''' Events of the last catalogue read, indexed 1 to the event count with slot 0 unused; a read
    ''' error leaves the slots after the failing event as Nothing.
    ''' </summary>
    Private EventSet() As Clases.ParamJB
    ''' <summary>
    ''' Attenuation model number of each event, parallel to EventSet; values outside 1..HM.Nmod are
    ''' kept, but the event is skipped when computing.
    ''' </summary>
    Private ModAt() As Integer

    Public Sub New()
        InitializeComponent()
        ' CalcularPeligro runs on each click of the hazard button.
        AddHandler cmdHazard.Click, AddressOf CalcularPeligro
    End Sub

    Private Sub txtCatalogo_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCatalogo.DoubleClick
        ' Only an existing file can be chosen; cancelling leaves the previous catalogue path in
        ' the text box.
        Dial1.CheckFileExists = True
        Dial1.FileName = "*.cat"
        If Dial1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
        txtCatalogo.Text = Dial1.FileName
    End Sub

    ''' <summary>
    ''' Spreads an event over five points: index 1 at the centre with 40% of the weight, and indices
    ''' 2 to 5 offset by Pert in +y, +x, -x and -y with 15% each, so the weights sum to the event
    ''' weight. For example, Peso 0.05 gives 0.02 and four of 0.0125. Slot 0 stays Nothing, and all
    ''' five keep the event magnitude.
    ''' </summary>
    Private Function GetSubEvents(ByVal Base As Clases.ParamJB, ByVal Pert As Double) As Clases.ParamJB()
        Dim tVals() As Clases.ParamJB = New Clases.ParamJB(5) {}
        Dim xC As PointType
        Dim j As Integer
        xC = New PointType(Base.Centro)
        tVals(1) = New Clases.ParamJB(New Triangulo, xC, 0, 0, 0, Base.Peso * 0.4)
        xC.x = Base.Centro.x : xC.y = Base.Centro.y + Pert
        tVals(2) = New Clases.ParamJB(New Triangulo, xC, 0, 0, 0, Base.Peso * 0.15)
        xC.x = Base.Centro.x + Pert : xC.y = Base.Centro.y
        tVals(3) = New Clases.ParamJB(New Triangulo, xC, 0, 0, 0, Base.Peso * 0.15)
        xC.x = Base.Centro.x - Pert : xC.y = Base.Centro.y
        tVals(4) = New Clases.ParamJB(New Triangulo, xC, 0, 0, 0, Base.Peso * 0.15)
        xC.x = Base.Centro.x : xC.y = Base.Centro.y - Pert
        tVals(5) = New Clases.ParamJB(New Triangulo, xC, 0, 0, 0, Base.Peso * 0.15)
        For j = 1 To 5
            tVals(j).Magnitud = Base.Magnitud
        Next
        Return tVals
    End Function
    Private Function LeerCatalogo() As ArrayList
        Dim Magnitud As Double, tPeso As Double

        Dim aMensaje As New ArrayList
        ' The same file number is closed in both the normal and the error path.
        Dim FileN As Integer = FreeFile()

        Dim xC As PointType
        Try
            FileOpen(FileN, txtCatalogo.Text, OpenMode.Input, OpenAccess.Read)

            Dim NEvents As Integer


            ' The file starts with the event count and a weight divisor, followed by x, y, depth,
            ' magnitude and model number for each event.
            Input(FileN, NEvents)
            Input(FileN, tPeso)

            ' ReDim replaces both arrays, so events of a previous catalogue are dropped; an error
            ' before this point leaves EventSet as the caller set it.
            ReDim EventSet(NEvents)
            ReDim ModAt(NEvents)
            For nEvt As Integer = 1 To NEvents
                xC = New PointType
                Input(FileN, xC.x)
                Input(FileN, xC.y)
                Input(FileN, xC.z)
                ' Depths shallower than 15 are raised to 15, which also keeps every hypocentral
                ' distance at 15 or more.
                If xC.z < 15 Then xC.z = 15
                Input(FileN, Magnitud)
                Input(FileN, ModAt(nEvt))
                If ModAt(nEvt) > HM.Nmod Or ModAt(nEvt) <= 0 Then
                    aMensaje.Add("Attenuation model for event " & nEvt & " does not exist")
                End If
                Dim Triang As New Triangulo
                ' Every event gets weight 1/tPeso; with tPeso 20, each event counts 0.05 before
                ' GetSubEvents splits it.
                EventSet(nEvt) = New Clases.ParamJB(Triang, xC, 0, 0, 0, 1 / tPeso)
                EventSet(nEvt).Magnitud = Magnitud
            Next

            FileClose(FileN)
            Return aMensaje
        Catch ex As Exception
            FileClose(FileN)
            aMensaje.Add(ex.Message)
            Return aMensaje
        End Try
    End Function

    ''' <summary>
    ''' Hazard from the catalogue: at every grid point, for every period J and intensity level a,
    ''' rate(a) = sum over events and their five sub-events of Peso * P(I > a | M, R, H), with the
    ''' event's attenuation model. R is the epicentral distance for EPICENTRAL and JOYNER_BOORE
    ''' models and the hypocentral distance otherwise (a catalogue event is a point); H is the
    ''' event depth. The rates go into the model's per-period binary files NomSinExt.B1..B<NT>,
    ''' laid out as CRISISVB6 writes them (NA Singles per grid point, rows K = 1..Nla, M = 1..Nlo,
    ''' zeros outside the reducing polygons), so that the hazard map screen shows them.
    ''' </summary>
    Private Sub CalcularPeligro(ByVal sender As Object, ByVal e As EventArgs)
        Dim Mensajes As ArrayList
        Dim Pert As Double = Val(txtPert.Text)
        Dim SubEventos() As Clases.ParamJB
        Dim Tasa(,) As Double
        Dim Unidad() As Integer
        Dim SITE As PointType
        Dim R As Double, H As Double
        Dim Calaca As ERN.RandomFunctions.VariableAleatoria
        Dim Modelo As Crisis.Attenuation.Attenuation.ModeloAtenuacion
        Dim ff As String

        ListBox1.Items.Clear()
        If HM.NomSinExt = "" Or HM.NT = 0 Then
            ListBox1.Items.Add("Open or save a data file first: the maps are written as its results")
            Exit Sub
        End If
        cmdHazard.Enabled = False
        ListBox1.Items.Add("Reading catalogue " & txtCatalogo.Text)
        ' A catalogue that cannot be opened must not leave the events of an earlier one.
        EventSet = Nothing
        Mensajes = LeerCatalogo()
        For Each Texto As Object In Mensajes
            ListBox1.Items.Add(Texto)
        Next
        ' EventSet is still Nothing only when the read failed before the arrays were sized.
        If EventSet Is Nothing Then
            cmdHazard.Enabled = True
            Exit Sub
        End If
        ListBox1.Items.Add("Events read: " & UBound(EventSet))

        ' One binary output file per period J, held in slot J; slot 0 is unused.
        ReDim Unidad(HM.NT)
        For J As Integer = 1 To HM.NT
            ff = HM.NomSinExt & ".B" & Trim(Str(J))
            ' Deleting first makes each file start empty, since opening in Binary mode does not
            ' truncate an existing file.
            If My.Computer.FileSystem.FileExists(ff) Then My.Computer.FileSystem.DeleteFile(ff)
            Unidad(J) = FreeFile()
            FileOpen(Unidad(J), ff, OpenMode.Binary)
        Next

        pbSites.Minimum = 0
        pbSites.Maximum = HM.MALLA.Nla * HM.MALLA.Nlo
        pbSites.Value = 0
        pbPeriodos.Minimum = 0
        pbPeriodos.Maximum = HM.NT
        Try
            For K As Integer = 1 To HM.MALLA.Nla
                For M As Integer = 1 To HM.MALLA.Nlo
                    SITE = HM.MALLA.LongLat(M, K)
                    pbSites.Value = pbSites.Value + 1
                    ' ReDim zeroes the rates for each site; a site outside the reducing polygons
                    ' still writes its zeros, so every file keeps one record per grid point in K,
                    ' M order.
                    ReDim Tasa(Crisis.Attenuation.Attenuation.Ordenadas.NA, HM.NT)
                    If HM.MALLA.DentroPoligonosReductores(SITE) <> 0 Then
                        For nEvt As Integer = 1 To UBound(EventSet)
                            ' Events left unread by a read error, and events whose model does not
                            ' exist (already reported), add nothing.
                            If EventSet(nEvt) Is Nothing Then Continue For
                            If ModAt(nEvt) > HM.Nmod Or ModAt(nEvt) <= 0 Then Continue For
                            Modelo = HM.AttMod(ModAt(nEvt))
                            SubEventos = GetSubEvents(EventSet(nEvt), Pert)
                            For s As Integer = 1 To 5
                                H = SubEventos(s).Centro.z
                                R = PointType.DistanceKm(SITE, SubEventos(s).Centro)
                                ' For EPICENTRAL and JOYNER_BOORE models, R stays the surface
                                ' distance; otherwise, for example, 30 km at depth 40 km becomes
                                ' 50 km.
                                If Modelo.TipoDis <> Enumerations.TipoDistancia.EPICENTRAL And Modelo.TipoDis <> Enumerations.TipoDistancia.JOYNER_BOORE Then
                                    R = Sqrt(R * R + H * H)
                                End If
                                For J As Integer = 1 To HM.NT
                                    ' Calaca describes the intensity distribution for this period,
                                    ' magnitude, distance and depth; ProbEx then gives the chance
                                    ' of exceeding each intensity level of the period.
                                    Calaca = Modelo.Calaca(HM.Ospec(J).T, SubEventos(s).Magnitud, R, H)
                                    For IM As Integer = 1 To Crisis.Attenuation.Attenuation.Ordenadas.NA
                                        Tasa(IM, J) = Tasa(IM, J) + SubEventos(s).Peso * Calaca.ProbEx(HM.Ospec(J).IntensityLevel(IM))
                                    Next
                                Next
                            Next
                        Next
                    End If
                    For J As Integer = 1 To HM.NT
                        pbPeriodos.Value = J
                        For IM As Integer = 1 To Crisis.Attenuation.Attenuation.Ordenadas.NA
                            ' Record number -1 writes at the current position, so the Singles
                            ' follow in the order they are computed.
                            FilePut(Unidad(J), CSng(Tasa(IM, J)), -1)
                        Next
                    Next
                    ' Lets the progress bars repaint and the form respond between grid points.
                    My.Application.DoEvents()
                Next
            Next
            ListBox1.Items.Add("Hazard maps written to " & HM.NomSinExt & ".B1 to .B" & HM.NT)
            ' These main-form controls are enabled only when the whole grid was written without
            ' error.
            frmBas.cmdHazard.Enabled = True
            frmBas.mnuHazardMaps.Enabled = True
            frmBas.mnuResultados.Enabled = True
        Catch ex As Exception
            ListBox1.Items.Add("Errors computing hazard: " & ex.Message)
        End Try
        ' Files are closed after both success and error, so an error leaves a partial map on disk.
        For J As Integer = 1 To HM.NT
            FileClose(Unidad(J))
        Next
        ' Selecting the last message scrolls the list to it.
        ListBox1.SelectedIndex = ListBox1.Items.Count - 1
        cmdHazard.Enabled = True
    End Sub

End Class
