' Media files that the web stand-in serves: a tone of a given length and pitch, encoded by
' Debian's ffmpeg into the format asked for, made once and kept for the run.
Imports System.Collections.Concurrent

Public Module Media
    Private ReadOnly made As New ConcurrentDictionary(Of String, Byte())

    ''' <summary>
    ''' A tone of seconds at frequency Hz in the format of the extension (mp3, wav, ogg, m4a, mp4,
    ''' flv, webm, ...), with a plain coloured picture for the video formats.
    ''' </summary>
    Public Function Tone(ByVal seconds As Integer, ByVal frequency As Integer, ByVal extension As String, Optional ByVal bitrate As Integer = 128) As Byte()
        Dim key As String = String.Join("|", seconds, frequency, extension, bitrate)
        Return made.GetOrAdd(key, Function(k) Encode(seconds, frequency, extension.ToLowerInvariant(), bitrate))
    End Function

    Private Function Encode(ByVal seconds As Integer, ByVal frequency As Integer, ByVal extension As String, ByVal bitrate As Integer) As Byte()
        Dim file As String = Path.Combine(Path.GetTempPath(), "standin-" & Guid.NewGuid().ToString("N") & "." & extension)
        Dim video As Boolean = {"mp4", "flv", "webm", "3gp", "avi", "mkv", "wmv", "mov"}.Contains(extension)
        Dim args As String = String.Format("-v error -y -f lavfi -i sine=frequency={0}:sample_rate=44100:duration={1} ", frequency, seconds)
        If video Then args &= String.Format("-f lavfi -i color=c=0x{0:X6}:s=160x120:r=10:d={1} -shortest -pix_fmt yuv420p ", (frequency * 7919) And &HFFFFFF, seconds)
        ' 3gp's default codecs (h263, amr_nb) take no such size or are not built in Debian's ffmpeg.
        If extension = "3gp" Then args &= "-c:v libx264 -c:a aac "
        If extension <> "wav" Then args &= String.Format("-b:a {0}k ", bitrate)
        args &= """" & file & """"
        Using p As Process = Process.Start(New ProcessStartInfo("ffmpeg", args) With {.UseShellExecute = False, .RedirectStandardError = True})
            p.StandardError.ReadToEnd()
            p.WaitForExit()
        End Using
        Try
            Return IO.File.ReadAllBytes(file)
        Finally
            IO.File.Delete(file)
        End Try
    End Function

    Public Function ContentType(ByVal extension As String) As String
        Select Case extension.ToLowerInvariant()
            Case "mp3" : Return "audio/mpeg"
            Case "wav" : Return "audio/wav"
            Case "ogg" : Return "audio/ogg"
            Case "m4a", "aac" : Return "audio/mp4"
            Case "flv" : Return "video/x-flv"
            Case "webm" : Return "video/webm"
            Case "3gp" : Return "video/3gpp"
            Case Else : Return "video/" & extension.ToLowerInvariant()
        End Select
    End Function
End Module
