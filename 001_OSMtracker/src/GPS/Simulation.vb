' Replays a recorded NMEA file as if it came from a receiver. Connect opens the file and starts a
' Windows Forms timer. Each tick reads one line and parses it into gpsPosition, raising fix and
' position events when they change. At the end of the file the stream is rewound, so the replay
' loops until Disconnect stops the timer and closes the file. Requests to sync the system time are
' refused in this mode.
Imports System.Runtime.InteropServices

Imports System.IO
Imports System.Windows.Forms

Namespace GPS
'==============================================
'===  S I M U L A T I O N    D R I V E R     ===
'==============================================

Public Class Simulation
    Inherits GPSDevice

    Private myParser As NMEAParser = Nothing

    'cache for simulation
    Private prevFixState As Boolean
    ''' <summary>
    ''' Cached last fix state and position, compared the same way as in SerialPort so events fire
    ''' only on change.
    ''' </summary>
    Private prevLongitude As Double
    Private prevLatitude As Double
    Private prevBearing As Single

    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread's message loop, so each simulated
    ''' sentence is parsed there and not on a background thread.
    ''' </summary>
    Private SimTimer As Timer

    Private simulatorFileName As String = ""
    Private simFile As FileStream
    Private simFileReader As TextReader

    ''' <summary>
    ''' Milliseconds between ticks. Each tick uses one line, so 100 ms replays at most 10 sentences
    ''' per second.
    ''' </summary>
    Private timerInterval As Integer = 100
    Public Property Interval() As Integer
        Get
            Return timerInterval
        End Get
        Set(ByVal value As Integer)
            timerInterval = value
            ' Before Connect the value is only stored. After Connect it also changes the running
            ' timer.
            If SimTimer IsNot Nothing Then
                SimTimer.Interval = timerInterval
            End If
        End Set
    End Property

    Public Sub New(ByRef parser As NMEAParser, ByVal fileName As String)
        myParser = parser
        simulatorFileName = fileName
    End Sub


    Public Overrides Function Connect() As Boolean
        gpsConnected = True

        ' FileMode.Open needs the file to exist.
        simFile = New FileStream(simulatorFileName, FileMode.Open)
        simFileReader = New StreamReader(simFile)
        SimTimer = New Timer
        AddHandler SimTimer.Tick, AddressOf NMEASimulatorTick
        SimTimer.Interval = timerInterval
        SimTimer.Enabled = True

        RaiseConnected()
        Return True
    End Function

    Public Overrides Sub RequestTimeSync()
        MsgBox("Systime sync not possible in simulation mode.")
    End Sub

    Public Overrides Sub Disconnect()
        gpsConnected = False

        ' SimTimer is Nothing until Connect has run, so the file is closed only when a simulation
        ' was started.
        If SimTimer IsNot Nothing Then
            SimTimer.Enabled = False
            RemoveHandler SimTimer.Tick, AddressOf NMEASimulatorTick
            SimTimer = Nothing
            simFile.Close()
            simFileReader = Nothing
            simFile = Nothing
        End If

        RaiseDisconnected()
    End Sub

    Private Sub NMEASimulatorTick(ByVal sender As Object, ByVal e As EventArgs)
        ' Timer tick handler for GPS simulation
        If simFileReader IsNot Nothing Then
            ' Updated on every tick, including the tick that reaches the end of the file.
            lastDataReceivedDate = Now
            Dim sentence As String = simFileReader.ReadLine()
            If sentence Is Nothing Then
                ' ReadLine returns Nothing at the end of the file. Seeking the stream to its start
                ' makes the following ticks read again from the top.
                simFile.Seek(0, SeekOrigin.Begin)
            Else
                ReceivedData(sentence)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same fix and position logic as SerialPort.ReceivedData, except that no time sync is done.
    ''' </summary>
    Private Sub ReceivedData(ByVal sentence As String)
        If myParser.Parse(sentence, gpsPosition) Then
            If gpsPosition.FixType > 0 Then
                If Not prevFixState Then
                    prevFixState = True
                    RaiseFixChanged()
                End If

                ' in Simulation: keeps setting sys time to 1.1.1970

                If gpsPosition.Heading <> prevBearing OrElse gpsPosition.Latitude <> prevLatitude OrElse gpsPosition.Longitude <> prevLongitude Then
                    prevLatitude = gpsPosition.Latitude
                    prevLongitude = gpsPosition.Longitude
                    prevBearing = gpsPosition.Heading
                    RaisePositionChanged()
                End If
            Else
                If prevFixState Then
                    prevFixState = False
                    RaiseFixChanged()
                End If
            End If
        End If
    End Sub

End Class
End Namespace
