''' <summary>
''' A side panel control that selects which download list is shown (downloading, completed or all)
''' and offers a video-to-MP3 command. Clicking one of the three list items goes through the
''' CurrentTab property. Its setter redraws the highlight, and the click handler then raises the
''' matching event, but only when the tab actually changes. Init must be called after construction.
''' The field's default value alone does not run the setter, so nothing is highlighted until Init
''' runs. ChangeLanguageText refreshes all captions from Lang.
''' </summary>
Public Class myTreeview_Download
    Public Event eventDownloadingTabClick As EventHandler
    Public Event eventCompletedTabClick As EventHandler
    Public Event eventAllTabClick As EventHandler
    Public Event eventVideoToMP3 As EventHandler
    ''' <summary>
    ''' The initializer sets only this field and draws no highlight; Init assigns through the
    ''' property to apply it.
    ''' </summary>
    Private _currentTab As DownloadTab = DownloadTab.Downloading

#Region " Property "
    Public Property CurrentTab() As DownloadTab
        Get
            Return _currentTab
        End Get
        Set(ByVal value As DownloadTab)
            _currentTab = value

            ' Each case gives exactly one of the three items the shared selection image and color,
            ' and clears the other two to no image on white. A value outside these three cases
            ' changes the field but leaves the visuals as they were.
            Select Case _currentTab
                Case DownloadTab.All
                    TaskItem_AllTask.Image = image_SelectedTaskItem
                    TaskItem_AllTask.BackColor = color_SelectedTaskItem_BackgroundColor
                    TaskItem_Completed.Image = Nothing
                    TaskItem_Completed.BackColor = Color.White
                    TaskItem_Downloading.Image = Nothing
                    TaskItem_Downloading.BackColor = Color.White
                    Exit Select
                Case DownloadTab.Completed
                    TaskItem_AllTask.Image = Nothing
                    TaskItem_AllTask.BackColor = Color.White

                    TaskItem_Completed.Image = image_SelectedTaskItem
                    TaskItem_Completed.BackColor = color_SelectedTaskItem_BackgroundColor
                    TaskItem_Downloading.Image = Nothing
                    TaskItem_Downloading.BackColor = Color.White
                    Exit Select
                Case DownloadTab.Downloading
                    TaskItem_AllTask.Image = Nothing
                    TaskItem_AllTask.BackColor = Color.White
                    TaskItem_Completed.Image = Nothing
                    TaskItem_Completed.BackColor = Color.White

                    TaskItem_Downloading.Image = image_SelectedTaskItem
                    TaskItem_Downloading.BackColor = color_SelectedTaskItem_BackgroundColor
                    Exit Select
            End Select


        End Set
    End Property
#End Region

    ''' <summary>
    ''' Rereads every caption, the group title included, from Lang, so call it again whenever the
    ''' language changes.
    ''' </summary>
    Public Sub ChangeLanguageText()
        Me.Expando_Download_Task.Text = Lang.TabDownload_DownloadTask
        Me.TaskItem_Downloading.Text = Lang.TabDownload_Downloading
        Me.TaskItem_Completed.Text = Lang.TabDownload_Completed
        Me.TaskItem_AllTask.Text = Lang.commAllTasks
        Me.TaskItem_Video2MP3.Text = Lang.video2mp3Title
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub Init()
        ' Assigns through the property rather than the field, so the Downloading item is actually
        ' highlighted.
        CurrentTab = DownloadTab.Downloading
    End Sub

    Private Sub TaskItem_Download_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaskItem_Downloading.Click
        ' Re-clicking the tab already shown neither redraws nor raises the event, so listeners
        ' hear only real tab changes.
        If Not (CurrentTab = DownloadTab.Downloading) Then
            CurrentTab = DownloadTab.Downloading
            RaiseEvent eventDownloadingTabClick(sender, e)
        End If
    End Sub

    Private Sub TaskItem_Downloaded_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaskItem_Completed.Click
        If Not (CurrentTab = DownloadTab.Completed) Then
            CurrentTab = DownloadTab.Completed
            RaiseEvent eventCompletedTabClick(sender, e)
        End If
    End Sub

    Private Sub TaskItem_AllTask_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaskItem_AllTask.Click
        If Not (CurrentTab = DownloadTab.All) Then
            CurrentTab = DownloadTab.All
            RaiseEvent eventAllTabClick(sender, e)
        End If
    End Sub

    Private Sub TaskItem_Video2MP3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaskItem_Video2MP3.Click
        ' The Video2MP3 item has no guard and no selected state. It raises its event on every
        ' click and leaves CurrentTab and the highlight unchanged.
        RaiseEvent eventVideoToMP3(sender, e)
    End Sub

End Class
