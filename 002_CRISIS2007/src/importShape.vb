' A modal dialog that lets the user pick a shapefile, lists its records in a grid with per-row
' Selected and ReverseOrder flags, and imports the chosen rows. Depending on Clave, the rows
' become either special attenuation polygons of region RegActiva or new source regions. Importa
' stores the destination and shows the form. A double-click on the file box opens the shared Shape
' object and fills the grid. The import button then rereads each selected record from that same
' open object, so the file stays open between the two steps. Cancel and import both close the file
' and the form.
Imports ERN.FileTypes
Imports System.Windows.Forms
Imports Crisis.Geometry
Imports Crisis.GeneralFunctions.Enumerations
Imports Crisis.GeneralClasses
Imports Crisis.GeneralClasses.Clases

Public Class importShape


    ''' <summary>
    ''' Opened by the file double-click and read again by the import button; Cancel and Import close
    ''' it.
    ''' </summary>
    Dim Obj As New Shape
    ''' <summary>
    ''' "PolAte" or "Fuentes" decides both which shape types are accepted and where imported rows
    ''' go; any other value passes the type check and imports nothing.
    ''' </summary>
    Dim Clave As String
    ''' <summary>
    ''' Index into HM.Reg, used only when Clave is "PolAte".
    ''' </summary>
    Dim RegActiva As Integer

    '===========================================
    '   CARGA DEL FORM
    '===========================================
    Public Sub Importa(ByVal extClave As String, ByVal extRegActiva As Integer)
        ' Both fields must be set before ShowDialog, because the modal call returns only after the
        ' form closes.
        RegActiva = extRegActiva
        Clave = extClave
        Me.ShowDialog()
    End Sub

  
    '===========================================
    '   CALLING SELECTION
    '===========================================
    Private Sub txtFile_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFile.DoubleClick

        Dim Result As DialogResult
        Dim ShapeType As Integer, Texto As String
        Dim a As Integer, b As Integer


        Texto = ""
        Dial1.Filter = "Shape files|*.shp"
        Dial1.CheckFileExists = True

        Result = Dial1.ShowDialog
        If Result = DialogResult.Cancel Then Exit Sub

        txtFile.Text = Dial1.FileName
        ' The chosen path is passed through QuitaExtension before OpenRead; on failure the grid is
        ' left as it was.
        If Not Obj.OpenRead(Crisis.GeneralFunctions.Text.QuitaExtension(txtFile.Text)) Then
            MsgBox("Impossible to read shp file " & txtFile.Text, MsgBoxStyle.Critical, "Reading shape file")
            Exit Sub
        End If

        ShapeType = Obj.ShapeType


        ' Shape type codes follow the shapefile standard used in the comments below: 3 polyline, 5
        ' polygon, 8 multipoint.
        Select Case Clave
            Case "PolAte"
                Select Case ShapeType
                    Case 5
                        Texto = ""
                    Case Else
                        Texto = "Shape file does not contain polygons"
                End Select

            Case "Fuentes"
                Select Case ShapeType
                    Case 3, 5, 8
                        Texto = ""
                    Case Else
                        Texto = "Shape file does not contain polygons, polylines or multipoints"
                End Select
        End Select
        If Texto <> "" Then
            MsgBox(Texto, MsgBoxStyle.Critical, "Reading shape file")
            txtFile.Text = ""
            Obj.Close()
            Exit Sub
        End If

        ' The grid is rebuilt from scratch only after the type check passes.
        Grid.RowCount = 0

        For a = 1 To Obj.NumRecords

            Obj.LeeRecordSHP(a)

            Select Case ShapeType
                Case 3, 5  'PolyLines, Polygons
                    ' One row per part, so a record 2 with three parts yields rows (2,1), (2,2)
                    ' and (2,3).
                    For b = 1 To Obj.RecordSHP.NumParts
                        Grid.RowCount = Grid.RowCount + 1
                        Grid.Item("Objeto", Grid.RowCount - 1).Value = a
                        Grid.Item("SubObjeto", Grid.RowCount - 1).Value = b
                        Grid.Item("NumPoints", Grid.RowCount - 1).Value = Obj.RecordSHP.NumPointsOfPart(b)
                        Grid.Item("Selected", Grid.RowCount - 1).Value = "YES"
                        ' Only the first part of each polygon record defaults to reversed; later
                        ' parts and all polyline parts default to "NO".
                        If b = 1 And ShapeType = 5 Then
                            Grid.Item("ReverseOrder", Grid.RowCount - 1).Value = "YES"
                        Else
                            Grid.Item("ReverseOrder", Grid.RowCount - 1).Value = "NO"
                        End If
                    Next b


                Case 8  'MultiPoints
                    ' Multipoints produce one row per record with no part number, since they have
                    ' no parts.
                    Grid.RowCount = Grid.RowCount + 1
                    Grid.Item("Objeto", Grid.RowCount - 1).Value = a
                    Grid.Item("SubObjeto", Grid.RowCount - 1).Value = ""
                    Grid.Item("NumPoints", Grid.RowCount - 1).Value = Obj.RecordSHP.NumPoints
                    Grid.Item("Selected", Grid.RowCount - 1).Value = "YES"
                    Grid.Item("ReverseOrder", Grid.RowCount - 1).Value = "NO"

            End Select

        Next a


    End Sub

    '===========================================
    '   CANCEL
    '===========================================
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Obj.Close
        Me.Close()
    End Sub

    '===========================================
    '   GRID CLICK
    '===========================================
    Private Sub Grid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellClick

        Dim Item As String, ItemReverse As String

        ' A negative row index means the header was clicked.
        If e.RowIndex < 0 Then Exit Sub

        ' Cells toggle only in columns 3 and 4. These positions are tied to the grid's column
        ' order, so reordering columns changes which cells respond.
        Select Case e.ColumnIndex
            Case 3
                Item = Grid.Item("Selected", e.RowIndex).Value
                ' Any value other than "NO", including an empty cell, becomes "NO".
                Grid.Item("Selected", e.RowIndex).Value = IIf(Item = "NO", "YES", "NO")
            Case 4
                ItemReverse = Grid.Item("ReverseOrder", e.RowIndex).Value
                Grid.Item("ReverseOrder", e.RowIndex).Value = IIf(ItemReverse = "NO", "YES", "NO")
        End Select

    End Sub

    '===========================================
    '   IMPORT BUTTON
    '===========================================
    Private Sub cmdImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImport.Click

        Dim node As DataGridViewRow
        Dim Texto As String = ""
        Dim NumPts As Integer, RecordNum As Integer
        ' Vertices is filled from index 1; element 0 is never used.
        Dim Vertices(0) As PointType
        Dim ReverseOrder As Boolean
        Dim TipoFuente As TipoSource


        For Each node In Grid.Rows

            If CStr(node.Cells("Selected").Value) = "YES" Then

                ReverseOrder = IIf(CStr(node.Cells("ReverseOrder").Value) = "YES", True, False)

                Select Case Obj.ShapeType
                    Case 5 'Polygon

                        RecordNum = node.Cells("Objeto").Value
                        Obj.LeeRecordSHP(RecordNum)
                        Dim SubObjeto As Integer = node.Cells("SubObjeto").Value
                        TipoFuente = TipoSource.Shape
                        Texto = "Polygon " & RecordNum & "-" & SubObjeto
                        ' In shapefile polygons the last point of a ring repeats the first, so it
                        ' is dropped. For example, a closed ring of 5 points gives 4 vertices.
                        NumPts = Obj.RecordSHP.NumPointsOfPart(SubObjeto) - 1
                        ReDim Vertices(NumPts)
                        Dim P As PointType
                        For a = 1 To NumPts
                            P = Obj.RecordSHP.GetPoint(a, SubObjeto)
                            Vertices(a) = New PointType(P.x, P.y, 0)
                        Next a

                    Case 3 ' POLYLINE

                        RecordNum = node.Cells("Objeto").Value
                        Obj.LeeRecordSHP(RecordNum)
                        Dim SubObjeto As Integer = node.Cells("SubObjeto").Value
                        TipoFuente = TipoSource.PolyLine
                        Texto = "Polyline " & RecordNum & "-" & SubObjeto
                        ' Polylines keep every point of the part.
                        NumPts = Obj.RecordSHP.NumPointsOfPart(SubObjeto)
                        ReDim Vertices(NumPts)
                        Dim P As PointType
                        For a = 1 To NumPts
                            P = Obj.RecordSHP.GetPoint(a, SubObjeto)
                            Vertices(a) = New PointType(P.x, P.y, 0)
                        Next a

                    Case 8 'MultiPoint
                        RecordNum = node.Cells("Objeto").Value
                        Obj.LeeRecordSHP(RecordNum)
                        TipoFuente = TipoSource.Multipoint
                        Texto = "Multipoint " & RecordNum
                        NumPts = Obj.RecordSHP.NumPoints
                        ReDim Vertices(NumPts)
                        Dim P As PointType
                        For a = 1 To NumPts
                            ' Multipoint records are read with part number 0.
                            P = Obj.RecordSHP.GetPoint(a, 0)
                            Vertices(a) = New PointType(P.x, P.y, 0)
                        Next a

                End Select

                ' ReverseOrder is applied only in the "Fuentes" branch; polygon vertices are
                ' always added in file order.
                Select Case Clave

                    Case "PolAte"
                        Dim NPolAte As Short

                        NPolAte = HM.Reg(RegActiva).Npolate
                        ' The limit is checked before the count grows. Exit For abandons all
                        ' remaining selected rows, yet the file and form still close after the
                        ' loop.
                        If NPolAte >= RegionSismo.Max_RegEspAt Then
                            MsgBox(" The number of special attenuation regions exceeds the limit equal to " & RegionSismo.Max_RegEspAt, MsgBoxStyle.Exclamation, "Important")
                            Exit For
                        End If
                        NPolAte += 1
                        ' The polygon array is resized to the new count first, so the new slot
                        ' NPolAte exists before it is named and filled with vertices 1 to NumPts.
                        HM.Reg(RegActiva).RedimPoligonos(NPolAte)
                        HM.Reg(RegActiva).PolAte(NPolAte).Nombra(Texto)

                        HM.Reg(RegActiva).PolAte(NPolAte).PonAtributo(0)
                        For i = 1 To NumPts
                            HM.Reg(RegActiva).PolAte(NPolAte).AddVertice(i, Vertices(i))
                        Next i

                    Case "Fuentes"
                        ' Same limit pattern as the polygon branch: once the region count reaches
                        ' NREGMAX, the rest of the selection is dropped.
                        If HM.Nreg >= HazardModel.NREGMAX Then
                            MsgBox(" The number of sources exceeds the limit equal to " & HazardModel.NREGMAX, MsgBoxStyle.Exclamation, "Important")
                            Exit For
                        End If
                        ' Each selected row becomes a separate active region, named for example
                        ' "Polyline 4-2" for record 4, part 2.
                        Dim Fuente As New RegionSismo(NumPts, 0)
                        Fuente.NombreReg = Texto
                        Fuente.TipoFuente = TipoFuente
                        Fuente.Activa = True


                        For i = 1 To NumPts
                            If ReverseOrder Then
                                ' Reversal mirrors the slot index: with NumPts = 4, vertex 1 goes
                                ' to slot 4 and vertex 4 to slot 1.
                                Fuente.Vertices.AddVertice(NumPts - i + 1, Vertices(i))
                            Else
                                Fuente.Vertices.AddVertice(i, Vertices(i))
                            End If
                        Next i
                        HM.AddRegion(Fuente)
                End Select

            End If
        Next node
        ' The shape file and the form close after the loop whether every row was imported or the
        ' loop stopped at a limit.
        Obj.Close()
        Me.Close()

    End Sub

    '===========================================
    '   LOAD IMPORT SHAPE FORM
    '===========================================
    Private Sub importShape_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Clears any state left from an earlier showing of the form.
        txtFile.Text = ""
        Grid.RowCount = 0

    End Sub

    '===========================================
    '   SELECT ALL BUTTON
    '===========================================
    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click

        Dim node As DataGridViewRow
        For Each node In Grid.Rows
            ' Marks every row, whatever its previous value.
            node.Cells("Selected").Value = "YES"
        Next node

    End Sub

    '===========================================
    '   TOGGLE SELECTION BUTTON
    '===========================================
    Private Sub cmdToggleSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdToggleSelection.Click

        Dim node As DataGridViewRow
        Dim Item As String

        For Each node In Grid.Rows
            Item = node.Cells("Selected").Value
            ' Unlike the cell click, anything not "YES", including an empty cell, becomes "YES".
            If Item = "YES" Then
                node.Cells("Selected").Value = "NO"
            Else
                node.Cells("Selected").Value = "YES"
            End If
        Next node


    End Sub

End Class
