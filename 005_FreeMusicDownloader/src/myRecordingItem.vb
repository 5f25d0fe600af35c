''' <summary>
''' One recording in the record tab: its file name, length and state, with links to play it and
''' open its folder. A click selects it (the player plays the selected recordings first).
''' </summary>
Public Class myRecordingItem

    Private _status As RecordingStatus = RecordingStatus.Recording
    Private _selected As Boolean = False

    Public Sub New(ByVal fileName As String)
        InitializeComponent()
        FullName = fileName
        Dock = DockStyle.Top
        lblName.Text = IO.Path.GetFileName(fileName)
        For Each c As Control In Controls
            AddHandler c.Click, AddressOf Item_Click
        Next
        ChangeLanguageText()
    End Sub

    Public ReadOnly Property FullName As String

    Public Property Duration As TimeSpan = TimeSpan.Zero

    Public Property RecStatus As RecordingStatus
        Get
            Return _status
        End Get
        Set(ByVal value As RecordingStatus)
            _status = value
            ChangeLanguageText()
        End Set
    End Property

    Public Property Selected As Boolean
        Get
            Return _selected
        End Get
        Set(ByVal value As Boolean)
            _selected = value
            BackColor = If(value, Func.color_SelectedTaskItem_BackgroundColor, Color.White)
        End Set
    End Property

    Public Property SelectedByMouseDrag As Boolean
        Get
            Return Selected
        End Get
        Set(ByVal value As Boolean)
            Selected = value
        End Set
    End Property

    ''' <summary>
    ''' Shows the length and state in the current language.
    ''' </summary>
    Public Sub ChangeLanguageText()
        Dim state As String
        Select Case _status
            Case RecordingStatus.Recording
                state = Lang.TabRecord_StatusRecording
            Case RecordingStatus.Paused
                state = Lang.TabRecord_StatusPaused
            Case RecordingStatus.Completed
                state = Lang.commCompleted
            Case Else
                state = Lang.TabRecord_StatusIdle
        End Select
        lblInfo.Text = Tools.GetDuration(CLng(Duration.TotalSeconds)) & "   " & state
        llPlay.Text = Lang.btnPlay
        llOpen.Text = Lang.btnOpenFolder
        llPlay.Enabled = _status = RecordingStatus.Completed
        OnResize(EventArgs.Empty)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        llOpen.Location = New Point(Width - llOpen.Width - 8, 12)
        llPlay.Location = New Point(llOpen.Left - llPlay.Width - 8, 12)
        lblName.Width = Math.Max(20, llPlay.Left - 12)
        lblInfo.Width = lblName.Width
    End Sub

    Private Sub Item_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        If sender Is llPlay OrElse sender Is llOpen Then Return
        For Each item As myRecordingItem In Parent.Controls
            item.Selected = item Is Me
        Next
    End Sub

    Private Sub llPlay_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llPlay.LinkClicked
        frmMain.PlayMedia(PlayAudioFrom.Local, FullName, IO.Path.GetFileNameWithoutExtension(FullName))
    End Sub

    Private Sub llOpen_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llOpen.LinkClicked
        Tools.BrowseAndSeletedFile(FullName)
    End Sub
End Class
