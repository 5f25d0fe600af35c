Imports System.Drawing
Imports ElmeRen
Imports FreeMusicDownloader

''' <summary>
''' The tag editor and the batch tag identifier, opened from the Tools menu of the main window.
''' </summary>
Public Class FreeMusicDownloaderTagsTests
    Private Shared ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(DataFolder, "tags-" & Guid.NewGuid().ToString("N"))).FullName

    ''' <summary>A new MP3 file in the test's folder.</summary>
    Private Shared Function Mp3(ByVal name As String, ByVal bytes As Byte()) As String
        Dim file As String = Path.Combine(folder, name & ".mp3")
        IO.File.WriteAllBytes(file, bytes)
        Return file
    End Function

    ''' <summary>Clicks a button without waiting, as it may open a modal dialog.</summary>
    Private Shared Sub Click(ByVal button As Button)
        Main.BeginInvoke(New MethodInvoker(AddressOf button.PerformClick))
    End Sub

    ''' <summary>Picks files in the file dialog that a click on button opens.</summary>
    Private Shared Sub ChooseFiles(ByVal button As Button, ByVal ParamArray files As String())
        Click(button)
        Dim dialog As Form = OpenForm(Of Form)(Function(f) f.GetType().Name = "DialogForm")
        OnUI(Sub()
                 Dim box = dialog.Controls.OfType(Of ComboBox)().Single(Function(c) c.Text = "")
                 box.Text = If(files.Length = 1, files(0), String.Join(" ", files.Select(Function(f) """" & f & """")))
                 dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Open").PerformClick()
             End Sub)
    End Sub

    Private Shared Function Field(ByVal editor As frmID3Tags, ByVal name As String) As Control
        Return editor.g.Controls(name)
    End Function

    ''' <summary>Opens the tag editor from the menu and loads the file by its button.</summary>
    Private Shared Function Editor(ByVal file As String) As frmID3Tags
        Main.BeginInvoke(New MethodInvoker(AddressOf Main.menuID3.PerformClick))
        Dim form As frmID3Tags = OpenForm(Of frmID3Tags)()
        ChooseFiles(form.btnLoadfile, file)
        WaitOnUI(Function() form.btnSave.Enabled)
        Return form
    End Function

    ''' <summary>Opens the batch identifier from the menu and adds the files by its button.</summary>
    Private Shared Function Batch(ByVal ParamArray files As String()) As frmBatchIdentifyID3
        Main.BeginInvoke(New MethodInvoker(AddressOf Main.menuIdentifyID3.PerformClick))
        Dim form As frmBatchIdentifyID3 = OpenForm(Of frmBatchIdentifyID3)()
        ChooseFiles(form.btnAddMusics, files)
        WaitOnUI(Function() form.lv.Items.Count > 0 AndAlso Not form.ploading.Visible)
        Return form
    End Function

    ''' <summary>Checks all rows, starts and waits for the run's end; gives each row's status.</summary>
    Private Shared Function Identify(ByVal form As frmBatchIdentifyID3) As String()
        OnUI(Sub() form.cbCheckAll.Checked = True)
        Click(form.btnStart)
        WaitOnUI(Function() form.lv.Items.Cast(Of myMusicID3Item).All(Function(i) i.Status > myMusicID3Item.actionStatus.identifying) AndAlso form.btnAddMusics.Enabled)
        Return OnUI(Function() form.lv.Items.Cast(Of myMusicID3Item).Select(Function(i) i.Status.ToString()).ToArray())
    End Function

    <Fact>
    Public Sub EditorSavesTagsAndCoverThatAreReadBackAndClearsThem()
        Dim file As String = Mp3("edit", WebStandIn.Media.Tone(3, 440, "mp3"))
        Dim cover As String = Path.Combine(folder, "cover.png")
        Using picture As New Bitmap(120, 80)
            picture.Save(cover, Imaging.ImageFormat.Png)
        End Using
        Dim form As frmID3Tags = Editor(file)
        OnUI(Sub()
                 Field(form, "txtTitle").Text = "Morning Light"
                 Field(form, "txtArtist").Text = "The Quiet Hills"
                 Field(form, "txtAlbum").Text = "Open Fields"
                 Field(form, "txtYear").Text = "2009"
                 form.cbbGenre.Text = "Folk"
             End Sub)
        ChooseFiles(form.btnAddImage, cover)
        WaitOnUI(Function() form.picCover.Image IsNot Nothing)
        Click(form.btnSave)
        Assert.Equal(Lang.ID3_Success, CloseMessage())
        OnUI(AddressOf form.Close)

        form = Editor(file)
        Assert.Equal({"Morning Light", "The Quiet Hills", "Open Fields", "2009", "Folk"},
                     OnUI(Function() {Field(form, "txtTitle").Text, Field(form, "txtArtist").Text, Field(form, "txtAlbum").Text, Field(form, "txtYear").Text, form.cbbGenre.Text}))
        Assert.Equal(New Size(120, 80), OnUI(Function() form.picCover.Image.Size))
        ' A picture picked before the file is loaded again is not the one written.
        Dim other As String = Path.Combine(folder, "other.png")
        Using picture As New Bitmap(60, 40)
            picture.Save(other, Imaging.ImageFormat.Png)
        End Using
        ChooseFiles(form.btnAddImage, other)
        WaitOnUI(Function() form.picCover.Image.Width = 60)
        ChooseFiles(form.btnLoadfile, file)
        WaitOnUI(Function() form.picCover.Image.Width = 120)
        Click(form.btnSave)
        Assert.Equal(Lang.ID3_Success, CloseMessage())
        Assert.Equal(New Size(120, 80), AudioIdentify.get_tags_from_File(file).m_coverImage.Size)
        OnUI(AddressOf form.btnClearID3.PerformClick)
        Click(form.btnSave)
        Assert.Equal(Lang.ID3_Success, CloseMessage())
        OnUI(AddressOf form.Close)
        Dim read As GNTags = AudioIdentify.get_tags_from_File(file)
        Assert.Equal("", read.m_title & read.m_artist & read.m_albumTitle & read.m_year & read.m_genre)
        Assert.Null(read.m_coverImage)
    End Sub

    <Fact>
    Public Sub BatchIdentifiesCataloguedSongsAndWritesTheirTags()
        Dim river As String = Mp3("one", WebStandIn.Catalogue.Songs(1).Mp3)
        Dim summer As String = Mp3("two", WebStandIn.Catalogue.Songs(4).Mp3)
        Dim unknown As String = Mp3("three", WebStandIn.Media.Tone(5, 1000, "mp3"))
        Dim form As frmBatchIdentifyID3 = Batch(river, summer, unknown)
        Try
            Assert.Equal({"success", "success", "notFound"}, Identify(form))
            Dim rows = OnUI(Function() form.lv.Items.Cast(Of myMusicID3Item).ToArray())
            Assert.Equal({river, summer, unknown}, rows.Select(Function(r) r.fullName))
            Assert.Equal("River Song", AudioIdentify.get_tags_from_File(river).m_title)
            Dim written As GNTags = AudioIdentify.get_tags_from_File(summer)
            Assert.Equal({"Summer Rain", "Anna Vale", "Seasons", "2017", "Pop"}, {written.m_title, written.m_artist, written.m_albumTitle, written.m_year, written.m_genre})
            Assert.NotNull(written.m_coverImage)
            Assert.Equal("", AudioIdentify.get_tags_from_File(unknown).m_title)
            ' The rows show the tags found, the panel those of the selected row.
            Assert.Equal("Anna Vale", OnUI(Function() rows(1).SubItems(2).Text))
            OnUI(Sub() rows(1).Selected = True)
            Assert.Equal(summer, OnUI(Function() form.ctlID3tag.FileName))
            ' The row done is unticked, the one left to do stays ticked.
            Assert.Equal({False, False, True}, OnUI(Function() rows.Select(Function(r) r.Checked).ToArray()))
            ' The selected row plays in the main window's player.
            OnUI(AddressOf form.menuPlay.PerformClick)
            Assert.Equal(summer, OnUI(Function() Main.mySearch1.ctlPlayer.mediaURL))
            OnUI(AddressOf Main.mySearch1.ctlPlayer.Stop)
        Finally
            OnUI(AddressOf form.Close)
        End Try
    End Sub

    <Fact>
    Public Sub WithTheTrialOverTheReminderShowsBeforeSavingOrIdentifying()
        Dim file As String = Mp3("trial", WebStandIn.Catalogue.Songs(0).Mp3)
        Dim before As Byte() = IO.File.ReadAllBytes(file)
        Trial.StartedDaysAgo(10)
        Dim form As frmBatchIdentifyID3 = Nothing
        Try
            Dim tags As frmID3Tags = Editor(file)
            OnUI(Sub() Field(tags, "txtTitle").Text = "Not saved")
            Click(tags.btnSave)
            OnUI(AddressOf OpenForm(Of frmTrialVersionReminder)().Close)
            OnUI(AddressOf tags.Close)

            form = Batch(file)
            OnUI(Sub() form.cbCheckAll.Checked = True)
            Click(form.btnStart)
            OnUI(AddressOf OpenForm(Of frmTrialVersionReminder)().Close)
            Threading.Thread.Sleep(1000)
            Assert.Equal("waiting", OnUI(Function() CType(form.lv.Items(0), myMusicID3Item).Status.ToString()))
            Assert.Equal(before, IO.File.ReadAllBytes(file))
        Finally
            Trial.StartedDaysAgo(0)
            If form IsNot Nothing Then OnUI(AddressOf form.Close)
        End Try
    End Sub

    <Fact>
    Public Sub AfterTheReminderOkIdentifyingGoesOnAndClosingTheWindowLeavesTheProgramRunning()
        Dim river As String = Mp3("late1", WebStandIn.Catalogue.Songs(1).Mp3)
        Dim summer As String = Mp3("late2", WebStandIn.Catalogue.Songs(4).Mp3)
        Trial.StartedDaysAgo(10)
        Try
            Dim form As frmBatchIdentifyID3 = Batch(river, summer)
            OnUI(Sub() form.cbCheckAll.Checked = True)
            Click(form.btnStart)
            Dim reminder As frmTrialVersionReminder = OpenForm(Of frmTrialVersionReminder)()
            Dim ok As Button = OnUI(Function() reminder.Controls.OfType(Of Button).Single(Function(b) b.Text.StartsWith(Lang.btnOK)))
            WaitOnUI(Function() ok.Enabled)
            Click(ok)
            WaitOnUI(Function() form.lv.Items.Cast(Of myMusicID3Item).All(Function(i) i.Status = myMusicID3Item.actionStatus.success) AndAlso form.btnAddMusics.Enabled)
            OnUI(AddressOf form.Close)
            Assert.True(OnUI(Function() Main.Visible AndAlso Not form.Visible))
        Finally
            Trial.StartedDaysAgo(0)
        End Try
    End Sub

    <Fact>
    Public Sub StopEndsTheRunAfterTheRowUnderWay()
        Dim files As String() = Enumerable.Range(1, 10).Select(Function(i) Mp3("stop" & i, WebStandIn.Media.Tone(5, 1000, "mp3"))).ToArray()
        Dim form As frmBatchIdentifyID3 = Batch(files)
        Try
            OnUI(Sub() form.cbCheckAll.Checked = True)
            Click(form.btnStart)
            WaitOnUI(Function() CType(form.lv.Items(0), myMusicID3Item).Status = myMusicID3Item.actionStatus.notFound)
            Assert.Equal(Lang.btnStop, OnUI(Function() form.btnStart.Text))
            OnUI(AddressOf form.btnStart.PerformClick)
            WaitOnUI(Function() form.btnAddMusics.Enabled)
            Assert.Equal("waiting", OnUI(Function() CType(form.lv.Items(9), myMusicID3Item).Status.ToString()))
            Assert.Equal(Lang.btnIdentifyID3, OnUI(Function() form.btnStart.Text))
        Finally
            OnUI(AddressOf form.Close)
        End Try
    End Sub

    <Fact>
    Public Sub BatchAddsEachMp3OnceAndMarksAFileItCannotHearAsError()
        Dim song As String = Mp3("song", WebStandIn.Catalogue.Songs(2).Mp3)
        Dim broken As String = Path.Combine(folder, "broken.mp3")
        IO.File.WriteAllText(broken, "no sound here")
        Dim other As String = Path.Combine(folder, "other.ogg")
        IO.File.WriteAllBytes(other, WebStandIn.Media.Tone(3, 440, "ogg"))
        Dim form As frmBatchIdentifyID3 = Batch(song, other)
        Try
            Assert.Equal(1, OnUI(Function() form.lv.Items.Count))
            ' The same file again is refused with a message; the broken one is taken.
            ChooseFiles(form.btnAddMusics, song, broken)
            Dim message As Form = OpenForm(Of Form)(Function(f) f.GetType().Name = "MessageBoxForm")
            Assert.Equal(App.AppName, OnUI(Function() message.Text))
            OnUI(AddressOf message.Close)
            WaitOnUI(Function() form.lv.Items.Count = 2 AndAlso Not form.ploading.Visible)
            Assert.Equal({"success", "error"}, Identify(form))
            Assert.Equal("no sound here", IO.File.ReadAllText(broken))
        Finally
            OnUI(AddressOf form.Close)
        End Try
    End Sub
End Class
