Imports System.Threading

''' <summary>
''' The audio converter: a list of audio and video files, turned one after the other into audio
''' files of the chosen format and bitrate in the conversion folder.
''' </summary>
Public Class frmConverter

    Private worker As Thread = Nothing
    Private converter As VideoToMP3.Converter = Nothing
    Private stopped As Boolean = False
    Private convertItems As myConvertItem() = Nothing

    ''' <summary>
    ''' Opens the converter with files in its list (Nothing for none).
    ''' </summary>
    Public Sub New(ByVal files As ArrayList)
        InitializeComponent()
        Icon = My.Resources.logo
        Dim images As New ImageList
        images.ColorDepth = ColorDepth.Depth32Bit
        images.Images.Add("convert_converting.png", My.Resources.convertting)
        images.Images.Add("convert_complete.png", My.Resources.download_complete)
        images.Images.Add("convert_error.png", My.Resources.error_small)
        images.Images.Add("convert_wait.png", My.Resources.download_waiting)
        lvConvert.SmallImageList = images
        cbFormat.Items.AddRange(Config.All_ConvertOutputFormat)
        For Each br As Integer In Config.All_MP3_Supported_Bitrate
            cbBitrate.Items.Add(String.Format("{0} Kbps", br))
        Next
        cbBitrate.SelectedIndex = Array.IndexOf(Config.All_MP3_Supported_Bitrate, 256)
        cbFormat.SelectedIndex = 0
        txtOutput.Text = Config.Convert_OutputFolder
        ChangeLanguageText()
        If files IsNot Nothing Then AddFiles(CType(files.ToArray(GetType(String)), String()))
    End Sub

    Public Sub ChangeLanguageText()
        Text = App.AppName & " - " & Lang.Converter_Title
        lvConvert.Columns(1).Text = Lang.commFileName
        lvConvert.Columns(2).Text = Lang.commSize
        lvConvert.Columns(3).Text = Lang.commDuration
        lvConvert.Columns(4).Text = Lang.commProcess
        btnAdd.Text = Lang.TabPlaylist_AddFiles
        btnRemove.Text = Lang.btnRemove
        btnClear.Text = Lang.btnClear
        lblFormat.Text = Lang.commFormat & ":"
        lblOutput.Text = Lang.commOutput & ":"
        btnOpenFolder.Text = Lang.btnOpenFolder
        btnStart.Text = If(Converting(), Lang.btnStop, Lang.btnConvert)
        btnClose.Text = Lang.btnClose
        Lang.Layout.Align2Previous(btnAdd, btnRemove, btnClear, Nothing, Nothing, Nothing, Nothing)
        Lang.Layout.Align2Label4Textbox(lblFormat, cbFormat, cbBitrate, Nothing, Nothing, Nothing, Nothing)
        Lang.Layout.Align2Label4Textbox(lblOutput, txtOutput, btnBrowse, btnOpenFolder, Nothing, Nothing, Nothing)
        Lang.Layout.Align2RightWindow(Me, btnStart, Nothing, Nothing, Nothing, Nothing)
        Lang.Layout.Align2RightWindow(Me, btnClose, Nothing, Nothing, Nothing, Nothing)
    End Sub

    Private Sub frmConverter_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        TopMost = Config.AppOnTop
        btnStart.Left = ClientSize.Width - btnStart.Width - 8
        btnClose.Left = ClientSize.Width - btnClose.Width - 8
    End Sub

#Region "List"
    ''' <summary>
    ''' Adds the files named as media (Config.AllMediaFilter); others are named in a message. One
    ''' that holds no media ends in the error state when it is converted.
    ''' </summary>
    Public Sub AddFiles(ByVal files As IEnumerable(Of String))
        Dim media As String() = Config.AllMediaFilter.Split("|"c)(1).Split(";"c)
        For Each f As String In files
            If Not IO.File.Exists(f) Then Continue For
            If Array.IndexOf(media, "*" & IO.Path.GetExtension(f).ToLower()) >= 0 Then
                lvConvert.Items.Add(New myConvertItem(f))
            Else
                Msgbox.Show(Lang.commFileIncorrect.Replace("[#FileName#]", f), MsgBoxStyle.Critical, Me, False)
            End If
        Next
        btnStart.Enabled = lvConvert.Items.Count > 0
    End Sub

    Private Sub btnAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.Click
        Using dialog As New OpenFileDialog
            dialog.Multiselect = True
            dialog.Filter = Config.AllMediaFilter
            If dialog.ShowDialog(Me) = DialogResult.OK Then AddFiles(dialog.FileNames)
        End Using
    End Sub

    Private Sub lvConvert_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvConvert.SelectedIndexChanged
        btnRemove.Enabled = Not Converting() AndAlso lvConvert.SelectedItems.Count > 0
    End Sub

    Private Sub btnRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.Click
        Dim items(lvConvert.SelectedItems.Count - 1) As ListViewItem
        lvConvert.SelectedItems.CopyTo(items, 0)
        For Each item As ListViewItem In items
            lvConvert.Items.Remove(item)
        Next
        btnStart.Enabled = lvConvert.Items.Count > 0
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        If Converting() Then Return
        lvConvert.Items.Clear()
        btnStart.Enabled = False
    End Sub
#End Region

#Region "Output"
    Private Sub cbFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbFormat.SelectedIndexChanged
        Dim format As VideoToMP3.ConvertToAudioFormat = CType(cbFormat.SelectedIndex, VideoToMP3.ConvertToAudioFormat)
        cbBitrate.Visible = format <> VideoToMP3.ConvertToAudioFormat.WAV AndAlso format <> VideoToMP3.ConvertToAudioFormat.OGG
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
        Using dialog As New FolderBrowserDialog
            dialog.Description = Lang.commSelectFolder
            dialog.SelectedPath = txtOutput.Text
            If dialog.ShowDialog(Me) = DialogResult.OK Then txtOutput.Text = dialog.SelectedPath
        End Using
    End Sub

    Private Sub btnOpenFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpenFolder.Click
        IO.Directory.CreateDirectory(txtOutput.Text)
        Tools.Open(txtOutput.Text)
    End Sub
#End Region

#Region "Converting"
    Private Function Converting() As Boolean
        Return worker IsNot Nothing AndAlso worker.IsAlive
    End Function

    Private Sub btnStart_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStart.Click
        If Converting() Then
            StopConvert()
            Return
        End If
        Config.Convert_OutputFolder = txtOutput.Text.Trim()
        Dim format As VideoToMP3.ConvertToAudioFormat = CType(cbFormat.SelectedIndex, VideoToMP3.ConvertToAudioFormat)
        Dim bitrate As Integer = Config.All_MP3_Supported_Bitrate(Math.Max(0, cbBitrate.SelectedIndex))
        Dim items(lvConvert.Items.Count - 1) As myConvertItem
        lvConvert.Items.CopyTo(items, 0)
        For Each item As myConvertItem In items
            With item.VideoToMP3Info
                .OutputFormat = format
                .OutputBitrate = bitrate
                .OutputAudioFullName = IO.Path.Combine(Config.Convert_OutputFolder, IO.Path.GetFileNameWithoutExtension(item.FullName) & "." & format.ToString().ToLower())
                .CurrentSeconds = 0
            End With
            item.ConvertStatus = VideoToMP3.ConvertStatus.Waitting
        Next
        stopped = False
        convertItems = items
        worker = New Thread(AddressOf ConvertAll)
        worker.IsBackground = True
        worker.Start()
        ChangeLanguageText()
    End Sub

    Private Sub ConvertAll()
        For Each item As myConvertItem In convertItems
            If stopped Then Exit For
            converter = New VideoToMP3.Converter(item)
            converter.StartConvert()
        Next
        converter = Nothing
        If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf ConvertEnded))
    End Sub

    ''' <summary>
    ''' The worker's last step, on the window's thread, where the worker may still be alive: no
    ''' conversion runs any more.
    ''' </summary>
    Private Sub ConvertEnded()
        worker = Nothing
        ChangeLanguageText()
    End Sub

    Private Sub StopConvert()
        stopped = True
        Dim c As VideoToMP3.Converter = converter
        If c IsNot Nothing Then c.StopConvert()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub frmConverter_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If Converting() Then
            If Msgbox.Show(Lang.commCancelOperate, MsgBoxStyle.Question, Me, False) <> DialogResult.Yes Then
                e.Cancel = True
                Return
            End If
            StopConvert()
        End If
    End Sub
#End Region

End Class
