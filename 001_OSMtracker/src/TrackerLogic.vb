Imports System.IO

''' <summary>
''' What the tracker does behind its window: the settings, the GPS, the GPX files, the sounds, the
''' POIs, the tiles' state, the phone state and the button actions.
''' </summary>
Public Class TrackerLogic

    ' General settings
    Public SoundsEnabled As Boolean = True
    ''' <summary>
    ''' Read by FixChanged: when set, a fix gained plays FixAquired and a fix lost plays FixLost.
    ''' </summary>
    Public SoundOnFixChange As Boolean = True
    ''' <summary>
    ''' After a waypoint is added, the view returns to page 1 unless the current page has its own
    ''' GotoPage above 0, which takes precedence.
    ''' </summary>
    Public AutoPageOne As Boolean = True
    ''' <summary>
    ''' Only "mp/h" changes the figures, through SpeedInUnit; any other text leaves speeds in km/h
    ''' and is shown only as the label.
    ''' </summary>
    Public MeasuringUnit As String = "km/h"
    ''' <summary>
    ''' GPX pairs, NMEA logs and voice recordings are all written here. Changing it in the general
    ''' settings saves the open GPX and starts a new pair in the new folder.
    ''' </summary>
    Public OutputFolder As String = EmbeddedRessourcesSVN.GetAppPath()
    ' GPS settings
    Public GPSDriver As String = "serial port"
    Public GPSPort As String = "COM1"
    ''' <summary>
    ''' Used only when a native serial port is opened; the Intermediate driver and NMEA replay
    ''' ignore it.
    ''' </summary>
    Public GPSBaudrate As Integer = 4800
    ' Logging settings
    Public TrackLogging As Boolean = True
    ''' <summary>
    ''' The minimum number of seconds between logged track points. With 1 and positions arriving
    ''' every half second, about every second position is logged; 0 or less logs every position
    ''' while there is a fix.
    ''' </summary>
    Public TrackInterval As Integer = 1
    ''' <summary>
    ''' Passed to LoggingGPXFile only at creation, so a change takes effect through a new file pair,
    ''' which ShowLoggingSettings starts.
    ''' </summary>
    Public LogDoP As Boolean = False
    ''' <summary>
    ''' Read only in ConnectGPS, when a native serial port is built.
    ''' </summary>
    Public LogNMEA As Boolean = False
    ' Map settings
    Public DrawTrack As Boolean = True
    Public PaintPOIs As Boolean = True
    Public ArrowSize As Integer = 15
    Public TrackColor As Color = Color.Red
    Public WaypointColor As Color = Color.Blue
    Public DownloadTiles As Boolean = False
    ''' <summary>
    ''' 0 leaves DownloadTiles to the user; 1 follows GPRS coverage; 2 follows coverage only when
    ''' not roaming. Applied in Phone_DataStateChanged.
    ''' </summary>
    Public AutoDownload As Integer = 0
    ' Voice settings
    Public SamplesPerSecond As Integer = 11025
    Public BitsPerSample As Integer = 8
    Public ReplayRecording As Boolean = True
    ''' <summary>
    ''' Multiplied by 1000 for the recorder, so 5 means 5000 ms.
    ''' </summary>
    Public MaxRecordSeconds As Integer = 5

    ''' <summary>
    ''' WithEvents, so replacing the device in ConnectGPS moves the Handles handlers to the new
    ''' object. It stays Nothing until ConnectGPS first assigns it, and every user checks for that.
    ''' </summary>
    Public WithEvents GPS As GPSDevice
    Public GPX As LoggingGPXFile
    Public Sound As New SoundPlayer
    Public TileProviders As New TileProviders
    Public POIs As OSMFile
    ''' <summary>
    ''' WithEvents so Phone_DataStateChanged receives the phone's data state changes.
    ''' </summary>
    Public WithEvents Phone As New PhoneState
    Public Zoom As Integer = 15
    ''' <summary>
    ''' Set from the GPS at the first fix, or by the centre button; otherwise it keeps its last
    ''' value.
    ''' </summary>
    Public CenterLat As Double = 0
    Public CenterLon As Double = 0

    Private form As Form1
    ''' <summary>
    ''' Once True, later fixes no longer move the map; only the centre button does.
    ''' </summary>
    Private centered As Boolean = False
    ''' <summary>
    ''' MinValue makes the first position with a fix always pass the interval check.
    ''' </summary>
    Private lastTrackPoint As Date = Date.MinValue
    ''' <summary>
    ''' The tracker's own cursor over the providers, used by the next-provider button and reset to 0
    ''' after the map settings.
    ''' </summary>
    Private tileProviderIndex As Integer = 0
    ''' <summary>
    ''' Holds the last GPS error text so the next ConnectGPS can remove exactly that message from
    ''' the title bar.
    ''' </summary>
    Private gpsMessage As String = ""

    Public Sub New(ByVal mainForm As Form1)
        form = mainForm
        Sound.IsEnabled = SoundsEnabled
        ' The GPX pair must exist before ConnectGPS, because UpdatePosition may log a track point
        ' into it.
        NewGPXFile()
        POIs = New OSMFile(EmbeddedRessourcesSVN.GetAppPath(), EmbeddedRessourcesSVN.GetAppPath() & "icons" & Path.DirectorySeparatorChar)
        TileProviders.GotoProvider(0)
        ' Pages must be loaded before ShowPage, which ignores IDs that are not in Pages.
        ButtonXML.LoadButtons(EmbeddedRessourcesSVN.GetAppPath(), "buttons.xml")
        ' GPS is still Nothing here, so page 1 is set up as having no fix.
        ShowPage(1)
        PreventSleep()
        ConnectGPS()
    End Sub

    ''' <summary>A new pair of -tp.gpx and -wp.gpx files, named after this moment, in the output folder.</summary>
    Private Sub NewGPXFile()
        ' The base path has no extension; LoggingGPXFile receives it together with the DoP choice.
        GPX = New LoggingGPXFile(Path.Combine(OutputFolder, Now.ToString("yyyy-MM-dd_HH-mm-ss")), LogDoP)
    End Sub

    ''' <summary>
    ''' "Intermediate" is the device's GPS driver; a serial port that names an existing file is an
    ''' NMEA recording, replayed. A GPS that can't be opened is said in the title bar.
    ''' </summary>
    Public Sub ConnectGPS()
        ' The old device is disconnected first, and its errors are swallowed so a failing device
        ' never blocks the reconnection.
        If GPS IsNot Nothing Then
            Try
                GPS.Disconnect()
            Catch ex As Exception
            End Try
        End If
        form.TitleBar.ResetMessage(gpsMessage)
        Try
            If GPSDriver = "Intermediate" Then
                GPS = New IntermediateDriver
            ElseIf File.Exists(GPSPort) Then
                GPS = New Simulation(New NMEAParser, GPSPort)
            Else
                Dim port As New NativeSerialPort(New NMEAParser, GPSPort, GPSBaudrate)
                ' The NMEA log uses the same timestamp pattern as the GPX files, with a .nmea
                ' extension.
                If LogNMEA Then port.NMEALogFileName = Path.Combine(OutputFolder, Now.ToString("yyyy-MM-dd_HH-mm-ss") & ".nmea")
                GPS = port
            End If
            ' When this throws, GPS still refers to the new, unconnected object, and the error is
            ' shown in red until the next ConnectGPS resets it.
            GPS.Connect()
        Catch ex As Exception
            gpsMessage = "GPS: " & ex.Message
            form.TitleBar.SetMessage2(gpsMessage, Color.Red)
        End Try
        ' The page and the views follow the new GPS's fix state.
        ShowPage(ButtonXML.CurrentPageID)
        UpdatePosition()
    End Sub

    Private Sub PreventSleep()
        Try
            ' The device is kept awake only while track logging is on; this is called again
            ' whenever TrackLogging may have changed.
            DeviceSleep.PreventSleepMode(TrackLogging)
        Catch ex As Exception
            form.TitleBar.SetMessage2("Sleep mode: " & ex.Message, Color.Red, 5)
        End Try
    End Sub

    ''' <summary>The GPS raises its events on its own thread: they reach the windows through BeginInvoke.</summary>
    Private Sub OnWindowThread(ByVal action As MethodInvoker)
        If form.InvokeRequired Then
            ' BeginInvoke does not wait, so the GPS thread is never held up by window updates.
            form.BeginInvoke(action)
        Else
            action()
        End If
    End Sub

    ''' <summary>
    ''' Connection, disconnection and new positions all lead to the same refresh.
    ''' </summary>
    Private Sub GPS_Changed() Handles GPS.Connected, GPS.Disconnected, GPS.PositionChanged
        OnWindowThread(AddressOf UpdatePosition)
    End Sub

    Private Sub GPS_FixChanged() Handles GPS.FixChanged
        OnWindowThread(AddressOf FixChanged)
    End Sub

    Private Sub FixChanged()
        If SoundOnFixChange Then
            If GPS.HasFix Then Sound.FixAquired() Else Sound.FixLost()
        End If
        ' The button page is laid out again for the new fix state before the views are refreshed.
        form.ButtonView.ButtonPanel1.SetupPage(GPS.HasFix)
        UpdatePosition()
    End Sub

    ''' <summary>Speed in the chosen unit, from km/h.</summary>
    Public Function SpeedInUnit(ByVal kmh As Double) As Double
        ' 1.609344 km per mile: 100 km/h gives about 62.1 mp/h.
        If MeasuringUnit = "mp/h" Then Return kmh / 1.609344
        Return kmh
    End Function

    ''' <summary>Title bar, GPS view, map and track log follow the GPS.</summary>
    Private Sub UpdatePosition()
        ' Before the first ConnectGPS there is no device to read from.
        If GPS Is Nothing Then Exit Sub
        Dim p As GPS_POSITION = GPS.Position
        ' Converted once, then the same figure feeds the title bar, the label and the speed graph.
        Dim speed As Double = SpeedInUnit(p.Speed)
        form.TitleBar.UpdateData(GPS.HasFix, GPS.IsConnected, p.SatelliteCount, speed, GPS.Bearing, TrackLogging)
        With form.GPSView
            ' Formatted with OSMFile.myCultureInfo instead of the thread's culture, so the number
            ' format does not depend on the device settings.
            .lblInfo1.Text = String.Format(OSMFile.myCultureInfo, "Lat {0:0.000000} Lon {1:0.000000}", p.Latitude, p.Longitude)
            .lblInfo2.Text = String.Format(OSMFile.myCultureInfo, "Altitude {0:0} m", p.AltitudeWRTSeaLevel)
            .lblInfo3.Text = String.Format(OSMFile.myCultureInfo, "Speed {0:0.0} {1}, Sat {2}, DoP {3:0.0}", speed, MeasuringUnit, p.SatelliteCount, p.PositionDilutionOfPrecision)
            .lblInfo4.Text = "Time " & p.UTCTime.ToString("yyyy-MM-dd HH:mm:ss") & " UTC"
            .SpeedGraph.Unit = MeasuringUnit
            .SpeedGraph.AddSpeed(speed)
        End With
        If GPS.HasFix Then
            ' Only the first fix after start centres the map automatically.
            If Not centered Then CenterToCurrentPosition()
            ' Logging needs a fix, logging switched on and at least TrackInterval seconds since
            ' the last point; with no fix nothing is logged and lastTrackPoint is left unchanged.
            If TrackLogging AndAlso (Now - lastTrackPoint).TotalSeconds >= TrackInterval Then
                GPX.AddTrackPoint(p, Now)
                lastTrackPoint = Now
            End If
        End If
        ' The map repaints on every update, fix or not, so the title bar and map stay in step.
        form.MapView.Invalidate()
    End Sub

    Private Sub CenterToCurrentPosition()
        ' Without a fix the centre is left as it is and centered stays False, so the first later
        ' fix still centres the map.
        If GPS IsNot Nothing AndAlso GPS.HasFix Then
            CenterLat = GPS.Latitude
            CenterLon = GPS.Longitude
            centered = True
        End If
    End Sub

    ''' <summary>Downloads follow the phone's data state as the map settings say.</summary>
    Private Sub Phone_DataStateChanged() Handles Phone.DataStateChanged
        If AutoDownload = 1 Then
            DownloadTiles = Phone.HasGPRSCoverage
        ElseIf AutoDownload = 2 Then
            DownloadTiles = Phone.HasGPRSCoverage AndAlso Not Phone.IsRoaming
        End If
    End Sub

    Public Sub ShowPage(ByVal pageID As Integer)
        ' An unknown ID leaves the current page as it is; this absorbs a bad goto target and gaps
        ' in the page IDs.
        If Not ButtonXML.Pages.ContainsKey(pageID) Then Exit Sub
        ButtonXML.CurrentPageID = pageID
        form.ButtonView.ButtonPanel1.SetupPage(GPS IsNot Nothing AndAlso GPS.HasFix)
    End Sub

    Private Sub AddWayPoint(ByVal name As String, ByVal linkHref As String)
        ' Without a device a default GPS_POSITION is stored, so the waypoint is still recorded.
        Dim position As GPS_POSITION = If(GPS Is Nothing, New GPS_POSITION, GPS.Position)
        GPX.AddWayPoint(position, Now, name, "", linkHref)
        form.TitleBar.SetMessage2("Waypoint: " & name, Color.LightGreen, 3)
        form.MapView.Invalidate()
    End Sub

    ''' <summary>
    ''' A button's action, by its tag: a plain OSM tag becomes a waypoint, a tag starting with "_"
    ''' is one of the tracker's commands.
    ''' </summary>
    Public Sub HandleButtonAction(ByVal button As Button)
        Sound.PlayClick(button.SoundFile)
        Dim tag As String = button.Tag
        Dim addedWayPoint As Boolean = False
        ' Every tag that does not start with "_" is used directly as the waypoint name.
        If Not tag.StartsWith("_") Then
            AddWayPoint(tag, "")
            addedWayPoint = True
        Else
            Select Case tag
                Case "__next"
                    ' Pages are treated as IDs 1 to N and wrap: with 3 pages, 1 goes to 2, 2 to 3
                    ' and 3 to 1. An ID missing from Pages leaves the page unchanged through
                    ' ShowPage.
                    ShowPage(ButtonXML.CurrentPageID Mod ButtonXML.Pages.Count + 1)
                Case "__prev"
                    ' The backward wrap with 3 pages: from page 1, (1 + 3 - 2) Mod 3 + 1 = 3; from
                    ' 3, (3 + 1) Mod 3 + 1 = 2.
                    ShowPage((ButtonXML.CurrentPageID + ButtonXML.Pages.Count - 2) Mod ButtonXML.Pages.Count + 1)
                Case "__goto", "_goto"
                    ShowPage(button.GotoPage)
                Case "__settings"
                    Dim popup As New ContextMenu
                    For Each item As MenuItem In form.mnuSettings.MenuItems
                        ' The items are cloned because a MenuItem belongs to a single menu; adding
                        ' the originals would take them away from mnuSettings.
                        popup.MenuItems.Add(item.CloneMenu())
                    Next
                    popup.Show(form.ButtonView.ButtonPanel1, button.Geometry.Location)
                Case "__exit"
                    form.Close()
                Case "__zoomin"
                    Zoom = Math.Min(Zoom + 1, MAX_ZOOM)
                Case "__zoomout"
                    Zoom = Math.Max(Zoom - 1, MIN_ZOOM)
                Case "__centertocurrentposition"
                    CenterToCurrentPosition()
                Case "__fullscreen"
                    ' Toggles between a borderless, maximised window and a normal, sizable one.
                    If form.FormBorderStyle = FormBorderStyle.None Then
                        form.FormBorderStyle = FormBorderStyle.Sizable
                        form.WindowState = FormWindowState.Normal
                    Else
                        form.FormBorderStyle = FormBorderStyle.None
                        form.WindowState = FormWindowState.Maximized
                    End If
                Case "__map"
                    form.ShowView(form.MapView)
                Case "__gps"
                    form.ShowView(form.GPSView)
                Case "__nexttab"
                    form.NextView(1)
                Case "__prevtab"
                    form.NextView(-1)
                Case "__tracking"
                    TrackLogging = Not TrackLogging
                    ' Sleep prevention follows the new logging state.
                    PreventSleep()
                Case "__newtrack"
                    ' Starts a new track inside the same file pair, while "__newgpx" saves the
                    ' pair and begins a new one.
                    GPX.AddTrack()
                Case "__newgpx"
                    GPX.Save()
                    NewGPXFile()
                Case "__drawtrack"
                    DrawTrack = Not DrawTrack
                Case "__downloadtiles"
                    DownloadTiles = Not DownloadTiles
                Case "__nexttileprovider"
                    If TileProviders.Count > 0 Then
                        ' The Count check avoids Mod by zero. With 3 providers the index goes 0,
                        ' 1, 2 and back to 0.
                        tileProviderIndex = (tileProviderIndex + 1) Mod TileProviders.Count
                        TileProviders.GotoProvider(tileProviderIndex)
                        ' Tiles of the previous provider are dropped so they are not drawn for the
                        ' new one.
                        form.ClearTiles()
                        form.TitleBar.SetMessage2(TileProviders.GetCurrentName(), Color.LightGreen, 3)
                    End If
                Case "__about"
                    frmAbout.ShowDialog()
                Case "__screenoff"
                    Try
                        DeviceSleep.PowerOff()
                    Catch ex As Exception
                        form.TitleBar.SetMessage2("Screen off: " & ex.Message, Color.Red, 5)
                    End Try
                Case "_synctime"
                    If GPS IsNot Nothing Then GPS.RequestTimeSync()
                Case "_customtext"
                    ' InputBox returns an empty string on Cancel, so cancelling adds nothing and
                    ' the page stays.
                    Dim text As String = InputBox("Text", "Custom waypoint")
                    If text <> "" Then
                        AddWayPoint(text, "")
                        addedWayPoint = True
                    End If
                Case "_voicerec"
                    RecordVoice()
                    ' RecordVoice adds its own waypoint; the flag only drives the page change
                    ' below.
                    addedWayPoint = True
                Case "__loadbtnfile"
                    ' Icons and sounds of the new file are read from its own folder, and the view
                    ' restarts at page 1.
                    ButtonXML.LoadButtons(Path.GetDirectoryName(button.ExecPath), Path.GetFileName(button.ExecPath))
                    ShowPage(1)
                Case "__exec"
                    Try
                        Process.Start(button.ExecPath)
                    Catch ex As Exception
                        form.TitleBar.SetMessage2(ex.Message, Color.Red, 5)
                    End Try
            End Select
        End If
        ' A page's GotoPage beats AutoPageOne: after a waypoint on a page with GotoPage 2, page 2
        ' is shown even when AutoPageOne is set.
        If addedWayPoint Then
            Dim page As Page = ButtonXML.Pages(ButtonXML.CurrentPageID)
            If page.GotoPage > 0 Then
                ShowPage(page.GotoPage)
            ElseIf AutoPageOne Then
                ShowPage(1)
            End If
        End If
        ' Repaints after every action, so zoom and track-drawing toggles show at once.
        form.MapView.Invalidate()
    End Sub

    ''' <summary>A recording of the longest set length, in the set format, linked from a waypoint.</summary>
    Private Sub RecordVoice()
        ' The waypoint stores only the file name. The recording sits in OutputFolder, the folder
        ' of the current GPX pair, so the link resolves next to the GPX file.
        Dim fileName As String = Path.Combine(OutputFolder, Now.ToString("yyyy-MM-dd_HH-mm-ss") & ".wav")
        Sound.BlipRecordStart()
        Dim recorder As New WaveAudio.WaveIn
        ' The length is in milliseconds and the format comes from the voice settings.
        recorder.Record(fileName, MaxRecordSeconds * 1000, SamplesPerSecond, BitsPerSample)
        Sound.BlipRecordStop()
        AddWayPoint("Voice recording", Path.GetFileName(fileName))
        If ReplayRecording Then Sound.PlayClip(fileName)
    End Sub

    Public Sub ShowGeneralSettings()
        Dim dialog As New SettingsGeneral
        dialog.chkEnableSounds.Checked = SoundsEnabled
        dialog.chkPlaySoundOnFixChange.Checked = SoundOnFixChange
        dialog.chkAutoPageOne.Checked = AutoPageOne
        dialog.measuringunits.Text = MeasuringUnit
        dialog.lblStorageFolder.Text = OutputFolder
        If dialog.ShowDialog() = DialogResult.OK Then
            SoundsEnabled = dialog.chkEnableSounds.Checked
            Sound.IsEnabled = SoundsEnabled
            SoundOnFixChange = dialog.chkPlaySoundOnFixChange.Checked
            AutoPageOne = dialog.chkAutoPageOne.Checked
            MeasuringUnit = dialog.measuringunits.Text
            ' Only a real change of folder ends the current pair; the old file is saved before the
            ' new pair is created there.
            If dialog.lblStorageFolder.Text <> OutputFolder Then
                OutputFolder = dialog.lblStorageFolder.Text
                GPX.Save()
                NewGPXFile()
            End If
            ' The labels and graph are redrawn with the possibly new unit.
            UpdatePosition()
        End If
    End Sub

    Public Sub ShowGPSSettings()
        Dim dialog As New SettingsGPS
        dialog.drivermodell.Text = GPSDriver
        dialog.PopulateComList(GPSPort, GPSBaudrate)
        dialog.cmbComPorts.Text = GPSPort
        If dialog.ShowDialog() = DialogResult.OK Then
            GPSDriver = dialog.drivermodell.Text
            GPSPort = dialog.CommName
            GPSBaudrate = dialog.Baudrate
            ' The device is reconnected on every OK, even when nothing changed.
            ConnectGPS()
        End If
    End Sub

    Public Sub ShowLoggingSettings()
        Dim dialog As New SettingsLogging
        dialog.chkTrackLogging.Checked = TrackLogging
        dialog.cmbTrackLogInterval.Text = TrackInterval.ToString()
        dialog.chkGPXWithDoP.Checked = LogDoP
        dialog.chkLogNMEA.Checked = LogNMEA
        If dialog.ShowDialog() = DialogResult.OK Then
            TrackLogging = dialog.chkTrackLogging.Checked
            TrackInterval = CInt(dialog.cmbTrackLogInterval.Text)
            LogNMEA = dialog.chkLogNMEA.Checked
            ' A change in DoP logging needs a new file pair, because the flag is fixed when a
            ' LoggingGPXFile is created.
            If dialog.chkGPXWithDoP.Checked <> LogDoP Then
                LogDoP = dialog.chkGPXWithDoP.Checked
                GPX.Save()
                NewGPXFile()
            End If
            PreventSleep()
            ' Reconnecting lets the new LogNMEA choice apply to a freshly opened serial port.
            ConnectGPS()
        End If
    End Sub

    Public Sub ShowMapSettings()
        Dim dialog As New SettingsMap
        dialog.chkDrawtrack.Checked = DrawTrack
        dialog.chkPaintPOIs.Checked = PaintPOIs
        dialog.arrowsize.Text = ArrowSize.ToString()
        dialog.trackColorPreview.BackColor = TrackColor
        dialog.waypointColorPreview.BackColor = WaypointColor
        dialog.chkDownloadTiles.Checked = DownloadTiles
        dialog.AutoDownload.SelectedIndex = AutoDownload
        ' The dialog works on this same TileProviders object, whose AddTileProvider and
        ' DeleteCurrent write the XML file straight away, so edits hold even on Cancel.
        dialog.TileProviders = TileProviders
        dialog.UpdateTileProvidersList()
        If dialog.ShowDialog() = DialogResult.OK Then
            DrawTrack = dialog.chkDrawtrack.Checked
            PaintPOIs = dialog.chkPaintPOIs.Checked
            ArrowSize = CInt(dialog.arrowsize.Text)
            TrackColor = dialog.trackColorPreview.BackColor
            WaypointColor = dialog.waypointColorPreview.BackColor
            DownloadTiles = dialog.chkDownloadTiles.Checked
            ' SelectedIndex is -1 when nothing is selected; that is treated as 0, manual
            ' downloading.
            AutoDownload = Math.Max(dialog.AutoDownload.SelectedIndex, 0)
            ' Applies the new rule to the phone's present state, rather than waiting for the next
            ' data state event.
            Phone_DataStateChanged()
        End If
        ' The list may have changed whatever the answer: start again at its first provider.
        tileProviderIndex = 0
        ' With an empty list this returns False and changes nothing.
        TileProviders.GotoProvider(0)
        form.ClearTiles()
        form.MapView.Invalidate()
    End Sub

    Public Sub ShowVoiceSettings()
        Dim dialog As New SettingsVoice
        dialog.cmbSamplesPerSecond.Text = SamplesPerSecond.ToString()
        dialog.cmbBitsPerSample.Text = BitsPerSample.ToString()
        dialog.chkReplayLast.Checked = ReplayRecording
        dialog.cmbMaxRecDuration.Text = MaxRecordSeconds.ToString()
        If dialog.ShowDialog() = DialogResult.OK Then
            ' The new values are used from the next recording on.
            SamplesPerSecond = CInt(dialog.cmbSamplesPerSecond.Text)
            BitsPerSample = CInt(dialog.cmbBitsPerSample.Text)
            ReplayRecording = dialog.chkReplayLast.Checked
            MaxRecordSeconds = CInt(dialog.cmbMaxRecDuration.Text)
        End If
    End Sub

    ''' <summary>On exit: the GPS closes and both GPX files are finished.</summary>
    Public Sub Shutdown()
        Try
            ' Disconnect errors are ignored so the GPX files are still saved.
            If GPS IsNot Nothing Then GPS.Disconnect()
        Catch ex As Exception
        End Try
        GPX.Save()
        Try
            ' Normal sleep is allowed again whatever the logging setting was.
            DeviceSleep.PreventSleepMode(False)
        Catch ex As Exception
        End Try
    End Sub

End Class
