Namespace BingTileSystem
    ''' <summary>
    ''' The public Bing Maps tile system: longitude and latitude (WGS84 degrees) go by the spherical
    ''' Mercator projection onto a square world map of 256 * 2^level pixels at level of detail 1 to 23
    ''' (pixel 0,0 at the north-west corner, latitudes clipped to +-85.05112878), cut into tiles of
    ''' 256 x 256 pixels. A tile is named by its quadkey: one digit 0 to 3 per level, from the
    ''' interleaved bits of its tile X (weight 1) and tile Y (weight 2), the coarsest level first.
    ''' </summary>
    Public Module Mapas
        ''' <summary>Pixels on a side of a tile.</summary>
        Public Const TileSize As Integer = 256
        Private Const MinLatitude As Double = -85.05112878
        Private Const MaxLatitude As Double = 85.05112878
        Private Const MinLongitude As Double = -180
        Private Const MaxLongitude As Double = 180

        Private Function Clip(ByVal n As Double, ByVal minValue As Double, ByVal maxValue As Double) As Double
            Return System.Math.Min(System.Math.Max(n, minValue), maxValue)
        End Function

        ' Pixels on a side of the world map at this level.
        Private Function MapSize(ByVal levelOfDetail As Integer) As Long
            Return CLng(TileSize) << levelOfDetail
        End Function

        ''' <summary>The pixel of the world map at this level that holds the point (lat, lon).</summary>
        Public Sub LatLongToPixelXY(ByVal latitude As Double, ByVal longitude As Double, ByVal levelOfDetail As Integer, ByRef pixelX As Long, ByRef pixelY As Long)
            latitude = Clip(latitude, MinLatitude, MaxLatitude)
            longitude = Clip(longitude, MinLongitude, MaxLongitude)
            Dim x As Double = (longitude + 180) / 360
            Dim sinLatitude As Double = System.Math.Sin(latitude * System.Math.PI / 180)
            Dim y As Double = 0.5 - System.Math.Log((1 + sinLatitude) / (1 - sinLatitude)) / (4 * System.Math.PI)
            Dim size As Long = MapSize(levelOfDetail)
            pixelX = CLng(System.Math.Floor(Clip(x * size + 0.5, 0, size - 1)))
            pixelY = CLng(System.Math.Floor(Clip(y * size + 0.5, 0, size - 1)))
        End Sub

        ''' <summary>
        ''' Latitude and longitude of the point (pixelX, pixelY) of the world map at this level; the
        ''' pixel may be fractional (a pixel's centre is at +0.5).
        ''' </summary>
        Public Sub PixelXYToLatLong(ByVal pixelX As Double, ByVal pixelY As Double, ByVal levelOfDetail As Integer, ByRef latitude As Double, ByRef longitude As Double)
            Dim size As Double = MapSize(levelOfDetail)
            Dim x As Double = Clip(pixelX, 0, size) / size - 0.5
            Dim y As Double = 0.5 - Clip(pixelY, 0, size) / size
            latitude = 90 - 360 * System.Math.Atan(System.Math.Exp(-y * 2 * System.Math.PI)) / System.Math.PI
            longitude = 360 * x
        End Sub

        ''' <summary>The tile that holds the pixel.</summary>
        Public Sub PixelXYToTileXY(ByVal pixelX As Long, ByVal pixelY As Long, ByRef tileX As Integer, ByRef tileY As Integer)
            tileX = CInt(pixelX \ TileSize)
            tileY = CInt(pixelY \ TileSize)
        End Sub

        ''' <summary>The pixel at the north-west corner of the tile.</summary>
        Public Sub TileXYToPixelXY(ByVal tileX As Integer, ByVal tileY As Integer, ByRef pixelX As Long, ByRef pixelY As Long)
            pixelX = CLng(tileX) * TileSize
            pixelY = CLng(tileY) * TileSize
        End Sub

        ''' <summary>The quadkey of the tile at this level.</summary>
        Public Function TileXYToQuadKey(ByVal tileX As Integer, ByVal tileY As Integer, ByVal levelOfDetail As Integer) As String
            Dim quadKey As New System.Text.StringBuilder()
            For i As Integer = levelOfDetail To 1 Step -1
                Dim digit As Integer = 0
                Dim mask As Integer = 1 << (i - 1)
                If (tileX And mask) <> 0 Then digit += 1
                If (tileY And mask) <> 0 Then digit += 2
                quadKey.Append(digit)
            Next i
            Return quadKey.ToString()
        End Function

        ''' <summary>Tile X and Y of a quadkey; its level is the quadkey's length.</summary>
        Public Sub QuadKeyToTileXY(ByVal quadKey As String, ByRef tileX As Integer, ByRef tileY As Integer, ByRef levelOfDetail As Integer)
            tileX = 0 : tileY = 0
            levelOfDetail = quadKey.Length
            For i As Integer = levelOfDetail To 1 Step -1
                Dim mask As Integer = 1 << (i - 1)
                Select Case quadKey.Chars(levelOfDetail - i)
                    Case "0"c
                    Case "1"c
                        tileX = tileX Or mask
                    Case "2"c
                        tileY = tileY Or mask
                    Case "3"c
                        tileX = tileX Or mask
                        tileY = tileY Or mask
                    Case Else
                        Throw New ArgumentException("Invalid QuadKey digit sequence: " & quadKey)
                End Select
            Next i
        End Sub
    End Module
End Namespace
