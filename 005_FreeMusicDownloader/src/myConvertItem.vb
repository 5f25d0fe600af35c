''' <summary>
''' A file in a conversion list: its name, size, length and how its conversion goes. The row's
''' picture follows the list's image keys convert_converting, convert_complete, convert_error
''' and convert_wait.
''' </summary>
Public Class myConvertItem
    Inherits ListViewItem

    Private ReadOnly seconds As Integer = 0
    Private _status As VideoToMP3.ConvertStatus = VideoToMP3.ConvertStatus.Waitting

    Public Sub New(ByVal fileName As String)
        MyBase.New("")
        FullName = fileName
        Dim info As MediaInfo.Info = MediaInfo.getMediaInfo(fileName)
        seconds = info.seconds
        SubItems.Add(IO.Path.GetFileName(fileName))
        SubItems.Add(Tools.FormatSize(New IO.FileInfo(fileName).Length, 2))
        SubItems.Add(info.duration)
        SubItems.Add("")
        ConvertStatus = VideoToMP3.ConvertStatus.Waitting
    End Sub

    Public ReadOnly Property FullName As String
    Public Property VideoToMP3Info As New VideoToMP3.Info

    Public Property ConvertStatus As VideoToMP3.ConvertStatus
        Get
            Return _status
        End Get
        Set(ByVal value As VideoToMP3.ConvertStatus)
            _status = value
            If ListView IsNot Nothing AndAlso ListView.InvokeRequired Then
                ListView.BeginInvoke(New MethodInvoker(AddressOf ShowStatus))
            Else
                ShowStatus()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The status's picture and text, on the list's thread (the converter reports from its own).
    ''' </summary>
    Private Sub ShowStatus()
        Select Case _status
            Case VideoToMP3.ConvertStatus.converting
                ImageKey = "convert_converting.png"
                SubItems(4).Text = Lang.commConverting
            Case VideoToMP3.ConvertStatus.Complete
                ImageKey = "convert_complete.png"
                SubItems(4).Text = Lang.commCompleted
            Case VideoToMP3.ConvertStatus.error
                ImageKey = "convert_error.png"
                SubItems(4).Text = Lang.commFileIncorrect.Replace("[#FileName#]", IO.Path.GetFileName(FullName))
            Case Else
                ImageKey = "convert_wait.png"
                SubItems(4).Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Shows how far the conversion has come, in percent of the file's length.
    ''' </summary>
    Friend Sub ShowProgress()
        If ListView IsNot Nothing AndAlso ListView.InvokeRequired Then
            ListView.BeginInvoke(New MethodInvoker(AddressOf ShowProgress))
        ElseIf seconds > 0 Then
            SubItems(4).Text = String.Format("{0} {1}%", Lang.commConverting, Math.Min(100, CInt(VideoToMP3Info.CurrentSeconds * 100 / seconds)))
        End If
    End Sub
End Class
