Imports CRISIS2007
Imports Crisis.GeneralClasses

''' <summary>
''' Issue 10: Hazard > Disaggregation Charts (frmDesagregar) on the results of a small run.
''' </summary>
<Collection("HM")>
Public Class DisaggregationTests

    Private Const Privado As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ' Two grid sites, (-99, 17.5) and (-98.5, 17.5), one Poisson point source 10 km deep at
    ' (-99, 17), two periods with three levels (10, 31.6, 100 gal) and a table whose median is
    ' 1000 / R gal (sigma 0.5) at both periods. The run writes the .des and .B files next to it.
    Private Shared Function Corrida() As String
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "crisis_issue10")
        IO.Directory.CreateDirectory(dir)
        Dim atn As String = IO.Path.Combine(dir, "T.atn")
        IO.File.WriteAllText(atn, "test" & vbLf & "2, 4, 4" & vbLf & "2, 0, 6.907755" & vbLf & "2, 0" & vbLf &
                             "0.1, 0.5, 0, 0" & vbLf & "1000, 1" & vbLf & "1000, 1" & vbLf &
                             "1, 0.5, 0, 0" & vbLf & "1000, 1" & vbLf & "1000, 1" & vbLf)
        Dim dat As String = IO.Path.Combine(dir, "TWO.DAT")
        IO.File.WriteAllText(dat, String.Join(vbLf, {"[CRISIS2007 format. Be careful when editing this file by hand]",
            "1,1,1,1,1,0,0,0", "Two sites", "1,1,2,3", "0.1,10,100,gal", "1,10,100,gal", "500,3,11,100,200,500,1000,5000,0",
            "-99,17.5,0.5,0.5,2,1", "0", atn, "Point", "1,2,1,True,0.003809254,1.151293", "1", "-99,17,10",
            "2,2,0,7,0,7,4.5,7", "0", "Empty", "Empty"}) & vbLf)
        For I As Integer = 1 To Crisis.Attenuation.Attenuation.ModeloAtenuacion.NUM_MODBI
            Crisis.Attenuation.Attenuation.ModeloAtenuacion.MODBI(I).Initialize(I)
        Next
        Declaraciones.HM = New HazardModel
        Declaraciones.HM.SetDataFile(dat)
        Assert.Equal(0, UBound(Declaraciones.HM.LeeDatos()))
        Assert.Equal(1, CRISISVB.CRISISVB6(New ProgressBar, New ProgressBar, New Label, New Label, New Label, New Label))
        Return IO.Path.Combine(dir, "TWO")
    End Function

    ' The sum of the .des block of site (x, y), measure It and level IA.
    Private Shared Function SumaDes(ByVal base As String, ByVal x As Double, ByVal It As Integer, ByVal IA As Integer) As Double
        Dim des() As String = IO.File.ReadAllLines(base & ".des")
        Dim sitio As Boolean = False
        Dim suma As Double = 0
        For i As Integer = 0 To des.Length - 1
            Dim c() As String = des(i).Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            If c.Length = 2 AndAlso IsNumeric(c(0)) Then sitio = (System.Math.Abs(CDbl(c(0)) - x) < 0.001)
            If sitio And des(i).StartsWith("INTENSITY " & Format(It, "000") & " IA " & Format(IA, "000")) Then
                For k As Integer = i + 2 To i + 1 + HazardModel.NmDes
                    For j As Integer = 1 To HazardModel.NrDes
                        suma += Val(Mid(des(k), 12 + (j - 1) * 11, 11))
                    Next
                Next
            End If
        Next
        Return suma
    End Function

    ' The total exceedance rate the chart shows in lblMensaje.
    Private Shared Function TasaGrafica(ByVal f As frmDesagregar) As Double
        Dim t As String = f.lblMensaje.Text
        Dim k As Integer = InStr(t, "exceedance rate ")
        Assert.True(k > 0, t)
        Return CDbl(Mid(t, k + 16).Split(" "c)(0))
    End Function

    Private Shared Function Dibujo(ByVal f As frmDesagregar, ByVal campo As String) As Crisis.Graph.Graficas.GRAPH_MOS
        Return CType(GetType(frmDesagregar).GetField(campo, Privado).GetValue(f), Crisis.Graph.Graficas.GRAPH_MOS)
    End Function

    ' Answers the form's save dialog with the file name nombre, through the Mono dialog's own box
    ' and button, as a user would.
    Private Shared Function Responde(ByVal dlg As SaveFileDialog, ByVal nombre As String) As Timer
        Dim reloj As New Timer With {.Interval = 100}
        AddHandler reloj.Tick, Sub()
                                   Dim boton As Button = CType(GetType(FileDialog).GetField("openSaveButton", Privado).GetValue(dlg), Button)
                                   If boton Is Nothing OrElse Not boton.Visible Then Exit Sub
                                   CType(GetType(FileDialog).GetField("fileNameComboBox", Privado).GetValue(dlg), ComboBox).Text = nombre
                                   boton.PerformClick()
                               End Sub
        reloj.Start()
        Return reloj
    End Function

    <Fact>
    Public Sub SaveWritesTheChartAndSaveAllOneChartPerMeasure()
        Dim base As String = Corrida()
        For Each n As String In {"_uno.png", "_todas.bmp", "_todas_1.bmp", "_todas_2.bmp"}
            IO.File.Delete(base & n)
        Next
        Using f As New frmDesagregar
            f.Show()
            Application.DoEvents()
            Using reloj As Timer = Responde(f.DialSave, base & "_uno.png")
                f.cmdSave.PerformClick()
            End Using
            Using img As New Bitmap(base & "_uno.png")
                Assert.Equal(f.picEscY.Width + f.picGra.Width, img.Width)
            End Using
            Using reloj As Timer = Responde(f.DialSave, base & "_todas.bmp")
                f.cmdSaveAll.PerformClick()
            End Using
            Assert.False(IO.File.Exists(base & "_todas.bmp"))
            For It As Integer = 1 To 2
                Assert.Equal("BM", IO.File.ReadAllText(base & "_todas_" & It & ".bmp").Substring(0, 2))
            Next
            ' After Save All the chart is that of the chosen measure again.
            Assert.Contains("(T=0.100 s)", f.lblMensaje.Text)
        End Using
    End Sub

    <Fact>
    Public Sub OpensOnTheFirstSiteAndItsBinsAddUpToTheRateOfTheDesFile()
        Dim base As String = Corrida()
        Using f As New frmDesagregar
            f.Show()
            Application.DoEvents()
            Assert.Equal(-99.0, CDbl(f.txtX.Text))
            Assert.NotNull(Dibujo(f, "G_PicGra").BM)
            Assert.NotNull(Dibujo(f, "G_PicMap").BM)
            ' Return period 100 years (the default): the bins add up to 1/100.
            Assert.Equal(0.01, TasaGrafica(f), 4)

            ' At the intensity of level 2 the bins add up to the .des block of that level.
            f.optIntensity.Checked = True
            f.txtInt.Text = CStr(Declaraciones.HM.Ospec(1).IntensityLevel(2))
            f.cmdDraw.PerformClick()
            Dim suma As Double = SumaDes(base, -99, 1, 2)
            Assert.True(suma > 0)
            Assert.Equal(1.0, TasaGrafica(f) / suma, 4)

            ' An intensity typed outside the measure's range (10 to 100 gal) is brought back into it.
            Dim valida As MethodInfo = GetType(frmDesagregar).GetMethod("txtInt_Validating", Privado)
            f.txtInt.Text = "1000"
            valida.Invoke(f, New Object() {f.txtInt, New ComponentModel.CancelEventArgs})
            Assert.Equal(100.0, CDbl(f.txtInt.Text))
            f.txtInt.Text = "1"
            valida.Invoke(f, New Object() {f.txtInt, New ComponentModel.CancelEventArgs})
            Assert.Equal(10.0, CDbl(f.txtInt.Text))
            ' Text that is not a number is brought into range too, and a return period becomes 1.
            f.txtInt.Text = "abc"
            valida.Invoke(f, New Object() {f.txtInt, New ComponentModel.CancelEventArgs})
            Assert.Equal(10.0, CDbl(f.txtInt.Text))
            f.txtRP.Text = ""
            GetType(frmDesagregar).GetMethod("txtRP_Validating", Privado).Invoke(f, New Object() {f.txtRP, New ComponentModel.CancelEventArgs})
            Assert.Equal("1", f.txtRP.Text)
            f.txtRP.Text = "100"
            f.txtInt.Text = CStr(Declaraciones.HM.Ospec(1).IntensityLevel(2))

            ' A click on the other site of the map draws that site's chart.
            Dim p As Point = Dibujo(f, "G_PicMap").LogToPix(-98.5, 17.5)
            GetType(frmDesagregar).GetMethod("picMap_MouseClick", Privado).Invoke(f, New Object() {f.picMap, New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
            Assert.Equal(-98.5, CDbl(f.txtX.Text))
            Assert.Equal("2 , 1", f.txtCiudad.Text)
            Assert.Equal(1.0, TasaGrafica(f) / SumaDes(base, -98.5, 1, 2), 4)

            ' The second measure, then the overlays, redraw it.
            f.numIt.Value = 2
            Assert.Equal("1.0000", f.txtPeriodo.Text)
            Assert.Contains("(T=1.000 s)", f.lblMensaje.Text)
            Assert.Equal(1.0, TasaGrafica(f) / SumaDes(base, -98.5, 2, 2), 4)
            f.chkSources.Checked = True
            Assert.Contains("(T=1.000 s)", f.lblMensaje.Text)

            ' A return period far beyond the hazard curve leaves nothing to disaggregate.
            f.optRP.Checked = True
            f.txtRP.Text = "1E+12"
            f.cmdDraw.PerformClick()
            Assert.EndsWith("nothing to disaggregate", f.lblMensaje.Text)
        End Using
    End Sub
End Class
