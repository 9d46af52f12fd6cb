' Abstract base for GPX writers, together with the two point types they use. Subclasses store
' tracks, track points and waypoints and save them. OSMWayPoint takes a snapshot of a GPS position
' with its name, comment and link, and can write itself as a GPX wpt element. OSMTrackPoint holds
' a map position and a cached tile location for painting. All numbers and times are formatted with
' a fixed en-US culture, so the decimal separator is always a dot, whatever the device locale.
Imports System

Public MustInherit Class GPXFile

    Public Shared myCultureInfo As New System.Globalization.CultureInfo("en-US")

    Public Shared GPX_EXTENSION As String = "gpx"

    ''' <summary>
    ''' One mutex per instance. Subclasses hold it while they change the waypoint list and file, so
    ''' adds and removals on different threads do not mix their writes.
    ''' </summary>
    Public waypoint_mutex As New System.Threading.Mutex

    Public MustOverride Sub AddTrack()
    Public MustOverride Sub AddWayPoint(ByRef position As GPS_POSITION, ByVal time As Date, ByVal name As String, ByVal comment As String, ByVal linkhref As String)
    Public MustOverride Sub AddTrackPoint(ByVal position As GPS_POSITION, ByVal time As Date)
    Public MustOverride Sub Save()

    Public MustOverride Function GetWayPointsCount() As Integer

    Public MustOverride Function GetTrackPointsCount() As Integer

    Public MustOverride Function RemoveWayPoint(ByVal index As Integer) As Boolean

    Public MustOverride Function GetWayPoints() As SingleLinkedList(Of OSMWayPoint)

    Public MustOverride Function GetTrackPoints() As SingleLinkedList(Of OSMTrackPoint)


    Public Structure OSMWayPoint
        Public Latitude, Longitude As Double
        Public Ele As Integer
        Public Time As String
        Public Name As String
        Public Comment As String
        Public LinkHref As String

        Public PositionDilutionOfPrecision As Single
        Public HorizontalDilutionOfPrecision As Single
        Public VerticalDilutionOfPrecision As Single

        ''' <summary>
        ''' Copies every value it needs out of the position. The time is turned into UTC text once,
        ''' when the waypoint is created.
        ''' </summary>
        Public Sub New(ByVal position As GPS_POSITION, ByVal time As Date, ByVal name As String, ByVal comment As String, ByVal linkHref As String)
            Latitude = position.Latitude
            Longitude = position.Longitude
            ' T and Z are not format specifiers here, so they are copied as they are. The result
            ' is an ISO 8601 UTC timestamp.
            Me.Time = time.ToUniversalTime.ToString("yyyy-MM-ddTHH:mm:ssZ", myCultureInfo)
            Me.Name = name
            Me.Comment = comment
            Me.LinkHref = linkHref

            ' Ele is an Integer, so the implicit conversion rounds to the nearest whole meter,
            ' with halves going to the even number: 12.5 becomes 12 and 13.5 becomes 14.
            Ele = position.AltitudeWRTSeaLevel

            PositionDilutionOfPrecision = position.PositionDilutionOfPrecision
            HorizontalDilutionOfPrecision = position.HorizontalDilutionOfPrecision
            VerticalDilutionOfPrecision = position.VerticalDilutionOfPrecision
        End Sub

        Public Function GetLongitudeString() As String
            ' Always seven decimals, so 8.5 becomes "8.5000000".
            Return Longitude.ToString("0.0000000", myCultureInfo)
        End Function

        Public Function GetLatitudeString() As String
            Return Latitude.ToString("0.0000000", myCultureInfo)
        End Function

        Public Function GetPosition() As MAP_POSITION
            Return New MAP_POSITION(Latitude, Longitude)
        End Function

        ''' <summary>
        ''' Elements follow the GPX 1.1 wpt sequence: ele, time, name, cmt, link, then hdop, vdop, pdop.
        ''' LinkHref must not be Nothing; an empty string omits the link element.
        ''' </summary>
        Public Function ToXML(ByVal gpxWithDoP As Boolean) As String
            Dim res As String = "<wpt lat=" & Chr(34) & GetLatitudeString() & Chr(34) & " lon=" & Chr(34) & GetLongitudeString & Chr(34) & ">" _
            & "<ele>" & Ele & "</ele>" _
            & "<time>" & Time & "</time>" _
            & "<name>" & Encode(Name) & "</name>"
            ' In Visual Basic, Nothing compares equal to "", so a missing comment also leaves out
            ' the cmt element.
            If Comment <> "" Then res &= "<cmt>" & Encode(Comment) & "</cmt>"
            If LinkHref.Length > 0 Then
                res = res & "<link href=" & Chr(34) & Encode(LinkHref) & Chr(34) & " />"
            End If
            If gpxWithDoP Then
                res &= "<hdop>" & HorizontalDilutionOfPrecision.ToString(myCultureInfo) & "</hdop>" _
                & "<vdop>" & VerticalDilutionOfPrecision.ToString(myCultureInfo) & "</vdop>" _
                & "<pdop>" & PositionDilutionOfPrecision.ToString(myCultureInfo) & "</pdop>"
            End If
            res &= "</wpt>" & vbNewLine
            Return res
        End Function
    End Structure

    Public Class OSMTrackPoint
        Public Position As MAP_POSITION

        ''' <summary>
        ''' tilePosX is -1 until SetCache is called, and tilePosY starts at 0.
        ''' </summary>
        Public tilePosX As Integer = -1
        Public tilePosY As Integer
        Public skipPaint As Boolean = False

        Public Sub New(ByVal position As MAP_POSITION)
            Me.Position = position
        End Sub

        Public Function getLongitudeString() As String
            Return Position.LonF.ToString("0.0000000", myCultureInfo)
        End Function
        Public Function getLatitudeString() As String
            Return Position.LatF.ToString("0.0000000", myCultureInfo)
        End Function

        ''' <summary>
        ''' Stores the tile position and skip flag that were worked out when the point was painted.
        ''' </summary>
        Public Sub SetCache(ByVal x As Integer, ByVal y As Integer, ByVal doSkip As Boolean)
            tilePosX = x
            tilePosY = y
            skipPaint = doSkip
        End Sub
    End Class

End Class
