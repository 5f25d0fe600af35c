''' <summary>
''' Dialog that collects a video URL, an output audio format, a bitrate and a delete-video choice,
''' and returns them in VideoToMP3Info when the user confirms. Load fills the format and bitrate
''' lists from Config while isInit stops the selection handlers from acting. It then clears the flag
''' and runs the format handler once. The add button stays disabled until the URL box holds text
''' that parses as a Uri and CheckVideoType returns non-zero. While the box is empty, a grey italic
''' placeholder URL fills it. Format, bitrate and delete choices are written back to Config as they
''' change or on confirm.
''' </summary>
Public Class frmVideoToMP3
    Inherits System.Windows.Forms.Form

    Public Property VideoToMP3Info As VideoToMP3.Info = Nothing

    ''' <summary>
    ''' Setting items in code raises SelectedIndexChanged, so this flag keeps those handlers from
    ''' saving to Config or toggling visibility while Load fills the combo boxes.
    ''' </summary>
    Dim isInit As Boolean = True


    Public Sub ChangeLanguageText()
        Me.Icon = My.Resources.logo
        Me.Text = Lang.video2mp3Extract
        Me.btnCancel.Text = Lang.btnCancel
        Me.btnAddToDownload.Text = Lang.btnAddToDownload

        Me.lblFormat.Text = Lang.commFormat & ":"

        Lang.Layout.Align2Previous(Me.lblFormat, cmOutputFormat, cmbMP3Birtate, Nothing, Nothing, Nothing, Nothing)

        Me.llConvertLocalVideo.Text = Lang.video2mp3ConvertLocalFile

        Me.txtUrl.Text = Lang.video2mp3ExampleUrl

        Me.gOutput.Text = Lang.commOutput
        Me.cbDeleteVideoFile.Text = Lang.video2mp3DeleteVideo

        Lang.Layout.Align2RightWindow(Me, Me.btnCancel, Me.btnAddToDownload, Nothing, Nothing, Nothing)
    End Sub

    Private Sub InitMP3Bitrate()
        With cmbMP3Birtate
            .Items.Clear()
            Dim bitrate As String
            For Each br As Integer In Config.All_MP3_Supported_Bitrate
                bitrate = String.Format("{0} Kbps", br)
                .Items.Add(bitrate)
                ' If no supported bitrate equals the stored one, nothing is selected and
                ' getOutputBitrate falls back to 256.
                If br = Config.Download_Video2MP3Bitrate Then
                    .SelectedItem = bitrate
                End If
            Next

        End With
    End Sub

    Private Function getOutputBitrate() As Integer
        ' The digits pulled from the combo text give the bitrate, e.g. "192 Kbps" yields 192;
        ' empty or non-numeric text returns 256 instead.
        Dim brstg = Tools.regGet(cmbMP3Birtate.Text.Trim, "\d+")
        Dim result = If(brstg = "" OrElse Not IsNumeric(brstg), 0, 1)
        If result = 1 Then
            Return Integer.Parse(brstg)
        Else
            Return 256
        End If


    End Function



    Private Sub frmVideoToMP3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        isInit = True
        ChangeLanguageText()
        MySource1.Init()
        With cmOutputFormat
            .Items.Clear()
            For i As Integer = 0 To Config.All_ConvertOutputFormat.Length - 1
                .Items.Add(Config.All_ConvertOutputFormat(i))
            Next
            ' The stored setting is an index into All_ConvertOutputFormat, so it must stay within
            ' that list's range.
            .SelectedIndex = Config.Download_Video2MP3Format
        End With

        InitMP3Bitrate()

        ' The checkbox is stored inverted: checked means DeleteVideo is False, the same inversion
        ' used when confirming and in CheckedChanged.
        cbDeleteVideoFile.Checked = Not Config.Download_Video2MP3DeleteVideo
        isInit = False
        ' The handler ignored the change made during loading, so it is run once now to match
        ' bitrate visibility to the loaded format.
        cbbOutputFormat_SelectedIndexChanged(cmOutputFormat, EventArgs.Empty)
        Me.TopMost = Config.AppOnTop
    End Sub

    Private Sub btnCancel_myClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnAddToDownload_myClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddToDownload.Click
        ' An unregistered copy with no trial days left must get OK from the reminder, otherwise
        ' the form stays open and VideoToMP3Info is not built.
        If Not Reg.Registered AndAlso Reg.DaysLeft <= 0 Then
            frmTrialVersionReminder.Owner = Me
            If Not frmTrialVersionReminder.ShowDialog = Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
        End If

        ' VideoToMP3Info is only assigned here, so it stays Nothing when the dialog is cancelled.
        Me.VideoToMP3Info = New VideoToMP3.Info()
        With Me.VideoToMP3Info
            .OutputFormat = cmOutputFormat.SelectedIndex
            .DeleteVideo = Not cbDeleteVideoFile.Checked
            .OutputBitrate = getOutputBitrate()
            .VideoUrl = txtUrl.Text.Trim
            Config.Download_Video2MP3DeleteVideo = .DeleteVideo
            Config.Download_Video2MP3Format = .OutputFormat
        End With

        Me.DialogResult = Windows.Forms.DialogResult.OK


    End Sub

    Private Sub txtUrl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrl.GotFocus
        With txtUrl
            ' The box is cleared only when it still shows the placeholder, so text the user typed
            ' survives a refocus.
            If .Text = Lang.video2mp3ExampleUrl Then
                .Text = ""
                .Font = New Font(.Font.FontFamily, 8, FontStyle.Regular, GraphicsUnit.Point)
                .ForeColor = Color.Black
            End If
        End With
    End Sub

    Private Sub txtUrl_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrl.LostFocus
        With txtUrl
            If .Text = "" Then
                txtUrl.Text = Lang.video2mp3ExampleUrl
                .Font = New Font(.Font.FontFamily, 8, FontStyle.Italic, GraphicsUnit.Point)
                .ForeColor = Color.DarkGray
                ' Assigning the placeholder raises TextChanged, which could enable the button for
                ' the example URL; disabling afterwards overrides that.
                btnAddToDownload.Enabled = False
            End If
        End With
    End Sub

    Private Sub txtUrl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUrl.TextChanged
        ' Disabled first so every early exit leaves it off; malformed or relative text such as
        ' "abc" makes New Uri throw and returns here.
        btnAddToDownload.Enabled = False
        Dim videoUri As Uri
        Dim url As String = txtUrl.Text.Trim
        Try
            videoUri = New Uri(url)
            If videoUri Is Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        If Not MySource1.CheckVideoType(url) = 0 Then
            btnAddToDownload.Enabled = True
        End If
    End Sub

    Private Sub cbDeleteVideoFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDeleteVideoFile.CheckedChanged
        ' Saved immediately, so the choice persists even if the dialog is later cancelled.
        Config.Download_Video2MP3DeleteVideo = Not cbDeleteVideoFile.Checked
    End Sub

    Private Sub llConvertLocalVideo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llConvertLocalVideo.LinkClicked


        Dim frmConverter As New frmConverter(Nothing)
        frmConverter.ShowDialog()
    End Sub



    Private Sub cmbMP3Birtate_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMP3Birtate.SelectedIndexChanged
        If Not isInit Then
            ' Only user changes after loading are saved.
            Config.Download_Video2MP3Bitrate = getOutputBitrate()
        End If
    End Sub

    Private Sub cbbOutputFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmOutputFormat.SelectedIndexChanged
        If Not isInit Then
            ' The list index is cast straight to ConvertToAudioFormat, so list order must match
            ' the enum values. WAV and OGG hide the bitrate box, but getOutputBitrate still reads
            ' it on confirm.
            Select Case CType(cmOutputFormat.SelectedIndex, VideoToMP3.ConvertToAudioFormat)
                Case VideoToMP3.ConvertToAudioFormat.WAV, VideoToMP3.ConvertToAudioFormat.OGG
                    cmbMP3Birtate.Visible = False
                Case Else
                    cmbMP3Birtate.Visible = True
            End Select
        End If

    End Sub
End Class
