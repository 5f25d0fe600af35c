Imports System.Net
Imports GarvoVia.ZenvitorMP3

Public Class GarvoViaMp3Tests
    Private ReadOnly mp3 As New SearchMp3

    Public Sub New()
        StandIn.Ensure()
    End Sub

    Private Shared Function Download(ByVal url As String) As Byte()
        Using client As New WebClient()
            Return client.DownloadData(url)
        End Using
    End Function

    <Fact>
    Public Sub SearchGivesMp3skullRowsWithTitleDurationSizeAndLink()
        Dim rows As Mp3Info() = mp3.Search("neon  AVENUE")
        Assert.Equal({"Neon Avenue - City Lights", "Neon Avenue - Midnight Drive"}, rows.Select(Function(r) r.Title))
        Assert.All(rows, Sub(r) Assert.Equal(SearchFrom.mp3skull, r.SearchFrom))
        Assert.Equal({"00:00:04", "00:00:07"}, rows.Select(Function(r) r.Duration))
        Assert.Equal({"128 kbps", "320 kbps"}, rows.Select(Function(r) r.Bitrate))
        ' 320 kbps and more is HD quality.
        Assert.Equal({False, True}, rows.Select(Function(r) r.HDQuality))
        Dim file As Byte() = Download(rows(1).fileUrl)
        Assert.Equal("ID3", Text.Encoding.ASCII.GetString(file, 0, 3))
        Assert.Equal(String.Format(Globalization.CultureInfo.InvariantCulture, "{0:0.00} mb", file.Length / 1048576), rows(1).Size)
    End Sub

    <Fact>
    Public Sub WithoutMp3skullRowsGoearRowsComeBackFromAllItsPages()
        Dim rows As Mp3Info() = mp3.Search("los caminos")
        Assert.Equal({"Los Caminos - Camino Real", "Los Caminos - Luna Nueva", "Los Caminos - Mar Abierto", "Los Caminos - Sol de Mayo", "Los Caminos - Viento Norte"},
                     rows.Select(Function(r) r.Title))
        Assert.Equal({"0:03", "0:04", "0:03", "0:04", "0:03"}, rows.Select(Function(r) r.Duration))
        Assert.All(rows, Sub(r)
                             Assert.Equal(SearchFrom.goear, r.SearchFrom)
                             Assert.Equal("", r.fileUrl)
                         End Sub)
        Assert.Equal("http://www.goear.com/listen.php?v=0000007", rows(0).linkUrl)
    End Sub

    <Fact>
    Public Sub SearchWithoutMatchOrKeyGivesNothing()
        Assert.Null(mp3.Search("nothing like this"))
        Assert.Null(mp3.Search(""))
    End Sub

    <Fact>
    Public Sub FileUrlOfGoearRowIsTheServedMp3()
        Dim row As Mp3Info = mp3.Search("sol de mayo").Single()
        Dim url As String = New GetMp3Info().getFileUrl(row.linkUrl)
        Assert.Equal("http://www.goear.com/songs/10.mp3", url)
        Assert.Equal("ID3", Text.Encoding.ASCII.GetString(Download(url), 0, 3))
        ' An address without the scheme reaches the same song; an unknown id gives the tracker's page.
        Assert.Equal(url, New GetMp3Info().getFileUrl(row.linkUrl.Substring(7)))
        Assert.Equal("<songs></songs>", New GetMp3Info().getFileUrl("www.goear.com/listen.php?v=fffffff"))
    End Sub
End Class
