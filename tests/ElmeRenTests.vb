Imports System.Drawing
Imports System.Threading
Imports ElmeRen

Public Class ElmeRenTests
    Shared Sub New()
        ' Newer credentials saved by an earlier run would be the version read at the first use.
        File.Delete(AudioIdentify.GracenoteLicensePath)
    End Sub

    ''' <summary>A new file holding a tone made by the web stand-in's media maker.</summary>
    Private Shared Function Tone(ByVal seconds As Integer, ByVal frequency As Integer, ByVal extension As String) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "elmeren-" & Guid.NewGuid().ToString("N") & "." & extension)
        IO.File.WriteAllBytes(file, WebStandIn.Media.Tone(seconds, frequency, extension))
        Return file
    End Function

    <Fact>
    Public Sub TagsWrittenAreReadBack()
        Dim mp3 = Tone(3, 440, "mp3")
        Assert.True(AudioIdentify.clear_tags_from_file(mp3))
        Dim tag As New GNTags With {.m_title = "Morning Light", .m_artist = "The Quiet Hills", .m_albumTitle = "Open Fields", .m_year = "2009", .m_genre = "(80)", .m_coverImage = New Bitmap(600, 400)}
        Dim errorMsg = ""
        Assert.True(AudioIdentify.write_tags_to_file(mp3, tag, errorMsg))
        Dim read = AudioIdentify.get_tags_from_File(mp3)
        Assert.Equal("Morning Light", read.m_title)
        Assert.Equal("The Quiet Hills", read.m_artist)
        Assert.Equal("Open Fields", read.m_albumTitle)
        Assert.Equal("2009", read.m_year)
        Assert.Equal("Folk", read.m_genre)
        ' The cover is made to fit 300 x 300.
        Assert.Equal(New Size(300, 200), read.m_coverImage.Size)
    End Sub

    <Fact>
    Public Sub Mp3TurnedIntoWav()
        Dim errorMsg = ""
        Dim wav = AudioHelp.get_wav_from_any_file(Tone(4, 440, "mp3"), errorMsg)
        Assert.EndsWith(".wav", wav)
        Assert.Equal(AudioHelp.audioType.WAV, AudioHelp.getAudioType(wav, errorMsg))
        Assert.Equal(4, AudioHelp.getDuration(wav))
    End Sub

    <Fact>
    Public Sub CataloguedSongIdentifiedAndUnknownOneNot()
        StandIn.Ensure()
        Dim errorMessage = ""
        Dim song = AudioIdentify.get_tags_from_Gracenote(Tone(5, 587, "mp3"), errorMessage)
        Assert.Equal("City Lights", song.m_title)
        Assert.Equal("Neon Avenue", song.m_artist)
        Assert.Equal("After Dark", song.m_albumTitle)
        Assert.Equal("2014", song.m_year)
        Assert.Equal("Synthpop", song.m_genre)
        Assert.True(New FileInfo(song.m_coverArtImgPath).Length > 0)
        errorMessage = ""
        Dim unknown = AudioIdentify.get_tags_from_Gracenote(Tone(5, 1000, "mp3"), errorMessage)
        Assert.Equal("", unknown.m_title & unknown.m_artist & unknown.m_albumTitle & unknown.m_year)
        Assert.Equal(0, New FileInfo(unknown.m_coverArtImgPath).Length)
    End Sub

    <Fact>
    Public Sub CredentialUpdateTakesTheNewVersion()
        StandIn.Ensure()
        Assert.True(AudioIdentify.GracenoteLicenseVersionID < WebStandIn.CredentialUpdates.Latest)
        File.Delete(AudioIdentify.GracenoteLicensePath)
        AudioIdentify.updateGracenoteLicenseFromServer()
        For i = 1 To 100
            If File.Exists(AudioIdentify.GracenoteLicensePath) Then Exit For
            Thread.Sleep(100)
        Next
        Dim saved = LorviVio.tools.Base64.Decoder(File.ReadAllText(AudioIdentify.GracenoteLicensePath))
        Assert.Contains("<Zenvitor version=""3"">", saved)
        File.Delete(AudioIdentify.GracenoteLicensePath)
    End Sub

    <Fact>
    Public Sub TagsFallBackToID3v1AndAnEmptyTagClearsThem()
        Dim mp3 = Tone(3, 440, "mp3")
        Dim errorMsg = ""
        Dim longTitle = "A Title Longer Than Thirty Characters"
        Assert.True(AudioIdentify.write_tags_to_file(mp3, New GNTags With {.m_title = longTitle, .m_genre = "Rock"}, errorMsg))
        ' Without an ID3v2 tag the ID3v1 tag is read: the title cut to 28 characters, the genre by its number.
        Using tagged = TagLib.File.Create(mp3)
            tagged.RemoveTags(TagLib.TagTypes.Id3v2)
            tagged.Save()
        End Using
        Dim read = AudioIdentify.get_tags_from_File(mp3)
        Assert.Equal(longTitle.Substring(0, 28), read.m_title)
        Assert.Equal("Rock", read.m_genre)
        Assert.True(AudioIdentify.write_tags_to_file(mp3, New GNTags, errorMsg))
        read = AudioIdentify.get_tags_from_File(mp3)
        Assert.Equal("", read.m_title & read.m_genre)
        ' A file of another type is left as it is, and the write reports that it failed.
        Dim ogg = Tone(3, 440, "ogg")
        Dim before = File.ReadAllBytes(ogg)
        Assert.False(AudioIdentify.write_tags_to_file(ogg, New GNTags With {.m_title = "Morning Light"}, errorMsg))
        Assert.Equal(before, File.ReadAllBytes(ogg))
    End Sub

    <Fact>
    Public Sub TypeAndDurationRules()
        Dim errorMsg = ""
        ' A file with video is no audio file, though it has sound.
        Dim video = Tone(3, 440, "mp4")
        Assert.Equal(AudioHelp.audioType.UNKNOWN, AudioHelp.getAudioType(video, errorMsg))
        Assert.Equal(0, AudioHelp.getDuration(video))
        ' Only the .wav extension is taken on trust; a missing file is unknown, with no error.
        Dim notAudio = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".wav")
        File.WriteAllText(notAudio, "no sound")
        Assert.Equal(AudioHelp.audioType.WAV, AudioHelp.getAudioType(notAudio, errorMsg))
        Assert.Equal(AudioHelp.audioType.UNKNOWN, AudioHelp.getAudioType(notAudio & ".mp3", errorMsg))
        Assert.Equal("", errorMsg)
    End Sub

    <Fact>
    Public Sub OtherFilesToWav()
        Dim errorMsg = ""
        ' A WAV comes back as it is; the helper programs turn OGG and AAC into WAV; a video gives "".
        Dim wav = Tone(3, 440, "wav")
        Assert.Equal(wav, AudioHelp.get_wav_from_any_file(wav, errorMsg))
        For Each extension In {"ogg", "m4a"}
            Dim converted = AudioHelp.get_wav_from_any_file(Tone(3, 440, extension), errorMsg)
            Assert.Equal(3, AudioHelp.getDuration(converted))
        Next
        Assert.Equal("", AudioHelp.get_wav_from_any_file(Tone(3, 440, "mp4"), errorMsg))
        Assert.Equal("", errorMsg)
    End Sub

    <Fact>
    Public Sub IdentificationKeepsTheCallersWavAndRefusesWhatItCannotHear()
        StandIn.Ensure()
        Dim errorMessage = ""
        Dim wav = Tone(4, 659, "wav")
        Assert.Equal("Midnight Drive", AudioIdentify.get_tags_from_Gracenote(wav, errorMessage).m_title)
        Assert.True(File.Exists(wav))
        errorMessage = ""
        AudioIdentify.get_tags_from_Gracenote(Tone(2, 440, "mp3"), errorMessage)
        Assert.Equal("duration is incorrect", errorMessage)
        errorMessage = ""
        Assert.Null(AudioIdentify.get_tags_from_Gracenote(Tone(3, 440, "mp4"), errorMessage))
        Assert.Equal("wav path is null", errorMessage)
    End Sub
End Class
