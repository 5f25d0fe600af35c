' Holds program-wide text values as Shared, read-write String properties, one per piece of text
' and grouped only by name prefix. Being Shared, each property has a single value for the whole
' process, and because these auto-properties have no initializers, each reads as Nothing until
' something assigns it.
Partial Class Lang

    Public Shared Property TabSearch_NoMusic As String

    ''' <summary>
    ''' Public setters let any code replace a value at runtime, and every later read anywhere in the
    ''' process then sees the new text.
    ''' </summary>
    Public Shared Property TabDownload_DownloadTask As String
    Public Shared Property TabDownload_Downloading As String
    Public Shared Property TabDownload_Completed As String
    Public Shared Property TabDownload_Jobs As String


    ''' <summary>
    ''' The class keeps no list of its properties, so a new text is added just by declaring another
    ''' property with the matching prefix.
    ''' </summary>
    Public Shared Property TabPlaylist_Playlist As String
    Public Shared Property TabPlaylist_PlaylistName As String
    Public Shared Property TabPlaylist_PlaylistAdding As String
    Public Shared Property TabPlaylist_CreatePlaylist As String
    Public Shared Property TabPlaylist_CreateNewPlaylist As String
    Public Shared Property TabPlaylist_RemovePlaylist As String
    Public Shared Property TabPlaylist_AddLocalMusic As String
    Public Shared Property TabPlaylist_AddFolder As String
    Public Shared Property TabPlaylist_AddFiles As String
    Public Shared Property TabPlaylist_RemoveFromPlaylist As String
    Public Shared Property TabPlaylist_MoveToPlaylist As String
    Public Shared Property TabPlaylist_AddToPlaylist As String
    Public Shared Property TabPlaylist_ClearAll As String
    Public Shared Property TabPlaylist_OpenFileLocation As String

    Public Shared Property TabPlaylist_NoFile As String

    Public Shared Property updateNewVersion As String

    Public Shared Property updateLatestVersion As String

    Public Shared Property iTunesNotAvailable As String
    Public Shared Property iTunesTitle As String
    Public Shared Property iTunesVersion As String
    Public Shared Property iTunesTracksCount As String
    Public Shared Property iTunesTracksDuration As String
    Public Shared Property iTunesAddTo As String

    Public Shared Property video2mp3Title As String
    Public Shared Property video2mp3Extract As String
    Public Shared Property video2mp3StandardQuality As String
    Public Shared Property video2mp3HighQuality As String
    Public Shared Property video2mp3DeleteVideo As String
    Public Shared Property video2mp3ExampleUrl As String
    Public Shared Property video2mp3ConvertLocalFile As String

End Class
