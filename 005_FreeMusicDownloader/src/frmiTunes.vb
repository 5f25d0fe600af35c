' Lets the user queue media files in a list view, turns each queued file that is not already an
' MP3 (by both format and extension) into a 256 kbps MP3 in the configured output folder, and adds
' the results to the iTunes library. Files arrive through the open dialog or by drag and drop.
' They pass through AddFiles, which keeps only existing files that MediaInfo reports as audio, and
' become myConvertItem rows. A background thread checks whether iTunes is available at load, and
' StartConvert launches a second thread that walks the rows in order. The isConverting and stopped
' flags and the vc converter field are shared between that worker and the window's thread;
' StopConvert sets them to halt a run.
Imports System.Threading
Imports iTunesLib

Public Class frmiTunes

    ''' <summary>
    ''' Rebuilds the columns from scratch with localized headers and fixed widths of 30, 260, 80, 80
    ''' and 130, then relabels the buttons and menu items. It recenters and realigns controls last,
    ''' because localized text can change their widths.
    ''' </summary>
    Public Sub ChangeLanguageText()
        Try
            Me.Icon = My.Resources.logo
            Me.Text = Lang.iTunesTitle

            With Me.lvConvert.Columns
                .Clear()
                .Add("#", 30)
                .Add(Lang.commFileName, 260)
                .Add(Lang.commSize, 80)
                .Add(Lang.commDuration, 80)
                .Add(Lang.commProcess, 130)
            End With

            Me.btnAdd.Text = Lang.btnAdd
            Me.btnRemove.Text = Lang.btnRemove
            Me.btnStart.Text = Lang.btnStart
            Me.btnClose.Text = Lang.btnClose

            Me.menuAdd.Text = Lang.btnAdd
            Me.menuRemove.Text = Lang.btnRemove
            Me.menuClear.Text = Lang.btnClear
            Me.menuOpenfolder.Text = Lang.btnOpenFolder
            Me.menuFileInformation.Text = Lang.commFileInformation & "..."

            Me.lblTitle.Text = Lang.iTunesTitle
            Me.lblLoading.Text = Lang.commLoading & "..."

            ' Centres the loading panel under the list view, and its label and picture inside the
            ' panel: a list view at Left 10 and Width 600 with a 200-wide panel gives 10 + 200 =
            ' 210. The / yields a Double that is rounded when stored into the Integer Left.
            Me.pLoading.Left = Me.lvConvert.Left + (Me.lvConvert.Width - Me.pLoading.Width) / 2
            Me.lblLoading.Left = (Me.pLoading.Width - Me.lblLoading.Width) / 2
            Me.picLoading.Left = (Me.pLoading.Width - Me.picLoading.Width) / 2

            Lang.Layout.Align2RightWindow(Me, Me.btnClose, Me.btnStart, Nothing, Nothing, Nothing)
            Lang.Layout.Align2Previous(Me.btnAdd, Me.btnRemove, Nothing, Nothing, Nothing, Nothing, Nothing)
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' isConverting is true while the worker in _startConvert runs, and it gates the buttons and
    ''' the context menu; stopped is set by StopConvert and read by the worker before each item.
    ''' </summary>
    Private isConverting As Boolean = False
    Private stopped As Boolean = False
    Private iTunesIsAvailable As Boolean = False
    Private currentItem As myiTunesItem = Nothing
    Private initAddFiles As ArrayList = Nothing
    ''' <summary>
    ''' Holds the converter for the item being converted, so StopConvert on the window's thread can
    ''' halt it; it is Nothing between items.
    ''' </summary>
    Private vc As VideoToMP3.Converter = Nothing

    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Keeps the given file paths in initAddFiles.
    ''' </summary>
    Public Sub New(ByVal files As ArrayList)
        InitializeComponent()
        initAddFiles = files
    End Sub

    Private Delegate Sub delegateDoSomething(ByVal ActionType As String, ByVal Args As Object)
    ''' <summary>
    ''' Lets the loading thread hand an action name to Do_Something through Invoke, so the handler
    ''' runs on the window's thread while the caller waits.
    ''' </summary>
    Private DoSomething As New delegateDoSomething(AddressOf Do_Something)

    ''' <summary>
    ''' Gives the file name column whatever width the other four leave. For a 600-wide list with
    ''' widths 30+80+80+130 = 320, it gets 600-320-4 = 276, or 258 once more than 16 items are
    ''' listed, where 18 more pixels are taken.
    ''' </summary>
    Private Sub AutoAjustColumeWidth()
        Try
            With Me.lvConvert
                If .Items.Count > 16 Then
                    .Columns(1).Width = .Width - .Columns(0).Width - .Columns(2).Width - .Columns(3).Width - .Columns(4).Width - 22
                Else
                    .Columns(1).Width = .Width - .Columns(0).Width - .Columns(2).Width - .Columns(3).Width - .Columns(4).Width - 4
                End If
            End With
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    Private Sub LoadingiTunes()
        Try
            ' Runs on the thread started in frmiTunes_Load, so a slow availability check does not
            ' block the window; the answer reaches the window's thread as an action name.
            If iTunes.TransferiTunes.IsiTunesAvailable Then
                Invoke(DoSomething, "itunes_is_avalible", Nothing)
            Else
                Invoke(DoSomething, "itunes_is_not_avalible", Nothing)
            End If
        Catch ex As Exception
            ' The window was closed before iTunes answered.
            Log(ex.ToString)
        End Try
    End Sub

    Private Sub frmiTunes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Icon = My.Resources.logo

            Me.TopMost = Config.AppOnTop

            ChangeLanguageText()

            ' The worker threads started here and in StartConvert hand their changes of the
            ' controls to the window's thread. This line turns off the cross-thread check for every
            ' form in the process, not just this one.
            Control.CheckForIllegalCrossThreadCalls = False

            'Load itunes
            Dim loadthread As Thread = New Thread(AddressOf LoadingiTunes)
            ' The list can be filled while the iTunes check is still running.
            loadthread.Start()

            AutoAjustColumeWidth()

        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    Private Sub frmiTunes_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Closing the window halts any running conversion before focus returns to the main
            ' window.
            StopConvert()
            frmMain.ActiveMe()
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

#Region "convert list view events"
    Private Sub lvMusics_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvConvert.SelectedIndexChanged
        Try
            With Me.lvConvert
                ' Remove stays disabled during a run because the worker is enumerating the same
                ' Items collection, and a removal would break that For Each.
                If Not isConverting Then
                    If .SelectedItems.Count > 0 Then
                        Me.btnRemove.Enabled = True
                    Else
                        Me.btnRemove.Enabled = False
                    End If
                Else
                    Me.btnRemove.Enabled = False
                End If
            End With
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
    Private Sub ListView_Convert_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvConvert.DragDrop
        Try
            Dim files() As String = e.Data.GetData(DataFormats.FileDrop)

            Dim neededFiles As New ArrayList

            Dim currentExt As String
            For i As Integer = 0 To files.Length - 1
                currentExt = IO.Path.GetExtension(files(i)).ToLower
                ' Takes the pattern half of the first filter pair: a filter beginning
                ' "Media|*.mp3;*.wav|" yields ".mp3" and ".wav". The file's extension is
                ' lowercased but the patterns are not, so only lowercase patterns can match.
                For Each media As String In Config.AllMediaFilter.Split("|"c)(1).Replace("*", "").Split(";"c)
                    If currentExt = media Then
                        neededFiles.Add(files(i))
                    End If
                Next
            Next
            ' Only the extension is checked here; AddFiles still checks existence and whether the
            ' file is audio.
            AddFiles(neededFiles)
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
    Private Sub ListView_Convert_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvConvert.DragEnter
        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop, True) Then
                ' Without an Effect set, the drop is refused and DragDrop never fires.
                e.Effect = DragDropEffects.Link
            End If

        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    Private Sub Add()
        Try
            Dim fileopen As New OpenFileDialog
            With fileopen
                .Multiselect = True
                .Filter = Config.AllMediaFilter
                ' Cancelling the dialog adds nothing.
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim vfiles As ArrayList = New ArrayList
                    Dim vFile As String
                    For Each vFile In .FileNames
                        vfiles.Add(vFile)
                    Next
                    AddFiles(vfiles)
                End If
            End With

        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' A Nothing list only refreshes the Remove button. Paths that no longer exist are skipped
    ''' silently, and a file that is not audio gets a message with its path put in place of the
    ''' [#FileName#] placeholder.
    ''' </summary>
    Public Sub AddFiles(ByVal fileNames As ArrayList)
        Try
            If Not fileNames Is Nothing Then
                For Each FileName As String In fileNames
                    If IO.File.Exists(FileName) Then
                        Dim vInfo As MediaInfo.Info = MediaInfo.getMediaInfo(FileName)
                        If vInfo.isAudio Then
                            Dim vItem As myConvertItem = New myConvertItem(FileName)
                            ' The stored format is what _startConvert uses to decide whether an
                            ' item can go to iTunes without converting.
                            vItem.VideoToMP3Info.MediaFormat = vInfo.format

                            With Me.lvConvert
                                .BeginUpdate()
                                .Items.AddRange(New ListViewItem() {vItem})
                                AutoAjustColumeWidth()
                                .EndUpdate()
                            End With

                            ' Start is enabled only if iTunes answers as available, and this is
                            ' asked again for every file added.
                            Me.btnStart.Enabled = iTunes.TransferiTunes.IsiTunesAvailable

                        Else
                            Msgbox.Show(Lang.commFileIncorrect.Replace("[#FileName#]", FileName), MsgBoxStyle.Critical, False, False)
                        End If
                    End If
                Next
            End If

            If Me.lvConvert.SelectedItems.Count > 0 Then
                Me.btnRemove.Enabled = True
            Else
                Me.btnRemove.Enabled = False
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
    Private Sub Remove()
        Try
            With Me.lvConvert
                .BeginUpdate()
                For Each item As myConvertItem In .SelectedItems
                    .Items.Remove(item)
                    AutoAjustColumeWidth()
                Next
                .EndUpdate()

                ' An empty list disables Remove and Start; only AddFiles turns Start back on.
                If .Items.Count = 0 Then

                    Me.btnRemove.Enabled = False
                    Me.btnStart.Enabled = False

                End If
            End With
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
    Private Sub Clear()
        Try
            Me.lvConvert.Items.Clear()
            Me.btnRemove.Enabled = False
            Me.btnStart.Enabled = False
            AutoAjustColumeWidth()
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
#End Region

#Region "convert functions"
    ''' <summary>
    ''' Called from both threads. From the worker it re-posts itself with BeginInvoke, so
    ''' isConverting is read when the window's thread runs it, not when it was posted. During a run
    ''' the Start button is relabelled to serve as Stop.
    ''' </summary>
    Private Sub ChangeButtonStatus()
        If InvokeRequired Then
            BeginInvoke(New MethodInvoker(AddressOf ChangeButtonStatus))
        ElseIf isConverting Then
            Me.btnAdd.Enabled = False
            Me.btnRemove.Enabled = False
            Me.btnStart.Text = Lang.btnStop
        Else
            Me.btnAdd.Enabled = True
            Me.btnRemove.Enabled = Me.lvConvert.SelectedItems.Count > 0
            Me.btnStart.Text = Lang.btnStart
        End If
    End Sub
    Private Sub StartConvert()
        Try
            With Me.lvConvert
                If .Items.Count > 0 Then
                    ' Clears a stop request left by an earlier StopConvert; otherwise the new
                    ' worker would quit before its first item.
                    stopped = False

                    'cleat up all items
                    For Each item As myConvertItem In .Items
                        ' Resets progress and status so that rows from an earlier run show as
                        ' waiting again.
                        With item
                            .VideoToMP3Info.CurrentSeconds = 0
                            .ConvertStatus = VideoToMP3.ConvertStatus.Waitting
                        End With
                    Next

                    ' Conversion runs on its own thread so the window stays responsive;
                    ' btnStart_myClick reaches this only while isConverting is false.
                    Dim th As Thread = New Thread(AddressOf _startConvert)
                    th.Start()
                End If
            End With
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Handles the rows one at a time in list order, on the thread started by StartConvert.
    ''' </summary>
    Private Sub _startConvert()
        Try
            With Me.lvConvert
                isConverting = True
                ChangeButtonStatus()

                For Each item As myConvertItem In .Items
                    ' Checked before each item, so a stop takes effect between items, while the
                    ' item in progress is halted through vc.
                    If Not stopped Then

                        Dim mediaFormat As String = item.VideoToMP3Info.MediaFormat.ToLower.Trim
                        Dim ext As String = IO.Path.GetExtension(item.FullName).ToLower.Trim

                        ' Both tests must hold. An .mp3 whose MediaInfo format is something else,
                        ' or MPEG audio with another extension, goes through the converter
                        ' instead.
                        If mediaFormat = "mpeg audio" AndAlso ext = ".mp3" Then
                            'Copy 2 itunes directly if item already mp3
                            Transfer2iTunes(item.FullName)

                            'updat status if c
                            item.ConvertStatus = VideoToMP3.ConvertStatus.Complete
                        Else

                            ' The output is the configured folder plus the input's base name with
                            ' .mp3: "D:\Music" and "song.wav" give "D:\Music\song.mp3". Inputs
                            ' that share a base name map to the same output path.
                            Dim output As String = String.Format("{0}\{1}.mp3", Config.Convert_OutputFolder, IO.Path.GetFileNameWithoutExtension(item.FullName))

                            With item.VideoToMP3Info
                                .OutputAudioFullName = output
                                .OutputBitrate = 256
                                .OutputFormat = VideoToMP3.ConvertToAudioFormat.MP3
                            End With

                            ' vc is set only while StartConvert runs and returns its result on
                            ' this thread, so StopConvert can reach the active converter.
                            vc = New VideoToMP3.Converter(item)
                            Dim converted As Boolean = vc.StartConvert()
                            vc = Nothing

                            'Transfer 2 itunes after convert 2 audio, not a halted or failed one's output
                            If converted Then Transfer2iTunes(item.VideoToMP3Info.OutputAudioFullName)

                        End If
                    Else
                        ' When stopped, the loop leaves without calling ChangeButtonStatus,
                        ' because StopConvert has already done so.
                        isConverting = False
                        Exit Sub
                    End If
                Next
                isConverting = False

                ChangeButtonStatus()
            End With
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets stopped before halting the converter, so that when the worker's StartConvert call
    ''' returns it does not begin the next item. It also clears isConverting at once and restores
    ''' the buttons.
    ''' </summary>
    Private Sub StopConvert()
        stopped = True
        If Not vc Is Nothing Then vc.StopConvert()
        isConverting = False

        ChangeButtonStatus()
    End Sub

    ''' <summary>
    ''' Adds the file to the library playlist, then refreshes the header figures. On an exception it
    ''' logs and falls off the end, which returns False as the Boolean default; _startConvert
    ''' ignores the result.
    ''' </summary>
    Private Function Transfer2iTunes(ByVal fileName As String) As Boolean
        Try
            iTunes.TransferiTunes.AddFileToLibraryPlaylist(fileName)

            RefreshiTunesInfo()

            Return True
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Re-posts itself to the window's thread when called from the worker, and does nothing until
    ''' iTunesApp has been set.
    ''' </summary>
    Private Sub RefreshiTunesInfo()
        Try
            If InvokeRequired Then
                BeginInvoke(New MethodInvoker(AddressOf RefreshiTunesInfo))
            ElseIf Not iTunes.TransferiTunes.iTunesApp Is Nothing Then
                With iTunes.TransferiTunes.iTunesApp
                    Me.lblVersion.Text = String.Format("{0}:  {1}", Lang.iTunesVersion, .Version)
                    Me.lblTrackCounts.Text = String.Format("{0}:  {1}", Lang.iTunesTracksCount, .LibraryPlaylist.Tracks.Count)
                    Me.lblDuration.Text = String.Format("{0}:  {1}", Lang.iTunesTracksDuration, .LibraryPlaylist.Time)

                    ' Right-aligns the three labels by the widest one: a 700-wide header and a
                    ' widest label of 180 give a Left of 700-180-5 = 515.
                    Dim vmax As Integer = Math.Max(Math.Max(Me.lblVersion.Width, Me.lblTrackCounts.Width), Me.lblDuration.Width)
                    Dim vLeft As Integer = Me.pHeader.Width - vmax - 5

                    Me.lblVersion.Left = vLeft
                    Me.lblDuration.Left = vLeft
                    Me.lblTrackCounts.Left = vLeft
                End With
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

#Region "actions"
    ''' <summary>
    ''' Editing entries are disabled during a run. File Information depends only on there being a
    ''' selection, so it stays usable while converting.
    ''' </summary>
    Private Sub ContextMenuStrip_Convert_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles menuMain.Opening
        Try
            With Me.lvConvert
                If isConverting Then
                    Me.menuAdd.Enabled = False
                    Me.menuRemove.Enabled = False
                    Me.menuClear.Enabled = False
                Else
                    Me.menuAdd.Enabled = True
                    Me.menuRemove.Enabled = .SelectedItems.Count > 0
                    Me.menuClear.Enabled = .Items.Count > 0
                End If

                Me.menuFileInformation.Enabled = .SelectedItems.Count > 0
            End With
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Forwards to the same start/stop toggle as the Start button.
    ''' </summary>
    Private Sub menuStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        btnStart_myClick(sender, e)
    End Sub
    Private Sub ClearToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuClear.Click
        Clear()
    End Sub
#End Region

#Region "buttons"
    Private Sub btnClose_myClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub btnOpenfolder_myClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Open(Config.Convert_OutputFolder)
    End Sub
    Private Sub btnAdd_myClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Add()
    End Sub
    Private Sub AddFilesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuAdd.Click
        Add()
    End Sub
    Private Sub btnRemove_myClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Remove()
    End Sub
    Private Sub RemoveSelectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuRemove.Click
        Remove()
    End Sub
    Private Sub menuOpenfolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuOpenfolder.Click
        Open(Config.Convert_OutputFolder)
    End Sub
    ''' <summary>
    ''' Acts as a toggle: it starts a run when idle, and otherwise asks before stopping.
    ''' </summary>
    Private Sub btnStart_myClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        If Not isConverting Then
            'Trial version
            If Not (Reg.Registered OrElse Reg.DaysLeft > 0) Then
                frmTrialVersionReminder.Owner = Me
                If frmTrialVersionReminder.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
            End If

            StartConvert()
        Else
            ' Stops only after the user answers Yes.
            If Msgbox.Show(Lang.commCancelOperate, MsgBoxStyle.Question, Me, False) = Windows.Forms.DialogResult.Yes Then StopConvert()
        End If
    End Sub
#End Region

    Private Sub menuFileInformation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFileInformation.Click
        With Me.lvConvert
            If .SelectedItems.Count > 0 Then
                ' Only the first selected row is shown, even when several are selected.
                Dim item As myConvertItem = .SelectedItems(0)

                ShowFileInformation(item.FullName)
            End If
        End With
    End Sub
#End Region

End Class
