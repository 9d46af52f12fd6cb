' Plays short alert sounds from embedded resources and voice clips from files, gated by an enabled
' flag and a nested mute depth. IsEnabled, Mute and UnMute keep isLoud true only while sound is
' enabled and no mute is outstanding. The plain alerts check isLoud, but the record blips check
' only the enabled flag, so they still sound during recording. PlayClip raises the mute depth for
' its own duration, so the paired calls must stay balanced.
Imports WaveAudio
Imports System.IO

Public Class SoundPlayer

    Private mainSound As WaveOut = New WaveOut
    Private soundEnabled As Boolean
    Private isLoud As Boolean = True
    ''' <summary>
    ''' Mute depth. BlipRecordStart adds one and BlipRecordStop removes one, so a clip requested
    ''' between them finds isLoud false and is skipped.
    ''' </summary>
    Private muteCounter As Integer = 0

    Public Property IsEnabled() As Boolean
        Get
            Return soundEnabled
        End Get
        Set(ByVal value As Boolean)
            ' Disabling always silences, while enabling restores sound only when the mute depth is
            ' zero or below.
            soundEnabled = value
            ' as long as the muted flag hasnt been changed
            If Not soundEnabled Then
                isLoud = False
            ElseIf muteCounter < 1 Then
                isLoud = True
            End If
        End Set
    End Property

    ' Mute and UnMute calls nest: a counter keeps the depth
    Private Sub Mute()
        muteCounter = muteCounter + 1
        If muteCounter > 0 Or Not soundEnabled Then
            isLoud = False
        End If
    End Sub
    Private Sub UnMute()
        muteCounter = muteCounter - 1
        If muteCounter < 1 And soundEnabled Then
            isLoud = True
        End If
    End Sub


    Public Sub FixAquired()
        If isLoud Then
            SafePlay(EmbeddedRessourcesSVN.GetResourceStream("fixaquired.wav"), 0, 65535, 65535)
        End If
    End Sub

    Public Sub FixLost()
        If isLoud Then
            SafePlay(EmbeddedRessourcesSVN.GetResourceStream("fixlost.wav"), 0, 65535, 65535)
        End If
    End Sub

    Public Sub Click()
        If isLoud Then
            SafePlay(EmbeddedRessourcesSVN.GetResourceStream("bip.wav"), 0, 65535, 65535)
        End If
    End Sub

    Public Sub Blip()
        If isLoud Then
            SafePlay(EmbeddedRessourcesSVN.GetResourceStream("blip1.wav"), 0, 65535, 65535)
        End If
    End Sub

    Public Sub BlipRecordStart()
        ' make sure sound plays anyway
        Mute()
        ' Checks soundEnabled rather than isLoud, because the Mute just above has already cleared
        ' isLoud.
        If soundEnabled Then
            SafePlay(EmbeddedRessourcesSVN.GetResourceStream("blip1.wav"), 0, 65535, 65535)
        End If
    End Sub


    Public Sub BlipRecordStop()
        If soundEnabled Then
            SafePlay(EmbeddedRessourcesSVN.GetResourceStream("blip1.wav"), 0, 65535, 65535)
        End If
        ' unmute on last item
        UnMute()
    End Sub

    ''' <summary>
    ''' An empty name plays the embedded click, and any other name plays that file without waiting.
    ''' </summary>
    Public Sub PlayClick(Optional ByVal SoundFile As String = "")
        If SoundFile = "" Then
            Click()
        Else
            PlayClip(SoundFile, False)
        End If
    End Sub

    Public Sub PlayBlip(Optional ByVal SoundFile As String = "")
        If SoundFile = "" Then
            Blip()
        Else
            PlayClip(SoundFile, False)
        End If
    End Sub

    ''' <summary>
    ''' plays a clip
    ''' </summary>
    ''' <param name="fileName"></param>
    Public Sub PlayClip(ByVal fileName As String, Optional ByVal waitFor As Boolean = True)
        If isLoud Then
            ' if the sound system is not muted play the file
            Mute()

            ' A missing file is skipped silently, yet UnMute still runs, keeping the depth
            ' balanced.
            If File.Exists(fileName) Then
                ' play the track defined in the file
                Dim myWave As WaveOut = New WaveOut
                Try
                    myWave.Play(fileName, 0, 65535, 65535)
                    ' Needed to ensure that we dont risk the volume changes at start up or shutdown (especially on Samsung phones)
                    If waitFor Then
                        ' With waitFor, the calling thread sleeps for the clip length plus 100 ms,
                        ' so the mute covers the whole playback. Without it, the mute ends as soon
                        ' as Play returns.
                        Dim millisecs As Integer = myWave.Milliseconds()
                        System.Threading.Thread.Sleep(millisecs + 100)
                    End If
                Catch ex As Exception
                    MsgBox("Unable to play voice clip:" & ex.Message)
                End Try
            End If
            UnMute()
        End If
    End Sub

    Private Function SafePlay(ByRef sourceStream As Stream, ByVal bufferSize As Integer, _
    ByVal volLeft As Integer, ByVal volRight As Integer) As WaveAudio.Wave.MMSYSERR

        Try
            ' All embedded alerts share one WaveOut, and failures show a message box instead of
            ' propagating.
            mainSound.Play(sourceStream, bufferSize, volLeft, volRight)
        Catch ex As Exception
            MsgBox("Unable to play: " & ex.Message)
        End Try
    End Function

End Class
