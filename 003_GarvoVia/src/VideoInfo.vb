' Holds what is known about one video: a title, a thumbnail image, its source, image, video and
' redirect addresses, a file extension, error text, and sets of stream addresses for each site in
' nested classes. It also keeps an optional log that addLogs fills and getLogs reads back. The
' Title setter passes every assigned value through RemoveInvalidChars before storing it.
Imports GarvoVia.Tools

Public Class VideoInfo

#Region "Property"

    ''' <summary>
    ''' Defaults to flv until a caller assigns another extension. Nothing in this class changes it.
    ''' </summary>
    Public Property ExtName As String = "flv"
    Public Property errInfo As String = ""
    Private _title As String = ""
    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            ' The stored value is the result of RemoveInvalidChars, not the raw input, so reading
            ' Title back can differ from what was assigned.
            _title = RemoveInvalidChars(value)
        End Set
    End Property

    Public Property Image As Image = Nothing
    Public Property urlSource As String = ""
    Public Property urlImage As String = ""
    Public Property urlVideo As String = ""
    Public Property urlRedirect As String = ""
    Public Property ism3u8 As Boolean = False

    Public Property YouTubeVideoID As String = ""
    Public Property YouTubeVideoUrls As YouTube = Nothing
    Public Property DailymotionVideoUrls As Dailymotion = Nothing
    Public Property VimeoVideoUrls As Vimeo = Nothing
    Public Property SegmentVideoUrls As VideoSegments() = Nothing
    Public Property VevoVideoUrls As Vevo = Nothing

    ''' <summary>
    ''' Stays Nothing until the first addLogs call, so an instance that never logs creates no
    ''' builder.
    ''' </summary>
    Private Property logs As Text.StringBuilder = Nothing
    Public Sub addLogs(content As String)
        If logs Is Nothing Then
            logs = New Text.StringBuilder
        End If
        ' Each entry is the current local time as text, a colon and space, the content, and a
        ' newline. Entries accumulate in call order.
        logs.Append(Now.ToString & ": " & content & vbNewLine)
    End Sub
    Public Function getLogs() As String
        If logs IsNot Nothing Then
            Return logs.ToString
        Else
            ' Returns an empty string rather than Nothing when nothing has been logged.
            Return ""
        End If
    End Function

    Class YouTube
        ''' <summary>
        ''' An untyped ArrayList, so its element type is not fixed here. It sits alongside the named
        ''' per-format address properties.
        ''' </summary>
        Public Property itags As New ArrayList
        'video+audio
        Public Property itag38_HD_3072p As String = ""
        Public Property itag37_HD_1080P As String = ""
        Public Property itag22_HD_720P As String = ""
        Public Property itag18_MP4 As String = ""
        Public Property itag46_WEBM_1080P As String = ""
        Public Property itag45_WEBM_720P As String = ""
        Public Property itag44_WEBM_480P As String = ""
        Public Property itag43_WEBM_360p As String = ""
        Public Property itag35_FLV_480P As String = ""
        Public Property itag34_FLV_360P As String = ""
        Public Property itag6_FLV_270P As String = ""
        Public Property itag5_FLV_240P As String = ""
        Public Property itag36_3GP_240P As String = ""
        Public Property itag17_3GP_144P As String = ""
        'video+audio 3d
        Public Property itag85_3D_1080P As String = ""
        Public Property itag84_3D_720P As String = ""
        Public Property itag83_3D_480P As String = ""
        Public Property itag82_3D_360P As String = ""

        'video only dash
        Public Property dash_HD_3072P As String = ""
        Public Property dash_HD_1080P As String = ""
        Public Property dash_HD_720P As String = ""
        Public Property dash_MP4 As String = ""
        Public Property dash_WEBM_1080P As String = ""
        Public Property dash_WEBM_720P As String = ""
        Public Property dash_WEBM_480P As String = ""
        Public Property dash_WEBM_360p As String = ""
        Public Property dash_WEBM_240p As String = ""
        'audio only
        Public Property dash_MP4_Audio As String = ""
        Public Property dash_WEBM_Audio As String = ""
    End Class

    Class Vimeo
        Public Property urlHD As String = ""
        Public Property urlSD As String = ""
        Public Property urlMobile As String = ""
    End Class
    Class Dailymotion
        Public Property sdURL As String = ""
        Public Property ldURL As String = ""
        Public Property hqURL As String = ""
        ''' <summary>
        ''' 720p
        ''' </summary>
        Public Property hd720URL As String = ""
        ''' <summary>
        ''' 1080p
        ''' </summary>
        Public Property hd1080URL As String = ""
    End Class
    Class VideoSegments
        Public Property format As String = ""
        ''' <summary>
        ''' Assigning Nothing to a UInteger yields 0, so size and seconds both start at zero.
        ''' </summary>
        Public Property size As UInteger = Nothing
        Public Property seconds As UInteger = Nothing
        ''' <summary>
        ''' An untyped ArrayList, so nothing here fixes what each entry holds.
        ''' </summary>
        Public Property videoUrls As New ArrayList
    End Class
    Class Vevo
        Public Property urlHD As String = ""
        Public Property urlSD As String = ""
        Public Property urlLD As String = ""
        ''' <summary>
        ''' An untyped Hashtable kept next to the three named quality addresses. This class fixes no
        ''' key or value types.
        ''' </summary>
        Public Property urls As New Hashtable
    End Class

#End Region

End Class
