' Stand-in for the online song recognition service that the Windows DLLs ZenvitorGNWrapper.dll
' (GetTags) and GNWrapper.dll (GetDuration) stand in front of, which can't be had here. It reads
' the WAV with NAudio, takes a fingerprint of the part at the seek position (the pitch of its tone)
' and looks it up in a small catalogue of its own, whose songs are tones like those that the web
' stand-in's music sites serve.
Imports System.Drawing
Imports NAudio.Wave

Public Class Recognition
    Public Const Found As Integer = 0
    Public Const NotFound As Integer = 1
    ''' <summary>The seconds listened to from the seek position on.</summary>
    Private Const ListenSeconds As Integer = 6

    ''' <summary>
    ''' Fills the six outputs (UTF-8, zero-terminated) with the song that the WAV plays from
    ''' seekIdx seconds on and writes its cover to coverartPath; outputs are left empty when no
    ''' catalogued song sounds there.
    ''' </summary>
    Public Shared Function GetTags(ByVal filePath As String, ByVal clientId As String, ByVal clientIdTag As String, ByVal license_data As String,
                                   ByVal albumTitle As Byte(), ByVal albumLabel As Byte(), ByVal trackTitle As Byte(), ByVal artist As Byte(),
                                   ByVal yearInfo As Byte(), ByVal genre As Byte(), ByVal seekIdx As Integer, ByVal coverartPath As String) As Integer
        Dim song As Song = Catalogue.Find(Fingerprint(filePath, seekIdx))
        Put(albumTitle, song?.Album)
        Put(albumLabel, song?.Label)
        Put(trackTitle, song?.Title)
        Put(artist, song?.Artist)
        Put(yearInfo, song?.Year)
        Put(genre, song?.Genre)
        If song Is Nothing Then Return NotFound
        ' The service's cover art: a blank placeholder picture.
        Using cover As New Bitmap(300, 300)
            Using g As Graphics = Graphics.FromImage(cover)
                g.Clear(Color.White)
            End Using
            cover.Save(coverartPath, Imaging.ImageFormat.Jpeg)
        End Using
        Return Found
    End Function

    ''' <summary>The WAV's length in whole seconds; 0 for a file that is no WAV.</summary>
    Public Shared Function GetDuration(ByVal filePath As String) As Integer
        Try
            Using reader As New WaveFileReader(filePath)
                Return CInt(Math.Floor(reader.TotalTime.TotalSeconds))
            End Using
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Shared Sub Put(ByVal output As Byte(), ByVal text As String)
        Array.Clear(output, 0, output.Length)
        Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(If(text, ""))
        Array.Copy(bytes, output, Math.Min(bytes.Length, output.Length - 1))
    End Sub

    ''' <summary>
    ''' The pitch in Hz of the first channel over ListenSeconds from seekIdx seconds on, counted from
    ''' its rising zero crossings; 0 for silence, a part past the end or a file that is no WAV.
    ''' </summary>
    Private Shared Function Fingerprint(ByVal filePath As String, ByVal seekIdx As Integer) As Double
        Try
            Using reader As New WaveFileReader(filePath)
                Dim rate As Integer = reader.WaveFormat.SampleRate
                Dim channels As Integer = reader.WaveFormat.Channels
                reader.CurrentTime = TimeSpan.FromSeconds(seekIdx)
                Dim provider As ISampleProvider = reader.ToSampleProvider()
                Dim samples(rate * channels * ListenSeconds - 1) As Single
                Dim count As Integer = 0
                Do
                    Dim read As Integer = provider.Read(samples, count, samples.Length - count)
                    If read <= 0 Then Exit Do
                    count += read
                Loop While count < samples.Length
                ' A crossing counts once the signal has been below -threshold, so that noise near
                ' silence makes none.
                Const threshold As Single = 0.01F
                Dim armed As Boolean = False
                Dim first As Integer = -1, last As Integer = -1, crossings As Integer = 0
                For i As Integer = 0 To count - channels Step channels
                    If samples(i) < -threshold Then
                        armed = True
                    ElseIf armed AndAlso samples(i) >= 0 Then
                        armed = False
                        If first < 0 Then first = i Else crossings += 1
                        last = i
                    End If
                Next
                If crossings < 10 Then Return 0
                Return crossings / ((last - first) / channels / rate)
            End Using
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class

Public Class Song
    Public Property Frequency As Integer
    Public Property Title As String
    Public Property Artist As String
    Public Property Album As String
    Public Property Label As String
    Public Property Year As String
    Public Property Genre As String
End Class

''' <summary>The service's songs, each known by the pitch of its tone.</summary>
Public Module Catalogue
    Public ReadOnly Songs As Song() = {
        New Song With {.Frequency = 440, .Title = "Morning Light", .Artist = "The Quiet Hills", .Album = "Open Fields", .Label = "Hillside Records", .Year = "2009", .Genre = "Folk"},
        New Song With {.Frequency = 523, .Title = "River Song", .Artist = "The Quiet Hills", .Album = "Open Fields", .Label = "Hillside Records", .Year = "2009", .Genre = "Folk"},
        New Song With {.Frequency = 587, .Title = "City Lights", .Artist = "Neon Avenue", .Album = "After Dark", .Label = "Nightshift", .Year = "2014", .Genre = "Synthpop"},
        New Song With {.Frequency = 659, .Title = "Midnight Drive", .Artist = "Neon Avenue", .Album = "After Dark", .Label = "Nightshift", .Year = "2014", .Genre = "Synthpop"},
        New Song With {.Frequency = 698, .Title = "Summer Rain", .Artist = "Anna Vale", .Album = "Seasons", .Label = "Vale Music", .Year = "2017", .Genre = "Pop"},
        New Song With {.Frequency = 784, .Title = "Winter Song", .Artist = "Anna Vale", .Album = "Seasons", .Label = "Vale Music", .Year = "2017", .Genre = "Pop"}}

    ''' <summary>The song whose pitch lies within 1% of the fingerprint; Nothing when none does.</summary>
    Public Function Find(ByVal pitch As Double) As Song
        Return Songs.FirstOrDefault(Function(s) Math.Abs(pitch - s.Frequency) <= s.Frequency * 0.01)
    End Function
End Module
