' Stand-in for a slow download server (slow.example): it serves the catalogue songs' MP3 files at
' /songs/ID.mp3 as the music sites do, but at 100 KB a second, so that a download can be seen
' running, stopped and resumed.

Public Class SlowFilesSite
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"slow.example"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Dim file As Response = MusicFiles.SongFile(request.Path)
        If file IsNot Nothing Then file.BytesPerSecond = 100 * 1024
        Return file
    End Function
End Class
