Namespace GPS
''' <summary>
''' The GPS state a driver updates in place. Speed is in km/h, Heading in degrees true, altitude in
''' metres above sea level; FixType 0 means no fix, 1 a GPS fix, 2 a differential fix.
''' </summary>
Public Class GPS_POSITION
    Public FixType As Integer
    Public UTCTime As Date
    Public Latitude As Double
    Public Longitude As Double
    Public Heading As Single
    Public Speed As Single
    Public SatelliteCount As Integer
    Public AltitudeWRTSeaLevel As Single
    Public PositionDilutionOfPrecision As Single
    Public HorizontalDilutionOfPrecision As Single
    Public VerticalDilutionOfPrecision As Single

    Public Sub SetUTCTime(ByVal st As SYSTEMTIME)
        UTCTime = New Date(st.wYear, st.wMonth, st.wDay, st.wHour, st.wMinute, st.wSecond, st.wMilliseconds, DateTimeKind.Utc)
    End Sub
End Class
End Namespace
