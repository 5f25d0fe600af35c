''' <summary>
''' Loads a page in the embedded browser, keeps its HTML in Html, and passes that HTML to a
''' site-specific parser to get a video URL. On load the form opens the config URL if one was given,
''' otherwise the video URL. If the config page yields no video URL, the browser moves on to the
''' video page. Any other completed document sets DialogResult to OK, and closing the form any other
''' way reports Cancel.
''' </summary>
Public Class frmWebFetchHtml

    Public Property Html As String = ""
    Dim _videoUrl As String = ""
    Dim _xmlUrl As String = ""


    Public Function getVideoUrl() As String
        Dim url As New Uri(_videoUrl)

        ' The first host match wins. Udemy is chosen only when the URL also has a "#" fragment,
        ' and an unmatched host returns "".
        If (url.Host.ToLower.Contains("udemy.com")) And (_videoUrl.Contains("#")) Then
            Return udemy.info.getVideoUrlFromHtml(Html)
        ElseIf url.Host.ToLower.Contains("lynda.com") Then
            Return lynda.info.getVideoUrlFromHtml(Html, _videoUrl)
        ElseIf url.Host.Contains("facebook.com") Then
            Return FaceBook.info.getVideoUrlFromHtml(Html)
        ElseIf url.Host.Contains("dailymotion.com") Then
            Return Dailymotion.info.getVideoUrlFromHtml(Html)
        ElseIf url.Host.Contains("youtube.com") OrElse url.Host.Contains("youtu.be") Then
            Return YouTube.info.getVideoUrlFromHtml(Html)
        ElseIf url.Host.Contains("safaribooksonline.com") Then
            Return safaribooksonline.info.getVideoUrlFromHtml(Html)
        Else
            Return ""
        End If
    End Function

    Public Sub New(appLogo As Icon, configUrl As String, videoUrl As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = appLogo
        Me.Text = "Getting info..."
        _videoUrl = videoUrl
        _xmlUrl = configUrl

        llUrl.Text = videoUrl
        AddHandler Load, AddressOf windowLoad
        AddHandler FormClosing, AddressOf windowClosing
        AddHandler wb.DocumentCompleted, AddressOf DocumentCompleted


    End Sub

    Private Sub DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs)

        Html = wb.DocumentText

        'check if load xml
        If _xmlUrl <> _videoUrl AndAlso wb.Url.ToString = _xmlUrl Then
            'load xml
            If getVideoUrl() = "" Then
                wb.Navigate(_videoUrl)
                Exit Sub
            End If

        End If

        'success
        DialogResult = DialogResult.OK

    End Sub

    Private Sub windowLoad(sender As Object, e As EventArgs)
        If _xmlUrl <> "" Then
            wb.Navigate(_xmlUrl)
        Else
            wb.Navigate(_videoUrl)
        End If
    End Sub


    Private Sub windowClosing(sender As Object, e As FormClosingEventArgs)

        wb.Stop()

        ' This keeps an OK already set by DocumentCompleted, so only closes without a fetched
        ' document count as Cancel.
        If DialogResult <> DialogResult.OK Then
            DialogResult = DialogResult.Cancel
        End If

    End Sub


    Private Sub llUrl_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llUrl.LinkClicked

        Try
            ' Opens the link text with the system's default handler, and any failure is silently
            ' ignored.
            Process.Start(llUrl.Text)
        Catch ex As Exception
        End Try

    End Sub
End Class
