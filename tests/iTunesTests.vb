Imports FreeMusicDownloader

''' <summary>
''' The transfer to iTunes (frmiTunes) through its own buttons and list, with the iTunes stand-in's
''' library in the test run's music folder.
''' </summary>
Public Class iTunesTests

    Private Shared Function Song(ByVal extension As String, ByVal seconds As Integer) As String
        FreeMusicDownloaderApp.Ensure()
        Dim file As String = Path.Combine(DataFolder, "song-" & Guid.NewGuid().ToString("N") & "." & extension)
        IO.File.WriteAllBytes(file, WebStandIn.Media.Tone(seconds, 440, extension))
        Return file
    End Function

    Private Shared Function Library() As String()
        Return New iTunesLib.iTunesApp().LibraryPlaylist.Tracks.Cast(Of String).Select(Function(f) Path.GetFileName(f)).ToArray()
    End Function

    ''' <summary>Opens the transfer window with files, as the menus do, once it has found iTunes.</summary>
    Private Shared Function Transfer(ByVal files As ArrayList) As frmiTunes
        Dim form As frmiTunes = OnUI(Function()
                                         Dim f As New frmiTunes(files)
                                         f.Show(Main)
                                         Return f
                                     End Function)
        Dim count As Integer = If(files Is Nothing, 0, files.Count)
        WaitUntil(Function() OnUI(Function() Not form.pLoading.Visible AndAlso form.lvConvert.Items.Count = count AndAlso form.btnStart.Enabled = (count > 0)))
        Return form
    End Function

    Private Shared Function Statuses(ByVal form As frmiTunes) As VideoToMP3.ConvertStatus()
        Return OnUI(Function() form.lvConvert.Items.Cast(Of myConvertItem).Select(Function(i) i.ConvertStatus).ToArray())
    End Function

    <Fact>
    Public Sub PlayTabSendsAnMp3AndAWavToTheLibraryTheWavConvertedFirst()
        Dim mp3 As String = Song("mp3", 3), wav As String = Song("wav", 2)
        Dim before As String() = Library()
        Dim list As MyListView = Main.tabControl.tabPlaylist.lvMusics
        Dim form As frmiTunes = Nothing
        Try
            OnUI(Sub()
                     list.Items.AddRange({New myMusicItem(mp3, True), New myMusicItem(wav, True)})
                     For Each item As ListViewItem In list.Items
                         item.Selected = True
                     Next
                     ' Opened as a right-click opens it, which enables its entries for the selection.
                     list.ContextMenuStrip.Show(list, New Drawing.Point(5, 5))
                     list.ContextMenuStrip.Items.OfType(Of ToolStripMenuItem).Single(Function(m) m.Text = Lang.iTunesAddTo).PerformClick()
                     list.ContextMenuStrip.Close()
                 End Sub)
            form = OpenForm(Of frmiTunes)()
            WaitUntil(Function() Statuses(form).Length = 2)
            Assert.Equal(String.Format("{0}:  {1}", Lang.iTunesTracksCount, before.Length), OnUI(Function() form.lblTrackCounts.Text))
            Dim timeBefore As String = OnUI(Function() form.lblDuration.Text)
            OnUI(AddressOf form.btnStart.PerformClick)
            Dim counted As String = String.Format("{0}:  {1}", Lang.iTunesTracksCount, before.Length + 2)
            WaitUntil(Function() OnUI(Function() form.lblTrackCounts.Text) = counted AndAlso OnUI(Function() form.btnStart.Text) = Lang.btnStart)
            Assert.Equal({VideoToMP3.ConvertStatus.Complete, VideoToMP3.ConvertStatus.Complete}, Statuses(form))
            Dim converted As String = Path.GetFileNameWithoutExtension(wav) & ".mp3"
            Assert.True(IO.File.Exists(Path.Combine(Config.Convert_OutputFolder, converted)))
            ' The MP3 goes as it is.
            Assert.False(IO.File.Exists(Path.Combine(Config.Convert_OutputFolder, Path.GetFileName(mp3))))
            Assert.Equal(before.Concat({Path.GetFileName(mp3), converted}).OrderBy(Function(n) n), Library().OrderBy(Function(n) n))
            Dim timeNow As String = String.Format("{0}:  {1}", Lang.iTunesTracksDuration, New iTunesLib.iTunesApp().LibraryPlaylist.Time)
            Assert.NotEqual(timeBefore, timeNow)
            Assert.Equal(timeNow, OnUI(Function() form.lblDuration.Text))
        Finally
            OnUI(Sub()
                     list.Items.Clear()
                     If form IsNot Nothing Then form.Close()
                 End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub DroppedFilesAreFilteredAndAFileThatIsNotMediaEndsInError()
        Dim wav As String = Song("wav", 1)
        Dim fake As String = Path.Combine(DataFolder, "not-a-song.mp3"), notes As String = Path.Combine(DataFolder, "notes.txt")
        IO.File.WriteAllText(fake, "just text")
        IO.File.WriteAllText(notes, "just text")
        Dim before As Integer = Library().Length
        Dim form As frmiTunes = Transfer(Nothing)
        Try
            ' A drop on the list: the .txt is left out, the text named .mp3 is refused with its message.
            Main.BeginInvoke(New MethodInvoker(Sub() GetType(Control).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.lvConvert,
                {New DragEventArgs(New DataObject(DataFormats.FileDrop, {fake, notes, wav}), 0, 0, 0, DragDropEffects.Link, DragDropEffects.Link)})))
            Assert.Contains(Lang.commFileIncorrect.Replace("[#FileName#]", fake), CloseMessage())
            WaitUntil(Function() Statuses(form).Length = 1)
            Assert.Equal(wav, OnUI(Function() CType(form.lvConvert.Items(0), myConvertItem).FullName))
            ' The listed file is no longer media when the transfer starts.
            IO.File.WriteAllText(wav, "just text")
            OnUI(AddressOf form.btnStart.PerformClick)
            WaitUntil(Function() Statuses(form)(0) = VideoToMP3.ConvertStatus.error AndAlso OnUI(Function() form.btnStart.Text) = Lang.btnStart)
            Assert.Equal(before, Library().Length)
            ' Stopped while it converts, the part-written output is not sent.
            IO.File.WriteAllBytes(wav, WebStandIn.Media.Tone(600, 440, "wav"))
            Dim output As String = Path.Combine(Config.Convert_OutputFolder, Path.GetFileNameWithoutExtension(wav) & ".mp3")
            OnUI(AddressOf form.btnStart.PerformClick)
            WaitUntil(Function() Statuses(form)(0) = VideoToMP3.ConvertStatus.converting AndAlso IO.File.Exists(output) AndAlso New IO.FileInfo(output).Length > 0)
            Main.BeginInvoke(New MethodInvoker(AddressOf form.btnStart.PerformClick))
            Dim confirm As FreeMusicDownloader.Tools.Msgbox = OpenForm(Of FreeMusicDownloader.Tools.Msgbox)()
            OnUI(Sub() confirm.DialogResult = DialogResult.Yes)
            WaitUntil(Function() Statuses(form)(0) = VideoToMP3.ConvertStatus.error)
            Threading.Thread.Sleep(500)
            Assert.Equal(before, Library().Length)
        Finally
            OnUI(AddressOf form.Close)
        End Try
    End Sub

    <Fact>
    Public Sub WithTheTrialOverStartShowsTheReminderFirst()
        Dim wav As String = Song("wav", 1)
        Trial.StartedDaysAgo(10)
        Dim form As frmiTunes = Transfer(New ArrayList({wav}))
        Try
            Main.BeginInvoke(New MethodInvoker(AddressOf form.btnStart.PerformClick))
            Dim reminder As frmTrialVersionReminder = OpenForm(Of frmTrialVersionReminder)()
            ' Not going on: nothing is converted.
            OnUI(Sub() reminder.DialogResult = DialogResult.Cancel)
            WaitUntil(Function() Not OnUI(Function() reminder.Visible))
            Threading.Thread.Sleep(500)
            Assert.Equal({VideoToMP3.ConvertStatus.Waitting}, Statuses(form))
            Assert.False(IO.File.Exists(Path.Combine(Config.Convert_OutputFolder, Path.GetFileNameWithoutExtension(wav) & ".mp3")))
        Finally
            Trial.StartedDaysAgo(0)
            OnUI(AddressOf form.Close)
        End Try
    End Sub
End Class
