' Stand-in for the WaveAudio library (WaveOut and Wave.MMSYSERR) that played sounds through the
' device's waveOut API. There is no sound device here: it reads the WAV it is given, so Milliseconds
' is the clip's real length, and plays nothing.
Imports System.IO

Namespace WaveAudio

    Public Class Wave
        ''' <summary>The multimedia system's result codes.</summary>
        Public Enum MMSYSERR
            NOERROR = 0
            [ERROR] = 1
            BADDEVICEID = 2
            NOTENABLED = 3
            ALLOCATED = 4
            INVALHANDLE = 5
            NODRIVER = 6
            NOMEM = 7
            NOTSUPPORTED = 8
            BADERRNUM = 9
            INVALFLAG = 10
            INVALPARAM = 11
        End Enum
    End Class

    Public Class WaveOut
        Private length As Integer

        ''' <summary>Length in milliseconds of the clip last played.</summary>
        Public Function Milliseconds() As Integer
            Return length
        End Function

        Public Function Play(ByVal fileName As String, ByVal bufferSize As Integer, ByVal volLeft As Integer, ByVal volRight As Integer) As Wave.MMSYSERR
            Using s As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                Return Play(s, bufferSize, volLeft, volRight)
            End Using
        End Function

        ''' <summary>Reads the RIFF header: data bytes / bytes per second give the length.</summary>
        Public Function Play(ByVal s As Stream, ByVal bufferSize As Integer, ByVal volLeft As Integer, ByVal volRight As Integer) As Wave.MMSYSERR
            Dim r As New BinaryReader(s)
            If New String(r.ReadChars(4)) <> "RIFF" Then Return Wave.MMSYSERR.INVALPARAM
            r.ReadInt32()
            If New String(r.ReadChars(4)) <> "WAVE" Then Return Wave.MMSYSERR.INVALPARAM
            Dim bytesPerSecond As Integer = 0
            Do
                Dim id As String = New String(r.ReadChars(4))
                Dim size As Integer = r.ReadInt32()
                If id = "fmt " Then
                    Dim fmt As Byte() = r.ReadBytes(size)
                    bytesPerSecond = BitConverter.ToInt32(fmt, 8)
                ElseIf id = "data" Then
                    If bytesPerSecond <= 0 Then Return Wave.MMSYSERR.INVALPARAM
                    length = CInt(CLng(size) * 1000 \ bytesPerSecond)
                    Return Wave.MMSYSERR.NOERROR
                Else
                    r.ReadBytes(size + (size And 1))
                End If
            Loop
        End Function
    End Class

End Namespace
