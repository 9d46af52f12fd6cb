Imports System.IO
Imports System.Windows.Forms
Imports Xunit
Imports OSMtracker.GPS

Public Class GPSTests
    Private Shared ReadOnly Recording As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "data", "gps-sample.nmea")

    ''' <summary>The recording: GSV, GGA and RMC at 48.1173 N 11.5167 E, a GGA far away with a broken checksum, then GSA.</summary>
    <Fact>
    Public Sub ReplayedRecordingRaisesConnectedThenFixAndPosition()
        Dim sim As New Simulation(New NMEAParser, Recording)
        Dim seen As New List(Of String)
        AddHandler sim.Connected, Sub() seen.Add("Connected")
        AddHandler sim.FixChanged, Sub() seen.Add("FixChanged")
        AddHandler sim.PositionChanged, Sub() seen.Add("PositionChanged " & sim.Latitude.ToString("0.0000"))
        sim.Interval = 10
        sim.Connect()
        ' GSA comes after the broken line: once its PDOP is in, the broken line has been read.
        Dim until As Date = Now.AddSeconds(20)
        While sim.Position.PositionDilutionOfPrecision <> 2.5F AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
        sim.Disconnect()

        Assert.Equal(New String() {"Connected", "FixChanged", "PositionChanged 48.1173", "PositionChanged 48.1173"}, seen.ToArray())
        Dim p As GPS_POSITION = sim.Position
        Assert.True(sim.HasFix)
        Assert.Equal(48.1173, p.Latitude, 6)
        Assert.Equal(11.516667, p.Longitude, 6)
        Assert.Equal(41.4848, p.Speed, 0.001)
        Assert.Equal(84.4F, sim.Bearing)
        Assert.Equal(545.4F, p.AltitudeWRTSeaLevel)
        Assert.Equal(8, p.SatelliteCount)
        Assert.Equal(New Date(1994, 3, 23, 12, 0, 0), p.UTCTime)
        Assert.Equal(New Single() {2.5F, 1.3F, 2.1F}, New Single() {p.PositionDilutionOfPrecision, p.HorizontalDilutionOfPrecision, p.VerticalDilutionOfPrecision})
    End Sub

    <Fact>
    Public Sub GgaSouthWestAndRmcVoidStatus()
        Dim parser As New NMEAParser, p As New GPS_POSITION
        Assert.True(parser.Parse("$GPGGA,120000,3351.4200,S,15112.9180,W,2,05,1.5,12.0,M,20.0,M,,*79" & vbCrLf, p))
        Assert.Equal(-33.857, p.Latitude, 6)
        Assert.Equal(-151.2153, p.Longitude, 6)
        Assert.Equal(2, p.FixType)
        Assert.Equal(1.5F, p.HorizontalDilutionOfPrecision)
        ' Status V drops the fix; its empty fields leave the position, its date joins GGA's time.
        Assert.True(parser.Parse("$GPRMC,120000,V,,,,,,,230394,,*3D", p))
        Assert.Equal(0, p.FixType)
        Assert.Equal(-33.857, p.Latitude, 6)
        Assert.Equal(New Date(1994, 3, 23, 12, 0, 0), p.UTCTime)
    End Sub

    <Fact>
    Public Sub OtherEmptyBrokenOrMalformedSentencesChangeNothing()
        Dim parser As New NMEAParser, p As New GPS_POSITION
        parser.Parse("$GPGGA,120000,3351.4200,S,15112.9180,W,2,05,1.5,12.0,M,20.0,M,,*79", p)
        For Each sentence As String In New String() {
                "$GPGSV,1,1,01,04,40,083,46*41",
                "",
                "$GPGGA,120000,,,,,0,00,,,M,,M,,*64",
                "$GPGGA,120000,,,,,0,00,,,M,,M,,",
                "$GPGGA,12x000,,,,,0,00,,,M,,M,,*2D"}
            Assert.False(parser.Parse(sentence, p), sentence)
        Next
        Assert.Equal(2, p.FixType)
        Assert.Equal(5, p.SatelliteCount)
        Assert.Equal(-33.857, p.Latitude, 6)
        Assert.Equal(12.0F, p.AltitudeWRTSeaLevel)
    End Sub

    ''' <summary>Expected values read from egm96_15.gtx: 48.03 at 50N 10E, the mean of the four 10-degree
    ''' neighbours at 55N 15E and across the date line at 5N 175E.</summary>
    <Fact>
    Public Sub GeoidSeparationIsBilinearOverTheGrid()
        Assert.Equal(48.03, Height.WGS84Separation(50, 10), 0.01)
        Assert.Equal(36.78, Height.WGS84Separation(55, 15), 0.01)
        Assert.Equal(22.69, Height.WGS84Separation(5, 175), 0.01)
        Assert.Equal(Height.WGS84Separation(20, -180), Height.WGS84Separation(20, 180))
        Assert.Equal(13.61, Height.WGS84Separation(90, 0), 0.01)
    End Sub
End Class
