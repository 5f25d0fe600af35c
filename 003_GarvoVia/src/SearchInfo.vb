''' <summary>
''' Holds one page of search results and its paging state, plus nested types that describe each
''' result. A caller fills the page-level properties and the Entrys array; each VideoEntry records
''' its own source site, optional statistics and an optional array of downloadable formats. Numeric
''' values such as TotalResults and the statistics counts are stored as strings, so callers must
''' parse them. Strings default to empty and object or array properties to Nothing, so consumers
''' must null-check Entrys, Statistics and LyndaVideoFormats.
''' </summary>
Public Class SearchInfo
    Public Property HTML As String = ""
    Public Property TotalResults As String = ""
    Public Property SelfLink As String = ""
    Public Property NextLink As String = ""
    ''' <summary>
    ''' CurrentPage starts at 1 and NextPage at 2, but nothing here keeps them in step, so code that
    ''' advances a page must update both.
    ''' </summary>
    Public Property CurrentPage As Integer = 1
    Public Property NextPage As Integer = 2
    Public Property Entrys As VideoEntry() = Nothing
    Public Property ItemsPerPage As Integer = 50
    Public Property FromWebsite As SearchFrom = SearchFrom.YouTube
    Public Property ErrorMessage As String = ""
    Public Property FeedTitle As String = ""
    Public Property AuthorName As String = ""
    Public Property LyndaCuroseDuration As String = ""
    ''' <summary>
    ''' Each member has an explicit value from 0 to 13, so stored or compared integers stay the same
    ''' even if the members are reordered.
    ''' </summary>
    Public Enum SearchFrom
        YouTube = 0
        RedTube = 1
        SexTube = 2
        YouPorn = 3
        PornHub = 4
        Pornerbros = 5
        SpankWire = 6
        ExtremeTube = 7
        GayTube = 8
        DrTuber = 9
        XNXX = 10
        xVideos = 11
        PornTube = 12
        Mofosex = 13
    End Enum
    Public Class SearchCategory
        Public Property CategoryName As String = ""
        Public Property CategoryID As String = ""
        ''' <summary>
        ''' This defaults to the member with value 1, unlike the value-0 default used by SearchInfo
        ''' and VideoEntry.
        ''' </summary>
        Public Property SearchFrom As SearchFrom = SearchFrom.RedTube
    End Class
    Public Class VideoStatistics
        Public Property viewCount As String = ""
        Public Property favoriteCount As String = ""
        Public Property numLikes As String = ""
        Public Property numDislikes As String = ""
        Public Property rating_average As String = ""
        Public Property rating_numRaters As String = ""
    End Class
    Public Class LyndaVideoFormat
        Public Property FileSize As String = ""
        Public Property Width As String = ""
        Public Property Height As String = ""
        Public Property Extension As String = ""
        Public Property FileUrl As String = ""
        Public Property Resolution As String = ""
    End Class
    Public Class VideoEntry
        Public Property Title As String = ""
        Public Property Description As String = ""
        Public Property Category As String = ""
        Public Property Pubdate As String = ""
        Public Property Link As String = ""
        Public Property Duration As String = ""
        ''' <summary>
        ''' Nothing in this class derives Seconds from the Duration string, so whoever fills one
        ''' must fill the other.
        ''' </summary>
        Public Property Seconds As Integer = 0
        Public Property VideoID As String = ""
        Public Property RelatedURL As String = ""
        Public Property AspectRatio As String = ""
        ''' <summary>
        ''' Image stays Nothing until a caller loads it.
        ''' </summary>
        Public Property Image As System.Drawing.Image = Nothing
        Public Property ImageURL As String = ""
        Public Property Statistics As VideoStatistics = Nothing
        Public Property Website As SearchFrom = SearchFrom.YouTube
        Public Property AuthorName As String = ""
        Public Property AuthorID As String = ""
        Public Property ArtistName As String = ""
        Public Property Genres As String = ""
        Public Property Resolution As String = ""
        Public Property Lesson As String = ""
        Public Property LyndaVideoFormats As LyndaVideoFormat() = Nothing
        Public Property FileSize As String = ""
        Public Property NeedLogin As Boolean = False
        Public Property isCurrentVideo As Boolean = False
    End Class
End Class
