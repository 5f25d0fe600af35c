' The web stand-in's song catalogue: the songs its music sites list and serve.

Public Class Song
    Public Property Id As Integer
    Public Property Title As String
    Public Property Artist As String
    Public Property Album As String
    Public Property Seconds As Integer
    Public Property Frequency As Integer
    Public Property Bitrate As Integer = 128

    ''' <summary>
    ''' The music sites that list the song: "mp3skull", "youtube" (the YouTube feed at
    ''' gdata.youtube.com lists only the songs flagged for it) and "goear"; all three unless set.
    ''' </summary>
    Public Property Sites As String() = {"mp3skull", "youtube", "goear"}

    ''' <summary>"m:ss", as the sites show a song's length.</summary>
    Public ReadOnly Property Length As String
        Get
            Return String.Format("{0}:{1:00}", Seconds \ 60, Seconds Mod 60)
        End Get
    End Property

    ''' <summary>The song's MP3 file, at its bitrate.</summary>
    Public ReadOnly Property Mp3 As Byte()
        Get
            Return Media.Tone(Seconds, Frequency, "mp3", Bitrate)
        End Get
    End Property

    ''' <summary>"Artist - Title", as the sites show a song.</summary>
    Public ReadOnly Property FullTitle As String
        Get
            Return Artist & " - " & Title
        End Get
    End Property

    ''' <summary>True when every word of the keyword stands among the words of the artist, title or album.</summary>
    Public Function Matches(ByVal keyword As String) As Boolean
        Dim words As String() = Catalogue.Words(FullTitle & " " & Album)
        Dim wanted As String() = Catalogue.Words(keyword)
        Return wanted.Length > 0 AndAlso wanted.All(Function(w) words.Contains(w))
    End Function
End Class

Public Module Catalogue
    Public ReadOnly Songs As Song() = {
        New Song With {.Id = 1, .Title = "Morning Light", .Artist = "The Quiet Hills", .Album = "Open Fields", .Seconds = 5, .Frequency = 440},
        New Song With {.Id = 2, .Title = "River Song", .Artist = "The Quiet Hills", .Album = "Open Fields", .Seconds = 6, .Frequency = 523},
        New Song With {.Id = 3, .Title = "City Lights", .Artist = "Neon Avenue", .Album = "After Dark", .Seconds = 4, .Frequency = 587},
        New Song With {.Id = 4, .Title = "Midnight Drive", .Artist = "Neon Avenue", .Album = "After Dark", .Seconds = 7, .Frequency = 659, .Bitrate = 320},
        New Song With {.Id = 5, .Title = "Summer Rain", .Artist = "Anna Vale", .Album = "Seasons", .Seconds = 5, .Frequency = 698},
        New Song With {.Id = 6, .Title = "Winter Song", .Artist = "Anna Vale", .Album = "Seasons", .Seconds = 3, .Frequency = 784},
        New Song With {.Id = 7, .Title = "Camino Real", .Artist = "Los Caminos", .Album = "Tierra", .Seconds = 3, .Frequency = 330, .Sites = {"goear"}},
        New Song With {.Id = 8, .Title = "Luna Nueva", .Artist = "Los Caminos", .Album = "Tierra", .Seconds = 4, .Frequency = 349, .Sites = {"goear"}},
        New Song With {.Id = 9, .Title = "Mar Abierto", .Artist = "Los Caminos", .Album = "Tierra", .Seconds = 3, .Frequency = 370, .Sites = {"goear"}},
        New Song With {.Id = 10, .Title = "Sol de Mayo", .Artist = "Los Caminos", .Album = "Tierra", .Seconds = 4, .Frequency = 392, .Sites = {"goear"}},
        New Song With {.Id = 11, .Title = "Viento Norte", .Artist = "Los Caminos", .Album = "Tierra", .Seconds = 3, .Frequency = 415, .Sites = {"goear"}},
        New Song With {.Id = 12, .Title = "Paper Boats", .Artist = "Harbor Lane", .Album = "Low Tide", .Seconds = 4, .Frequency = 880}}

    Public Function Words(ByVal text As String) As String()
        Return System.Text.RegularExpressions.Regex.Split(text.ToLowerInvariant(), "[^\p{L}\p{N}]+").Where(Function(w) w <> "").ToArray()
    End Function

    ''' <summary>The songs that match the keyword; of those the site lists, when a site is named.</summary>
    Public Function Search(ByVal keyword As String, Optional ByVal site As String = Nothing) As Song()
        Return Songs.Where(Function(s) s.Matches(keyword) AndAlso (site Is Nothing OrElse s.Sites.Contains(site))).ToArray()
    End Function

    Public Function Find(ByVal id As Integer) As Song
        Return Songs.FirstOrDefault(Function(s) s.Id = id)
    End Function
End Module
