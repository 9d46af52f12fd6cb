' Base class for GPS devices that are fed NMEA sentences. Subclasses pass raw sentences to
' ReceivedData, which parses them into the shared gpsPosition. ReceivedData raises fix and
' position events only when something changed. Connect and Disconnect set the connected flag,
' raise the matching events, and open or close an optional NMEA log that LogNMEA writes to.
Namespace GPS
'==============================================
'===  S E R I A L   P O R T                 ===
'==============================================

Public MustInherit Class SerialPort
    Inherits GPSDevice

    Protected parser As NMEAParser = Nothing
    ''' <summary>
    ''' The last fix state and position that were reported. ReceivedData compares against them so it
    ''' does not raise the same event twice. They start at False and zero.
    ''' </summary>
    Protected prevFixState As Boolean
    Protected prevLongitude As Double
    Protected prevLatitude As Double
    Protected prevBearing As Single

    Protected commName As String
    Protected baudRate As Integer


    Public Sub New(ByRef parser As NMEAParser, ByVal commName As String, ByVal baudrate As Integer)
        Me.parser = parser
        Me.commName = commName
        Me.baudRate = baudrate
    End Sub

    Public Overrides Function Connect() As Boolean
        gpsConnected = True
        RaiseConnected()

        CreateNMEAlogfile()

        Return True
    End Function

    Public Overrides Sub Disconnect()
        gpsConnected = False

        CloseNMEAlogfile()

        RaiseDisconnected()
    End Sub

    Private myNMEALogFileName As String = ""
    Public Property NMEALogFileName() As String
        Get
            Return myNMEALogFileName
        End Get
        Set(ByVal value As String)
            myNMEALogFileName = value
            ' Setting the name reopens the log at once, even while connected. An empty name only
            ' closes the current log.
            CreateNMEAlogfile()
        End Set
    End Property

    Private myNMEALogFileStream As System.IO.StreamWriter
    Protected Sub CreateNMEAlogfile()
        CloseNMEAlogfile()
        If myNMEALogFileName.Length > 0 Then
            ' Append mode keeps the data of earlier sessions in the same log file.
            myNMEALogFileStream = New System.IO.StreamWriter(New System.IO.FileStream(myNMEALogFileName, System.IO.FileMode.Append))
        End If
    End Sub

    Protected Sub LogNMEA(ByVal data As String)
        If myNMEALogFileStream IsNot Nothing Then
            ' Write adds no line ending, so each sentence keeps whatever ending the caller passed
            ' in.
            myNMEALogFileStream.Write(data)
        End If
    End Sub

    Protected Sub CloseNMEAlogfile()
        If myNMEALogFileStream IsNot Nothing Then
            myNMEALogFileStream.Close()
            myNMEALogFileStream = Nothing
        End If
    End Sub

    Protected Sub ReceivedData(ByVal sentence As String)
        lastDataReceivedDate = Now
        ' Events are considered only when Parse returns True. Any other sentence only updates
        ' lastDataReceivedDate.
        If parser.Parse(sentence, gpsPosition) Then
            If gpsPosition.FixType > 0 Then
                If Not prevFixState Then
                    prevFixState = True
                    RaiseFixChanged()
                End If

                SyncTime(gpsPosition)

                ' The cached values start at zero, so the first fix at any position other than 0,0
                ' raises PositionChanged.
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
