''' <summary>
''' Shows the tags of one row of the batch tag identifier: title, artist, album, year, genre and
''' cover picture.
''' </summary>
Public Class ctl_id3Tag

    Private labels As Label()
    Private boxes As TextBox()
    Private _item As myMusicID3Item = Nothing

    Public Sub New()
        InitializeComponent()
        labels = New Label() {lblTitle, lblArtist, lblAlbum, lblYear, lblGenre}
        boxes = New TextBox() {txtTitle, txtArtist, txtAlbum, txtYear, txtGenre}
        ChangeLanguageText()
    End Sub

    Public Property FileName As String = ""

    Public Property MusicID3Item As myMusicID3Item
        Get
            Return _item
        End Get
        Set(ByVal value As myMusicID3Item)
            showID3tags(value)
        End Set
    End Property

    Public Sub ChangeLanguageText()
        Dim texts As String() = {Lang.commTitle, Lang.Export_Artist, Lang.CDRipper_Album, Lang.CDRipper_Year, Lang.CDRipper_Genre}
        For i As Integer = 0 To 4
            labels(i).Text = texts(i) & ":"
        Next
        Dim left As Integer = 0
        For Each l As Label In labels
            left = Math.Max(left, l.Right)
        Next
        left += 5
        For Each box As TextBox In boxes
            box.Left = left
            box.Width = Math.Max(20, Width - left - 2)
        Next
    End Sub

    ''' <summary>
    ''' Shows the row's tags; Nothing clears them.
    ''' </summary>
    Public Sub showID3tags(ByVal item As myMusicID3Item)
        _item = item
        Dim tags As ElmeRen.GNTags = If(item IsNot Nothing, item.Tags, Nothing)
        FileName = If(item IsNot Nothing, item.fullName, "")
        Dim values As String() = {"", "", "", "", ""}
        If tags IsNot Nothing Then values = {tags.m_title, tags.m_artist, tags.m_albumTitle, tags.m_year, tags.m_genre}
        For i As Integer = 0 To 4
            boxes(i).Text = values(i)
        Next
        picCover.Image = If(tags IsNot Nothing, tags.m_coverImage, Nothing)
    End Sub
End Class
