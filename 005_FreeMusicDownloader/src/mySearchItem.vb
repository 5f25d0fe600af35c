Imports GarvoVia.ZenvitorMP3

''' <summary>
''' One search result: a tick box, the title with its length, size and bitrate, and links to
''' listen to it and to download it.
''' </summary>
Public Class mySearchItem

    Public Event eventDownloadSearchItem(ByVal item As mySearchItem)
    Public Event eventListenSearchItem(ByVal item As mySearchItem)
    Public Event eventCheckedChanged(ByVal item As mySearchItem)

    Public Sub New(ByVal info As Mp3Info)
        InitializeComponent()
        MP3SearchInfo = info
        Dock = DockStyle.Top
        lblTitle.Text = info.Title
        Dim text As String = ""
        For Each s As String In New String() {info.Duration, info.Size, info.Bitrate}
            If s = "" Then Continue For
            If text <> "" Then text &= "   "
            text &= s
        Next
        lblInfo.Text = text
        llListen.Text = Lang.TabSearch_Audition
        llDownload.Text = Lang.TabSearch_AddToDownload
    End Sub

    Public ReadOnly Property MP3SearchInfo As Mp3Info

    Public ReadOnly Property Title As String
        Get
            Return MP3SearchInfo.Title
        End Get
    End Property

    Public ReadOnly Property linkUrl As String
        Get
            Return MP3SearchInfo.linkUrl
        End Get
    End Property

    ''' <summary>
    ''' The address of the music file itself, once found.
    ''' </summary>
    Public Property fileUrl As String
        Get
            Return MP3SearchInfo.fileUrl
        End Get
        Set(ByVal value As String)
            MP3SearchInfo.fileUrl = value
        End Set
    End Property

    Public Property Checked As Boolean
        Get
            Return ckChecked.Checked
        End Get
        Set(ByVal value As Boolean)
            ckChecked.Checked = value
        End Set
    End Property

    Public Property BackgroundColor As Color
        Get
            Return BackColor
        End Get
        Set(ByVal value As Color)
            BackColor = value
        End Set
    End Property

    Private _isDownloading As Boolean = False
    ''' <summary>
    ''' Set once the result is in the download list: its title turns bold and its download link
    ''' goes off.
    ''' </summary>
    Public Property isDownloading As Boolean
        Get
            Return _isDownloading
        End Get
        Set(ByVal value As Boolean)
            _isDownloading = value
            lblTitle.Font = New Font(Font, If(value, FontStyle.Bold, FontStyle.Regular))
            llDownload.Enabled = Not value
        End Set
    End Property

    Private _isListing As Boolean = False
    ''' <summary>
    ''' Set while the result is the one being listened to: its listen link turns bold.
    ''' </summary>
    Public Property isListing As Boolean
        Get
            Return _isListing
        End Get
        Set(ByVal value As Boolean)
            _isListing = value
            llListen.Font = New Font(Font, If(value, FontStyle.Bold, FontStyle.Regular))
            ' The bold link is wider: the links are placed again.
            OnResize(EventArgs.Empty)
        End Set
    End Property

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        llDownload.Location = New Point(Width - llDownload.Width - 8, 12)
        llListen.Location = New Point(llDownload.Left - llListen.Width - 8, 12)
        lblTitle.Width = Math.Max(20, llListen.Left - lblTitle.Left - 4)
        lblInfo.Width = lblTitle.Width
    End Sub

    Private Sub ckChecked_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ckChecked.CheckedChanged
        RaiseEvent eventCheckedChanged(Me)
    End Sub

    Private Sub llListen_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llListen.LinkClicked
        RaiseEvent eventListenSearchItem(Me)
    End Sub

    Private Sub llDownload_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llDownload.LinkClicked
        RaiseEvent eventDownloadSearchItem(Me)
    End Sub
End Class
