''' <summary>
''' The play tab: the playlists and the radio on the left; on the right the music of the chosen
''' playlist, or the radio stations.
''' </summary>
Public Class myTab_Playlist

    Private _player As MyPlayer = Nothing

    ''' <summary>
    ''' The radio genre shown.
    ''' </summary>
    Public Property CurrentGenre As String
        Get
            Return radioView.CurrentGenre
        End Get
        Set(ByVal value As String)
            radioView.CurrentGenre = value
        End Set
    End Property

    Public Property Player As MyPlayer
        Get
            Return _player
        End Get
        Set(ByVal value As MyPlayer)
            _player = value
            treeviewPlaylist.Player = value
            radioView.Player = value
        End Set
    End Property

    ''' <summary>
    ''' The playlist whose music is shown ("" while the radio is).
    ''' </summary>
    Public ReadOnly Property CurrentPlaylist As String
        Get
            If lvMusics.Visible AndAlso treeviewPlaylist.SelectedTaskItem IsNot Nothing Then Return treeviewPlaylist.SelectedTaskItem.Text
            Return ""
        End Get
    End Property

    Public Sub Init()
        treeviewPlaylist.Init()
        ChangeLanguageText()
    End Sub

    Public Sub ChangeLanguageText()
        treeviewPlaylist.ChangeLanguageText()
        radioView.ChangeLanguageText()
        lvMusics.Columns(0).Text = Lang.commFileName
        lvMusics.Columns(1).Text = Lang.commDuration
        menuPlay.Text = Lang.btnPlay
        menuRemove.Text = Lang.TabPlaylist_RemoveFromPlaylist
        menuMove.Text = Lang.TabPlaylist_MoveToPlaylist
        menuClear.Text = Lang.TabPlaylist_ClearAll
        menuOpenLocation.Text = Lang.TabPlaylist_OpenFileLocation
        menuiTunes.Text = Lang.iTunesAddTo
    End Sub

    Private Sub treeviewPlaylist_eventChangeToMusicPlaylist() Handles treeviewPlaylist.eventChangeToMusicPlaylist
        radioView.Visible = False
        lvMusics.Visible = True
    End Sub

    Private Sub treeviewPlaylist_eventChangeToRadioPlaylist() Handles treeviewPlaylist.eventChangeToRadioPlaylist
        lvMusics.Visible = False
        radioView.Visible = True
        radioView.Init()
    End Sub

#Region "Adding music"
    ''' <summary>
    ''' Adds audio files to a playlist, and to the view when it shows that playlist.
    ''' </summary>
    Public Sub AddMusics(ByVal playlist As String, ByVal files As IEnumerable(Of String))
        For Each f As String In files
            Dim item As New myMusicItem(f, True)
            If item.Duration = "" Then Continue For
            MusicPlaylist.Add.Music(playlist, item)
        Next
        If CurrentPlaylist = playlist Then treeviewPlaylist.LoadMusicFromPlaylist(playlist)
    End Sub

    Private Sub treeviewPlaylist_eventAddMusicFromFile(ByVal playlist As String) Handles treeviewPlaylist.eventAddMusicFromFile
        Using dialog As New OpenFileDialog
            dialog.Multiselect = True
            dialog.Filter = Config.AllMediaFilter
            If dialog.ShowDialog(FindForm()) = DialogResult.OK Then AddMusics(playlist, dialog.FileNames)
        End Using
    End Sub

    Private Sub treeviewPlaylist_eventAddMusicFromFolder(ByVal playlist As String) Handles treeviewPlaylist.eventAddMusicFromFolder
        Using dialog As New FolderBrowserDialog
            dialog.Description = Lang.commSelectFolder
            If dialog.ShowDialog(FindForm()) = DialogResult.OK Then AddMusics(playlist, IO.Directory.GetFiles(dialog.SelectedPath))
        End Using
    End Sub
#End Region

#Region "Music menu"
    Private Function SelectedMusics() As myMusicItem()
        Dim items(lvMusics.SelectedItems.Count - 1) As myMusicItem
        For i As Integer = 0 To items.Length - 1
            items(i) = CType(lvMusics.SelectedItems(i), myMusicItem)
        Next
        Return items
    End Function

    Private Sub lvMusics_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvMusics.DoubleClick, menuPlay.Click
        Dim items As myMusicItem() = SelectedMusics()
        If items.Length = 0 OrElse Player Is Nothing Then Return
        Player.mediaFrom = PlayAudioFrom.Local
        Player.mediaURL = items(0).FullName
        Player.mediaTitle = items(0).SafeName
        Player.Play()
    End Sub

    Private Sub menuMusic_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles menuMusic.Opening
        Dim has As Boolean = SelectedMusics().Length > 0
        menuPlay.Enabled = has
        menuRemove.Enabled = has
        menuOpenLocation.Enabled = has
        menuiTunes.Enabled = has
        menuClear.Enabled = lvMusics.Items.Count > 0
        menuMove.DropDownItems.Clear()
        For Each title As String In If(treeviewPlaylist.GetAllPlaylists(), New String() {})
            If title = CurrentPlaylist.Trim() Then Continue For
            menuMove.DropDownItems.Add(title, Nothing, AddressOf MoveMusics)
        Next
        menuMove.Enabled = has AndAlso menuMove.DropDownItems.Count > 0
    End Sub

    Private Sub MoveMusics(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As String = CType(sender, ToolStripItem).Text
        For Each item As myMusicItem In SelectedMusics()
            MusicPlaylist.Move.Music(CurrentPlaylist, target, item)
            lvMusics.Items.Remove(item)
        Next
    End Sub

    Private Sub menuRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuRemove.Click
        For Each item As myMusicItem In SelectedMusics()
            MusicPlaylist.Remove.Music(CurrentPlaylist, item.FullName)
            lvMusics.Items.Remove(item)
        Next
    End Sub

    Private Sub menuClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuClear.Click
        MusicPlaylist.Clear.Music(CurrentPlaylist)
        lvMusics.Items.Clear()
    End Sub

    Private Sub menuOpenLocation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuOpenLocation.Click
        Dim items As myMusicItem() = SelectedMusics()
        If items.Length > 0 Then Tools.BrowseAndSeletedFile(items(0).FullName)
    End Sub

    Private Sub menuiTunes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuiTunes.Click
        Dim files As New ArrayList
        For Each item As myMusicItem In SelectedMusics()
            files.Add(item.FullName)
        Next
        Dim frm As New frmiTunes(files)
        frm.Show(FindForm())
    End Sub
#End Region

End Class
