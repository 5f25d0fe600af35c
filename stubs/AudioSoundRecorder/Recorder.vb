' Stand-in for the commercial recording component: its recorder, on its default input or on one that
' the device calls list (an input it doesn't have is refused). Nothing is heard on this machine, so a
' recording is silence as long as it ran (pauses left out), written when it stops by Debian's ffmpeg
' in the format of the file's extension (wav, mp3, ogg, ...).
Imports System.Globalization

Partial Public Class AudioSoundRecorder
    Private recordingFile As String = Nothing
    Private ReadOnly clock As New Stopwatch()

    ''' <summary>
    ''' How long the current (or, after Stop, the last) recording has run, pauses left out. Overridable,
    ''' so that a test can stand in a device whose clock has already run a while.
    ''' </summary>
    Public Overridable ReadOnly Property RecordedDuration As TimeSpan
        Get
            Return clock.Elapsed
        End Get
    End Property

    Public Function StartRecordingToFile(ByVal fileName As String) As enumErrorCodes
        If recordingFile IsNot Nothing Then Return enumErrorCodes.erWrongState
        recordingFile = fileName
        clock.Restart()
        Return enumErrorCodes.erOk
    End Function

    ''' <summary>Starts recording from a DirectSound input's channel (on XP, a stereo mix).</summary>
    Public Function StartRecordingFromInputChannel(ByVal index As Integer, ByVal channelIndex As Integer, ByVal fileName As String) As enumErrorCodes
        If GetInputDeviceChannelDesc(index, channelIndex) = "" Then Return enumErrorCodes.erInvalidIndex
        Return StartRecordingToFile(fileName)
    End Function

    ''' <summary>Starts recording from a WASAPI device: a capture device, or an output's loopback.</summary>
    Public Function StartRecordingFromWasapi(ByVal index As Integer, ByVal type As enumWasapiDeviceTypes, ByVal fileName As String) As enumErrorCodes
        If WASAPI.DeviceGetDesc(index, type) = "" Then Return enumErrorCodes.erInvalidIndex
        Return StartRecordingToFile(fileName)
    End Function

    Public Function PauseRecording() As enumErrorCodes
        If recordingFile Is Nothing OrElse Not clock.IsRunning Then Return enumErrorCodes.erWrongState
        clock.Stop()
        Return enumErrorCodes.erOk
    End Function

    Public Function ResumeRecording() As enumErrorCodes
        If recordingFile Is Nothing OrElse clock.IsRunning Then Return enumErrorCodes.erWrongState
        clock.Start()
        Return enumErrorCodes.erOk
    End Function

    ''' <summary>Ends the recording and writes its file.</summary>
    Public Function StopRecording() As enumErrorCodes
        If recordingFile Is Nothing Then Return enumErrorCodes.erWrongState
        clock.Stop()
        Dim fileName As String = recordingFile
        recordingFile = Nothing
        Dim args As String = String.Format(CultureInfo.InvariantCulture, "-v error -y -f lavfi -i anullsrc=r=44100:cl=stereo -t {0:0.000} ""{1}""", clock.Elapsed.TotalSeconds, fileName)
        Try
            Using p As Process = Process.Start(New ProcessStartInfo("ffmpeg", args) With {.UseShellExecute = False, .RedirectStandardError = True})
                p.StandardError.ReadToEnd()
                p.WaitForExit()
                Return If(p.ExitCode = 0, enumErrorCodes.erOk, enumErrorCodes.erFileNotWritten)
            End Using
        Catch ex As ComponentModel.Win32Exception
            Return enumErrorCodes.erFileNotWritten
        End Try
    End Function
End Class
