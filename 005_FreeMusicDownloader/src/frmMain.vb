Imports System.Threading

''' <summary>
''' The main window: the search bar with the player, the four tabs and the menus. Loading it sets
''' up what the program holds for the session; closing it saves that.
''' </summary>
Public Class frmMain

    Public Property RecordRadioTips As frmRecordRadioTips = Nothing
    Private radioStartedRecording As Boolean = False
    Private radioStatus As String = ""

    Private ReadOnly Property ctlPlayer As MyPlayer
        Get
            Return mySearch1.ctlPlayer
        End Get
    End Property

#Region "Start and end"
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Icon = My.Resources.logo
        Config.Load()
        TopMost = Config.AppOnTop
        Lang.InitLanguage()
        If Lang.Languages IsNot Nothing Then
            For Each current As LanguageInfo In Lang.Languages
                If current.FileSafeName = Config.AppLanguage Then
                    Lang.SetLanguage(current)
                    Exit For
                End If
            Next
        End If
        AddHandler Lang.onLangugeChagned, AddressOf ChangeLanguageText
        AddHandler Reg.eventRegisterStatusChanged, AddressOf ShowTitle
        Reg.Verify()

        Func.RP = New LorviVio.ZenvitorReport(App.ReportAppName, App.AppVersion)
        Func.AV = New GarvoVia.GarvoVia
        Func.ACA = New EvneTia.EvneTia.CoreAudio(New AudioSoundRecorder.AudioSoundRecorder(), IO.Path.Combine(Config.UserAppDataPath, "recorder.log"))

        MusicPlaylist.Init()
        ScheduleTasks.LoadTask()
        DownloadTask.LoadCompleteDownloadTask()
        Radio.customRadio.Init()
        Radio.Favorites.Init()

        ' The designers leave the player and the lists it plays unlinked.
        With tabControl
            .tabSearch.Player = ctlPlayer
            .tabPlaylist.Player = ctlPlayer
            ctlPlayer.ListviewPlaylist = .tabPlaylist.lvMusics
            ctlPlayer.PanelRecordItem = .tabRecord.pRecord
            mySearch1.Init()
            .tabDownload.Init()
            .tabPlaylist.Init()
            .tabRecord.Init()
        End With
        AddHandler ctlPlayer.eventStartPlayingRadio, AddressOf Player_StartPlayingRadio
        AddHandler ctlPlayer.eventStopPlayingRadio, AddressOf Player_StopPlayingRadio
        AddHandler ctlPlayer.eventPlayRadioStatusChanged, AddressOf Player_RadioStatusChanged

        ShowLanguages()
        ChangeLanguageText()

        Dim topTen As New Thread(AddressOf LoadTopTen)
        topTen.IsBackground = True
        topTen.Start()
    End Sub

    ''' <summary>
    ''' Fetches the top-10 lists, then shows them in the search tab.
    ''' </summary>
    Private Sub LoadTopTen()
        TopMusicAlbums.LoadTopSongsAlbums()
        If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf tabControl.tabSearch.treeviewSearch.Init))
    End Sub

    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler Lang.onLangugeChagned, AddressOf ChangeLanguageText
        RemoveHandler Reg.eventRegisterStatusChanged, AddressOf ShowTitle
        Try
            ctlPlayer.Stop()
            tabControl.tabRecord.StopRecording()
            tabControl.tabDownload.Save()
            MusicPlaylist.Save()
            DownloadTask.SaveCompleteDownloadTask()
            Radio.Favorites.Save()
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
        ' The usage report goes while the program ends, given a few seconds at most.
        Dim report As New Thread(AddressOf SendReport)
        report.IsBackground = True
        report.Start()
        report.Join(5000)
    End Sub

    Private Sub SendReport()
        Func.RP.StartReport(Reg.UserEmail)
    End Sub

    ''' <summary>
    ''' Brings the window to the front, out of the taskbar if it was minimized.
    ''' </summary>
    Public Sub ActiveMe()
        If WindowState = FormWindowState.Minimized Then WindowState = FormWindowState.Normal
        Show()
        Activate()
        BringToFront()
    End Sub

    Public Sub PlayMedia(ByVal from As PlayAudioFrom, ByVal url As String, Optional ByVal title As String = "")
        mySearch1.PlayMedia(from, url, title)
    End Sub
#End Region

#Region "Language"
    Private Sub ShowTitle()
        Dim title As String = App.AppName & " " & App.AppVersion
        If Not Reg.Registered Then title &= " - " & Lang.registerUnRegister
        If radioStatus <> "" Then title &= " - " & radioStatus
        Text = title
    End Sub

    Public Sub ChangeLanguageText()
        ShowTitle()
        menuFile.Text = Lang.menuFile
        menuExit.Text = Lang.btnExit
        menuTools.Text = Lang.menuTools
        menuAudioConverter.Text = Lang.menuAudioConverter
        menuID3.Text = Lang.menuID3
        menuIdentifyID3.Text = Lang.ID3_TagsIdentify
        menuiTunes.Text = Lang.iTunesTitle
        menuScheduleTask.Text = Lang.menuCreateScheduleTask
        menuDownloadLogs.Text = Lang.menuDownloadLogs
        menuViewLogs.Text = Lang.btnViewLogs
        menuLanguage.Text = Lang.menuLanguage
        menuHelp.Text = Lang.menuHelp
        menuOnlineSupport.Text = Lang.menuOnlineSupport
        menuRegister.Text = Lang.menuRegister
        For Each item As ToolStripMenuItem In menuLanguage.DropDownItems
            item.Checked = CType(item.Tag, LanguageInfo).FileSafeName = Config.AppLanguage
        Next
        mySearch1.ChangeLanguageText()
        With tabControl
            .ChangeTitle(Lang.tab_Record, Lang.tab_Search, Lang.tab_Download, Lang.tab_Playlist)
            .tabSearch.ChangeLanguageText()
            .tabDownload.ChangeLanguageText()
            .tabPlaylist.ChangeLanguageText()
            .tabRecord.ChangeLanguageText()
            MinimumSize = New Size(.MinWidth + Width - ClientSize.Width, 400)
        End With
    End Sub

    ''' <summary>
    ''' One menu entry for each language file found.
    ''' </summary>
    Private Sub ShowLanguages()
        menuLanguage.DropDownItems.Clear()
        If Lang.Languages Is Nothing Then Return
        For Each info As LanguageInfo In Lang.Languages
            Dim item As New ToolStripMenuItem(info.DisplayName, info.Image)
            item.Tag = info
            AddHandler item.Click, AddressOf menuLanguageItem_Click
            menuLanguage.DropDownItems.Add(item)
        Next
    End Sub

    Private Sub menuLanguageItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Lang.SetLanguage(CType(CType(sender, ToolStripMenuItem).Tag, LanguageInfo))
    End Sub
#End Region

#Region "Radio"
    ''' <summary>
    ''' A radio that starts playing is recorded, and a tip tells so (unless asked not to).
    ''' </summary>
    Private Sub Player_StartPlayingRadio()
        If ctlPlayer.mediaFrom <> PlayAudioFrom.Radio Then Return
        If tabControl.tabRecord.RecStatus = RecordingStatus.Stopped Then radioStartedRecording = tabControl.tabRecord.StartRecording()
        If radioStartedRecording AndAlso Config.Radio_ShowRecordTip AndAlso RecordRadioTips Is Nothing Then
            RecordRadioTips = New frmRecordRadioTips
            RecordRadioTips.StartPosition = FormStartPosition.Manual
            ' Above the tab strip, its pointer at the record tab.
            RecordRadioTips.Location = tabControl.PointToScreen(New Point(0, -RecordRadioTips.Height))
            RecordRadioTips.Show(Me)
        End If
    End Sub

    Private Sub Player_StopPlayingRadio()
        If radioStartedRecording Then tabControl.tabRecord.StopRecording()
        radioStartedRecording = False
        radioStatus = ""
        ShowTitle()
    End Sub

    Private Sub Player_RadioStatusChanged(ByVal status As String)
        radioStatus = status
        ShowTitle()
    End Sub
#End Region

#Region "Menus"
    Private Sub ShowModal(ByVal dialog As Form)
        Using dialog
            dialog.ShowDialog(Me)
        End Using
    End Sub

    Private Sub menuExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuExit.Click
        If Msgbox.Show(Lang.commExitConfirm, MsgBoxStyle.Question, Me, False) = DialogResult.Yes Then Close()
    End Sub

    Private Sub menuAudioConverter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuAudioConverter.Click
        ShowModal(New frmConverter(Nothing))
    End Sub

    Private Sub menuID3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuID3.Click
        ShowModal(New frmID3Tags)
    End Sub

    Private Sub menuIdentifyID3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuIdentifyID3.Click
        Call New frmBatchIdentifyID3().Show(Me)
    End Sub

    Private Sub menuiTunes_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuiTunes.Click
        Call New frmiTunes().Show(Me)
    End Sub

    Private Sub menuScheduleTask_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuScheduleTask.Click
        ShowModal(New frmScheduleTask)
    End Sub

    Private Sub menuDownloadLogs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuDownloadLogs.Click
        ShowModal(New frmDownloadLog(tabControl.tabDownload.GetLogs()))
    End Sub

    Private Sub menuViewLogs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuViewLogs.Click
        ShowModal(New frmViewLog)
    End Sub

    Private Sub menuOnlineSupport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuOnlineSupport.Click
        Tools.Open(App.URL_OnlineHelp)
    End Sub

    Private Sub menuRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuRegister.Click
        ShowModal(New frmReg)
    End Sub
#End Region

End Class
