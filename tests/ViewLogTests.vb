Imports FreeMusicDownloader

''' <summary>
''' The log window (frmViewLog) opened from the Tools menu.
''' </summary>
Public Class ViewLogTests

    <Fact>
    Public Sub TheLogShowsWhatWasLoggedSavesItToAFileAndClears()
        FreeMusicDownloaderApp.Ensure()
        Dim line As String = "log line " & Guid.NewGuid().ToString("N")
        Tools.Log(line)
        Main.BeginInvoke(New MethodInvoker(AddressOf Main.menuViewLogs.PerformClick))
        Dim view As frmViewLog = OpenForm(Of frmViewLog)()
        Try
            Dim shown As String = OnUI(Function() view.rtbContent.Text)
            Assert.Contains(line, shown)
            ' Save as: Mono's save dialog, its file name typed and Save clicked.
            Main.BeginInvoke(New MethodInvoker(AddressOf view.btnSaveAs.PerformClick))
            Dim saveAs As Form = OpenForm(Of Form)(Function(f) f.GetType().Name = "DialogForm")
            Dim saved As String = Path.Combine(DataFolder, "saved-log.txt")
            OnUI(Sub()
                     saveAs.Controls.OfType(Of ComboBox).Single(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = saved
                     saveAs.Controls.OfType(Of Button).Single(Function(b) b.Text = "Save").PerformClick()
                 End Sub)
            WaitUntil(Function() File.Exists(saved))
            Assert.Equal(shown, File.ReadAllText(saved))
            OnUI(AddressOf view.btnClear.PerformClick)
            Assert.Equal("", File.ReadAllText(Config.file_log))
            Assert.Equal("", OnUI(Function() view.rtbContent.Text))
            Assert.False(OnUI(Function() view.btnSaveAs.Enabled))
        Finally
            OnUI(AddressOf view.Close)
        End Try
    End Sub
End Class
