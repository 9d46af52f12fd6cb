Imports System.IO

''' <summary>
''' The tracker's window: the title bar on top and under it one view, the map (drawn here), the
''' button view or the GPS view. Form1.logic does the work behind the views and the menu.
''' </summary>
Public Class Form1

    Public Shared logic As TrackerLogic
    Friend ButtonView As New frmButtonView
    Friend GPSView As New frmGPSView

    ''' <summary>Tiles around the centre, reused while their coordinates fit.</summary>
    Private tiles As New List(Of OSMTile)
    ''' <summary>The zoom the track points' cached pixel positions belong to.</summary>
    Private trackCacheZoom As Integer = -1
    ''' <summary>World pixel of the map's top-left corner and the tile that drawOsmLayer was given.</summary>
    Private mapLeft, mapTop As Double
    Private layerTileX, layerTileY As Integer

    Public Sub New()
        InitializeComponent()
        For Each view As Form In New Form() {ButtonView, GPSView}
            view.TopLevel = False
            view.FormBorderStyle = FormBorderStyle.None
            view.WindowState = FormWindowState.Normal
            view.Dock = DockStyle.Fill
            Controls.Add(view)
            view.BringToFront()
        Next
        logic = New TrackerLogic(Me)
        ShowView(ButtonView)
        AddHandler Application.Idle, AddressOf Application_Idle
    End Sub

    ''' <summary>Shows the map, the button view or the GPS view, and hides the other two.</summary>
    Public Sub ShowView(ByVal view As Control)
        MapView.Visible = view Is MapView
        ButtonView.Visible = view Is ButtonView
        GPSView.Visible = view Is GPSView
        If view Is ButtonView Then ButtonView.ButtonPanel1.Focus()
    End Sub

    ''' <summary>The views in tab order: map, buttons, GPS; step 1 or -1 from the one shown.</summary>
    Public Sub NextView(ByVal stepBy As Integer)
        Dim views As Control() = {MapView, ButtonView, GPSView}
        Dim current As Integer = If(ButtonView.Visible, 1, If(GPSView.Visible, 2, 0))
        ShowView(views((current + stepBy + 3) Mod 3))
    End Sub

    Public Sub ClearTiles()
        For Each tile As OSMTile In tiles
            tile.Dispose()
        Next
        tiles.Clear()
    End Sub

    Private Sub mnuMap_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMap.Click
        ShowView(MapView)
    End Sub

    Private Sub mnuButtons_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuButtons.Click
        ShowView(ButtonView)
    End Sub

    Private Sub mnuGPS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGPS.Click
        ShowView(GPSView)
    End Sub

    Private Sub mnuGeneral_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGeneral.Click
        logic.ShowGeneralSettings()
    End Sub

    Private Sub mnuGPSSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGPSSettings.Click
        logic.ShowGPSSettings()
    End Sub

    Private Sub mnuLogging_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuLogging.Click
        logic.ShowLoggingSettings()
    End Sub

    Private Sub mnuMapSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMapSettings.Click
        logic.ShowMapSettings()
    End Sub

    Private Sub mnuVoice_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuVoice.Click
        logic.ShowVoiceSettings()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuExit.Click
        Close()
    End Sub

    ''' <summary>
    ''' Under Mono a closed dialog leaves the keyboard nowhere: while the button view shows and the
    ''' main window is active, or no window is (no window manager), its panel takes the keyboard
    ''' back once no dialog is open.
    ''' </summary>
    Private Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)
        If ButtonView.Visible AndAlso Not ButtonView.ButtonPanel1.Focused AndAlso (ActiveForm Is Nothing OrElse ActiveForm Is Me) _
            AndAlso Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.Modal) Then ButtonView.ButtonPanel1.Focus()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler Application.Idle, AddressOf Application_Idle
        logic.Shutdown()
    End Sub

    ''' <summary>A click on the map names the POI under it in the title bar.</summary>
    Private Sub MapView_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles MapView.MouseUp
        If logic.POIs Is Nothing Then Exit Sub
        Dim info As String = logic.POIs.osmInfo(CInt(e.X + mapLeft - layerTileX * 256), CInt(e.Y + mapTop - layerTileY * 256))
        If info <> "" Then TitleBar.SetMessage(info.Replace(vbCrLf, ", "))
    End Sub

    ''' <summary>
    ''' The current provider's tiles around the centre, then the track, the waypoints, the POIs and
    ''' the position arrow.
    ''' </summary>
    Private Sub MapView_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MapView.Paint
        Dim g As Graphics = e.Graphics
        Dim zoom As Integer = logic.Zoom
        Dim w As Integer = MapView.ClientSize.Width
        Dim h As Integer = MapView.ClientSize.Height
        mapLeft = TileDownload.LonToTileX(logic.CenterLon, zoom) * 256 - w \ 2
        mapTop = TileDownload.LatToTileY(logic.CenterLat, zoom) * 256 - h \ 2
        layerTileX = CInt(Math.Floor(mapLeft / 256))
        layerTileY = CInt(Math.Floor(mapTop / 256))

        If logic.TileProviders.Count > 0 Then
            ' Only the 2^zoom by 2^zoom tiles of the world exist.
            Dim lastTile As Integer = (1 << zoom) - 1
            For tx As Integer = Math.Max(0, layerTileX) To Math.Min(lastTile, CInt(Math.Floor((mapLeft + w) / 256)))
                For ty As Integer = Math.Max(0, layerTileY) To Math.Min(lastTile, CInt(Math.Floor((mapTop + h) / 256)))
                    Dim image As Bitmap = GetTile(tx, ty, zoom)
                    If image IsNot Nothing Then g.DrawImage(image, CInt(tx * 256 - mapLeft), CInt(ty * 256 - mapTop))
                Next
            Next
        End If

        Dim track As SingleLinkedList(Of GPXFile.OSMTrackPoint) = logic.GPX.GetTrackPoints()
        If logic.DrawTrack AndAlso track IsNot Nothing Then
            Dim trackPen As New Pen(logic.TrackColor, 2)
            If trackCacheZoom <> zoom Then
                For Each point As GPXFile.OSMTrackPoint In track
                    point.SetCache(-1, -1, False)
                Next
                trackCacheZoom = zoom
            End If
            Dim last As Point = Nothing
            Dim first As Boolean = True
            For Each point As GPXFile.OSMTrackPoint In track
                If point.tilePosX < 0 Then
                    Dim x As Integer = CInt(TileDownload.LonToTileX(point.Position.LonF, zoom) * 256)
                    Dim y As Integer = CInt(TileDownload.LatToTileY(point.Position.LatF, zoom) * 256)
                    ' A point within a pixel of the one before adds nothing to the line.
                    point.SetCache(x, y, Not first AndAlso Math.Abs(x - last.X - mapLeft) < 1 AndAlso Math.Abs(y - last.Y - mapTop) < 1)
                End If
                If Not point.skipPaint Then
                    Dim p As New Point(CInt(point.tilePosX - mapLeft), CInt(point.tilePosY - mapTop))
                    If Not first Then g.DrawLine(trackPen, last, p)
                    last = p
                    first = False
                End If
            Next
            trackPen.Dispose()
        End If

        If logic.POIs IsNot Nothing Then
            Dim waypointPen As New Pen(logic.WaypointColor, 2)
            For Each waypoint As GPXFile.OSMWayPoint In logic.GPX.GetWayPoints()
                Dim p As Point = ToScreen(waypoint.Latitude, waypoint.Longitude, zoom)
                g.DrawEllipse(waypointPen, p.X - 6, p.Y - 6, 12, 12)
                logic.POIs.drawIcon(g, "", p.X, p.Y, waypoint.Name, waypoint.Name)
            Next
            waypointPen.Dispose()
            If logic.PaintPOIs Then
                ' drawOsmLayer draws relative to a tile's corner: shift the drawing to that corner.
                g.TranslateTransform(CSng(layerTileX * 256 - mapLeft), CSng(layerTileY * 256 - mapTop))
                logic.POIs.drawOsmLayer(g, layerTileX, layerTileY, zoom, w + 256, h + 256)
                g.ResetTransform()
            End If
        End If

        If logic.GPS IsNot Nothing AndAlso logic.GPS.HasFix Then
            Dim p As Point = ToScreen(logic.GPS.Latitude, logic.GPS.Longitude, zoom)
            Dim a As Double = logic.GPS.Bearing * Math.PI / 180
            Dim size As Integer = logic.ArrowSize
            Dim arrow As Point() = { _
                New Point(CInt(p.X + Math.Sin(a) * size), CInt(p.Y - Math.Cos(a) * size)), _
                New Point(CInt(p.X + Math.Sin(a + 2.5) * size / 2), CInt(p.Y - Math.Cos(a + 2.5) * size / 2)), _
                New Point(CInt(p.X + Math.Sin(a - 2.5) * size / 2), CInt(p.Y - Math.Cos(a - 2.5) * size / 2))}
            g.FillPolygon(Brushes.Red, arrow)
            g.DrawPolygon(Pens.Black, arrow)
        End If
    End Sub

    Private Function ToScreen(ByVal lat As Double, ByVal lon As Double, ByVal zoom As Integer) As Point
        Return New Point(CInt(TileDownload.LonToTileX(lon, zoom) * 256 - mapLeft), CInt(TileDownload.LatToTileY(lat, zoom) * 256 - mapTop))
    End Function

    ''' <summary>
    ''' The tile from folder/zoom/x/y.png, downloaded first when downloading is on and it is not
    ''' there; Nothing when it can't be had.
    ''' </summary>
    Private Function GetTile(ByVal x As Integer, ByVal y As Integer, ByVal zoom As Integer) As Bitmap
        For Each tile As OSMTile In tiles
            If tile.CompareCoordinates(x, y, zoom) Then Return tile.GetTileImage()
        Next
        Dim folder As String = logic.TileProviders.GetCurrentFolderName()
        Dim fileName As String = TileDownload.GetTilePath(folder, zoom, x, y)
        If Not File.Exists(fileName) AndAlso logic.DownloadTiles Then
            Try
                TileDownload.DownloadTile(logic.TileProviders.GetCurrentURL(), folder, zoom, x, y)
            Catch ex As Exception
                TitleBar.SetMessage2("Tile download failed", Color.Red, 5)
            End Try
        End If
        If Not File.Exists(fileName) Then Return Nothing
        Dim newTile As New OSMTile
        Try
            Using stream As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                newTile.SetTile(x, y, zoom, New Bitmap(New Bitmap(stream)))
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
        ' Keeps the tiles of about two screens.
        If tiles.Count >= 24 Then
            tiles(0).Dispose()
            tiles.RemoveAt(0)
        End If
        tiles.Add(newTile)
        Return newTile.GetTileImage()
    End Function

End Class
