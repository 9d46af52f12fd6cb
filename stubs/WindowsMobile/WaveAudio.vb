' Stand-in for the WaveAudio library (WaveOut, WaveIn and Wave.MMSYSERR) that played and recorded sounds through the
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

    ''' <summary>
    ''' The recorder. There is no microphone here: a recording is silence of the asked length, written
    ''' as a PCM WAV file in the asked rate and sample size.
    ''' </summary>
    Public Class WaveIn
        Public Function Record(ByVal fileName As String, ByVal milliseconds As Integer, ByVal samplesPerSecond As Integer, ByVal bitsPerSample As Integer) As Wave.MMSYSERR
            Dim blockAlign As Integer = bitsPerSample \ 8
            Dim dataSize As Integer = CInt(CLng(samplesPerSecond) * milliseconds \ 1000) * blockAlign
            Using w As New BinaryWriter(New FileStream(fileName, FileMode.Create))
                w.Write("RIFF".ToCharArray())
                w.Write(36 + dataSize)
                w.Write("WAVEfmt ".ToCharArray())
                w.Write(16)
                w.Write(CShort(1))
                w.Write(CShort(1))
                w.Write(samplesPerSecond)
                w.Write(samplesPerSecond * blockAlign)
                w.Write(CShort(blockAlign))
                w.Write(CShort(bitsPerSample))
                w.Write("data".ToCharArray())
                w.Write(dataSize)
                ' Silence is 128 in 8-bit samples and 0 in 16-bit ones.
                Dim silence(dataSize - 1) As Byte
                If bitsPerSample = 8 Then
                    For i As Integer = 0 To dataSize - 1
                        silence(i) = 128
                    Next
                End If
                w.Write(silence)
            End Using
            Return Wave.MMSYSERR.NOERROR
        End Function
    End Class

End Namespace
