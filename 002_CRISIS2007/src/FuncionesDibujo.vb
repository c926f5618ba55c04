''' <summary>
''' Computes the world-coordinate window for drawing in a PictureBox and returns it through the
''' ByRef Xmin, Xmax, Ymin and Ymax arguments. It gathers the bounds of the selected HM.Reg vertices
''' and projects them onto the chosen plane. In plane 1 only, it then widens them with selected
''' polates, the grid or site list, and the cities. The box gets a 5% margin and, in plane 1,
''' padding so its shape matches the control's; the result is 1, or 0 if nothing was included.
''' </summary>
Module FuncionesDibujo

    Function Escala(ByRef VENTANA As Windows.Forms.PictureBox, ByRef nri As Int16, ByRef nrf As Int16, ByRef Indgrid As Int16, ByRef Indciudades As Int16, ByRef Xmin As Double, ByRef Xmax As Double, ByRef Ymin As Double, ByRef Ymax As Double, ByRef plane As Int16, ByRef Indpolate As Int16) As Integer

        'CALCULO DE LOS MAXIMOS Y MINIMOS PARA LA VISUALIZACION DE LOS ELEMENTOS DESEADOS
        '----------------------------------------------------------
        Dim PMAXREF As Crisis.Geometry.PointType
        Dim PMINREF As Crisis.Geometry.PointType
        Dim PMINIMO As Crisis.Geometry.PointType
        Dim PMAXIMO As Crisis.Geometry.PointType
        Dim Incremento As Double
        Dim Xmedio As Double
        Dim Ymedio As Double
        Dim NuevoLado As Double
        Dim ProporHeight As Double
        Dim ProporWidth As Double
        Dim ProporNueva As Double
        Dim HuecoArriba As Double
        Dim HuecoLados As Double
        Dim ratiopantalla As Double
        Dim inyectada As Boolean
        Dim i As Integer
        Dim l As Integer
        PMAXREF = New Crisis.Geometry.PointType
        PMINREF = New Crisis.Geometry.PointType
        PMAXIMO = New Crisis.Geometry.PointType
        PMINIMO = New Crisis.Geometry.PointType


        ' Width over height of the control; ProporHeight is its inverse and later turns a width
        ' into the matching height.
        ratiopantalla = VENTANA.Width / VENTANA.Height
        ProporHeight = 1 / ratiopantalla

        inyectada = False
        ' Inverted sentinels, with max very low and min very high, so the first real bounds
        ' replace them and later Min/Max merges still work when no region was selected.
        PMAXREF = New Crisis.Geometry.PointType(-1.0E+20, -1.0E+20, -1.0E+20)
        PMINREF = New Crisis.Geometry.PointType(1.0E+20, 1.0E+20, 1.0E+20)

        If (nri > 0 And nrf > 0) Then
            For i = nri To nrf
                If (HM.Reg(i).Seleccionada = True) Then

                    inyectada = True
                    ' Both points go ByRef, so the bounds of every selected region accumulate into
                    ' the same pair.
                    HM.Reg(i).Vertices.GetBounds(PMAXREF, PMINREF, False)

                End If

            Next

        End If
        ' Plane 1 keeps x and y; planes 2 and 3 put x or y across and negated z vertically, which
        ' is why the z max and min swap roles.
        If (plane = 1) Then

            Xmax = PMAXREF.x
            Xmin = PMINREF.x
            Ymax = PMAXREF.y
            Ymin = PMINREF.y

        ElseIf (plane = 2) Then
            Xmax = PMAXREF.x
            Xmin = PMINREF.x
            Ymin = -PMAXREF.z
            Ymax = -PMINREF.z

        ElseIf (plane = 3) Then
            Xmin = PMINREF.y
            Xmax = PMAXREF.y
            Ymin = -PMAXREF.z
            Ymax = -PMINREF.z

        End If
        'miramos los maximos y minimos globales
        PMAXREF = New Crisis.Geometry.PointType(Xmax, Ymax, 0)
        PMINREF = New Crisis.Geometry.PointType(Xmin, Ymin, 0)
        'miramos los maximos y minimos de los Polates que esten seleccionada
        If (Indpolate = 1 And plane = 1) Then
            ' Polates, grid and cities are merged only in plane 1, extending the box rebuilt from
            ' the projected limits.
            For i = nri To nrf
                If HM.Reg(i).Seleccionada = True Then
                    For l = 1 To HM.Reg(i).Npolate
                        inyectada = True
                        HM.Reg(i).PolAte(l).GetBounds(PMAXREF, PMINREF, False)
                    Next

                End If
            Next

        End If
        If (Indgrid = 1 And plane = 1) Then
            inyectada = True
            ' For a regular mesh the user limits Loi..Lof and Lai..Laf bound x and y; otherwise
            ' the extremes of the site list are used.
            If HM.MALLA.TipoSites = Crisis.GeneralFunctions.Enumerations.TipoSitios.Malla Then
                '' pasamos los limites de la malla definidos por el usuario
                PMINREF.x = System.Math.Min(PMINREF.x, HM.MALLA.Loi)
                PMAXREF.x = System.Math.Max(PMAXREF.x, HM.MALLA.Lof)
                PMINREF.y = System.Math.Min(PMINREF.y, HM.MALLA.Lai)
                PMAXREF.y = System.Math.Max(PMAXREF.y, HM.MALLA.Laf)
            Else
                HM.MALLA.Site_List.SacaMaxMinLista(PMAXIMO, PMINIMO)
                PMINREF.x = System.Math.Min(PMINREF.x, PMINIMO.x)
                PMAXREF.x = System.Math.Max(PMAXREF.x, PMAXIMO.x)
                PMINREF.y = System.Math.Min(PMINREF.y, PMINIMO.y)
                PMAXREF.y = System.Math.Max(PMAXREF.y, PMAXIMO.y)
            End If
        End If
        If (Indciudades = 1 And plane = 1) Then

            Dim maxpC = New Crisis.Geometry.PointType
            Dim minpC = New Crisis.Geometry.PointType
            inyectada = True
            HM.COORDCIUD.SacaMaxMinLista(maxpC, minpC)
            PMAXREF.x = System.Math.Max(PMAXREF.x, maxpC.x)
            PMINREF.x = System.Math.Min(PMINREF.x, minpC.x)
            PMINREF.y = System.Math.Min(PMINREF.y, minpC.y)
            PMAXREF.y = System.Math.Max(PMAXREF.y, maxpC.y)

        End If

        ' Nothing was selected or enabled, so the result is 0, and the ByRef limits keep whatever
        ' the plane branch assigned.
        If (inyectada = False) Then
            Escala = 0
            Exit Function
        End If


        Xmax = PMAXREF.x
        Xmin = PMINREF.x
        Ymax = PMAXREF.y
        Ymin = PMINREF.y

        Xmedio = (Xmax + Xmin) / 2
        Ymedio = (Ymax + Ymin) / 2
        '-----------------------------------------------------------------------
        'Parametros para modificar la ampliacion:5%
        ProporWidth = 1.05 * System.Math.Abs(Xmax - Xmin)
        ' Both spans grow by 5% about the centre; e.g. x from 0 to 100 becomes -2.5 to 102.5.
        ProporNueva = 1.05 * System.Math.Abs(Ymax - Ymin)

        Xmax = Xmedio + ProporWidth / 2
        Ymax = Ymedio + ProporNueva / 2
        Xmin = Xmedio - ProporWidth / 2
        Ymin = Ymedio - ProporNueva / 2
        ' A zero span, such as a single point, is widened to two units so the ratio below never
        ' divides by zero.
        If (Xmin = Xmax) Then
            Xmax = Xmin + 1
            Xmin = Xmin - 1
        End If
        If (Ymin = Ymax) Then
            Ymax = Ymin + 1
            Ymin = Ymin - 1
        End If
        If (plane = 1) Then
            ProporNueva = System.Math.Abs(Ymax - Ymin)
            ProporWidth = System.Math.Abs(Xmax - Xmin)

            ' A box narrower than the screen is widened in x. With a 400×200 control (ratio 2) and
            ' a 105×105 box from -2.5 to 102.5, the needed width is 210 and the gap 105, so x runs
            ' from -55 to 155.
            If ProporWidth / ProporNueva < ratiopantalla Then
                NuevoLado = ratiopantalla * ProporNueva
                HuecoLados = System.Math.Abs(NuevoLado - ProporWidth)
                Xmin = Xmin - HuecoLados / 2
                Xmax = Xmax + HuecoLados / 2

            Else
                ' A box wider than the screen needs height width/ratio, and the difference is
                ' split above and below.
                Incremento = ProporHeight * ProporWidth
                HuecoArriba = System.Math.Abs(Incremento - ProporNueva)
                Ymin = Ymin - HuecoArriba / 2
                Ymax = Ymax + HuecoArriba / 2

            End If

        End If
        ' Success; the caller reads the adjusted limits through the ByRef arguments.
        Escala = 1

    End Function
End Module
