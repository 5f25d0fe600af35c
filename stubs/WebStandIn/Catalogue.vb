' The web stand-in's song catalogue: the songs its music sites list and serve.

Public Class Song
    Public Property Id As Integer
    Public Property Title As String
    Public Property Artist As String
    Public Property Album As String
    Public Property Seconds As Integer
    Public Property Frequency As Integer

    ''' <summary>"Artist - Title", as the sites show a song.</summary>
    Public ReadOnly Property FullTitle As String
        Get
            Return Artist & " - " & Title
        End Get
    End Property

    ''' <summary>True when every word of the keyword stands among the words of the full title.</summary>
    Public Function Matches(ByVal keyword As String) As Boolean
        Dim words As String() = Catalogue.Words(FullTitle)
        Dim wanted As String() = Catalogue.Words(keyword)
        Return wanted.Length > 0 AndAlso wanted.All(Function(w) words.Contains(w))
    End Function
End Class

Public Module Catalogue
    Public ReadOnly Songs As Song() = {
        New Song With {.Id = 1, .Title = "Morning Light", .Artist = "The Quiet Hills", .Album = "Open Fields", .Seconds = 5, .Frequency = 440},
        New Song With {.Id = 2, .Title = "River Song", .Artist = "The Quiet Hills", .Album = "Open Fields", .Seconds = 6, .Frequency = 523},
        New Song With {.Id = 3, .Title = "City Lights", .Artist = "Neon Avenue", .Album = "After Dark", .Seconds = 4, .Frequency = 587},
        New Song With {.Id = 4, .Title = "Midnight Drive", .Artist = "Neon Avenue", .Album = "After Dark", .Seconds = 7, .Frequency = 659},
        New Song With {.Id = 5, .Title = "Summer Rain", .Artist = "Anna Vale", .Album = "Seasons", .Seconds = 5, .Frequency = 698},
        New Song With {.Id = 6, .Title = "Winter Song", .Artist = "Anna Vale", .Album = "Seasons", .Seconds = 3, .Frequency = 784}}

    Public Function Words(ByVal text As String) As String()
        Return System.Text.RegularExpressions.Regex.Split(text.ToLowerInvariant(), "[^\p{L}\p{N}]+").Where(Function(w) w <> "").ToArray()
    End Function

    Public Function Search(ByVal keyword As String) As Song()
        Return Songs.Where(Function(s) s.Matches(keyword)).ToArray()
    End Function

    Public Function Find(ByVal id As Integer) As Song
        Return Songs.FirstOrDefault(Function(s) s.Id = id)
    End Function
End Module
