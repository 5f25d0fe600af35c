Imports GarvoVia.ZenvitorMP3

''' <summary>
''' One search result: a tick box, the title with its length, size and bitrate, and links to
''' listen to it and to download it.
''' </summary>
Public Class mySearchItem
    Inherits UserControl

    Public Event eventDownloadSearchItem(ByVal item As mySearchItem)
    Public Event eventListenSearchItem(ByVal item As mySearchItem)
    Public Event eventCheckedChanged(ByVal item As mySearchItem)

    Private WithEvents ckChecked As New CheckBox With {.AutoSize = True, .Location = New Point(6, 12)}
    Friend WithEvents lblTitle As New Label With {.AutoSize = False, .AutoEllipsis = True, .Location = New Point(26, 4), .Height = 17}
    Private ReadOnly lblInfo As New Label With {.AutoSize = False, .Location = New Point(26, 22), .Height = 15, .ForeColor = Color.Gray}
    Friend WithEvents llListen As New LinkLabel With {.AutoSize = True}
    Friend WithEvents llDownload As New LinkLabel With {.AutoSize = True}

    Public Sub New(ByVal info As Mp3Info)
        MP3SearchInfo = info
        Height = 42
        Dock = DockStyle.Top
        Font = New Font("Tahoma", 8.25!)
        lblTitle.Text = info.Title
        lblTitle.ForeColor = Color.FromArgb(37, 128, 190)
        lblInfo.Text = String.Join("   ", New String() {info.Duration, info.Size, info.Bitrate}.Where(Function(s) s <> ""))
        llListen.Text = Lang.TabSearch_Audition
        llDownload.Text = Lang.TabSearch_AddToDownload
        Controls.AddRange(New Control() {ckChecked, lblTitle, lblInfo, llListen, llDownload})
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
