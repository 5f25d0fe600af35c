' Manages a side panel of playlists in which every saved playlist appears as a task item in
' Expando_PlayList, next to two fixed items, taskitemAdd and taskitemRadio. Init loads the stored
' titles from MusicPlaylist and then selects the radio item. Clicking a playlist highlights it,
' fills lvMusics with its tracks and raises eventChangeToMusicPlaylist. SelectedTaskItem is the
' state shared by the context menu's rename, delete and add-music commands, and
' menuTaskItem_Opening sets it before any of them run. Changes to stored playlists go through
' MusicPlaylist.Add, Remove and Rename, and the panel is updated alongside them.
Imports System.Windows.Forms

Public Class myTreeview_Playlist

#Region " Variable Declare "
    ''' <summary>
    ''' List view that LoadMusicFromPlaylist clears and refills. It must be assigned before any
    ''' playlist is clicked.
    ''' </summary>
    Public Property lvMusics As MyListView = Nothing
    ''' <summary>
    ''' Item the menu commands act on. Init sets it to the radio item, and it changes on each
    ''' playlist click or right-click.
    ''' </summary>
    Public Property SelectedTaskItem As XPExplorerBar.TaskItem = Nothing
    ''' <summary>
    ''' Only its mediaURL is read, to mark which listed track is currently playing.
    ''' </summary>
    Public Property Player As MyPlayer = Nothing
#End Region

#Region " Events Declare "
    ''' <summary>
    ''' Both add-music events pass the selected item's text as it appears, untrimmed. Importing the
    ''' files is left to the listener.
    ''' </summary>
    Public Event eventAddMusicFromFile(ByVal selected_playlist As String)
    Public Event eventAddMusicFromFolder(ByVal selected_playlist As String)
    Public Event eventChangeToMusicPlaylist()
    Public Event eventChangeToRadioPlaylist()
#End Region

#Region " Public Sub "
    Public Sub Init()
        Me.Init_Playlist()
        Me.taskitemAdd.Image = My.Resources.playlist_add
    End Sub

    Public Sub ChangeLanguageText()
        Me.Expando_PlayList.Text = Lang.TabPlaylist_Playlist
        Me.taskitemAdd.Text = Lang.TabPlaylist_CreatePlaylist
        Me.taskitemRadio.Text = Lang.commRadio
        Me.NewToolStripMenuItem.Text = Lang.TabPlaylist_CreateNewPlaylist
        Me.AddLocalMusicToolStripMenuItem.Text = Lang.TabPlaylist_AddLocalMusic
        Me.AddFilesToolStripMenuItem1.Text = Lang.TabPlaylist_AddFiles
        Me.AddFolderToolStripMenuItem1.Text = Lang.TabPlaylist_AddFolder
        Me.RenameToolStripMenuItem.Text = Lang.btnRename
        Me.DeleteToolStripMenuItem.Text = Lang.TabPlaylist_RemovePlaylist
    End Sub

    ''' <summary>
    ''' Returns the trimmed titles of the items other than the two fixed ones, in panel order. For
    ''' example, items Add, Radio, "Default" and " Rock " give {"Default", "Rock"}. The array is
    ''' never allocated when there are no playlists, so an empty panel returns Nothing rather than
    ''' an empty array, and so does an exception.
    ''' </summary>
    Public Function GetAllPlaylists() As String()
        Try
            Dim allPlaylist() As String = Nothing, count As Integer = 0
            With Me.Expando_PlayList
                For Each item As XPExplorerBar.TaskItem In .Items
                    If item IsNot Me.taskitemAdd And item IsNot Me.taskitemRadio Then
                        ' Grows the array by one slot for each playlist found, keeping the earlier
                        ' entries.
                        ReDim Preserve allPlaylist(count)
                        allPlaylist(count) = item.Text.Trim
                        count = count + 1
                    End If
                Next
            End With
            Return allPlaylist
        Catch ex As Exception
            Tools.Log(ex.ToString)
            Return Nothing
        End Try
    End Function
#End Region

#Region " Private Sub "
    ''' <summary>
    ''' Builds a bold playlist item whose normal and hover link colours are the same. Every created
    ''' item shares menuTaskItem and the same click handler, which is how right-click and selection
    ''' reach it.
    ''' </summary>
    Private Function CreatePlaylistTaskItem(ByVal title As String) As XPExplorerBar.TaskItem
        CreatePlaylistTaskItem = New XPExplorerBar.TaskItem
        With CreatePlaylistTaskItem
            .Text = title
            .CustomSettings.FontDecoration = FontStyle.Bold
            .CustomSettings.LinkColor = Func.color_TaskItem_BackGroundColor
            .CustomSettings.HotLinkColor = Func.color_TaskItem_BackGroundColor
            .ContextMenuStrip = Me.menuTaskItem
            AddHandler .Click, AddressOf Me.taskitemPlaylist_Click
        End With
    End Function
    ''' <summary>
    ''' SelectedTaskItem is set before the restyle and list load, and the event is raised only after
    ''' the tracks are in lvMusics.
    ''' </summary>
    Private Sub taskitemPlaylist_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.SelectedTaskItem = DirectCast(sender, XPExplorerBar.TaskItem)
        Me.ChangeToPlayList(sender)
        RaiseEvent eventChangeToMusicPlaylist()
    End Sub
    ''' <summary>
    ''' Clears the highlight and image from every playlist item, then highlights the radio item. The
    ''' event is raised outside the Try, so it still fires if the restyling throws.
    ''' </summary>
    Private Sub taskitemRadio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles taskitemRadio.Click
        Try
            '-------------------------------------------------------------------------------------------------------
            With Me.Expando_PlayList
                For Each i As XPExplorerBar.TaskItem In .Items
                    If i IsNot Me.taskitemAdd And i IsNot Me.taskitemRadio Then
                        With i
                            .Image = Nothing
                            .BackColor = Color.Transparent
                            .ForeColor = Color.Black
                        End With
                    End If
                Next
            End With
            '-------------------------------------------------------------------------------------------------------
            With Me.taskitemRadio
                .Image = My.Resources.radio
                .BackColor = Func.color_SelectedTaskItem_BackgroundColor
                .ForeColor = Color.White
            End With
            '-------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
        RaiseEvent eventChangeToRadioPlaylist()
    End Sub
    ''' <summary>
    ''' Reuses the form's default instance. The name is reset to "" so an earlier entry does not
    ''' show again. A cancelled dialog and a blank name both return "", which the caller treats as
    ''' doing nothing.
    ''' </summary>
    Private Function AddNewPlaylist() As String
        With frmAddNewPlaylist
            .PlayListName = ""
            .Title = Lang.TabPlaylist_CreateNewPlaylist
            If .ShowDialog() <> DialogResult.OK Then Return ""
            If .PlayListName = "" Then Return "" Else Return .PlayListName
        End With
    End Function
    ''' <summary>
    ''' Opens the same dialog prefilled with the current name. "" means cancel or blank, and an
    ''' unchanged name is returned as it is.
    ''' </summary>
    Private Function RenamePlaylist(ByVal oldName As String) As String
        With frmAddNewPlaylist
            .PlayListName = oldName
            .Title = Lang.btnRename
            If .ShowDialog() <> DialogResult.OK Then Return ""
            If .PlayListName = "" Then Return "" Else Return .PlayListName
        End With
    End Function
    ''' <summary>
    ''' Appends one item per stored title after the designer's items, so calling it a second time
    ''' would add every playlist again. The radio item is then found by its Name and clicked, which
    ''' makes radio the starting selection. BeginUpdate and EndUpdate batch the redraw of all
    ''' additions.
    ''' </summary>
    Public Sub Init_Playlist()
        Try
            Dim playlists() As String = MusicPlaylist.GetInfo.PlaylistsTitle
            With Me.Expando_PlayList
                .BeginUpdate()
                For Each i As String In playlists
                    .Items.Add(Me.CreatePlaylistTaskItem(i))
                Next
                For Each i As XPExplorerBar.TaskItem In .Items
                    If i.Name = "taskitemRadio" Then
                        Me.SelectedTaskItem = i
                        Me.taskitemRadio_Click(Me.SelectedTaskItem, Nothing)
                    End If
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the style of every item except the Add button, then highlights the sender and loads
    ''' tracks using its text, untrimmed.
    ''' </summary>
    Private Sub ChangeToPlayList(ByVal sender As Object)
        Try
            Dim itemSender As XPExplorerBar.TaskItem = DirectCast(sender, XPExplorerBar.TaskItem)
            '-------------------------------------------------------------------------------------------------------
            With Me.Expando_PlayList
                For Each i As XPExplorerBar.TaskItem In .Items
                    If i IsNot Me.taskitemAdd Then
                        With i
                            ' The radio item loses its highlight colours but keeps its own icon.
                            ' Playlist items lose the selection image.
                            If i IsNot Me.taskitemRadio Then .Image = Nothing
                            .BackColor = Color.Transparent
                            .ForeColor = Color.Black
                        End With
                    End If
                Next
            End With
            '-------------------------------------------------------------------------------------------------------
            With itemSender
                .Image = Func.image_SelectedTaskItem
                .BackColor = Func.color_SelectedTaskItem_BackgroundColor
                .ForeColor = Color.White
                Me.LoadMusicFromPlaylist(.Text)
            End With
            '-------------------------------------------------------------------------------------------------------
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The list is cleared first, so a title with no stored tracks (MusicInfos returning Nothing)
    ''' leaves it empty. Each track is marked as playing only when its FullName equals
    ''' Player.mediaURL exactly, so only one entry matching that string is flagged. Player must be
    ''' assigned, because it is read for every track.
    ''' </summary>
    Public Sub LoadMusicFromPlaylist(ByVal playlist_title As String)
        Try
            With Me.lvMusics
                .BeginUpdate()
                .Items.Clear()
                Dim musicInfos() As MusicPlaylist.MusicInfo = MusicPlaylist.GetInfo.MusicInfos(playlist_title)
                If musicInfos IsNot Nothing Then
                    For Each i As MusicPlaylist.MusicInfo In musicInfos
                        Dim myItem As New myMusicItem(i.path, False)
                        myItem.Duration = i.duration
                        .Items.Add(myItem)
                        'Set Is Playing Music
                        If myItem.FullName = Me.Player.mediaURL Then
                            myItem.IsPlaying = True
                        Else
                            myItem.IsPlaying = False
                        End If
                    Next
                End If
                .EndUpdate()
            End With
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub
#End Region

#Region " Handles "
    ''' <summary>
    ''' Routes the panel's Add item through the same path as the context menu's New command.
    ''' </summary>
    Private Sub TaskItem_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles taskitemAdd.Click
        Me.NewToolStripMenuItem_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Asks for a name and returns on cancel. The panel item is added only when
    ''' MusicPlaylist.Add.Playlist reports success, so a rejected name leaves the panel unchanged.
    ''' </summary>
    Private Sub NewToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click
        Try
            Dim playlistName As String = Me.AddNewPlaylist()
            If playlistName = "" Then Exit Sub
            If MusicPlaylist.Add.Playlist(playlistName) Then Me.Expando_PlayList.Items.Add(Me.CreatePlaylistTaskItem(playlistName))
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Try
            If Me.SelectedTaskItem IsNot Nothing Then
                ' The trimmed name is read before the item is removed, because the store is
                ' updated after the panel.
                Dim playlistName As String = Me.SelectedTaskItem.Text.Trim
                Me.Expando_PlayList.Items.Remove(Me.SelectedTaskItem)
                MusicPlaylist.Remove.Playlist(playlistName)
            End If
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' oldName is captured before the item's text is overwritten, since the store needs both names.
    ''' The new name is stored as entered, without trimming.
    ''' </summary>
    Private Sub RenameToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        Try
            Dim oldName As String = ""
            If Me.SelectedTaskItem IsNot Nothing Then
                oldName = Me.SelectedTaskItem.Text
                Dim newName As String = Me.RenamePlaylist(Me.SelectedTaskItem.Text)
                If newName <> "" Then
                    Me.SelectedTaskItem.Text = newName
                    MusicPlaylist.Rename.Playlist(oldName, newName)
                End If
            End If
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opening the menu on an unselected playlist goes through the full click path, so it also
    ''' reloads lvMusics and raises eventChangeToMusicPlaylist. The Enabled flags are reset every
    ''' time because the same menu is shared by every playlist item.
    ''' </summary>
    Private Sub menuTaskItem_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles menuTaskItem.Opening
        Try
            With Me.menuTaskItem
                ' A right-click selects the playlist clicked, so the menu acts on that one. Only a
                ' playlist titled exactly "Default" (case-sensitive) is protected from rename and
                ' removal.
                If .SourceControl IsNot Me.SelectedTaskItem Then Me.taskitemPlaylist_Click(.SourceControl, Nothing)
                If Me.SelectedTaskItem.Text = "Default" Then
                    Me.RenameToolStripMenuItem.Enabled = False
                    Me.DeleteToolStripMenuItem.Enabled = False
                Else
                    Me.RenameToolStripMenuItem.Enabled = True
                    Me.DeleteToolStripMenuItem.Enabled = True
                End If
            End With
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub
    Private Sub AddFilesToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddFilesToolStripMenuItem1.Click
        ' Passes the untrimmed text of the selected item as the target playlist.
        RaiseEvent eventAddMusicFromFile(Me.SelectedTaskItem.Text)
    End Sub
    ''' <summary>
    ''' Same as the file handler, but it asks the listener for a folder import into the selected
    ''' playlist.
    ''' </summary>
    Private Sub AddFolderToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddFolderToolStripMenuItem1.Click
        RaiseEvent eventAddMusicFromFolder(Me.SelectedTaskItem.Text)
    End Sub
#End Region

End Class
