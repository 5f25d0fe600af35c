Partial Class frmiTunes

    ''' <summary>
    ''' Runs on the UI thread what LoadingiTunes found: with iTunes, its library's figures and the
    ''' files the form was opened with; without it, the notice in place of the loading picture.
    ''' </summary>
    Private Sub Do_Something(ByVal ActionType As String, ByVal Args As Object)
        Try
            Select Case ActionType
                Case "itunes_is_avalible"
                    iTunesIsAvailable = True
                    pLoading.Visible = False
                    RefreshiTunesInfo()
                    AddFiles(initAddFiles)
                    initAddFiles = Nothing
                    btnStart.Enabled = lvConvert.Items.Count > 0
                Case "itunes_is_not_avalible"
                    iTunesIsAvailable = False
                    picLoading.Visible = False
                    lblLoading.Text = Lang.iTunesNotAvailable
                    lblLoading.Left = (pLoading.Width - lblLoading.Width) \ 2
                    btnStart.Enabled = False
            End Select
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
End Class
