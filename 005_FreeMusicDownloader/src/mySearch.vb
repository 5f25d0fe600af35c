''' <summary>
''' A search bar that sends a trimmed keyword to the main window's search tab and wraps an embedded
''' player. Init prepares the player. ChangeLanguageText fills the button caption, the keyword
''' placeholder and the player captions from Lang. Pressing Enter in the box and clicking the button
''' both run the same search routine. PlayMedia and StopMedia pass straight through to the player.
''' </summary>
Public Class mySearch
    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub
    Public Sub Init()
        ctlPlayer.Init()
    End Sub
    Public Sub ChangeLanguageText()
        btnSearch.Title = Lang.btnSearchMusic
        txtKey.Text = Lang.commInputKeywords

        With ctlPlayer
            .Advertisement = Lang.commEnjoyMusic
            .NowPlaying = Lang.commNowPlaying
        End With
    End Sub

    ''' <summary>
    ''' Switches to the search tab, then stores the trimmed key, then calls Search, so Search sees
    ''' the new key.
    ''' </summary>
    Private Sub search()
        With frmMain.tabControl
            .ChangeTab(Tab.Search, True)
            .tabSearch.SearchKey = txtKey.Text.Trim
            .tabSearch.Search()
        End With
    End Sub
    Private Sub txtKey_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtKey.MouseDown
        ' The box is cleared only while it still holds the localized prompt, so typed text
        ' survives later clicks.
        If txtKey.Text = Lang.commInputKeywords Then txtKey.Text = ""
        txtKey.ForeColor = Color.FromArgb(37, 128, 190)
    End Sub
    Private Sub txtKey_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtKey.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            search()
        End If
    End Sub
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        search()
    End Sub

    Public Sub PlayMedia(ByVal MediaFrom As PlayAudioFrom, ByVal MediaUrl As String, Optional ByVal MediaTitle As String = "")
        ' Failures while setting up or starting playback are logged and not passed to the caller.
        Try
            With ctlPlayer
                .mediaURL = MediaUrl
                .mediaTitle = MediaTitle
                .mediaFrom = MediaFrom
                .Play()
            End With
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
    End Sub
    Public Sub StopMedia()
        ctlPlayer.Stop()
    End Sub
End Class
