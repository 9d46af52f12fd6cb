' Writes a GPX log to two files while data arrives. Waypoints go to the name plus "-wp.gpx" and
' track points to the name plus "-tp.gpx". Each file is created on first use and starts with a GPX
' 1.1 header. Track points are written at once inside trk and trkseg elements that AddTrack opens
' and closes. Waypoints are written with AutoFlush, and the whole waypoint file is rewritten after
' a removal. Save adds the closing tags and closes both writers, so neither file is well-formed
' XML before Save.
Imports System
Imports System.Collections.Generic
Imports System.IO

Public Class LoggingGPXFile
    Inherits GPXFile


    ''' <summary>
    ''' Holds only the points of the track that is open now. AddTrack replaces this list, so the
    ''' track point count and GetTrackPoints cover the current track only.
    ''' </summary>
    Private currentTrackPoints As New SingleLinkedList(Of OSMTrackPoint)
    Private wayPoints As New SingleLinkedList(Of OSMWayPoint)
    ''' <summary>
    ''' Stays True until the first trk element is written. AddTrack and Save use it to decide
    ''' whether a closing tag must be written.
    ''' </summary>
    Private firstTrack As Boolean = True
    Private gpxFilename As String
    Private gpxWithDoP As Boolean = False

    Private wayPointStreamWriter As StreamWriter = Nothing
    Private trackPointStreamWriter As StreamWriter = Nothing

    Public Sub New(ByVal filename As String, ByVal storeDoP As Boolean)
        gpxFilename = filename
        gpxWithDoP = storeDoP
    End Sub

    Private Sub CreateWayPointFile()
        If wayPointStreamWriter IsNot Nothing Then
            wayPointStreamWriter.Close()
        End If
        ' The old writer is closed first so the same file can be opened again. FileMode.Create
        ' then truncates it.
        wayPointStreamWriter = New StreamWriter(New FileStream(gpxFilename & "-wp." & GPX_EXTENSION, FileMode.Create))
        WriteGPXHeader(wayPointStreamWriter)
    End Sub

    Private Sub CreateTrackPointFile()
        trackPointStreamWriter = New StreamWriter(New FileStream(gpxFilename & "-tp." & GPX_EXTENSION, FileMode.Create))
        WriteGPXHeader(trackPointStreamWriter)
    End Sub

    ''' <summary>
    ''' Does nothing until the track file exists. After that it starts a new track only if no track
    ''' was written yet or the current one has points. If AddTrack is called three times in a row
    ''' after some points, the first call closes the old track and opens a new one, and the other
    ''' two do nothing because the new list is empty.
    ''' </summary>
    Public Overloads Overrides Sub AddTrack()
        If trackPointStreamWriter IsNot Nothing Then
            If firstTrack OrElse currentTrackPoints.Count > 0 Then

                If Not firstTrack Then
                    'Write end element for previous track's last track segment
                    trackPointStreamWriter.WriteLine("</trkseg></trk>")
                    trackPointStreamWriter.Flush()
                    'Create new list for coming track points
                    currentTrackPoints = New SingleLinkedList(Of OSMTrackPoint)
                End If

                firstTrack = False

                trackPointStreamWriter.WriteLine("<trk><trkseg>")

            End If
        End If
    End Sub

    Public Overloads Overrides Sub AddWayPoint(ByRef position As GPS_POSITION, ByVal time As Date, ByVal name As String, ByVal comment As String, ByVal linkhref As String)
        waypoint_mutex.WaitOne()

        If wayPointStreamWriter Is Nothing Then
            CreateWayPointFile()
            wayPointStreamWriter.AutoFlush = True
        End If
        ' The waypoint goes into the list before it is written, so GetLast returns this new
        ' waypoint.
        wayPoints.Add(New OSMWayPoint(position, time, name, comment, linkhref))
        wayPointStreamWriter.Write(wayPoints.GetLast().ToXML(gpxWithDoP))

        waypoint_mutex.ReleaseMutex()
    End Sub

    Public Overloads Overrides Sub AddTrackPoint(ByVal position As GPS_POSITION, ByVal time As Date)
        If trackPointStreamWriter Is Nothing Then
            CreateTrackPointFile()
        End If

        If firstTrack Then
            'When some GPS fix is got first time, AddTrack method is called
            'in Tracker application automatically.
            'If not, calling AddTrack here. Whichever way AddTrack is called first, it
            'sets firstTrack to false.
            'If there are consequtive AddTrack calls, then it won't write anything in the file
            AddTrack()
        End If

        ' The point is added before the flush check below, so the count includes it.
        currentTrackPoints.Add(New OSMTrackPoint(New MAP_POSITION(position)))

        trackPointStreamWriter.Write("<trkpt lat=" & Chr(34) & position.Latitude.ToString("0.0000000", myCultureInfo) & Chr(34) & " lon=" & Chr(34) & position.Longitude.ToString("0.0000000", myCultureInfo) & Chr(34) & ">" _
        & "<ele>" & position.AltitudeWRTSeaLevel.ToString(myCultureInfo) & "</ele>" _
        & "<time>" & time.ToUniversalTime.ToString("yyyy-MM-ddTHH:mm:ssZ", myCultureInfo) & "</time>")

        If (gpxWithDoP) Then
            trackPointStreamWriter.Write("<hdop>" _
            & position.HorizontalDilutionOfPrecision.ToString(myCultureInfo) & "</hdop>" _
            & "<vdop>" & position.VerticalDilutionOfPrecision.ToString(myCultureInfo) & "</vdop>" _
            & "<pdop>" & position.PositionDilutionOfPrecision.ToString(myCultureInfo) & "</pdop>")
        End If

        trackPointStreamWriter.WriteLine("</trkpt>")

        'ensure that file is written to disk, every 50th trackpoint
        If (GetTrackPointsCount() Mod 50) = 0 Then
            ' Flushes when the current track reaches 50, 100 and so on. The count starts again at
            ' zero whenever AddTrack replaces the list.
            trackPointStreamWriter.Flush()
            'NOTE: file is not closed
        End If
    End Sub

    Protected Sub WriteGPXHeader(ByVal stream As StreamWriter)
        stream.WriteLine("<?xml version=" & Chr(34) & "1.0" & Chr(34) & " standalone=" & Chr(34) & "yes" & Chr(34) & "?>")
        stream.WriteLine("<gpx version=" & Chr(34) & "1.1" & Chr(34) & " creator=" & Chr(34) & "OSMtracker" & Chr(34) & " xmlns:xsi=" & Chr(34) & "http://www.w3.org/2001/XMLSchema-instance" & Chr(34) & " xmlns=" & Chr(34) & "http://www.topografix.com/GPX/1/1" & Chr(34) & " xsi:schemaLocation=" & Chr(34) & "http://www.topografix.com/GPX/1/1 http://www.topografix.com/GPX/1/1/gpx.xsd" & Chr(34) & ">")
    End Sub

    Public Overloads Overrides Sub Save()

        If wayPointStreamWriter IsNot Nothing Then
            ' The waypoint file holds no trk elements, so closing the root is enough.
            wayPointStreamWriter.WriteLine("</gpx>")
            wayPointStreamWriter.Close()
        End If

        If trackPointStreamWriter IsNot Nothing Then
            ' Closes the open track only if one was started. Otherwise the file ends right after
            ' the header.
            If Not firstTrack Then
                trackPointStreamWriter.WriteLine("</trkseg></trk>")
            End If

            trackPointStreamWriter.WriteLine("</gpx>")
            trackPointStreamWriter.Close()
        End If

    End Sub

    Public Overrides Function GetWayPointsCount() As Integer
        Return wayPoints.Count
    End Function

    Public Overrides Function GetTrackPointsCount() As Integer
        Return currentTrackPoints.Count
    End Function

    Public Overrides Function RemoveWayPoint(ByVal index As Integer) As Boolean
        ' Stays False when the list is empty or Remove fails, and the file is not touched in that
        ' case.
        RemoveWayPoint = False

        waypoint_mutex.WaitOne()

        If wayPoints.Count > 0 AndAlso wayPoints.Remove(index) Then
            RemoveWayPoint = True

            ' Rebuilds the file from scratch: a new header and then every remaining waypoint in
            ' list order. The closing gpx tag waits for Save.
            CreateWayPointFile()

            Dim wp As OSMWayPoint

            For Each wp In wayPoints
                wayPointStreamWriter.Write(wp.ToXML(gpxWithDoP))
            Next

            wayPointStreamWriter.Flush()
            ' A new StreamWriter starts with AutoFlush off, so it is switched on again to match
            ' AddWayPoint.
            wayPointStreamWriter.AutoFlush = True

        End If

        waypoint_mutex.ReleaseMutex()

    End Function

    Public Overrides Function GetWayPoints() As SingleLinkedList(Of OSMWayPoint)
        Return wayPoints
    End Function

    Public Overrides Function GetTrackPoints() As SingleLinkedList(Of OSMTrackPoint)
        ' Returns Nothing until the first track has been opened.
        If Not firstTrack Then
            Return currentTrackPoints
        Else
            Return Nothing
        End If
    End Function

End Class
