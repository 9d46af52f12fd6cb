Imports System.Runtime.InteropServices

Namespace GPS
''' <summary>
''' Base of the GPS drivers: holds the position they update in place and raises the events the
''' program listens to. Events come on the driver's thread (a reader thread for the serial port).
''' </summary>
Public MustInherit Class GPSDevice

    Protected gpsConnected As Boolean = False
    Protected gpsPosition As New GPS_POSITION
    Protected lastDataReceivedDate As Date

    ''' <summary>
    ''' Set by RequestTimeSync, cleared by the next SyncTime that sets the clock.
    ''' </summary>
    Private timeSyncRequested As Boolean = False

    Private Declare Function SetSystemTime Lib "coredll.dll" (ByRef lpSystemTime As SYSTEMTIME) As Integer

    Public Event Connected()
    Public Event Disconnected()
    Public Event FixChanged()
    Public Event PositionChanged()

    Public MustOverride Function Connect() As Boolean
    Public MustOverride Sub Disconnect()

    ''' <summary>
    ''' The next time the driver hands over the GPS time, the system clock is set to it.
    ''' </summary>
    Public Overridable Sub RequestTimeSync()
        timeSyncRequested = True
    End Sub

    Public ReadOnly Property IsConnected() As Boolean
        Get
            Return gpsConnected
        End Get
    End Property

    ''' <summary>
    ''' The live position the driver updates; read it in the event handlers.
    ''' </summary>
    Public ReadOnly Property Position() As GPS_POSITION
        Get
            Return gpsPosition
        End Get
    End Property

    Public ReadOnly Property HasFix() As Boolean
        Get
            Return gpsPosition.FixType > 0
        End Get
    End Property

    Public ReadOnly Property Latitude() As Double
        Get
            Return gpsPosition.Latitude
        End Get
    End Property

    Public ReadOnly Property Longitude() As Double
        Get
            Return gpsPosition.Longitude
        End Get
    End Property

    Public ReadOnly Property Bearing() As Single
        Get
            Return gpsPosition.Heading
        End Get
    End Property

    Protected Sub RaiseConnected()
        RaiseEvent Connected()
    End Sub

    Protected Sub RaiseDisconnected()
        RaiseEvent Disconnected()
    End Sub

    Protected Sub RaiseFixChanged()
        RaiseEvent FixChanged()
    End Sub

    Protected Sub RaisePositionChanged()
        RaiseEvent PositionChanged()
    End Sub

    ''' <summary>
    ''' Sets the system clock (UTC) once after RequestTimeSync; otherwise does nothing.
    ''' </summary>
    Protected Sub SyncTime(ByVal utcTime As SYSTEMTIME)
        If timeSyncRequested Then
            timeSyncRequested = False
            SetSystemTime(utcTime)
        End If
    End Sub

    ''' <summary>
    ''' Waits for a time with a date (an RMC sentence), as a GGA time alone has none.
    ''' </summary>
    Protected Sub SyncTime(ByVal position As GPS_POSITION)
        Dim t As Date = position.UTCTime
        If t.Year > 1 Then
            Dim st As New SYSTEMTIME
            st.wYear = t.Year : st.wMonth = t.Month : st.wDayOfWeek = t.DayOfWeek : st.wDay = t.Day
            st.wHour = t.Hour : st.wMinute = t.Minute : st.wSecond = t.Second : st.wMilliseconds = t.Millisecond
            SyncTime(st)
        End If
    End Sub

End Class
End Namespace
