Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Xml
Imports OSMtracker
Imports Xunit

''' <summary>
''' The tracker's window as a person uses it: menus, settings dialogs, the replayed NMEA recording,
''' button presses and the map against the tile server stand-in.
''' </summary>
Public Class TrackerTests
    Implements IDisposable

    ''' <summary>
    ''' The program reads tileproviders.xml and region.osm from its own folder; the map test puts
    ''' them there, and Dispose removes them.
    ''' </summary>
    Private ReadOnly programFolder As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "tracker-" & Guid.NewGuid().ToString())
    Private form As Form1

    Public Sub New()
        Directory.CreateDirectory(folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Closing the form also ends any open log, so its files can be deleted with the folder.
        If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Close()
        File.Delete(Path.Combine(programFolder, "tileproviders.xml"))
        File.Delete(Path.Combine(programFolder, "region.osm"))
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>Opens a dialog and, once it shows, lets the test fill and close the newest dialog.</summary>
    Private Shared Sub Answer(ByVal open As Action, ByVal fill As Action(Of Form))
        ' The timer is started before open runs, because open blocks in the dialog's modal loop.
        ' The tick stops the timer before calling fill, so fill runs only once. Fill must close
        ' the dialog, or open never returns.
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   Dim newest As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                   If newest IsNot Nothing Then
                                       timer.Stop()
                                       fill(newest)
                                   End If
                               End Sub
        timer.Start()
        ' The map test nests calls: the inner Answer runs inside fill, after the outer timer has
        ' already stopped.
        open()
        timer.Dispose()
    End Sub

    ''' <summary>
    ''' Runs the program's message loop until done or 10 s: Mono's DoEvents raises no Idle, so the
    ''' wait raises it as the program's loop does once its queue is empty.
    ''' </summary>
    Private Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(10)
        While Not done() AndAlso Now < until
            Application.DoEvents()
            Application.RaiseIdle(EventArgs.Empty)
            ' The short sleep keeps the wait from spinning the processor while the replay moves
            ' on.
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>
    ''' The storage folder is set to the test's own folder, so the logs land where the test reads
    ''' them and Dispose deletes them.
    ''' </summary>
    Private Function Start() As TrackerLogic
        form = New Form1
        form.Show()
        Answer(AddressOf form.mnuGeneral.PerformClick, Sub(f)
                                    CType(f, SettingsGeneral).lblStorageFolder.Text = folder
                                    CType(f, SettingsGeneral).btnOK.PerformClick()
                                End Sub)
        ' logic is read through the type, so it is shared across form instances; the form made
        ' here sets the value that is returned.
        Return Form1.logic
    End Function

    ''' <summary>Raises a control's event through its protected On method, e.g. "OnClick", as a person's input would.</summary>
    Private Shared Sub Raise(ByVal control As Control, ByVal onMethod As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(onMethod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(control, New Object() {e})
    End Sub

    Private Sub PressKey(ByVal key As Keys)
        ' Keys go to ButtonPanel1, the control that holds focus in the button view.
        Raise(form.ButtonView.ButtonPanel1, "OnKeyDown", New KeyEventArgs(key))
    End Sub

    <Fact>
    Public Sub ReplayedRecordingFillsTheViewsAndButtonsLogIntoFilesClosedOnExit()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' German culture writes decimals with a comma. Numbers such as "48.117300" and "545.4"
        ' must still come out with a point, and the culture is restored afterwards so other tests
        ' don't run under it.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            LogReplayedRecordingAndExit()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    Private Sub ConnectGPS(ByVal port As String)
        Answer(AddressOf form.mnuGPSSettings.PerformClick, Sub(f)
                                        ' A file path typed as the port replays the NMEA recording
                                        ' as a GPS.
                                        CType(f, SettingsGPS).cmbComPorts.Text = port
                                        CType(f, SettingsGPS).btnOK.PerformClick()
                                    End Sub)
    End Sub

    Private Sub LogReplayedRecordingAndExit()
        Dim logic As TrackerLogic = Start()
        ConnectGPS(Path.Combine(programFolder, "..", "data", "gps-sample.nmea"))
        WaitFor(Function() form.GPSView.lblInfo3.Text.StartsWith("Speed 41.5"))
        Assert.Contains("Lat 48.117300 Lon 11.516667", form.GPSView.lblInfo1.Text)
        Assert.Contains("Speed 41.5 km/h, Sat 8", form.GPSView.lblInfo3.Text)

        logic.ShowPage(2)
        Assert.True(ButtonXML.Pages(2).Buttons(1).Enabled)
        ' With a fix, key 1 on page 2 makes a waypoint. The page then returns to 1, as the
        ' automatic return to page one is on by default.
        PressKey(Keys.D1)
        Assert.Equal(1, ButtonXML.CurrentPageID)
        ' A GPS that can't be opened takes the fix from the page shown.
        logic.ShowPage(2)
        ConnectGPS("COM9")
        Assert.False(ButtonXML.Pages(2).Buttons(1).Enabled)
        ' Exiting closes the log files, so they can be loaded as complete XML.
        form.mnuExit.PerformClick()

        Dim ns As New XmlNamespaceManager(New NameTable)
        ns.AddNamespace("gpx", "http://www.topografix.com/GPX/1/1")
        Dim waypoints As New XmlDocument
        ' The log file names are not known beforehand and are found by their suffix.
        waypoints.Load(Directory.GetFiles(folder, "*-wp.gpx")(0))
        Assert.Equal("amenity=restaurant", waypoints.SelectSingleNode("//gpx:wpt/gpx:name", ns).InnerText)
        Dim track As New XmlDocument
        track.Load(Directory.GetFiles(folder, "*-tp.gpx")(0))
        Assert.NotEmpty(track.SelectNodes("//gpx:trk/gpx:trkseg/gpx:trkpt", ns))
        Assert.Equal("545.4", track.SelectSingleNode("//gpx:trkpt/gpx:ele", ns).InnerText)
    End Sub

    <Fact>
    Public Sub ZoomHotkeysWorkAWaypointStaysOnItsPageAndTheGraphAndKeyboardFollowTheSettings()
        Dim logic As TrackerLogic = Start()
        ' Focus reaches ButtonPanel1 only after the window settles, so the test waits for it
        ' before sending keys.
        WaitFor(Function() form.ButtonView.ButtonPanel1.Focused)
        Assert.True(form.ButtonView.ButtonPanel1.Focused)
        Dim zoom As Integer = logic.Zoom
        PressKey(Keys.I)
        Assert.Equal(zoom + 1, logic.Zoom)
        PressKey(Keys.O)
        Assert.Equal(zoom, logic.Zoom)

        Answer(AddressOf form.mnuGeneral.PerformClick, Sub(f)
                                    CType(f, SettingsGeneral).chkAutoPageOne.Checked = False
                                    ' 25.8 mph matches 41.5 km/h (41.5 / 1.609 ≈ 25.8).
                                    CType(f, SettingsGeneral).measuringunits.Text = "mp/h"
                                    CType(f, SettingsGeneral).btnOK.PerformClick()
                                End Sub)
        ConnectGPS(Path.Combine(programFolder, "..", "data", "gps-sample.nmea"))
        WaitFor(Function() form.GPSView.lblInfo3.Text.StartsWith("Speed 25.8"))
        Assert.Equal("mp/h", form.GPSView.SpeedGraph.Unit)
        WaitFor(Function() form.ButtonView.ButtonPanel1.Focused)
        Assert.True(form.ButtonView.ButtonPanel1.Focused)
        PressKey(Keys.D1)
        PressKey(Keys.D1)
        ' On page 1, key 1 leads to page 2. There, key 1 makes a waypoint, and with the return to
        ' page one turned off the page stays at 2.
        Assert.Equal(2, ButtonXML.CurrentPageID)
        Assert.Equal(1, logic.GPX.GetWayPointsCount())
    End Sub

    <Fact>
    Public Sub ButtonActionsTurnPagesZoomWithinBoundsAndMakeTextAndVoiceWaypoints()
        Dim logic As TrackerLogic = Start()
        Dim pages As Integer = ButtonXML.Pages.Count
        ' From page 1, "__prev" wraps around to the last page, and "__next" wraps from there back
        ' to 1.
        logic.HandleButtonAction(New OSMtracker.Button With {.Tag = "__prev"})
        Assert.Equal(pages, ButtonXML.CurrentPageID)
        logic.HandleButtonAction(New OSMtracker.Button With {.Tag = "__next"})
        Assert.Equal(1, ButtonXML.CurrentPageID)
        logic.HandleButtonAction(New OSMtracker.Button With {.Tag = "__goto", .GotoPage = 3})
        Assert.Equal(3, ButtonXML.CurrentPageID)
        logic.Zoom = MAX_ZOOM
        ' Zooming in at MAX_ZOOM must leave the zoom unchanged.
        logic.HandleButtonAction(New OSMtracker.Button With {.Tag = "__zoomin"})
        Assert.Equal(MAX_ZOOM, logic.Zoom)

        For Each text As String In New String() {"", "Bench"}
            ' Setting DialogResult closes the modal text dialog. The empty text makes no waypoint,
            ' so only "Bench" is counted.
            Answer(Sub() logic.HandleButtonAction(New OSMtracker.Button With {.Tag = "_customtext"}), _
                   Sub(f)
                       For Each c As Control In f.Controls
                           If TypeOf c Is TextBox Then c.Text = text
                       Next
                       f.DialogResult = DialogResult.OK
                   End Sub)
        Next
        Assert.Equal(1, logic.GPX.GetWayPointsCount())
        Assert.Equal("Bench", logic.GPX.GetWayPoints().GetLast().Name)

        logic.MaxRecordSeconds = 1
        logic.SamplesPerSecond = 22050
        logic.BitsPerSample = 16
        logic.HandleButtonAction(New OSMtracker.Button With {.Tag = "_voicerec"})
        Dim recording As String = Path.Combine(folder, logic.GPX.GetWayPoints().GetLast().LinkHref)
        ' One second at 22050 samples per second and 2 bytes per sample gives 44100 data bytes
        ' after a 44-byte WAV header, 44144 in all.
        Assert.Equal(44 + 22050 * 2, New FileInfo(recording).Length)
        Dim player As New WaveAudio.WaveOut
        player.Play(recording, 0, 0, 0)
        Assert.Equal(1000, player.Milliseconds())
    End Sub

    <Fact>
    Public Sub MapDownloadsTheTilesAroundTheCentreAndAClickNamesThePOI()
        ' As in TileManagerTests, a free port is found by binding port 0 and releasing it.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim server As New TileServer.Server(port)
        ' region.osm beside the program gives the map its POI data, and the provider lets it
        ' download tiles from the local server.
        File.Copy(Path.Combine(programFolder, "..", "data", "osm", "region.osm"), Path.Combine(programFolder, "region.osm"), True)
        Call New TileProviders().AddTileProvider("Stand-in", folder, "http://127.0.0.1:" & port & "/", "5", "17", True)
        Try
            Dim logic As TrackerLogic = Start()
            Answer(AddressOf form.mnuMapSettings.PerformClick, Sub(f)
                                            Dim settings As SettingsMap = CType(f, SettingsMap)
                                            settings.chkDownloadTiles.Checked = True
                                            ' Clicking the colour preview opens a colour chooser
                                            ' on top of the map settings; Lime is picked there by
                                            ' name.
                                            Answer(Sub() Raise(settings.trackColorPreview, "OnClick", EventArgs.Empty), Sub(c)
                                                                                                CType(c, ColorChooser).namedColorsComboBox.SelectedItem = "Lime"
                                                                                                CType(c, ColorChooser).menuItem_OK.PerformClick()
                                                                                            End Sub)
                                            settings.btnOK.PerformClick()
                                        End Sub)
            form.mnuMap.PerformClick()
            form.MapView.Refresh()
            ' At zoom z there are 2^z tiles per side, so latitude 0, longitude 0 falls on the
            ' corner of tile 2^(z-1) in both directions, and that tile must have been downloaded.
            Assert.True(File.Exists(TileDownload.GetTilePath(folder, logic.Zoom, 1 << (logic.Zoom - 1), 1 << (logic.Zoom - 1))))

            Dim center As New MouseEventArgs(MouseButtons.Left, 1, form.MapView.Width \ 2, form.MapView.Height \ 2, 0)
            Raise(form.MapView, "OnMouseUp", center)
            ' The title bar keeps its messages in a private messageList. The last entry's Message
            ' property is read late-bound, and it must name the cafe under the map's centre.
            Dim messages As IList = CType(GetType(PictureTitleBar).GetField("messageList", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(form.TitleBar), IList)
            Assert.StartsWith("Cafe", CStr(CallByName(messages(messages.Count - 1), "Message", CallType.Get)))

            ' A walk that goes on after the map was drawn is drawn whole, in the colour picked by name.
            For i As Integer = 0 To 11
                logic.GPX.AddTrackPoint(New GPS.GPS_POSITION With {.FixType = 1, .Latitude = 0.0001 * i, .Longitude = 0.0003 * i}, Now)
                ' Only the first point is followed by a refresh. The rest are added afterwards, so
                ' the drawn line must include points added after the last refresh.
                If i = 0 Then form.MapView.Refresh()
            Next
            Dim map As New Bitmap(form.MapView.Width, form.MapView.Height)
            form.MapView.DrawToBitmap(map, New Rectangle(Point.Empty, map.Size))
            ' The last point, 0.0033 degrees east of the centre, lies 77 pixels right of it at zoom 15.
            Dim reach As Integer = 0
            For x As Integer = 0 To map.Width - 1
                For y As Integer = 0 To map.Height - 1
                    ' reach is the farthest Lime pixel to the right of the map's centre column.
                    If map.GetPixel(x, y).ToArgb() = Color.Lime.ToArgb() Then reach = Math.Max(reach, x - map.Width \ 2)
                Next
            Next
            Assert.InRange(reach, 76, 78)

            ' At zoom 0 the world is one tile.
            logic.Zoom = 0
            form.MapView.Refresh()
            ' At zoom 0 the download must leave exactly one file, tile 0/0/0, in the zoom folder.
            Assert.Equal(New String() {TileDownload.GetTilePath(folder, 0, 0, 0)}, Directory.GetFiles(Path.Combine(folder, "0"), "*.png", SearchOption.AllDirectories))
        Finally
            ' The server is stopped even when an assertion fails, so its port is released.
            server.Stop()
        End Try
    End Sub
End Class
