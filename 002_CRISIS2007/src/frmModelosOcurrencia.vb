' Draws two plan views of the loaded sources, one of the sources whose Model is Poisson and one of
' those whose Model is characteristic, each rendered through its own GRAPH_MOS into a picture box.
' Load marks every source selected, enables the map box only when a map exists, puts the scroll
' bar on source 1, sets cargaforma and then draws. After that, releasing the scroll bar or ticking
' the map box redraws both views. The Paint handlers copy each GRAPH_MOS bitmap to the screen, and
' the mouse handlers show the pointer's logical coordinates as a tooltip.
Option Strict Off
Option Explicit On
Imports Crisis.Graph.Graficas
Partial Friend Class frmModelosOcurrencia
    Inherits System.Windows.Forms.Form
    Private G_PicPoisson As GRAPH_MOS
    Private G_PicCaracter As GRAPH_MOS

    ''' <summary>
    ''' Stays 0 until Load has set up the scroll bar and text boxes. Setting Checkmap to Checked
    ''' inside Load therefore raises CheckStateChanged without drawing, and Load draws once at its
    ''' end.
    ''' </summary>
    Private cargaforma As Short
    Dim valorx2 As Double 'valores  originales a pantalla binaria
    Dim valorx As Double 'valores anpliados a pantalla binaria
    Dim valory As Double 'valore original y columnas
    Dim valory2 As Double 'valores ampliados y columnas


    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click

        Me.Hide()
    End Sub
    Private Sub Checkmap_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Checkmap.CheckStateChanged


        If cargaforma = 1 Then

            Call Dibuja()

        End If

    End Sub
    Private Sub frmModelosOcurrencia_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim b As Short
        Me.Text = "OCCURRENCE MODELS" & " - " & NOMBRE_VER


        For b = 1 To HM.Nreg
            HM.Reg(b).Seleccionada = True
        Next b

        If HM.MAPA.IsEmpty Then
            Checkmap.Enabled = False
        Else
            Checkmap.Enabled = True
            Checkmap.CheckState = System.Windows.Forms.CheckState.Checked
        End If

        ' Source 1 is made active, and the text box shows it through the "##0 " format as "1 ".
        Dim i As Short = 1 'BUSCAR EVENTO ACTIVO ENTRE LOS REGISTROS YA FILTRADOS
        txtregactiva.Text = Format(i, "##0 ")
        txtname.Text = HM.Reg(i).NombreReg

        'barra de scroll

        vsCROLL1.Minimum = 1 'leída
        ' A WinForms scroll bar lets the user reach at most Maximum - LargeChange + 1. This
        ' setting makes the reachable range exactly 1 to Nreg. For example, with Nreg 20 and
        ' LargeChange 10, Maximum is 29 and the top value is 20.
        vsCROLL1.Maximum = HM.Nreg + vsCROLL1.LargeChange - 1 'leída
        vsCROLL1.Value = i


        For b = 1 To HM.Nreg
            HM.Reg(b).Seleccionada = True
        Next b


        ' From here on a change to the map box redraws both views.
        cargaforma = 1

        Call Dibuja()


    End Sub


    Private Sub piccaracter_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles piccaracter.MouseMove
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim a As Double = G_PicCaracter.PixToLogX(x)
        Dim b As Double = G_PicCaracter.PixToLogY(y)

        Me.ToolTip1.SetToolTip(Me.piccaracter, Format(a, "###0.0##") & ", " & Format(b, "###0.0##")) 'muestra tooltip de coordenadas

    End Sub
    Private Sub picpoisson_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles picpoisson.MouseMove
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y
        Dim a As Double = G_PicPoisson.PixToLogX(x)
        Dim b As Double = G_PicPoisson.PixToLogY(y)

        Me.ToolTip1.SetToolTip(Me.picpoisson, Format(a, "###0.0##") & ", " & Format(b, "###0.0##")) 'muestra tooltip de coordenadas

    End Sub


    ''' <summary>
    ''' Makes the scrolled-to source active by showing its number and name, then redraws both views
    ''' so the new source appears in red.
    ''' </summary>
    Private Sub VScroll1_Change(ByVal newScrollValue As Integer)


        Dim i As Short = newScrollValue
        txtregactiva.Text = CStr(i)


        txtname.Text = HM.Reg(i).NombreReg

        Call Dibuja()
    End Sub

    Private Sub VScroll1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles vsCROLL1.Scroll
        Dim newScrollValue As Integer = eventArgs.NewValue
        ' Only EndScroll is handled, so dragging the thumb redraws nothing until it is released.
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.EndScroll : VScroll1_Change(newScrollValue)
        End Select
    End Sub


    Private Sub piccaracter_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles piccaracter.Paint
        If G_PicCaracter.BM Is Nothing Then
        Else
            ' Only the invalidated rectangle is copied, taken from the same pixel area of the
            ' bitmap.
            e.Graphics.DrawImage(G_PicCaracter.BM, e.ClipRectangle,
                e.ClipRectangle, Drawing.GraphicsUnit.Pixel)
        End If
    End Sub
    Private Sub picpoisson_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picpoisson.Paint
        If G_PicPoisson.BM Is Nothing Then
        Else
            e.Graphics.DrawImage(G_PicPoisson.BM, e.ClipRectangle,
                e.ClipRectangle, Drawing.GraphicsUnit.Pixel)
        End If
    End Sub


    ''' <summary>
    ''' Plan views of the Poisson sources (picpoisson) and of the characteristic sources
    ''' (piccaracter), both in the window of all sources, over the map when Map is ticked. The
    ''' source chosen with the scroll bar is drawn in red.
    ''' </summary>
    Private Sub Dibuja()
        If G_PicPoisson Is Nothing Then G_PicPoisson = New GRAPH_MOS(picpoisson)
        If G_PicCaracter Is Nothing Then G_PicCaracter = New GRAPH_MOS(piccaracter)
        DibujaModelo(G_PicPoisson, picpoisson, Crisis.GeneralFunctions.Enumerations.TipoProceso.Poisson)
        DibujaModelo(G_PicCaracter, piccaracter, Crisis.GeneralFunctions.Enumerations.TipoProceso.Caracteristico)
    End Sub

    ''' <summary>
    ''' Clears g and computes the extent of all sources with Escala. It draws only when there are
    ''' sources and Escala returns nonzero.
    ''' </summary>
    Private Sub DibujaModelo(ByVal g As GRAPH_MOS, ByVal pic As PictureBox, ByVal modelo As Crisis.GeneralFunctions.Enumerations.TipoProceso)
        Dim xmin, xmax, ymin, ymax As Double
        g.Limpia()
        ' Load marks every source selected, so Escala takes the window of all of them.
        If HM.Nreg > 0 AndAlso Escala(pic, 1, HM.Nreg, 0, 0, xmin, xmax, ymin, ymax, 1, 0) <> 0 Then
            g.Ventana(xmin, xmax, ymin, ymax)
            If Checkmap.Checked And Checkmap.Enabled Then g.DibujaMapa(HM.MAPA, Color.DarkGray)
            For i As Integer = 1 To HM.Nreg
                ' The active source is left out here so it is drawn once, in red and width 2, on
                ' top of the blue ones.
                If HM.Reg(i).Model = modelo And i <> vsCROLL1.Value Then g.DibujaFuente(HM.Reg(i), Color.Blue, 1)
            Next i
            ' The range check keeps the Reg index valid before the active source is read.
            If vsCROLL1.Value >= 1 And vsCROLL1.Value <= HM.Nreg Then
                If HM.Reg(vsCROLL1.Value).Model = modelo Then g.DibujaFuente(HM.Reg(vsCROLL1.Value), Color.Red, 2)
            End If
        End If
        ' The frame and the display happen even when nothing was drawn, so the box still shows
        ' cleared with a border.
        g.Marco(Color.Black)
        g.Muestra(pic)
    End Sub

End Class
