''' <summary>
''' A music file in a playlist view: its name and length, bold while it plays.
''' </summary>
Public Class myMusicItem
    Inherits ListViewItem

    ''' <summary>
    ''' With readInfo the length is read from the file; otherwise the caller sets Duration.
    ''' </summary>
    Public Sub New(ByVal path As String, ByVal readInfo As Boolean)
        MyBase.New(IO.Path.GetFileName(path))
        FullName = path
        SubItems.Add("")
        If readInfo AndAlso IO.File.Exists(path) Then Duration = MediaInfo.getMediaInfo(path).duration
    End Sub

    Public ReadOnly Property FullName As String

    Public ReadOnly Property SafeName As String
        Get
            Return IO.Path.GetFileName(FullName)
        End Get
    End Property

    Public Property Duration As String
        Get
            Return SubItems(1).Text
        End Get
        Set(ByVal value As String)
            SubItems(1).Text = value
        End Set
    End Property

    Private _isPlaying As Boolean = False
    Public Property IsPlaying As Boolean
        Get
            Return _isPlaying
        End Get
        Set(ByVal value As Boolean)
            _isPlaying = value
            Font = New Font(If(ListView IsNot Nothing, ListView.Font, Font), If(value, FontStyle.Bold, FontStyle.Regular))
        End Set
    End Property
End Class
