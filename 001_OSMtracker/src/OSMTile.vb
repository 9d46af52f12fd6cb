''' <summary>
''' Holds one map tile bitmap with its x, y and zoom, zoom starting at 13. The tile owns its bitmap:
''' SetTileImage and SetTile dispose the previous one before storing the new one, and IsAvailable
''' reports whether one is held.
''' </summary>
Public Class OSMTile

    Private tileX As Integer
    Private tileY As Integer
    Private tileZ As Integer = 13
    ''' <summary>
    ''' Nothing until an image is set and after Dispose; GetTileImage hands out this same reference,
    ''' which is disposed when the tile is replaced.
    ''' </summary>
    Private tile As Bitmap = Nothing

    Public Function GetTileImage() As Bitmap
        Return Me.tile
    End Function

    Public Sub SetTileImage(ByVal newTile As Bitmap)
        Me.Dispose()
        Me.tile = newTile
    End Sub

    Public Sub Dispose()
        If (Not Me.tile Is Nothing) Then
            Me.tile.Dispose()
            Me.tile = Nothing
        End If
    End Sub

    Public Sub GetTileCoords(ByRef x As Integer, ByRef y As Integer, ByRef z As Integer)
        x = Me.tileX
        y = Me.tileY
        z = Me.tileZ
    End Sub

    Public Sub SetTileCoords(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer)
        Me.tileX = x
        Me.tileY = y
        Me.tileZ = z
    End Sub

    Public Sub SetTile(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer, ByVal newTile As Bitmap)
        Me.SetTileCoords(x, y, z)
        Me.SetTileImage(newTile)
    End Sub

    Public Function IsAvailable() As Boolean
        Return Not (Me.tile Is Nothing)
    End Function

    Public Function CompareCoordinates(ByVal x As Integer, ByVal y As Integer, ByVal z As Integer) As Boolean
        If Me.tileX <> x OrElse Me.tileY <> y OrElse Me.tileZ <> z Then
            Return False
        Else
            Return True
        End If
    End Function

End Class
