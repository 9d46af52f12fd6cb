Imports System.Globalization

Namespace GPS
''' <summary>
''' Reads NMEA 0183 sentences (any talker) into a GPS_POSITION: GGA, RMC and GSA. An empty field
''' keeps the value the position had; a sentence is taken whole or not at all.
''' </summary>
Public Class NMEAParser

    Private Shared ReadOnly inv As CultureInfo = CultureInfo.InvariantCulture
    Private Const KMH_PER_KNOT As Double = 1.852

    ''' <summary>
    ''' True when the sentence had a valid checksum and was read into position; False (position
    ''' untouched) for a broken checksum, another sentence, a malformed field or an empty line.
    ''' </summary>
    Public Function Parse(ByVal sentence As String, ByVal position As GPS_POSITION) As Boolean
        If sentence Is Nothing Then Return False
        sentence = sentence.Trim()
        Dim star As Integer = sentence.LastIndexOf("*"c)
        If Not sentence.StartsWith("$") OrElse star < 0 OrElse star + 3 <> sentence.Length Then Return False

        ' The checksum is the XOR of every character between "$" and "*", as two hex digits.
        Dim sum As Integer = 0
        For i As Integer = 1 To star - 1
            sum = sum Xor AscW(sentence(i))
        Next
        Dim given As Integer
        If Not Integer.TryParse(sentence.Substring(star + 1), NumberStyles.AllowHexSpecifier, inv, given) OrElse given <> sum Then Return False

        Dim f() As String = sentence.Substring(1, star - 1).Split(","c)
        If f(0).Length <> 5 Then Return False
        Select Case f(0).Substring(2)
            Case "GGA"
                Return ParseGGA(f, position)
            Case "RMC"
                Return ParseRMC(f, position)
            Case "GSA"
                Return ParseGSA(f, position)
        End Select
        Return False
    End Function

    ''' <summary>
    ''' $--GGA,time,lat,N/S,lon,E/W,quality,satellites,HDOP,altitude,M,...
    ''' </summary>
    Private Function ParseGGA(ByVal f() As String, ByVal position As GPS_POSITION) As Boolean
        If f.Length < 10 Then Return False
        Dim time As Date = position.UTCTime
        Dim lat As Double = position.Latitude, lon As Double = position.Longitude
        Dim quality As Integer = position.FixType, sats As Integer = position.SatelliteCount
        Dim hdop As Single = position.HorizontalDilutionOfPrecision, alt As Single = position.AltitudeWRTSeaLevel
        If Not (ReadTime(f(1), time) AndAlso ReadCoordinate(f(2), f(3), lat) AndAlso ReadCoordinate(f(4), f(5), lon) _
                AndAlso ReadNumber(f(6), quality) AndAlso ReadNumber(f(7), sats) AndAlso ReadNumber(f(8), hdop) _
                AndAlso ReadNumber(f(9), alt)) Then Return False
        position.UTCTime = time
        position.Latitude = lat
        position.Longitude = lon
        position.FixType = quality
        position.SatelliteCount = sats
        position.HorizontalDilutionOfPrecision = hdop
        position.AltitudeWRTSeaLevel = alt
        Return True
    End Function

    ''' <summary>
    ''' $--RMC,time,A/V,lat,N/S,lon,E/W,knots,course,ddmmyy,... Status V drops the fix; A gives a
    ''' GPS fix unless GGA already told a better one.
    ''' </summary>
    Private Function ParseRMC(ByVal f() As String, ByVal position As GPS_POSITION) As Boolean
        If f.Length < 10 Then Return False
        Dim fix As Integer = position.FixType
        Select Case f(2)
            Case "A"
                If fix = 0 Then fix = 1
            Case "V"
                fix = 0
            Case Else
                Return False
        End Select
        Dim time As Date = position.UTCTime
        Dim lat As Double = position.Latitude, lon As Double = position.Longitude
        Dim knots As Double = position.Speed / KMH_PER_KNOT
        Dim course As Single = position.Heading
        If Not (ReadTime(f(1), time) AndAlso ReadDate(f(9), time) AndAlso ReadCoordinate(f(3), f(4), lat) _
                AndAlso ReadCoordinate(f(5), f(6), lon) AndAlso ReadNumber(f(7), knots) AndAlso ReadNumber(f(8), course)) Then Return False
        position.FixType = fix
        position.UTCTime = time
        position.Latitude = lat
        position.Longitude = lon
        position.Speed = knots * KMH_PER_KNOT
        position.Heading = course
        Return True
    End Function

    ''' <summary>
    ''' $--GSA,mode,2D/3D,12 satellite ids,PDOP,HDOP,VDOP
    ''' </summary>
    Private Function ParseGSA(ByVal f() As String, ByVal position As GPS_POSITION) As Boolean
        If f.Length < 18 Then Return False
        Dim pdop As Single = position.PositionDilutionOfPrecision
        Dim hdop As Single = position.HorizontalDilutionOfPrecision
        Dim vdop As Single = position.VerticalDilutionOfPrecision
        If Not (ReadNumber(f(15), pdop) AndAlso ReadNumber(f(16), hdop) AndAlso ReadNumber(f(17), vdop)) Then Return False
        position.PositionDilutionOfPrecision = pdop
        position.HorizontalDilutionOfPrecision = hdop
        position.VerticalDilutionOfPrecision = vdop
        Return True
    End Function

    ' Each reader leaves value as it was for an empty field and returns False for a malformed one.

    Private Shared Function ReadNumber(ByVal field As String, ByRef value As Integer) As Boolean
        Return field = "" OrElse Integer.TryParse(field, NumberStyles.Integer, inv, value)
    End Function

    Private Shared Function ReadNumber(ByVal field As String, ByRef value As Single) As Boolean
        Return field = "" OrElse Single.TryParse(field, NumberStyles.Float, inv, value)
    End Function

    Private Shared Function ReadNumber(ByVal field As String, ByRef value As Double) As Boolean
        Return field = "" OrElse Double.TryParse(field, NumberStyles.Float, inv, value)
    End Function

    ''' <summary>
    ''' (d)ddmm.mmmm and a hemisphere: 4807.038,S gives -48.1173 degrees.
    ''' </summary>
    Private Shared Function ReadCoordinate(ByVal field As String, ByVal hemisphere As String, ByRef value As Double) As Boolean
        If field = "" Then Return True
        Dim v As Double
        If Not Double.TryParse(field, NumberStyles.AllowDecimalPoint, inv, v) Then Return False
        Dim degrees As Double = Math.Floor(v / 100)
        v = degrees + (v - degrees * 100) / 60
        Select Case hemisphere
            Case "N", "E"
                value = v
            Case "S", "W"
                value = -v
            Case Else
                Return False
        End Select
        Return True
    End Function

    ''' <summary>
    ''' hhmmss with optional fractions of a second: replaces the time of day, keeps the date.
    ''' </summary>
    Private Shared Function ReadTime(ByVal field As String, ByRef value As Date) As Boolean
        If field = "" Then Return True
        Dim t As Date
        If Not Date.TryParseExact(field, New String() {"HHmmss", "HHmmss.f", "HHmmss.ff", "HHmmss.fff"}, inv, DateTimeStyles.None, t) Then Return False
        value = Date.SpecifyKind(value.Date + t.TimeOfDay, DateTimeKind.Utc)
        Return True
    End Function

    ''' <summary>
    ''' ddmmyy: replaces the date, keeps the time of day.
    ''' </summary>
    Private Shared Function ReadDate(ByVal field As String, ByRef value As Date) As Boolean
        If field = "" Then Return True
        Dim d As Date
        If Not Date.TryParseExact(field, "ddMMyy", inv, DateTimeStyles.None, d) Then Return False
        value = Date.SpecifyKind(d + value.TimeOfDay, DateTimeKind.Utc)
        Return True
    End Function

End Class
End Namespace
