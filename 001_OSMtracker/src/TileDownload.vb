Imports System.IO
Imports System.Net

''' <summary>
''' Tile numbering and tile files, shared by the tracker's map and the TileManager. Tiles use the
''' usual Web Mercator numbering (the one OSMFile.getXYPosition uses): at zoom z the world is
''' 2^z by 2^z tiles of 256x256 pixels, x counted east from longitude -180, y south from the top.
''' A provider's tile is stored as folder/zoom/x/y.png and fetched from its URL followed by
''' zoom/x/y.png.
''' </summary>
Public Module TileDownload

    ''' <summary>Tile x of a longitude: the integer part is the tile, the fraction * 256 the pixel in it.</summary>
    Public Function LonToTileX(ByVal lon As Double, ByVal zoom As Integer) As Double
        Return (lon + 180.0) / 360.0 * Math.Pow(2, zoom)
    End Function

    ''' <summary>Tile y of a latitude: the integer part is the tile, the fraction * 256 the pixel in it.</summary>
    Public Function LatToTileY(ByVal lat As Double, ByVal zoom As Integer) As Double
        Dim rad As Double = lat * Math.PI / 180
        Return (1.0 - Math.Log(Math.Tan(rad) + 1 / Math.Cos(rad)) / Math.PI) / 2 * Math.Pow(2, zoom)
    End Function

    ''' <summary>folder/zoom/x/y.png</summary>
    Public Function GetTilePath(ByVal folder As String, ByVal zoom As Integer, ByVal x As Integer, ByVal y As Integer) As String
        Return Path.Combine(Path.Combine(Path.Combine(folder, zoom.ToString), x.ToString), y.ToString & ".png")
    End Function

    ''' <summary>The provider's URL followed by zoom/x/y.png.</summary>
    Public Function GetTileURL(ByVal url As String, ByVal zoom As Integer, ByVal x As Integer, ByVal y As Integer) As String
        Return url & zoom.ToString & "/" & x.ToString & "/" & y.ToString & ".png"
    End Function

    ''' <summary>
    ''' Fetches the tile from GetTileURL and writes it to GetTilePath, creating its folders and
    ''' replacing an older file. Throws (WebException, IOException) when the server fails or is
    ''' not there; nothing is written then.
    ''' </summary>
    Public Sub DownloadTile(ByVal url As String, ByVal folder As String, ByVal zoom As Integer, ByVal x As Integer, ByVal y As Integer)
        Dim data() As Byte
        Using client As New WebClient
            data = client.DownloadData(GetTileURL(url, zoom, x, y))
        End Using
        Dim fileName As String = GetTilePath(folder, zoom, x, y)
        Directory.CreateDirectory(Path.GetDirectoryName(fileName))
        File.WriteAllBytes(fileName, data)
    End Sub

End Module
