Imports System.Collections.Generic
Imports System.IO

''' <summary>
''' Works on the tiles of the current tile provider, stored as folder/zoom/x/y.png (see
''' TileDownload): counts, deletes and downloads again the tiles last written before a date, and
''' downloads the missing tiles around Latitude/Longitude at Zoom. Each job says its result in a
''' message box and returns its count.
''' </summary>
Public Class TileManager
    Public TileProviders As New TileProviders
    Public Latitude As Double = 0
    Public Longitude As Double = 0
    ''' <summary>Starts within the form's zoom range, 5 to 18.</summary>
    Public Zoom As Integer = 12

    ''' <summary>The names of the providers that have a storage folder.</summary>
    Public Function TileProviderList() As List(Of String)
        Dim names As New List(Of String)
        For i As Integer = 0 To TileProviders.Count - 1
            TileProviders.GotoProvider(i)
            If TileProviders.GetCurrentFolderName <> "" Then names.Add(TileProviders.GetCurrentName)
        Next
        Return names
    End Function

    ''' <summary>The tiles last written before the date, or all tiles when it is Date.MaxValue.</summary>
    Private Function OldTiles(ByVal before As Date) As List(Of String)
        Dim tiles As New List(Of String)
        Dim folder As String = TileProviders.GetCurrentFolderName
        If Directory.Exists(folder) Then
            For Each f As String In Directory.GetFiles(folder, "*.png", SearchOption.AllDirectories)
                If File.GetLastWriteTime(f) < before Then tiles.Add(f)
            Next
        End If
        Return tiles
    End Function

    Private Shared Function KBytes(ByVal tiles As List(Of String)) As String
        Dim size As Long = 0
        For Each f As String In tiles
            size += New FileInfo(f).Length
        Next
        Return (size / 1024).ToString("0.0") & " KB"
    End Function

    Public Function GetTileInfos(ByVal before As Date) As Integer
        Dim all As List(Of String) = OldTiles(Date.MaxValue)
        Dim old As List(Of String) = OldTiles(before)
        MsgBox(all.Count & " tiles, " & KBytes(all) & vbCrLf & old.Count & " last written before " & _
               before.ToShortDateString & ", " & KBytes(old), MsgBoxStyle.Information)
        Return all.Count
    End Function

    Public Function DeleteOldTiles(ByVal before As Date) As Integer
        Dim old As List(Of String) = OldTiles(before)
        For Each f As String In old
            File.Delete(f)
        Next
        MsgBox(old.Count & " tiles deleted.", MsgBoxStyle.Information)
        Return old.Count
    End Function

    ''' <summary>Downloads the old tiles again, taking zoom, x and y from their folder/zoom/x/y.png path.</summary>
    Public Function UpdateOldTiles(ByVal before As Date) As Integer
        Dim count As Integer = 0
        Try
            For Each f As String In OldTiles(before)
                Dim xFolder As String = Path.GetDirectoryName(f)
                TileDownload.DownloadTile(TileProviders.GetCurrentURL, TileProviders.GetCurrentFolderName, _
                    CInt(Path.GetFileName(Path.GetDirectoryName(xFolder))), CInt(Path.GetFileName(xFolder)), _
                    CInt(Path.GetFileNameWithoutExtension(f)))
                count += 1
            Next
        Catch ex As Exception
            MsgBox("Update failed after " & count & " tiles: " & ex.Message, MsgBoxStyle.Exclamation)
            Return count
        End Try
        MsgBox(count & " tiles updated.", MsgBoxStyle.Information)
        Return count
    End Function

    ''' <summary>
    ''' Downloads the tiles at Zoom that are not there yet within the square of radiusKm around
    ''' Latitude/Longitude (a degree of latitude taken as 111.32 km).
    ''' </summary>
    Public Function DownloadTiles(ByVal radiusKm As Integer) As Integer
        Dim count As Integer = 0
        Dim folder As String = TileProviders.GetCurrentFolderName
        Dim dLat As Double = radiusKm / 111.32
        Dim dLon As Double = dLat / Math.Cos(Latitude * Math.PI / 180)
        Try
            For x As Integer = TileNumber(LonToTileX(Longitude - dLon, Zoom)) To TileNumber(LonToTileX(Longitude + dLon, Zoom))
                For y As Integer = TileNumber(LatToTileY(Latitude + dLat, Zoom)) To TileNumber(LatToTileY(Latitude - dLat, Zoom))
                    If Not File.Exists(GetTilePath(folder, Zoom, x, y)) Then
                        TileDownload.DownloadTile(TileProviders.GetCurrentURL, folder, Zoom, x, y)
                        count += 1
                    End If
                Next
            Next
        Catch ex As Exception
            MsgBox("Download failed after " & count & " tiles: " & ex.Message, MsgBoxStyle.Exclamation)
            Return count
        End Try
        MsgBox(count & " tiles downloaded.", MsgBoxStyle.Information)
        Return count
    End Function

    ''' <summary>The tile holding a fractional tile number, kept inside the 2^Zoom tiles of the world.</summary>
    Private Function TileNumber(ByVal t As Double) As Integer
        Return Math.Max(0, Math.Min(CInt(Math.Pow(2, Zoom)) - 1, CInt(Math.Floor(t))))
    End Function

End Class
