''' <summary>
''' A point on the map in decimal degrees (WGS84), as the map and the track lists keep it.
''' </summary>
Public Structure MAP_POSITION
    Public LatF As Double
    Public LonF As Double

    Public Sub New(ByVal lat As Double, ByVal lon As Double)
        LatF = lat
        LonF = lon
    End Sub

    Public Sub New(ByVal position As GPS_POSITION)
        LatF = position.Latitude
        LonF = position.Longitude
    End Sub
End Structure
