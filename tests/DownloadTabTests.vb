Imports System.Threading
Imports FreeMusicDownloader
Imports GarvoVia.ZenvitorMP3

''' <summary>
''' The download tab of the main window: downloads from the web stand-in (slow.example serves its
''' songs at 100 KB a second), the views, the history, the unfinished tasks kept across a restart,
''' the download log and the trial's one download at a time.
''' </summary>
Public Class DownloadTabTests

    Friend Shared ReadOnly Property DownloadTab As myTab_Download
        Get
            Return Main.tabControl.tabDownload
        End Get
    End Property

    Private Shared Function Row(ByVal tab As myTab_Download, ByVal linkUrl As String) As myDownloadItem
        Return OnUI(Function() tab.pDownload.Controls.Cast(Of myDownloadItem).FirstOrDefault(Function(i) i.linkUrl = linkUrl))
    End Function

    ''' <summary>Queues a search result as the search tab does; the file is found from the link where fileUrl is "".</summary>
    Private Shared Function Queue(ByVal title As String, ByVal fileUrl As String, Optional ByVal linkUrl As String = "") As myDownloadItem
        Dim info As New Mp3Info With {.Title = title, .fileUrl = fileUrl, .linkUrl = linkUrl}
        Assert.True(OnUI(Function() DownloadTab.AddToDownload(info)))
        ' The row's link is the file's for a result (as mp3skull's) that names only its file.
        Return Row(DownloadTab, If(linkUrl <> "", linkUrl, fileUrl))
    End Function

    ''' <summary>Takes the test's rows out of the list and the history, as the window had them.</summary>
    Friend Shared Sub Clear(ByVal ParamArray items As myDownloadItem())
        OnUI(Sub()
                 For Each item As myDownloadItem In items.Where(Function(i) i IsNot Nothing)
                     item.StopDownload()
                     If item.Parent IsNot Nothing Then item.Parent.Controls.Remove(item)
                     DownloadTask.Remove(item.FullName)
                     item.Dispose()
                 Next
             End Sub)
    End Sub

    Private Shared Function Status(ByVal item As myDownloadItem) As DownloadStatus
        Return OnUI(Function() item.DownloadStatus)
    End Function

    ''' <summary>Clicks a view of the tab's list and tells which of the rows it shows.</summary>
    Private Shared Function Shown(ByVal view As XPExplorerBar.TaskItem, ByVal ParamArray items As myDownloadItem()) As Boolean()
        Return OnUI(Function()
                        view.PerformClick()
                        Return items.Select(Function(i) i.Visible).ToArray()
                    End Function)
    End Function

    <Fact>
    Public Sub TwoFilesDownloadIntoCompletedAndTheHistory()
        Dim before As Tab = OnUI(Function() Main.tabControl.currentTab)
        Dim skull As myDownloadItem = Nothing, goear As myDownloadItem = Nothing
        Try
            skull = Queue("The Quiet Hills - Morning Light", "http://mp3skull.com/songs/1.mp3")
            ' A goear result names its listen page; the tracker gives the file.
            goear = Queue("Los Caminos - Luna Nueva", "", "http://www.goear.com/listen.php?v=0000008")
            WaitOnUI(Function() skull.DownloadStatus = DownloadStatus.Complete AndAlso goear.DownloadStatus = DownloadStatus.Complete, "both downloads")
            Assert.Equal(WebStandIn.Catalogue.Find(1).Mp3, File.ReadAllBytes(skull.FullName))
            Assert.Equal(WebStandIn.Catalogue.Find(8).Mp3, File.ReadAllBytes(goear.FullName))
            Assert.Equal(Path.Combine(Config.Download_OutputFolder, "Los Caminos - Luna Nueva.mp3"), goear.FullName)
            Assert.False(File.Exists(goear.FullName & ".tmp"))
            Assert.Equal(New FileInfo(skull.FullName).Length, skull.TotalSize)

            OnUI(Sub() Main.tabControl.ChangeTab(Tab.Download, True))
            Dim views As myTreeview_Download = DownloadTab.treeviewDownload
            Assert.Equal({True, True}, Shown(views.TaskItem_Completed, skull, goear))
            Assert.Equal({False, False}, Shown(views.TaskItem_Downloading, skull, goear))
            Assert.Equal({True, True}, Shown(views.TaskItem_AllTask, skull, goear))
            Shown(views.TaskItem_Downloading)

            ' The history keeps both (with their length) and the window writes it at its end.
            Dim history As DownloadTask.DownloadInfo() = DownloadTask.GetInfo().Where(Function(d) d IsNot Nothing).ToArray()
            Assert.Equal({skull.FullName, goear.FullName}, history.Skip(history.Length - 2).Select(Function(d) d.path).ToArray())
            Assert.Equal("00:05", history.Single(Function(d) d.path = skull.FullName).duration)
            DownloadTask.SaveCompleteDownloadTask()
            Dim saved As String() = System.Xml.Linq.XDocument.Load(Config.file_xml_downloadList).Root.Elements("item").Select(Function(e) e.Attribute("path").Value).ToArray()
            Assert.Equal({goear.FullName, skull.FullName}, saved.Take(2).ToArray())
            ' Read back at the next start in the same order, and shown as finished rows.
            DownloadTask.Clear()
            DownloadTask.LoadCompleteDownloadTask()
            Assert.Equal(history.Select(Function(d) d.path), DownloadTask.GetInfo().Select(Function(d) d.path))
            Dim rebuilt As myTab_Download = OnUI(Function()
                                                     Dim t As New myTab_Download
                                                     t.Init()
                                                     Return t
                                                 End Function)
            ' The newest on top.
            Dim rows As String() = OnUI(Function() rebuilt.pDownload.Controls.Cast(Of myDownloadItem).Where(Function(r) r.DownloadStatus = DownloadStatus.Complete).Select(Function(r) r.FullName).ToArray())
            Assert.Equal({goear.FullName, skull.FullName}, rows.Take(2).ToArray())
            OnUI(AddressOf rebuilt.Dispose)
        Finally
            OnUI(Sub() Main.tabControl.ChangeTab(before, True))
            Clear(skull, goear)
        End Try
    End Sub

    <Fact>
    Public Sub StoppedDownloadGoesOnFromWhereItStopped()
        Dim item As myDownloadItem = Nothing
        Try
            item = Queue("Neon Avenue - Midnight Drive (stopped)", "http://slow.example/songs/4.mp3")
            WaitOnUI(Function() item.DownloadSize > 0, "the first bytes")
            OnUI(AddressOf item.StopDownload)
            Assert.Equal(DownloadStatus.Paused, Status(item))
            Dim song As Byte() = WebStandIn.Catalogue.Find(4).Mp3
            Dim stoppedAt As Long = item.DownloadSize
            Assert.InRange(stoppedAt, 1, song.Length - 1)
            Assert.Equal(song.Length, item.TotalSize)
            Assert.True(item.Range)
            ' What was fetched is blanked: a download that went on keeps it, one that began again doesn't.
            File.WriteAllBytes(item.FullName & ".tmp", New Byte(CInt(stoppedAt) - 1) {})
            OnUI(Sub()
                     item.Queued = True
                     DownloadTab.StartNext()
                 End Sub)
            WaitOnUI(Function() item.DownloadStatus = DownloadStatus.Complete, "the download to go on")
            Dim result As Byte() = File.ReadAllBytes(item.FullName)
            Assert.Equal(song.Length, result.Length)
            Assert.All(result.Take(CInt(stoppedAt)), Sub(b) Assert.Equal(0, b))
            Assert.Equal(song.Skip(CInt(stoppedAt)), result.Skip(CInt(stoppedAt)))
            Assert.Contains("Going on from " & stoppedAt, item.Log)
        Finally
            Clear(item)
        End Try
    End Sub

    <Fact>
    Public Sub UnfinishedDownloadsComeBackAfterARestart()
        Dim item As myDownloadItem = Nothing, back As myDownloadItem = Nothing
        Dim rebuilt As myTab_Download = Nothing
        Try
            item = Queue("Neon Avenue - Midnight Drive (kept)", "http://slow.example/songs/4.mp3")
            WaitOnUI(Function() item.DownloadSize > 0, "the first bytes")
            ' The window keeps the list at its end; that stops what runs.
            OnUI(AddressOf DownloadTab.Save)
            Assert.Equal(DownloadStatus.Paused, Status(item))
            rebuilt = OnUI(Function()
                               Dim t As New myTab_Download
                               t.Init()
                               Return t
                           End Function)
            back = Row(rebuilt, item.linkUrl)
            Assert.Equal(item.Title, back.Title)
            Assert.Equal(item.FullName, back.FullName)
            Assert.Equal(item.TotalSize, back.TotalSize)
            Assert.Equal(New FileInfo(item.FullName & ".tmp").Length, back.DownloadSize)
            Assert.True(back.Range)
            Assert.Equal(DownloadStatus.Waitting, back.DownloadStatus)
            Assert.False(back.Queued)
            OnUI(Sub()
                     back.Queued = True
                     rebuilt.StartNext()
                 End Sub)
            WaitOnUI(Function() back.DownloadStatus = DownloadStatus.Complete, "the kept download")
            Assert.Equal(WebStandIn.Catalogue.Find(4).Mp3, File.ReadAllBytes(back.FullName))
            Assert.Contains("Going on from ", back.Log)
        Finally
            Clear(item, back)
            If rebuilt IsNot Nothing Then OnUI(AddressOf rebuilt.Dispose)
        End Try
    End Sub

    <Fact>
    Public Sub MissingFileEndsInTheErrorStateAndTheLogTellsWhy()
        Dim item As myDownloadItem = Nothing
        Try
            item = Queue("Nobody - No Such Song", "http://mp3skull.com/songs/999.mp3")
            WaitOnUI(Function() item.DownloadStatus = DownloadStatus.Error, "the error state")
            Assert.False(File.Exists(item.FullName))
            Assert.False(OnUI(Function() DownloadTab.pDownload.Controls.Cast(Of myDownloadItem).Any(Function(i) i.DownloadStatus = DownloadStatus.Downloading)))
            Dim logWindow As frmDownloadLog = ClickAndWaitFor(Of frmDownloadLog)(Main.menuDownloadLogs)
            Dim text As String = OnUI(Function() logWindow.rtbInformation.Text)
            OnUI(AddressOf logWindow.Close)
            Assert.Contains("Nobody - No Such Song - http://mp3skull.com/songs/999.mp3", text)
            Assert.Contains("404", text)
        Finally
            Clear(item)
        End Try
    End Sub

    <Fact>
    Public Sub InTheTrialTheSecondDownloadWaitsForTheFirst()
        Dim first As myDownloadItem = Nothing, second As myDownloadItem = Nothing
        Try
            Assert.False(Reg.Registered)
            first = Queue("Neon Avenue - Midnight Drive (trial)", "http://slow.example/songs/4.mp3")
            second = Queue("Anna Vale - Winter Song (trial)", "http://slow.example/songs/6.mp3")
            Do
                Dim both As DownloadStatus() = OnUI(Function() {first.DownloadStatus, second.DownloadStatus})
                If both(0) = DownloadStatus.Complete Then Exit Do
                Assert.Equal({DownloadStatus.Downloading, DownloadStatus.Waitting}, both)
                Thread.Sleep(100)
            Loop
            WaitOnUI(Function() second.DownloadStatus = DownloadStatus.Complete, "the second download")
            Assert.Equal(WebStandIn.Catalogue.Find(6).Mp3, File.ReadAllBytes(second.FullName))
        Finally
            Clear(first, second)
        End Try
    End Sub
End Class
