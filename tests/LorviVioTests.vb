Imports LorviVio

Public Class LorviVioTests
    <Fact>
    Public Sub ProductTextsAndAddressesFollowTheLanguage()
        Assert.Equal("http://de.vendor.example/support/", CommProduct.getSupportUrl("Deutsch"))
        Assert.Equal("http://www.vendor.example/support/support.html", CommProduct.getSupportUrl("Klingon"))
        Assert.Equal("ストリーミング音声録音ソフト", CommProduct.StreamingAudioRecorder.Name("Japanese"))
        Assert.Equal("Listen and record radio with Streaming Audio Recorder", CommProduct.StreamingAudioRecorder.ShareText("French"))
        Assert.Equal("http://www.site-b.example/order-free-music-downloader", CommProduct.FreeMusicDownloader.UrlPurchase("German"))
        Assert.Equal("http://support.vendor.example/update/free-music-downloader.xml", CommProduct.getUpdateUrl("Free Music Downloader"))
    End Sub

    <Fact>
    Public Sub ShareMenuHasOneEntryASiteThatOpensItsAddress()
        ' Windows Forms sets itself up on the first thread that makes a control: that must be the
        ' main window's, or what its controls post to their thread (Mono) is never delivered.
        FreeMusicDownloaderApp.Ensure()
        Dim menu As New ContextMenuStrip()
        CommShare.LoadShareTo(menu, "Free Music Downloader", "http://www.site-b.example", "German")
        Assert.Equal("Teilen", menu.Text)
        Assert.Equal(10, menu.Items.Count)
        Assert.Equal("Teilen auf Twitter", menu.Items(1).ToolTipText)
        ' A click hands the entry's address to the desktop's opener (under Mono here there is none: tools.Open swallows that).
        menu.Items(0).PerformClick()
        Assert.Equal("http://www.facebook.com/sharer/sharer.php?u=http%3a%2f%2fwww.site-b.example", CType(menu.Items(0).Tag, CommShare.ShareToInfo).URL)
    End Sub

    <Fact>
    Public Sub EasyHttpReportsAnUnreachableAddressAsException()
        Dim answer = EasyHttp.Send("http://127.0.0.1:9/")
        Assert.StartsWith("Exception:", answer)
    End Sub

    <Fact>
    Public Sub ToolsMatchEncodeAndHash()
        Assert.Equal("4:05", tools.GetRegExp("<b>len</b> 4:05 min, 5:10", "\d+:\d\d"))
        Assert.Equal("", tools.GetRegExp("no digits", "\d+"))
        Assert.Equal("aGVsbG8gd8O2cmxk", tools.Base64.Encoder("  hello wörld "))
        Assert.Equal("hello wörld", tools.Base64.Decoder("aGVsbG8gd8O2cmxk"))
        Assert.Throws(Of FormatException)(Function() tools.Base64.Decoder("not base64!"))
        Assert.Equal("5d41402abc4b2a76b9719d911017c592", tools.Enc("hello"))
    End Sub
End Class
