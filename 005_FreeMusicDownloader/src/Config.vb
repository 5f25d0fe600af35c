Imports System.IO

''' <summary>
''' Paths and settings. The per-user data folder is the FREEMUSICDOWNLOADER_DATA environment
''' variable where set, else "Free Music Downloader" in the user's application data folder. The
''' settings are name=value lines in settings.ini there, read at start and written as each is set.
''' </summary>
Public Module Config

    Public ReadOnly Property UserAppDataPath As String = DataFolder()

    Private Function DataFolder() As String
        Dim path As String = Environment.GetEnvironmentVariable("FREEMUSICDOWNLOADER_DATA")
        If String.IsNullOrEmpty(path) Then
            path = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Free Music Downloader")
        End If
        Directory.CreateDirectory(path)
        Return path
    End Function

#Region "Files"
    Public ReadOnly Property dir_language As String = Path.Combine(Application.StartupPath, "Lang")
    Public ReadOnly Property dir_styleImage As String = Path.Combine(Application.StartupPath, "images", "style")
    Public ReadOnly Property file_settings As String = Path.Combine(UserAppDataPath, "settings.ini")
    Public ReadOnly Property file_log As String = Path.Combine(UserAppDataPath, "log.txt")
    Public ReadOnly Property file_reg As String = Path.Combine(UserAppDataPath, "license.dat")
    Public ReadOnly Property file_xml_downloadList As String = Path.Combine(UserAppDataPath, "DownloadList.xml")
    Public ReadOnly Property file_xml_download As String = Path.Combine(UserAppDataPath, "Download.xml")
    Public ReadOnly Property file_xml_playlist As String = Path.Combine(UserAppDataPath, "Playlist.xml")
    Public ReadOnly Property file_xml_Top10_Songs As String = Path.Combine(UserAppDataPath, "Top10Songs.xml")
    Public ReadOnly Property file_xml_Top10_Albums As String = Path.Combine(UserAppDataPath, "Top10Albums.xml")
    Public ReadOnly Property fileRadioFavorites As String = Path.Combine(UserAppDataPath, "RadioFavorites.xml")
#End Region

#Region "Fixed lists"
    Public ReadOnly Property All_MP3_Supported_Bitrate As Integer() = {64, 96, 128, 160, 192, 256, 320}

    ''' <summary>
    ''' Names of VideoToMP3.ConvertToAudioFormat, in its order.
    ''' </summary>
    Public ReadOnly Property All_ConvertOutputFormat As String() = [Enum].GetNames(GetType(VideoToMP3.ConvertToAudioFormat))

    Public ReadOnly Property AllMediaFilter As String = "All media files|*.mp3;*.wav;*.ogg;*.aac;*.m4a;*.wma;*.flac;*.mp4;*.flv;*.webm;*.avi;*.wmv;*.mkv;*.mov;*.3gp"
#End Region

#Region "Settings"
    Private values As Dictionary(Of String, String) = Nothing

    ''' <summary>
    ''' Reads the settings file again; a setting it doesn't hold keeps its default.
    ''' </summary>
    Public Sub Load()
        Dim read As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        If File.Exists(file_settings) Then
            For Each line As String In File.ReadAllLines(file_settings)
                Dim i As Integer = line.IndexOf("="c)
                If i > 0 Then read(line.Substring(0, i).Trim()) = line.Substring(i + 1)
            Next
        End If
        values = read
    End Sub

    Private Function GetValue(ByVal name As String, ByVal defaultValue As Object) As String
        If values Is Nothing Then Load()
        Dim value As String = Nothing
        If values.TryGetValue(name, value) Then Return value
        Return CStr(defaultValue)
    End Function

    Private Sub SetValue(ByVal name As String, ByVal value As Object)
        If values Is Nothing Then Load()
        values(name) = CStr(value)
        Dim lines(values.Count - 1) As String
        Dim i As Integer = 0
        For Each kv As KeyValuePair(Of String, String) In values
            lines(i) = kv.Key & "=" & kv.Value
            i += 1
        Next
        File.WriteAllLines(file_settings, lines)
    End Sub

    Private Function GetBoolean(ByVal name As String, ByVal defaultValue As Boolean) As Boolean
        Dim result As Boolean
        Return If(Boolean.TryParse(GetValue(name, defaultValue), result), result, defaultValue)
    End Function

    Private Function GetInteger(ByVal name As String, ByVal defaultValue As Integer) As Integer
        Dim result As Integer
        Return If(Integer.TryParse(GetValue(name, defaultValue), result), result, defaultValue)
    End Function

    ''' <summary>
    ''' The file name, without extension, of the language file in use.
    ''' </summary>
    Public Property AppLanguage As String
        Get
            Return GetValue("AppLanguage", "English")
        End Get
        Set(ByVal value As String)
            SetValue("AppLanguage", value)
        End Set
    End Property

    Public Property AppOnTop As Boolean
        Get
            Return GetBoolean("AppOnTop", False)
        End Get
        Set(ByVal value As Boolean)
            SetValue("AppOnTop", value)
        End Set
    End Property

    Public Property Convert_OutputFolder As String
        Get
            Return GetValue("Convert_OutputFolder", Path.Combine(MusicFolder(), "Converted"))
        End Get
        Set(ByVal value As String)
            SetValue("Convert_OutputFolder", value)
        End Set
    End Property

    Public Property Download_OutputFolder As String
        Get
            Return GetValue("Download_OutputFolder", Path.Combine(MusicFolder(), "Downloads"))
        End Get
        Set(ByVal value As String)
            SetValue("Download_OutputFolder", value)
        End Set
    End Property

    Public Property Record_OutputFolder As String
        Get
            Return GetValue("Record_OutputFolder", Path.Combine(MusicFolder(), "Recordings"))
        End Get
        Set(ByVal value As String)
            SetValue("Record_OutputFolder", value)
        End Set
    End Property

    Public Property Download_Video2MP3Bitrate As Integer
        Get
            Return GetInteger("Download_Video2MP3Bitrate", 256)
        End Get
        Set(ByVal value As Integer)
            SetValue("Download_Video2MP3Bitrate", value)
        End Set
    End Property

    Public Property Download_Video2MP3DeleteVideo As Boolean
        Get
            Return GetBoolean("Download_Video2MP3DeleteVideo", True)
        End Get
        Set(ByVal value As Boolean)
            SetValue("Download_Video2MP3DeleteVideo", value)
        End Set
    End Property

    ''' <summary>
    ''' An index into All_ConvertOutputFormat.
    ''' </summary>
    Public Property Download_Video2MP3Format As Integer
        Get
            Return GetInteger("Download_Video2MP3Format", 0)
        End Get
        Set(ByVal value As Integer)
            SetValue("Download_Video2MP3Format", value)
        End Set
    End Property

    Public Property Radio_ShowRecordTip As Boolean
        Get
            Return GetBoolean("Radio_ShowRecordTip", True)
        End Get
        Set(ByVal value As Boolean)
            SetValue("Radio_ShowRecordTip", value)
        End Set
    End Property

    Public Property Recording_ShowXPHelp As Boolean
        Get
            Return GetBoolean("Recording_ShowXPHelp", True)
        End Get
        Set(ByVal value As Boolean)
            SetValue("Recording_ShowXPHelp", value)
        End Set
    End Property

    ''' <summary>
    ''' The program's folder in the user's music folder (in the data folder where there is none).
    ''' </summary>
    Private Function MusicFolder() As String
        Dim music As String = Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)
        If music = "" Then music = UserAppDataPath
        Return Path.Combine(music, "Free Music Downloader")
    End Function
#End Region

End Module
