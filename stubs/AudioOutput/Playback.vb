' Stand-in for the audio output the players drive (a device): what it plays is the media's own
' length, read by Debian's ffprobe, on a clock that runs while playing. No sound is made.
Imports System.Globalization

Namespace AudioOutput
    Public Module MediaProbe
        ''' <summary>
        ''' Seconds of audio in the file: 0 when the length can't be told, -1 when the file holds
        ''' no audio.
        ''' </summary>
        Public Function Duration(ByVal file As String) As Double
            Dim info As New ProcessStartInfo("ffprobe", "-v error -show_entries stream=codec_type:format=duration -of default=nw=1 """ & file & """") With {
                .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .CreateNoWindow = True}
            Dim output As String
            Using p As Process = Process.Start(info)
                output = p.StandardOutput.ReadToEnd()
                p.StandardError.ReadToEnd()
                p.WaitForExit()
            End Using
            If Not output.Contains("codec_type=audio") Then Return -1
            Dim seconds As Double = 0
            For Each line As String In output.Split(ControlChars.Lf)
                If line.StartsWith("duration=") Then Double.TryParse(line.Substring(9).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, seconds)
            Next
            Return seconds
        End Function
    End Module

    ''' <summary>
    ''' The play position of one piece of media: a clock that runs while playing and stops at the
    ''' end of the media.
    ''' </summary>
    Friend Class Playback
        Private ReadOnly clock As New Stopwatch
        Private offset As Double = 0
        Public Property Duration As Double = 0

        Public ReadOnly Property Position As Double
            Get
                Dim p As Double = offset + clock.Elapsed.TotalSeconds
                If Duration > 0 AndAlso p > Duration Then p = Duration
                Return p
            End Get
        End Property

        Public ReadOnly Property Ended As Boolean
            Get
                Return Duration > 0 AndAlso Position >= Duration
            End Get
        End Property

        Public ReadOnly Property Running As Boolean
            Get
                Return clock.IsRunning AndAlso Not Ended
            End Get
        End Property

        Public Sub Start()
            clock.Start()
        End Sub

        Public Sub Pause()
            clock.Stop()
        End Sub

        Public Sub Reset()
            clock.Reset()
            offset = 0
        End Sub

        Public Sub Seek(ByVal seconds As Double)
            Dim wasRunning As Boolean = clock.IsRunning
            offset = Math.Max(0, If(Duration > 0, Math.Min(seconds, Duration), seconds))
            clock.Reset()
            If wasRunning Then clock.Start()
        End Sub
    End Class
End Namespace
