Imports System.IO
Imports System.Xml
Imports Xunit
Imports OSMtracker.GPS

Public Class OSMtrackerTests
    ''' <summary>
    ''' The folder is made absolute and later given with a trailing separator, because OSMFile gets
    ''' its folders as strings that end in a separator.
    ''' </summary>
    Private Shared ReadOnly Data As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "data"))

    ''' <summary>
    ''' The namespace manager is built on the loaded document's NameTable and handed back ByRef, so
    ''' callers can use the "gpx" prefix in XPath. Every file loaded through here must also declare
    ''' version 1.1 on its root.
    ''' </summary>
    Private Shared Function LoadGpx(ByVal file As String, ByRef ns As XmlNamespaceManager) As XmlDocument
        Dim doc As New XmlDocument
        doc.Load(file)
        ns = New XmlNamespaceManager(doc.NameTable)
        ns.AddNamespace("gpx", "http://www.topografix.com/GPX/1/1")
        Assert.Equal("1.1", doc.DocumentElement.GetAttribute("version"))
        Return doc
    End Function

    <Fact>
    Public Sub LoggedTrackAndWaypointsAreGpx11ThatGPXToolMerges()
        ' The name has no extension; the log is written beside it as name & "-tp.gpx" for the
        ' track and name & "-wp.gpx" for the waypoints.
        Dim name As String = Path.Combine(Path.GetTempPath(), "log-" & Guid.NewGuid().ToString())
        Dim log As New OSMtracker.LoggingGPXFile(name, True)
        Dim pos As New GPS_POSITION With {.FixType = 1, .Latitude = 48.1, .Longitude = 11.5, .AltitudeWRTSeaLevel = 520, .HorizontalDilutionOfPrecision = 1.5}
        Dim t As New Date(2024, 5, 1, 10, 0, 0, DateTimeKind.Utc)
        log.AddTrackPoint(pos, t)
        pos.Latitude = 48.2
        log.AddTrackPoint(pos, t.AddSeconds(1))
        ' The "&" and "<" in the name test escaping, first by the logger and then again by
        ' GPXTool's merge.
        log.AddWayPoint(pos, t, "Fish & <Chips>", "", "")
        log.Save()

        Dim ns As XmlNamespaceManager = Nothing
        Dim track As XmlDocument = LoadGpx(name & "-tp.gpx", ns)
        ' The second trackpoint carries the changed latitude, 48.2, written with seven decimals as
        ' "48.2000000".
        Assert.Equal("48.2000000", track.SelectNodes("//gpx:trkseg/gpx:trkpt", ns)(1).Attributes("lat").Value)
        Assert.Equal("1.5", track.SelectSingleNode("//gpx:trkpt/gpx:hdop", ns).InnerText)
        ' The waypoint file is only checked for GPX 1.1 here; its contents are checked after the
        ' merge.
        LoadGpx(name & "-wp.gpx", ns)

        Dim target As String = name & "-merged.gpx"
        Dim form As New GPXTool.GPXToolMain
        form.Show()
        ' The answers follow GPXToolTests.Merge: the track file, the waypoint file, an empty
        ' answer and the merged target.
        Dim driver As New DialogDriver(form, name & "-tp.gpx", name & "-wp.gpx", "", target)
        CType(form.Controls("Button1"), System.Windows.Forms.Button).PerformClick()
        driver.Stop()
        form.Close()
        Dim merged As XmlDocument = LoadGpx(target, ns)
        Assert.Equal(2, merged.SelectNodes("//gpx:trkpt", ns).Count)
        Assert.Equal("Fish & <Chips>", merged.SelectSingleNode("/gpx:gpx/gpx:wpt/gpx:name", ns).InnerText)
        ' Deleting every temp file that starts with the GUID-based name removes the -tp, -wp and
        ' -merged files together.
        For Each f As String In Directory.GetFiles(Path.GetTempPath(), Path.GetFileName(name) & "*")
            File.Delete(f)
        Next
    End Sub

    <Fact>
    Public Sub NewSegmentsOnlyAfterPointsAndRemovedWaypointsRewriteTheFile()
        Dim name As String = Path.Combine(Path.GetTempPath(), "seg-" & Guid.NewGuid().ToString())
        Dim log As New OSMtracker.LoggingGPXFile(name, False)
        Dim pos As New GPS_POSITION With {.FixType = 1, .Latitude = 1, .Longitude = 2}
        ' Trace: the first AddTrack opens a segment that the first point fills. The second
        ' AddTrack opens another segment. The third comes while that segment is still empty and
        ' adds nothing. The second point then fills it, so two segments are expected and none is
        ' empty.
        log.AddTrack()
        log.AddTrackPoint(pos, Now)
        log.AddTrack()
        log.AddTrack()
        log.AddTrackPoint(pos, Now)
        log.AddWayPoint(pos, Now, "a", "", "")
        log.AddWayPoint(pos, Now, "b", "", "")
        ' Removing index 0 drops "a"; the saved waypoint file must hold "b" alone.
        Assert.True(log.RemoveWayPoint(0))
        log.Save()

        Dim ns As XmlNamespaceManager = Nothing
        Dim track As XmlDocument = LoadGpx(name & "-tp.gpx", ns)
        Assert.Equal(2, track.SelectNodes("//gpx:trkseg", ns).Count)
        Assert.Equal(0, track.SelectNodes("//gpx:trkseg[not(gpx:trkpt)]", ns).Count)
        Dim wp As XmlDocument = LoadGpx(name & "-wp.gpx", ns)
        Assert.Equal("b", wp.SelectSingleNode("//gpx:wpt/gpx:name", ns).InnerText)
        Assert.Equal(1, wp.SelectNodes("//gpx:wpt", ns).Count)
        File.Delete(name & "-tp.gpx")
        File.Delete(name & "-wp.gpx")
    End Sub

    <Fact>
    Public Sub OsmInfoFindsTheTaggedNodeAtItsPixel()
        Dim osm As New OSMtracker.OSMFile(Path.Combine(Data, "osm") & Path.DirectorySeparatorChar, Data & Path.DirectorySeparatorChar)
        Assert.Equal(2, osm.getNodesCount()) ' the node without name or tags is dropped
        Using bmp As New Bitmap(256, 256), g As Graphics = Graphics.FromImage(bmp)
            ' osmInfo is asked only after this draw of tile (8191, 8191) at zoom 14, so it answers
            ' for the pixels where this draw placed the nodes.
            osm.drawOsmLayer(g, 8191, 8191, 14, 256, 256)
        End Using
        ' lat 0, lon 0 at zoom 14 is world pixel (2^21, 2^21), 256 px from the corner of tile 8191;
        ' lon 0.002 is 23 px east.
        Const c As Integer = 256
        ' Each line is the node's name followed by one "k=v" line per tag, joined with CRLF. A
        ' click 9 px off in both directions still finds the cafe.
        Assert.Equal("Cafe" & vbCrLf & "amenity=cafe" & vbCrLf & "opening_hours=Mo-Fr 08:00-18:00", osm.osmInfo(c + 9, c - 9))
        ' The kiosk has no name, so its text starts with an empty first line.
        Assert.Equal(vbCrLf & "shop=kiosk", osm.osmInfo(c + 23, c))
        ' Twelve pixels east of the cafe lies between the two nodes, and there the lookup finds
        ' neither.
        Assert.Equal("", osm.osmInfo(c + 12, c))
    End Sub

    <Fact>
    Public Sub AnOsmFileCutInsideANodeLoadsWhatItHolds()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "osm-" & Guid.NewGuid().ToString()) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(dir)
        ' The file stops inside the second node, with no closing node or osm tag, yet that node
        ' already has its name tag and must be counted.
        File.WriteAllText(dir & "region.osm", "<osm>" & vbLf & "<node id='1' lat='0' lon='0'>" & vbLf & "<tag k='name' v='Cafe'/>" & vbLf & "</node>" & vbLf &
                          "<node id='2' lat='1' lon='1'>" & vbLf & "<tag k='name' v='Cut'/>" & vbLf)
        Dim osm As OSMtracker.OSMFile = Nothing
        ' Running the load on a task with a 10 s wait makes a load that never ends fail the test
        ' instead of hanging it.
        Assert.True(Task.Run(Sub() osm = New OSMtracker.OSMFile(dir, dir)).Wait(10000), "the load ends at the end of the file")
        Assert.Equal(2, osm.getNodesCount())
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub SoundsPlayWithoutAMessageAndAClipIsWaitedFor()
        Dim host As New Form
        ' The driver is given no answers and only records. An empty Seen afterwards proves that
        ' none of the sound calls raised a dialog.
        Dim driver As New DialogDriver(host)
        Dim sound As New OSMtracker.SoundPlayer With {.IsEnabled = True}
        sound.FixAquired()
        sound.FixLost()
        sound.PlayClick()
        sound.PlayBlip()
        sound.BlipRecordStart()
        sound.BlipRecordStop()
        Dim watch As Stopwatch = Stopwatch.StartNew()
        ' PlayClip must block until the clip has played, which the elapsed time checks.
        sound.PlayClip(Path.Combine(Data, "clip.wav")) ' 400 ms
        Assert.InRange(watch.ElapsedMilliseconds, 500, 5000)
        driver.Stop()
        Assert.Empty(driver.Seen)
    End Sub

    <Fact>
    Public Sub TitleBarFillsABarPerSatelliteStepAndTheGPSViewDrawsSpeeds()
        Dim bar As New OSMtracker.PictureTitleBar(New System.ComponentModel.Container) With {.Size = New Size(240, 26)}
        bar.UpdateData(True, True, 5, 12.3, 90, True)
        Dim bmp As New Bitmap(240, 26)
        bar.DrawToBitmap(bmp, New Rectangle(0, 0, 240, 26))
        ' 5 satellites reach the thresholds 2, 3 and 4: three light green bars.
        Dim runs As Integer = 0, before As Boolean = False
        ' A column counts as green if any of its pixels lies within 8 of LightGreen (144, 238,
        ' 144) in each channel. A run of adjacent green columns counts as one bar.
        For x As Integer = 0 To 239
            Dim green As Boolean = False
            For y As Integer = 0 To 25
                Dim p As Color = bmp.GetPixel(x, y)
                green = green OrElse (Math.Abs(p.R - 144) < 9 AndAlso Math.Abs(p.G - 238) < 9 AndAlso Math.Abs(p.B - 144) < 9)
            Next
            If green AndAlso Not before Then runs += 1
            before = green
        Next
        Assert.Equal(3, runs)

        Dim view As New OSMtracker.frmGPSView
        view.Show()
        Dim graph As OSMtracker.SpeedGraph = CType(view.Controls("SpeedGraph"), OSMtracker.SpeedGraph)
        ' The speeds go in one at a time, as a GPS would deliver them.
        For Each s As Double In {0, 20, 40, 30}
            graph.AddSpeed(s)
        Next
        Dim shot As New Bitmap(graph.Width, graph.Height)
        graph.DrawToBitmap(shot, New Rectangle(0, 0, graph.Width, graph.Height))
        view.Close()
        Dim lines As Integer = 0
        For x As Integer = 0 To shot.Width - 1
            For y As Integer = 0 To shot.Height - 1
                If shot.GetPixel(x, y).ToArgb() = Color.LightGreen.ToArgb() Then lines += 1
            Next
        Next
        ' The graph lines are LightGreen. There must be enough pixels to show they were drawn, but
        ' no more than four per column, which would mean a filled area.
        Assert.InRange(lines, 10, shot.Width * 4)
    End Sub

    <Fact>
    Public Sub FolderPickerOpensASubfolderAndReturnsIt()
        Dim root As String = Path.Combine(Path.GetTempPath(), "pick-" & Guid.NewGuid().ToString())
        Directory.CreateDirectory(Path.Combine(root, "maps"))
        Dim settings As New OSMtracker.SettingsGeneral
        settings.Show()
        ' The control named lblStorageFolder is a TextBox, and Enter on it opens the folder
        ' picker.
        Dim box As TextBox = CType(settings.Controls("lblStorageFolder"), TextBox)
        box.Text = root
        ' The picker is modal and runs its own message loop, so this timer still ticks while it is
        ' open. The tick opens the "maps" entry with Enter and then confirms the picker through
        ' its first menu item.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is OSMtracker.frmFileFolderSelectDialog AndAlso f.Visible Then
                                           timer.Stop()
                                           Dim list As ListBox = CType(f.Controls("lstEntries"), ListBox)
                                           list.SelectedItem = "maps" & Path.DirectorySeparatorChar
                                           KeyDown(list, Keys.Enter)
                                           f.Menu.MenuItems(0).PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        ' This returns only after the picker has closed, so box.Text already holds the picked
        ' folder.
        KeyDown(box, Keys.Enter)
        ' Stopping the timer here also covers the case where the picker never appeared.
        timer.Stop()
        settings.Close()
        Directory.Delete(root, True)
        Assert.Equal(Path.Combine(root, "maps") & Path.DirectorySeparatorChar, box.Text)
    End Sub

    <Fact>
    Public Sub GPSSettingsKeepTheBaudRateWhenNoneIsPicked()
        Dim settings As New OSMtracker.SettingsGPS
        ' The baud rate 1234 is handed in but never picked in the dialog. OK must keep it as it
        ' was.
        settings.PopulateComList("COM1", 1234)
        settings.Show()
        settings.btnOK.PerformClick()
        Assert.Equal(DialogResult.OK, settings.DialogResult)
        Assert.Equal(1234, settings.Baudrate)
    End Sub

    ''' <summary>Raises KeyDown on the control as a key press would.</summary>
    Private Shared Sub KeyDown(ByVal c As Control, ByVal key As Keys)
        ' OnKeyDown is protected, so it is found by reflection on Control. Invoking the base
        ' MethodInfo still dispatches to any override, as a real key press would.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, New Object() {New KeyEventArgs(key)})
    End Sub
End Class
