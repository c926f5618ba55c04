Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports Crisis.Geometry
Imports Crisis.GeneralFunctions.Interpolation
Imports Crisis.Attenuation.Attenuation
Imports Crisis.Graph.Graficas
Imports CRISIS2007.Declaraciones
Imports ERN.FileTypes
Imports ERN.FileTypes.Enumeraciones


Partial Public Class frmPeligro
Private Const Nsuav As Int32 = 0
Private Const Ncen As Int32 = 10
Private G_Picture1 As Crisis.Graph.Graficas.GRAPH_MOS
Private G_Picture2 As Crisis.Graph.Graficas.GRAPH_MOS
Private G_Picture3 As Crisis.Graph.Graficas.GRAPH_MOS
Private G_Picture4 As Crisis.Graph.Graficas.GRAPH_MOS
#Region "Variables para manejo de zoom y cursores"
''' <summary>
''' A0 and Da are in natural-log units; GeneraGraficas exponentiates A0 + (Nx-1)*Da to get the
''' intensity.
''' </summary>
Dim A0() As Double      ' Intensidad mínima para cada periodo
Dim Au() As Double      ' Intensidad máxima para cada periodo
Dim Da() As Double      ' Delta de intensidades para cada periodo
Dim NomPer() As String
Dim ArchPer() As String
' Posición de puntos en el picture box donde se hizo zooom en cuadrito
Dim F_Inactiva As Boolean = True
Dim YaEmpeceZoomCuadro As Boolean = False
Dim P_Inicial As Point
Dim P_Final As Point
#End Region
' Tablas que guardan los valores pre-calculados
Private Tabla_General(,,,) As Double = New Double(0, 0, 0, 0) {}
Private Tabla As Double(,) = New Double(0, 0) {}
''' <summary>
''' Tabla de color a partir de valor normalizado entre 0 y 1.
''' </summary>
''' <param name="Z">Valor del parámetro</param>
''' <param name="Zmax">Valor máximo del parámetro</param>
''' <param name="Zmin">Valor mínimo del parámetro</param>
''' <returns>Un color</returns>
Function SacaColor(ByVal Z As Double, ByVal Zmax As Double, ByVal Zmin As Double) As Color
    Dim rojo As Byte
    Dim verde As Byte
    Dim azul As Byte
    Dim Alfa As Byte = 200
    Dim TablaColor(6, 3) As Integer
    TablaColor(1, 1) = 255 : TablaColor(1, 2) = 255 : TablaColor(1, 3) = 255
    TablaColor(2, 1) = 0 : TablaColor(2, 2) = 200 : TablaColor(2, 3) = 200
    TablaColor(3, 1) = 0 : TablaColor(3, 2) = 128 : TablaColor(3, 3) = 64
    TablaColor(4, 1) = 255 : TablaColor(4, 2) = 255 : TablaColor(4, 3) = 0
    TablaColor(5, 1) = 255 : TablaColor(5, 2) = 128 : TablaColor(5, 3) = 0
    TablaColor(6, 1) = 255 : TablaColor(6, 2) = 0 : TablaColor(6, 3) = 0

    Dim vr As Double
    Dim vg As Double
    Dim vb As Double
    Dim Im() As Double = New Double(6) {} : Im(1) = 0.0 : Im(2) = 0.1 : Im(3) = 0.3 : Im(4) = 0.6 : Im(5) = 0.8 : Im(6) = 1.0
    Dim Ntablas As Int32 = 5
    Dim i As Int32
    Dim Normalizado As Double
    ' Normalizes Z to 0 to 1 between Zmin and Zmax. Values outside that range take the end
    ' colors: white at the bottom, red at the top.
    Normalizado = (Z - Zmin) / (Zmax - Zmin)
    If Normalizado < 0 Then Normalizado = 0.0
    If Normalizado > 1 Then Normalizado = 1.0
    ' Normalizado is clamped to at most 1 = Im(6), so the loop always exits with i between 2 and
    ' 6. Row i-1 is therefore never below 1.
    For i = 2 To Ntablas + 1
        If Normalizado <= Im(i) Then Exit For
    Next i
    ' Linear blend between breakpoints. Example: a normalized value of 0.45 falls in 0.3 to
    ' 0.6. Red is 0 + 255/0.3*0.15 = 127.5, green 128 + 127/0.3*0.15 = 191.5, blue 64 -
    ' 64/0.3*0.15 = 32. After rounding to Byte this gives (128, 192, 32) at alpha 200.
    vr = (TablaColor(i, 1) - TablaColor(i - 1, 1)) / (Im(i) - Im(i - 1))
    vg = (TablaColor(i, 2) - TablaColor(i - 1, 2)) / (Im(i) - Im(i - 1))
    vb = (TablaColor(i, 3) - TablaColor(i - 1, 3)) / (Im(i) - Im(i - 1))
    rojo = TablaColor(i - 1, 1) + vr * (Normalizado - Im(i - 1))
    verde = TablaColor(i - 1, 2) + vg * (Normalizado - Im(i - 1))
    azul = TablaColor(i - 1, 3) + vb * (Normalizado - Im(i - 1))
    Return Color.FromArgb(Alfa, rojo, verde, azul)
End Function
Public Sub LeePer(ByVal L As Int32)
    ' Dimensiones
    Dim i, J, Nx As Int32
    Dim Q(Ordenadas.NA - 1, HM.MALLA.Nlo - 1) As Single
    ' Abre archivo y lee
    FileOpen(1, ArchPer(L), OpenMode.Binary)
    For J = 1 To HM.MALLA.Nla
        FileGet(1, Q)
        For i = 1 To HM.MALLA.Nlo
            For Nx = 1 To Ordenadas.NA
                ' Stored 1-based as (longitude, latitude, ordinate, period). Tabla_General
                ' must already be sized to hold L before this call.
                Tabla_General(i, J, Nx, L) = Q(Nx - 1, i - 1)
            Next Nx
        Next i
    Next J
    FileClose(1)
End Sub
''' <summary>
''' Cambia control para selección de Uh
''' </summary>
Private Sub cmdFixedIntensity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFixedReturnPeriod.Click, cmdFixedIntensity.Click
    ' While F_Inactiva is True, control events are ignored and nothing is redrawn.
    If F_Inactiva Then Exit Sub
    If Me.cmdFixedIntensity.CheckState = Windows.Forms.CheckState.Checked Then
        Me.cmdFixedIntensity.CheckState = Windows.Forms.CheckState.Unchecked
        Me.cmdFixedReturnPeriod.CheckState = Windows.Forms.CheckState.Checked
        Me.txtFI.Enabled = False
        Me.txtRP.Enabled = True
    Else
        Me.cmdFixedIntensity.CheckState = Windows.Forms.CheckState.Checked
        Me.cmdFixedReturnPeriod.CheckState = Windows.Forms.CheckState.Unchecked
        Me.txtFI.Enabled = True
        Me.txtRP.Enabled = False
    End If
    DibujaMapaPeligro(Me.G_Picture1.EscLogica.Left, G_Picture1.EscLogica.Right, G_Picture1.EscLogica.Bottom, G_Picture1.EscLogica.Top, 0, "")
End Sub
''' <summary>
''' Hace una escala en Y en una figura escogiendo divisiones múltiplos de 2
''' </summary>
''' <param name="YgMin">Valor mínimo en Y lógico</param>
''' <param name="YgMax">Valor máximo en Y lógico</param>
''' <param name="P">Picture box en donde se dibujará la escala</param>
''' <param name="G_P">Gráfica donde se dibujará la escala</param>
''' <param name="Yi">Extremo inferior del intervalo</param>
''' <param name="Yf">Extremo superior del intervalo</param>
''' <param name="N">Número de intervalos</param>
Sub EscVer(ByVal YgMin As Double, ByVal YgMax As Double, ByRef P As PictureBox, ByRef G_P As GRAPH_MOS, ByRef Yi As Double, ByRef Yf As Double, ByRef N As Int32)
    Dim Yg As Double = 1.0#
    Dim Letra As String = "G"
    Dim X As Double
    Dim yp As Integer
    Dim yP1 As Double
    Dim yP2 As Double
    Dim I As Int32
    Dim Ygj As Double
    ' Halves or doubles the step until there are 5 to 11 ticks. Example: range 0.2 to 1.7 with
    ' step 1 gives 0 to 2, N = 3. Step 0.5 then gives 0 to 2, N = 5. Yf always lies above the
    ' maximum by up to one step.
    Do
        Yi = Yg * Int(YgMin / Yg)
        Yf = Yg * (Int(YgMax / Yg) + 1)
        N = Int((Yf - Yi) / Yg) + 1
        If N >= 5 And N <= 11 Then Exit Do
        If N < 5 Then Yg /= 2.0#
        If N > 11 Then Yg *= 2.0#
    Loop
    For I = 1 To N
        Ygj = Yi + (I - 1) * Yg
        Dim S As String
        S = Format(Ygj, Letra)
        X = 2.0#
        yp = G_P.LogToPixY(Ygj)
        yP1 = yp - G_P.TextHeight(S) / 2.0#
        yP2 = yp + G_P.TextHeight(S)
        ' A label is drawn only if it fits fully inside the plot's pixel area, so edge ticks
        ' may have no label.
        If (yP1 >= G_P.EscPixels.Top) And (yP2 <= G_P.EscPixels.Bottom) Then G_P.Print(S, X, yP1)
    Next I
    G_P.Muestra(P)
End Sub
''' <summary>
''' Hace escala en X en una figura escogiendo divisiones múltiplos de 2.
''' </summary>
''' <param name="XgMin">Valor mínimo en X lógico</param>
''' <param name="XgMax">Valor máximo en X lógico</param>
''' <param name="P">Picture box en donde se dibujará la escala</param>
''' <param name="G_P">Gráfica donde se dibujará la escala</param>
''' <param name="Xi">Extremo inferior del intervalo</param>
''' <param name="Xf">Extremo superior del intervalo</param>
''' <param name="N">Número de intervalos</param>
Sub EscHor(ByVal XgMin As Double, ByVal XgMax As Double, ByRef P As PictureBox, ByRef G_P As GRAPH_MOS, ByRef Xi As Double, ByRef Xf As Double, ByRef N As Int32)
    Dim Xg As Double = 1.0#
    Dim Letra As String = "0.#"
    Dim Y As Double
    Dim xp As Integer
    Dim xP1 As Double
    Dim xP2 As Double
    Dim I As Int32
    Dim Xgj As Double
    Do
        Xi = Xg * Int(XgMin / Xg)
        Xf = Xg * (Int(XgMax / Xg) + 1)
        N = Int((Xf - Xi) / Xg + 1)
        If N >= 5 And N <= 11 Then Exit Do
        If N < 5 Then Xg /= 2.0#
        If N > 11 Then Xg *= 2.0#
    Loop
    For I = 1 To N
        Xgj = Xi + (I - 1) * Xg
        Dim S As String
        S = Xgj
        Y = G_P.EscPixels.Height - G_P.TextHeight(S) - 2.0#
        xp = G_P.LogToPixX(Xgj)
        xP1 = xp - G_P.TextWidth(S) / 2.0#
        xP2 = xp + G_P.TextWidth(S)
        ' Same rule as EscVer: labels that would cross the left or right pixel border are
        ' skipped.
        If xP1 >= G_P.EscPixels.Left And xP2 <= G_P.EscPixels.Right Then G_P.Print(S, xP1, Y)
        Xgj += Xg
    Next I
    G_P.Muestra(P)
End Sub
''' <summary>
''' Dibuja el mapa de peligro con los parámetros de entrada dados por el usuario.
''' </summary>
Private Sub Draw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Draw.Click
    Dim ancho, alto As Double
    Dim i, J As Int32
    Dim Pmaxi As New PointType
    Dim Pmini As New PointType
    Dim P As New PointType
    Dim xmin, xmax, ymin, ymax As Double
    xmin = 10 ^ 20 : xmax = -(10 ^ 20) : ymin = 10 ^ 20 : ymax = -(10 ^ 20)
    ' Obtiene límites filtrados por mascaras de contorno
    For J = 1 To HM.MALLA.Nla
        For i = 1 To HM.MALLA.Nlo
            P = HM.MALLA.LongLat(i, J)
            ' Nodes outside the reducing polygons do not widen the drawing box.
            If HM.MALLA.DentroPoligonosReductores(P) = 0 Then GoTo Siguiente
            If P.x < xmin Then xmin = P.x
            If P.x > xmax Then xmax = P.x
            If P.y < ymin Then ymin = P.y
            If P.y > ymax Then ymax = P.y
Siguiente:
        Next i
    Next J
    Pmaxi = New PointType(xmax, ymax, 0.0)
    Pmini = New PointType(xmin, ymin, 0.0)
    xmin = Pmini.x : xmax = Pmaxi.x : ymin = Pmini.y : ymax = Pmaxi.y
    ' Pasos
    Dim x0, y0 As Double
    x0 = (xmin + xmax) / 2.0
    y0 = (ymin + ymax) / 2.0
    ' Grows the box by 10% around its centre, 5% per side. Example: x from 10 to 20 gives
    ' width 11, so 9.5 to 20.5.
    ancho = (xmax - xmin) * 1.1
    alto = (ymax - ymin) * 1.1
    ' Mapa
    xmin = x0 - ancho / 2.0
    xmax = x0 + ancho / 2.0
    ymin = y0 - alto / 2.0
    ymax = y0 + alto / 2.0
    QuitarZoom()
    DibujaMapaPeligro(xmin, xmax, ymax, ymin, 0, "")
End Sub
''' <summary>
''' Dibuja curvas de amenaza en el punto definido por el cursor del mouse.
''' </summary>
Private Sub Picture1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseClick
    Dim F_Zoom As Double = 2.0
    Dim ancho, alto, X1, X2, Y1, Y2, X, Y As Double
    X = G_Picture1.PixToLogX(e.X) : Y = G_Picture1.PixToLogY(e.Y)
    Dim a11(), a12(), a21(), a22() As Double
    ' Index 0 is unused: curves run 1 to NA and spectra 1 to NT.
    ReDim a11(Ordenadas.NA), a12(Ordenadas.NA), a21(HM.NT), a22(HM.NT)
    Dim PP0 As New PointType(X, Y, 0.0)
    ' Zoom cuadro
    If Me.ZoomSquare.CheckState = Windows.Forms.CheckState.Checked Then Exit Sub
    ' Zoom +
    If ZoomMas.CheckState = Windows.Forms.CheckState.Checked Then
        ancho = Math.Abs(G_Picture1.EscLogica.Width)
        alto = Math.Abs(G_Picture1.EscLogica.Height)
        ancho /= F_Zoom
        alto /= F_Zoom
        X1 = X - ancho / 2.0#
        X2 = X + ancho / 2.0#
        Y2 = Y - alto / 2.0#
        Y1 = Y + alto / 2.0#
        DibujaMapaPeligro(X1, X2, Y2, Y1, 0, "")
        ' Zoom -
    ElseIf ZoomOut.CheckState = Windows.Forms.CheckState.Checked Then

        ancho = Math.Abs(G_Picture1.EscLogica.Width)
        alto = Math.Abs(G_Picture1.EscLogica.Height)

        ancho *= F_Zoom
        alto *= F_Zoom
        X1 = X - ancho / 2.0#
        X2 = X + ancho / 2.0#
        Y2 = Y - alto / 2.0#
        Y1 = Y + alto / 2.0#

        DibujaMapaPeligro(X1, X2, Y2, Y1, 0, "")
    Else
        ' The grid check must come before GeneraGraficas, which reads the cell at (i,J) and
        ' its neighbours at i+1 and J+1.
        If HM.MALLA.PuntoFueCalculado(PP0) = False Then MsgBox("This point is out of bounds", MsgBoxStyle.Critical) : Exit Sub

        Dim Tdeseado As Int32
        ' Tables are 1-based, hence SelectedIndex + 1.
        Tdeseado = Me.ComboPeriodos.SelectedIndex + 1
        Dim Valor As Double
        Dim EscogeTR As Boolean
        Dim Num1, Num2 As Int32

        ' Saca curvas de amenaza ===========================================
        GeneraGraficas(X, Y, a11, a12, Num1, a21, a22, Num2, Tdeseado)

        If cmdFixedReturnPeriod.CheckState = Windows.Forms.CheckState.Checked Then
            EscogeTR = True
            Valor = CDbl(Me.txtRP.Text)
        Else
            EscogeTR = False
            Valor = CDbl(Me.txtFI.Text)
        End If
        ' Lanza fomulario
        frmTasa.Inicializa(X, Y, EscogeTR, a11, a12, Num1, a21, a22, Num2, Tdeseado, Valor)
        frmTasa.ShowDialog()
    End If
End Sub
Sub GeneraGraficas(ByVal X As Double, ByVal Y As Double, ByRef X1() As Double, ByRef Y1() As Double, ByRef Num1 As Int32, ByRef X2() As Double, ByRef Y2() As Double, ByRef Num2 As Int32, ByVal Tdeseado As Int32)
    Dim i, J, K, Nx, ii, jj As Int32
    Dim F11(Ordenadas.NA, HM.NT), F12(Ordenadas.NA, HM.NT) As Double
    Dim Pesos() As Double = New Double(4) {}
    Dim hay_extrapola As Boolean
    Dim LogIntensidades(Ordenadas.NA), Tasas(Ordenadas.NA) As Double
    Dim ycom1, ycom2, ycom3, ycom4 As Double
    Dim uhs_fixed_Rp(2, 2) As Double
    Dim flag As Int32

    ' Disabled so further clicks cannot start another computation while this one runs. It is
    ' only re-enabled at the end.
    Picture1.Enabled = False

    ' Saca pesos --------------------------------------------------------------
    Pesos = HM.MALLA.SacaPesos4pts(X, Y, i, J)

    ' Espectro uniforme -------------------------------------------------------
    K = Tdeseado
    Num1 = Ordenadas.NA
    For Nx = Ordenadas.NA To 1 Step -1
        ' Intensities are log-spaced: A0 and Da are natural logs, so the exponent undoes them.
        ' Stepping Nx down to 1 leaves Num1 one below the lowest nonpositive ordinate. For
        ' example, rates 5, 3, 0, 0 give Num1 = 2, so only the leading positive points are
        ' plotted.
        X1(Nx) = Math.Exp(A0(K) + (Nx - 1) * Da(K))
        ' Bilinear weights from SacaPesos4pts go in the order (i,J), (i+1,J), (i+1,J+1),
        ' (i,J+1). InterpolaTabla and the spectrum below use the same order. Reordering the
        ' corners here without reordering the weights skews every value.
        ycom1 = Tabla_General(i, J, Nx, K) * Pesos(1)
        ycom2 = Tabla_General(i + 1, J, Nx, K) * Pesos(2)
        ycom3 = Tabla_General(i + 1, J + 1, Nx, K) * Pesos(3)
        ycom4 = Tabla_General(i, J + 1, Nx, K) * Pesos(4)
        Y1(Nx) = ycom1 + ycom2 + ycom3 + ycom4
        If Y1(Nx) <= 0 Then Num1 = Nx - 1
    Next Nx
    hay_extrapola = False

    Dim objetivo As Double
    If cmdFixedReturnPeriod.CheckState = Windows.Forms.CheckState.Checked Then
        ' A fixed return period is turned into an annual rate before interpolation, for
        ' example 475 gives about 0.0021.
        objetivo = 1 / CDbl(Me.txtRP.Text)
    Else
        objetivo = CDbl(Me.txtFI.Text)
    End If

    For K = 1 To HM.NT

        X2(K) = HM.Ospec(K).T

        For Nx = 1 To Ordenadas.NA
            ' The interpolation axis stays in log intensity here, unlike X1 above, which is
            ' exponentiated.
            LogIntensidades(Nx) = (A0(K) + (Nx - 1) * Da(K))
        Next Nx
        ' Ponemos los demas valores del espectro
        For ii = 0 To 1
            For jj = 0 To 1
                ' Secuencia
                For Nx = 1 To Ordenadas.NA
                    Tasas(Nx) = Tabla_General(i + ii, J + jj, Nx, K)
                Next Nx
                If cmdFixedReturnPeriod.Checked Then
                    uhs_fixed_Rp(ii, jj) = Crisis.GeneralFunctions.Interpolation.AInterpola(LogIntensidades, Tasas, Ordenadas.NA, objetivo, flag)
                Else
                    uhs_fixed_Rp(ii, jj) = Crisis.GeneralFunctions.Interpolation.Acte(LogIntensidades, Tasas, Ordenadas.NA, objetivo, flag)
                End If
                ' A positive flag from either routine on any corner or period raises one
                ' warning after the loop.
                If flag > 0 Then hay_extrapola = True
            Next jj
        Next ii
        ' The uhs_fixed_Rp corners (0,0), (1,0), (1,1), (0,1) map to weights 1 to 4 in the
        ' same corner order as the hazard curve above.
        Y2(K) = uhs_fixed_Rp(0, 0) * Pesos(1) + uhs_fixed_Rp(1, 0) * Pesos(2) + uhs_fixed_Rp(1, 1) * Pesos(3) + uhs_fixed_Rp(0, 1) * Pesos(4)
    Next K
    If hay_extrapola Then MsgBox("Some values were extrapolated or could not be computed", MsgBoxStyle.Exclamation, "Computing UHS")
    Num2 = HM.NT
    If Me.cmdFixedIntensity.CheckState = Windows.Forms.CheckState.Checked Then
        For K = 1 To Num2
            ' In fixed-intensity mode the interpolated rate becomes a return period (rate
            ' 0.002 gives 500). A nonpositive rate is set to 10^10 so the plot gets a finite
            ' value.
            If Y2(K) > 0 Then Y2(K) = 1.0 / Y2(K) Else Y2(K) = 10 ^ 10
        Next K
    Else
        For K = 1 To Num2
            If Y2(K) <= 0 Then Y2(K) = 0.0
        Next K
    End If
    Picture1.Enabled = True
End Sub
Function InterpolaTabla(ByVal X As Double, ByVal Y As Double) As Double
    Dim Pesos() As Double = New Double(4) {}
    Dim i, J As Int32
    Dim Esquina(4) As Double
    Pesos = HM.MALLA.SacaPesos4pts(X, Y, i, J)
    ' Corner order matches the weights from SacaPesos4pts, as in GeneraGraficas.
    Esquina(1) = Tabla(i, J)
    Esquina(2) = Tabla(i + 1, J)
    Esquina(3) = Tabla(i + 1, J + 1)
    Esquina(4) = Tabla(i, J + 1)
    InterpolaTabla = Esquina(1) * Pesos(1) + Esquina(2) * Pesos(2) + Esquina(3) * Pesos(3) + Esquina(4) * Pesos(4)
End Function
Private Sub Picture1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
    ' frmCuadrito
    If ZoomSquare.CheckState <> Windows.Forms.CheckState.Checked Then Exit Sub
    Me.P_Inicial = e.Location
    frmCuadrito.Tag = Picture1.PointToScreen(e.Location)
    frmCuadrito.Width = 1
    frmCuadrito.Height = 1
    frmCuadrito.Show()
    YaEmpeceZoomCuadro = True
End Sub
Private Sub Picture1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
    Dim ancho, alto As Double
    Dim x1, x2, x, y1, y2, y As Double
    Dim Ax1, Ay1 As Double
    x = G_Picture1.PixToLogX(e.X) : y = G_Picture1.PixToLogY(e.Y)
    Dim F_Zoom As Double = 2.0
    ' Zoom cuadro
    If Me.ZoomSquare.Checked And YaEmpeceZoomCuadro Then
        Me.P_Final = e.Location
        YaEmpeceZoomCuadro = False
        frmCuadrito.Close()
        ' A click without a drag in either direction would give a zero-size window. Instead it
        ' zooms in by F_Zoom around the release point.
        If (e.X = P_Inicial.X) Or (e.Y = P_Inicial.Y) Then
            ancho = Math.Abs(G_Picture1.EscLogica.Width)
            alto = Math.Abs(G_Picture1.EscLogica.Height)
            ancho /= F_Zoom
            alto /= F_Zoom
            x1 = x - ancho / 2.0#
            x2 = x + ancho / 2.0#
            y1 = y - alto / 2.0#
            y2 = y + alto / 2.0#
        Else
            Ax1 = G_Picture1.PixToLogX(P_Inicial.X) : Ay1 = G_Picture1.PixToLogY(P_Inicial.Y)
            ' Sorts the corners so x1 < x2 and y1 < y2 whatever way the box was dragged.
            x1 = IIf(Ax1 < x, Ax1, x) : x2 = x1 + Math.Abs(Ax1 - x)
            y1 = IIf(Ay1 < y, Ay1, y) : y2 = y1 + Math.Abs(Ay1 - y)
        End If
        DibujaMapaPeligro(x1, x2, y1, y2, 0, "")
    End If
End Sub
Private Sub Picture1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
    If G_Picture1.BM Is Nothing Then Exit Sub
    ' Copies only the invalidated part of the stored bitmap. Before the first draw there is no
    ' bitmap and nothing is painted.
    e.Graphics.DrawImage(G_Picture1.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)
End Sub

Private Sub QuitaZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitaZoom.Click
    QuitarZoom()
End Sub
Private Sub ZoomMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomMas.Click
    Me.ZoomMas.CheckState = Windows.Forms.CheckState.Checked
    Me.ZoomOut.CheckState = Windows.Forms.CheckState.Unchecked
    Me.ZoomSquare.CheckState = Windows.Forms.CheckState.Unchecked
    Me.QuitaZoom.CheckState = Windows.Forms.CheckState.Unchecked
    Me.Picture1.Cursor = System.Windows.Forms.Cursors.Cross
End Sub
Private Sub ZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomOut.Click
    Me.ZoomMas.CheckState = Windows.Forms.CheckState.Unchecked
    Me.ZoomOut.CheckState = Windows.Forms.CheckState.Checked
    Me.ZoomSquare.CheckState = Windows.Forms.CheckState.Unchecked
    Me.QuitaZoom.CheckState = Windows.Forms.CheckState.Unchecked
    Me.Picture1.Cursor = System.Windows.Forms.Cursors.Cross
End Sub
Private Sub ZoomSquare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoomSquare.Click
    Me.ZoomMas.CheckState = Windows.Forms.CheckState.Unchecked
    Me.ZoomOut.CheckState = Windows.Forms.CheckState.Unchecked
    Me.ZoomSquare.CheckState = Windows.Forms.CheckState.Checked
    Me.QuitaZoom.CheckState = Windows.Forms.CheckState.Unchecked
    Me.Picture1.Cursor = System.Windows.Forms.Cursors.Cross
End Sub

Private Sub Picture2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture2.MouseMove
    Dim Y As Double
    Y = G_Picture2.PixToLogY(e.Y)
    If cmdFixedReturnPeriod.CheckState = Windows.Forms.CheckState.Checked Then
        ToolTip.SetToolTip(Picture2, "Intensity=" & Format(Y, "0.000E+00"))
    Else
        ' In this mode the legend value is read as a rate and shown as its reciprocal. A zero
        ' or negative rate reads as an infinite period.
        If Y > 0 Then
            ToolTip.SetToolTip(Picture2, "Return period=" & Format(1 / Y, "0.000E+00"))
        Else
            ToolTip.SetToolTip(Picture2, "Return period=infinity")
        End If

    End If
End Sub

Private Sub Picture2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture2.Paint
    If G_Picture2.BM Is Nothing Then Exit Sub
    e.Graphics.DrawImage(G_Picture2.BM, e.ClipRectangle, e.ClipRectangle, GraphicsUnit.Pixel)
End Sub
''' <summary>
''' Dibuja el mapa para la ciudad seleccionada.
''' </summary>
Private Sub ComboCity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboCity.SelectedIndexChanged
    Dim i As Int32 = Me.ComboCity.SelectedIndex + 1
    If F_Inactiva Then Exit Sub
    If i < 1 Or i > HM.COORDCIUD.NumerodeSitios Then Exit Sub

    Dim X, X1, X2, Y, Y1, Y2 As Double
    X = HM.COORDCIUD.Sitio(i).Posicion.x : Y = HM.COORDCIUD.Sitio(i).Posicion.y
    If HM.MALLA.PuntoFueCalculado(HM.COORDCIUD.Sitio(i).Posicion) = False Then MsgBox("This city is outside the computation grid", MsgBoxStyle.Critical, HM.COORDCIUD.Sitio(i).Ciudad) : Exit Sub
    ' Keeps the current window size and recentres it on the city.
    X1 = X - Me.G_Picture1.EscLogica.Width / 2.0#
    X2 = X + Me.G_Picture1.EscLogica.Width / 2.0#
    Y1 = Y - Me.G_Picture1.EscLogica.Height / 2.0#
    Y2 = Y + Me.G_Picture1.EscLogica.Height / 2.0#
    DibujaMapaPeligro(X1, X2, Y1, Y2, 0, "")
    ' The zoom mode must be cleared before the simulated click, or the click would zoom
    ' instead of showing the city's curves.
    QuitarZoom()
    Dim P As Point = Me.G_Picture1.LogToPix(X, Y)
    Dim e1 As New MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, P.X, P.Y, 0)
    Picture1_MouseClick(sender, e1)
End Sub

Private Sub ComboPeriodos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboPeriodos.SelectedIndexChanged
    Dim Periodo As Int32
    Periodo = Me.ComboPeriodos.SelectedIndex + 1
    If Periodo < 1 Or Periodo > HM.NT Then Exit Sub
    If F_Inactiva Then Exit Sub

    DibujaMapaPeligro(Me.G_Picture1.EscLogica.Left, G_Picture1.EscLogica.Right, G_Picture1.EscLogica.Bottom, G_Picture1.EscLogica.Top, 0, "")
End Sub
Public Sub QuitarZoom()
    ZoomMas.CheckState = Windows.Forms.CheckState.Unchecked
    ZoomOut.CheckState = Windows.Forms.CheckState.Unchecked
    ZoomSquare.CheckState = Windows.Forms.CheckState.Unchecked
    QuitaZoom.CheckState = Windows.Forms.CheckState.Checked
    Picture1.Cursor = Cursors.Default
End Sub

Private Sub chkSources_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSources.CheckStateChanged, chkMap.CheckStateChanged, chkCities.CheckStateChanged, chkGrid.CheckStateChanged
    If F_Inactiva Then Exit Sub
    DibujaMapaPeligro(Me.G_Picture1.EscLogica.Left, G_Picture1.EscLogica.Right, G_Picture1.EscLogica.Bottom, G_Picture1.EscLogica.Top, 0, "")
End Sub

Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Guardar.Click
    Dim tipo As Int32 = 0
    Dim Arch As String = ""
    F_Salvar.ShowDialog()
    ' Tag chooses the output. 1 saves the bitmap as is, 2 and 3 redraw into the file with that
    ' type, 4 builds Bing maps. An empty Tag converts to 0 and saves nothing.
    tipo = CInt(F_Salvar.Tag)
    Arch = F_Salvar.txtArchivo.Text
    Select Case tipo
        Case 1
            G_Picture1.BM.Save(Arch, Imaging.ImageFormat.Bmp)
        Case 2, 3
            DibujaMapaPeligro(Me.G_Picture1.EscLogica.Left, G_Picture1.EscLogica.Right, G_Picture1.EscLogica.Bottom, G_Picture1.EscLogica.Top, tipo, Arch)
        Case 4
            Me.GeneraMapasBingV3()
    End Select
End Sub

'declaraciones Bing
Private WithEvents GBing As New ERN.FileTypes.ModGRN(Enumeraciones.TipoVariable.Level)
Private Sub AvanceBing(ByVal msg As String, ByVal porC As Double) Handles GBing.Avance
    ' porC must lie within the bar's Minimum to Maximum range, 0 to 100 by default, or setting
    ' Value throws. DoEvents keeps the form repainting during generation.
    ProgressBar1.Value = porC
    Me.ProgressBar1.Refresh()
    My.Application.DoEvents()

End Sub

''' <summary>
''' Prepara la forma: lee los archivos de tasas .B1 ... .B(NT) de la corrida y dibuja el mapa de la
''' primera ordenada. Los archivos que faltan se listan en GroupErrores y no se dibuja nada.
''' </summary>
Private Sub frmPeligro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Dim K, i As Int32
    F_Inactiva = True
    hlp.HelpNamespace = HELPNAMESPACE
    hlp.SetHelpKeyword(Me, CStr(IDH_hazard_maps))
    hlp.SetHelpNavigator(Me, HelpNavigator.TopicId)
    hlp.SetShowHelp(Me, True)
    Me.Text = "HAZARD MAPS - " & NOMBRE_VER
    G_Picture1 = New GRAPH_MOS(Picture1)
    G_Picture2 = New GRAPH_MOS(Picture2)
    G_Picture2.Fondo = Picture2.BackColor
    ' Intensidades de cada ordenada, espaciadas en logaritmo natural como las de la corrida
    ReDim A0(HM.NT), Au(HM.NT), Da(HM.NT), NomPer(HM.NT), ArchPer(HM.NT)
    List1.Items.Clear()
    For K = 1 To HM.NT
        A0(K) = Math.Log(HM.Ospec(K).Amin)
        Au(K) = Math.Log(HM.Ospec(K).Amax)
        Da(K) = (Au(K) - A0(K)) / (Ordenadas.NA - 1)
        NomPer(K) = "T=" & Format(HM.Ospec(K).T, "0.0##") & " s"
        ArchPer(K) = HM.NomSinExt & ".B" & K
        ' Cada archivo guarda NA tasas Single por sitio de la malla
        If Not IO.File.Exists(ArchPer(K)) OrElse FileLen(ArchPer(K)) < 4L * Ordenadas.NA * HM.MALLA.Nlo * HM.MALLA.Nla Then
            List1.Items.Add("Results file missing or incomplete (run the model first): " & ArchPer(K))
        End If
    Next K
    GroupErrores.Visible = (List1.Items.Count > 0)
    lblWarning.Text = ""
    ComboPeriodos.Items.Clear()
    For K = 1 To HM.NT
        ComboPeriodos.Items.Add(NomPer(K))
    Next K
    ComboCity.Items.Clear()
    For i = 1 To HM.COORDCIUD.NumerodeSitios
        ComboCity.Items.Add(HM.COORDCIUD.Sitio(i).Ciudad)
    Next i
    txtRP.Text = CStr(HM.TR(1))
    If HM.NT >= 1 Then txtFI.Text = Format(Math.Sqrt(HM.Ospec(1).Amin * HM.Ospec(1).Amax), "0.###")
    txtRP.Enabled = cmdFixedReturnPeriod.Checked
    txtFI.Enabled = cmdFixedIntensity.Checked
    If HM.NT < 1 Or List1.Items.Count > 0 Then Exit Sub
    ' Una fila y una columna más: InterpolaTabla y GeneraGraficas leen las esquinas i+1, J+1
    Tabla_General = New Double(HM.MALLA.Nlo + 1, HM.MALLA.Nla + 1, Ordenadas.NA, HM.NT) {}
    For K = 1 To HM.NT
        LeePer(K)
    Next K
    ComboPeriodos.SelectedIndex = 0
    F_Inactiva = False
    Draw_Click(Draw, EventArgs.Empty)
End Sub
''' <summary>
''' Durante el zoom en cuadrito mueve y dimensiona frmCuadrito entre el punto inicial y el
''' cursor; si no, muestra en lblEstado las coordenadas y el valor del mapa bajo el cursor.
''' </summary>
Private Sub Picture1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
    If F_Inactiva Then Exit Sub
    If Me.ZoomSquare.Checked And YaEmpeceZoomCuadro Then
        Dim p1 As Point = Picture1.PointToScreen(P_Inicial)
        Dim p2 As Point = Picture1.PointToScreen(e.Location)
        frmCuadrito.Location = New Point(Math.Min(p1.X, p2.X), Math.Min(p1.Y, p2.Y))
        frmCuadrito.Size = New Size(Math.Abs(p1.X - p2.X), Math.Abs(p1.Y - p2.Y))
        Exit Sub
    End If
    Dim X, Y, Z As Double
    Dim S As String
    X = G_Picture1.PixToLogX(e.X) : Y = G_Picture1.PixToLogY(e.Y)
    S = Format(X, "0.000") & ", " & Format(Y, "0.000")
    If HM.MALLA.PuntoFueCalculado(New PointType(X, Y, 0.0)) Then
        Z = InterpolaTabla(X, Y)
        If cmdFixedReturnPeriod.CheckState = Windows.Forms.CheckState.Checked Then
            S &= ": Intensity=" & Format(Z, "0.000E+00")
        ElseIf Z > 0 Then
            S &= ": RP=" & Format(1 / Z, "0.000E+00") & " yr"
        Else
            S &= ": RP=infinity"
        End If
    End If
    lblEstado.Text = S
End Sub
''' <summary>
''' Mapa de la ordenada escogida en la ventana x1..x2, y1..y2 (cada par en cualquier orden; los
''' llamadores pasan las y en ambos órdenes). En cada nodo de la malla el valor es la intensidad
''' para el periodo de retorno txtRP (AInterpola) o la tasa de excedencia de la intensidad txtFI
''' (Acte), según el modo. tipo 0 lo dibuja en Picture1 con la leyenda en Picture2; tipo 2 escribe
''' en Arch una malla Surfer DSAA y tipo 3 un archivo XYZ con los nodos de la ventana.
''' </summary>
Private Sub DibujaMapaPeligro(ByVal x1 As Double, ByVal x2 As Double, ByVal y1 As Double, ByVal y2 As Double, ByVal tipo As Integer, ByVal Arch As String)
    Dim i, J, K, Nx, flag As Int32
    Dim xmin, xmax, ymin, ymax, ancho, alto, Zmin, Zmax, objetivo As Double
    Dim LogIntensidades(Ordenadas.NA), Tasas(Ordenadas.NA) As Double
    Dim hay_extrapola As Boolean = False
    Dim FijoTR As Boolean = (cmdFixedReturnPeriod.CheckState = Windows.Forms.CheckState.Checked)
    K = Me.ComboPeriodos.SelectedIndex + 1
    xmin = Math.Min(x1, x2) : xmax = Math.Max(x1, x2)
    ymin = Math.Min(y1, y2) : ymax = Math.Max(y1, y2)
    ' Misma escala en x y en y: se ensancha el lado corto a la proporción del picture box
    ancho = xmax - xmin : alto = ymax - ymin
    If ancho / alto > Picture1.ClientSize.Width / Picture1.ClientSize.Height Then
        alto = ancho * Picture1.ClientSize.Height / Picture1.ClientSize.Width
    Else
        ancho = alto * Picture1.ClientSize.Width / Picture1.ClientSize.Height
    End If
    xmin = (x1 + x2) / 2.0 - ancho / 2.0 : xmax = xmin + ancho
    ymin = (y1 + y2) / 2.0 - alto / 2.0 : ymax = ymin + alto

    ' Valor del mapa en cada nodo calculado ---------------------------------------------
    If FijoTR Then objetivo = 1 / CDbl(Me.txtRP.Text) Else objetivo = CDbl(Me.txtFI.Text)
    For Nx = 1 To Ordenadas.NA
        LogIntensidades(Nx) = A0(K) + (Nx - 1) * Da(K)
    Next Nx
    Tabla = New Double(HM.MALLA.Nlo + 1, HM.MALLA.Nla + 1) {}
    Zmin = 10 ^ 20 : Zmax = -(10 ^ 20)
    For J = 1 To HM.MALLA.Nla
        For i = 1 To HM.MALLA.Nlo
            If HM.MALLA.DentroPoligonosReductores(HM.MALLA.LongLat(i, J)) = 0 Then Continue For
            For Nx = 1 To Ordenadas.NA
                Tasas(Nx) = Tabla_General(i, J, Nx, K)
            Next Nx
            If FijoTR Then
                Tabla(i, J) = AInterpola(LogIntensidades, Tasas, Ordenadas.NA, objetivo, flag)
            Else
                Tabla(i, J) = Acte(LogIntensidades, Tasas, Ordenadas.NA, objetivo, flag)
            End If
            If flag > 0 Then hay_extrapola = True
            If Tabla(i, J) < Zmin Then Zmin = Tabla(i, J)
            If Tabla(i, J) > Zmax Then Zmax = Tabla(i, J)
        Next i
    Next J

    If tipo = 2 Or tipo = 3 Then
        EscribeMapa(xmin, xmax, ymin, ymax, tipo, Arch)
        Exit Sub
    End If

    ' Escala de colores -----------------------------------------------------------------
    If chkAutoScale.Checked Then
        If Zmax < Zmin Then Zmin = 0.0 : Zmax = 0.0
        txtZmin.Text = Format(Zmin, "0.000E+00")
        txtZmax.Text = Format(Zmax, "0.000E+00")
    Else
        Zmin = CDbl(txtZmin.Text) : Zmax = CDbl(txtZmax.Text)
    End If
    ' Un intervalo vacío haría NaN en SacaColor y no acabaría EscVer
    If Zmax <= Zmin Then Zmax = Zmin + IIf(Zmin <> 0, Math.Abs(Zmin), 1.0)

    ' Mapa: bloques de Npix pixeles coloreados con el valor interpolado en su centro -----
    Dim Npix As Int32 = 2
    Dim px, py As Int32
    Dim xc, yc As Double
    G_Picture1.Ventana(xmin, xmax, ymin, ymax)
    G_Picture1.Limpia()
    For py = 0 To Picture1.ClientSize.Height - 1 Step Npix
        yc = G_Picture1.PixToLogY(py + Npix / 2.0)
        For px = 0 To Picture1.ClientSize.Width - 1 Step Npix
            xc = G_Picture1.PixToLogX(px + Npix / 2.0)
            If HM.MALLA.PuntoFueCalculado(New PointType(xc, yc, 0.0)) Then
                G_Picture1.Celda(G_Picture1.PixToLogX(px), G_Picture1.PixToLogY(py), G_Picture1.PixToLogX(px + Npix), G_Picture1.PixToLogY(py + Npix), SacaColor(InterpolaTabla(xc, yc), Zmax, Zmin))
            End If
        Next px
    Next py
    If chkGrid.Checked Then G_Picture1.DibujaMalla(HM.MALLA, Color.Gray)
    If chkMap.Checked Then G_Picture1.DibujaMapa(HM.MAPA, Color.DimGray)
    If chkSources.Checked Then
        For i = 1 To HM.Nreg
            G_Picture1.DibujaFuente(HM.Reg(i), Color.Blue, 1)
        Next i
    End If
    If chkCities.Checked Then G_Picture1.DibujaCiudades(HM.COORDCIUD, Color.Purple, True)
    G_Picture1.Marco(Color.Black)
    G_Picture1.Muestra(Picture1)

    ' Leyenda: barra de colores de Zmin a Zmax con su escala -------------------------------
    Dim Yi, Yf As Double
    Dim N As Int32
    G_Picture2.Ventana(0.0, 1.0, Zmin, Zmax)
    G_Picture2.Limpia()
    For py = 0 To Picture2.ClientSize.Height - 1
        G_Picture2.Celda(0.6, G_Picture2.PixToLogY(py), 0.95, G_Picture2.PixToLogY(py + 1), SacaColor(G_Picture2.PixToLogY(py + 0.5), Zmax, Zmin))
    Next py
    EscVer(Zmin, Zmax, Picture2, G_Picture2, Yi, Yf, N)

    If hay_extrapola Then
        lblWarning.Text = "Some map values were extrapolated or could not be computed"
    Else
        lblWarning.Text = ""
    End If
End Sub
''' <summary>
''' Escribe los nodos de la malla dentro de la ventana con su valor en Tabla. tipo 2: malla Surfer
''' DSAA de texto (DSAA / nx ny / xlo xhi / ylo yhi / zlo zhi / ny renglones de nx valores, el del
''' sur primero; los nodos fuera de los polígonos reductores llevan el blanco de Surfer
''' 1.70141E+38). tipo 3: un renglón "x y z" por nodo calculado.
''' </summary>
Private Sub EscribeMapa(ByVal xmin As Double, ByVal xmax As Double, ByVal ymin As Double, ByVal ymax As Double, ByVal tipo As Integer, ByVal Arch As String)
    Dim i, J, i1, i2, J1, J2, NumArch As Int32
    Dim P As PointType
    Dim Zmin, Zmax As Double
    Dim Renglon As String
    i1 = 0 : i2 = -1 : J1 = 0 : J2 = -1
    For i = 1 To HM.MALLA.Nlo
        P = HM.MALLA.LongLat(i, 1)
        If P.x >= xmin And P.x <= xmax Then
            If i1 = 0 Then i1 = i
            i2 = i
        End If
    Next i
    For J = 1 To HM.MALLA.Nla
        P = HM.MALLA.LongLat(1, J)
        If P.y >= ymin And P.y <= ymax Then
            If J1 = 0 Then J1 = J
            J2 = J
        End If
    Next J
    If i2 < i1 Or J2 < J1 Then MsgBox("There are no grid points in the window", MsgBoxStyle.Exclamation, "Saving map file") : Exit Sub
    Zmin = 10 ^ 20 : Zmax = -(10 ^ 20)
    For J = J1 To J2
        For i = i1 To i2
            If HM.MALLA.DentroPoligonosReductores(HM.MALLA.LongLat(i, J)) = 0 Then Continue For
            If Tabla(i, J) < Zmin Then Zmin = Tabla(i, J)
            If Tabla(i, J) > Zmax Then Zmax = Tabla(i, J)
        Next i
    Next J
    NumArch = FreeFile()
    FileOpen(NumArch, Arch, OpenMode.Output)
    If tipo = 2 Then
        PrintLine(NumArch, "DSAA")
        PrintLine(NumArch, (i2 - i1 + 1) & " " & (J2 - J1 + 1))
        PrintLine(NumArch, Format(HM.MALLA.LongLat(i1, J1).x, "0.00000") & " " & Format(HM.MALLA.LongLat(i2, J1).x, "0.00000"))
        PrintLine(NumArch, Format(HM.MALLA.LongLat(i1, J1).y, "0.00000") & " " & Format(HM.MALLA.LongLat(i1, J2).y, "0.00000"))
        PrintLine(NumArch, Format(Zmin, "0.000000E+00") & " " & Format(Zmax, "0.000000E+00"))
        For J = J1 To J2
            Renglon = ""
            For i = i1 To i2
                If HM.MALLA.DentroPoligonosReductores(HM.MALLA.LongLat(i, J)) = 0 Then
                    Renglon &= " 1.70141E+38"
                Else
                    Renglon &= " " & Format(Tabla(i, J), "0.000000E+00")
                End If
            Next i
            PrintLine(NumArch, Renglon)
        Next J
    Else
        For J = J1 To J2
            For i = i1 To i2
                P = HM.MALLA.LongLat(i, J)
                If HM.MALLA.DentroPoligonosReductores(P) = 0 Then Continue For
                PrintLine(NumArch, Format(P.x, "0.00000") & " " & Format(P.y, "0.00000") & " " & Format(Tabla(i, J), "0.000000E+00"))
            Next i
        Next J
    End If
    FileClose(NumArch)
End Sub

''' <summary>
''' Guarda el mapa como mosaicos de Bing Maps junto al nombre elegido en F_Salvar: un PNG de 256 x
''' 256 pixeles por mosaico, con ese nombre sin extensión, "_" y la quadkey (mapa.png da
''' mapa_0231.png, ...). GBing toma los valores del mapa en los nodos de la malla; cada pixel lleva
''' el color de la leyenda (SacaColor entre txtZmin y txtZmax) del valor interpolado en su centro, y
''' es transparente fuera del área calculada. Niveles: del mayor en que la malla cabe en un mosaico
''' al primero en que ocupa los pixeles de Picture1, el detalle del mapa en pantalla.
''' </summary>
Private Sub GeneraMapasBingV3()
    Dim i, J, L, Lmin, Lmax, k, tx, ty, tx1, ty1, tx2, ty2, px, py As Int32
    Dim x1, y1, x2, y2 As Long
    Dim lat, lon, Zmin, Zmax, Lomin, Lomax, Lamin, Lamax As Double
    Dim P As PointType
    Dim Arch As String = F_Salvar.txtArchivo.Text
    Dim Base As String = Arch.Substring(0, Arch.Length - IO.Path.GetExtension(Arch).Length) & "_"
    Const T As Int32 = BingTileSystem.Mapas.TileSize

    ' Escala de la leyenda, como en DibujaMapaPeligro
    Zmin = CDbl(txtZmin.Text) : Zmax = CDbl(txtZmax.Text)
    If Zmax <= Zmin Then Zmax = Zmin + IIf(Zmin <> 0, Math.Abs(Zmin), 1.0)
    ' Valores del mapa (Tabla) en los nodos de la malla
    GBing = New ModGRN(TipoVariable.Level, CShort(HM.MALLA.Nlo), CShort(HM.MALLA.Nla), HM.MALLA.Loi, HM.MALLA.Lof, HM.MALLA.Lai, HM.MALLA.Laf, Zmin, Zmax)
    For J = 1 To HM.MALLA.Nla
        For i = 1 To HM.MALLA.Nlo
            GBing.SetZValue(i, J, Tabla(i, J))
        Next i
    Next J
    GBing.InformaAvance("Bing tiles", 0)
    Lomin = Math.Min(HM.MALLA.Loi, HM.MALLA.Lof) : Lomax = Math.Max(HM.MALLA.Loi, HM.MALLA.Lof)
    Lamin = Math.Min(HM.MALLA.Lai, HM.MALLA.Laf) : Lamax = Math.Max(HM.MALLA.Lai, HM.MALLA.Laf)

    ' Niveles de detalle
    Lmin = 1 : Lmax = 23
    For L = 1 To 23
        BingTileSystem.Mapas.LatLongToPixelXY(Lamax, Lomin, L, x1, y1)
        BingTileSystem.Mapas.LatLongToPixelXY(Lamin, Lomax, L, x2, y2)
        If x2 - x1 <= T And y2 - y1 <= T Then Lmin = L
        If x2 - x1 >= Picture1.ClientSize.Width Or y2 - y1 >= Picture1.ClientSize.Height Then Lmax = L : Exit For
    Next L
    Lmax = Math.Max(Lmin, Lmax)

    ' Quadkeys de los mosaicos que cubren la malla en cada nivel
    Dim Mosaicos As New List(Of String)
    For L = Lmin To Lmax
        BingTileSystem.Mapas.LatLongToPixelXY(Lamax, Lomin, L, x1, y1)
        BingTileSystem.Mapas.PixelXYToTileXY(x1, y1, tx1, ty1)
        BingTileSystem.Mapas.LatLongToPixelXY(Lamin, Lomax, L, x2, y2)
        BingTileSystem.Mapas.PixelXYToTileXY(x2, y2, tx2, ty2)
        For ty = ty1 To ty2
            For tx = tx1 To tx2
                Mosaicos.Add(BingTileSystem.Mapas.TileXYToQuadKey(tx, ty, L))
            Next tx
        Next ty
    Next L

    ' Un PNG por mosaico, con transparencia (ARGB)
    Dim Pixeles(T * T - 1) As Integer
    For k = 0 To Mosaicos.Count - 1
        BingTileSystem.Mapas.QuadKeyToTileXY(Mosaicos(k), tx, ty, L)
        BingTileSystem.Mapas.TileXYToPixelXY(tx, ty, x1, y1)
        For py = 0 To T - 1
            For px = 0 To T - 1
                BingTileSystem.Mapas.PixelXYToLatLong(x1 + px + 0.5, y1 + py + 0.5, L, lat, lon)
                P = New PointType(lon, lat, 0.0)
                If HM.MALLA.PuntoFueCalculado(P) Then
                    Pixeles(py * T + px) = SacaColor(GBing.GetZValue(P, TipoInterpolacion.BIL), Zmax, Zmin).ToArgb()
                Else
                    Pixeles(py * T + px) = Color.Transparent.ToArgb()
                End If
            Next px
        Next py
        Using BM As New Bitmap(T, T, Imaging.PixelFormat.Format32bppArgb)
            Dim Datos As Imaging.BitmapData = BM.LockBits(New Rectangle(0, 0, T, T), Imaging.ImageLockMode.WriteOnly, Imaging.PixelFormat.Format32bppArgb)
            Marshal.Copy(Pixeles, 0, Datos.Scan0, Pixeles.Length)
            BM.UnlockBits(Datos)
            BM.Save(Base & Mosaicos(k) & ".png", Imaging.ImageFormat.Png)
        End Using
        GBing.InformaAvance("Bing tile " & Mosaicos(k), 100.0 * (k + 1) / Mosaicos.Count)
    Next k
End Sub

End Class
