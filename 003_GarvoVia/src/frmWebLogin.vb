''' <summary>
''' A login dialog that shows a web page in an embedded browser and closes itself with OK once the
''' page HTML matches a success pattern. Title changes, status changes and completed loads each pass
''' the current HTML to checkLoggedIn. The user can also confirm or cancel with the buttons. A timer
''' counts _countDown down and closes the dialog with OK when it runs out, unless the user clicks
''' the link to stop it. Each close works by setting DialogResult.
''' </summary>
Public Class frmWebLogin
    Inherits System.Windows.Forms.Form

    Sub New(ByVal appLogo As Icon, ByVal url As String, ByVal successRegexp As String, ByVal windowsSize As Drawing.Size)
        InitializeComponent()
        Me.Icon = appLogo
        Me.Size = windowsSize
        _successRegexp = successRegexp
        _url = url
        timerAutoClose.Start()
        ' Handlers are attached before Navigate, so the events raised by the first page load are
        ' all seen.
        AddHandler Me.Load, AddressOf windowLoad
        AddHandler Me.FormClosing, AddressOf windowClosing
        AddHandler wb.Navigating, AddressOf wbNavigating
        AddHandler wb.DocumentCompleted, AddressOf wbDocumentCompleted
        AddHandler wb.StatusTextChanged, AddressOf wbStatusTextChanged
        AddHandler wb.DocumentTitleChanged, AddressOf wbDocumentTitleChanged
        wb.Navigate(url)
    End Sub
    Private _successRegexp As String = ""
    Private _url As String = ""
    ''' <summary>
    ''' Ticks left before the form closes by itself; the displayed text calls them seconds.
    ''' </summary>
    Private _countDown As Integer = 180

    Private Sub wbDocumentTitleChanged(ByVal sender As WebBrowser, ByVal e As EventArgs)
        If sender.DocumentTitle <> "" Then Me.Text = sender.DocumentTitle
        checkLoggedIn(sender.DocumentText)
    End Sub

    Private Sub wbStatusTextChanged(ByVal sender As WebBrowser, ByVal e As EventArgs)
        If sender.StatusText <> "" Then lblStatus.Text = sender.StatusText
        checkLoggedIn(sender.DocumentText)
    End Sub

    Private Sub wbDocumentCompleted(ByVal sender As WebBrowser, ByVal e As WebBrowserDocumentCompletedEventArgs)
        checkLoggedIn(sender.DocumentText)
        lblStatus.Text = "Done"
    End Sub

    Private Sub wbNavigating(ByVal sender As WebBrowser, ByVal e As WebBrowserNavigatingEventArgs)
        lblStatus.Text = "Connecting to " & _url
    End Sub

    Private Sub windowLoad(sender As Object, e As System.EventArgs)
        lblStatus.Text = "Connecting to " & _url
        ' Centres each control vertically in the lower split panel; with a 60-high panel and a
        ' 20-high button, Top becomes 20.
        lblLoginTips.Top = (sc.Panel2.Height - lblLoginTips.Height) / 2
        picLoginTips.Top = (sc.Panel2.Height - picLoginTips.Height) / 2
        btnOK.Top = (sc.Panel2.Height - btnOK.Height) / 2
        btnCancel.Top = (sc.Panel2.Height - btnCancel.Height) / 2
    End Sub
    Private Sub windowClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        wb.Stop()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        wb.Stop()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub checkLoggedIn(ByVal html As String)
        ' Any non-empty match of the success pattern anywhere in the HTML counts as a successful
        ' login.
        Dim str As String = Tools.regGet(html, _successRegexp)
        If str <> "" Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub llAutoClose_Click(sender As Object, e As EventArgs) Handles llAutoClose.Click
        timerAutoClose.Stop()
        ' Clearing the text hides the countdown once it has been stopped.
        llAutoClose.Text = ""
    End Sub

    Private Sub timerAutoClose_Tick(sender As Object, e As EventArgs) Handles timerAutoClose.Tick
        ' The counter is decremented before it is shown, so the first tick reads 179, and the tick
        ' that reaches 0 closes the form with OK rather than Cancel.
        _countDown -= 1
        Dim countDownText As String = String.Format("This window will close in {0} seconds...", _countDown)
        If _countDown > 0 Then
            llAutoClose.Text = countDownText
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
