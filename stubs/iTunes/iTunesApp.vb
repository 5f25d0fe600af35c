' Stand-in for iTunes (a host program) and its detector: iTunes counts as installed, and its
' library is the list of audio files added to it in this process, with their total length read
' from the media.

Namespace ITDETECTORLib
    Public Class iTunesDetector
        Public ReadOnly Property IsiTunesAvailable As Boolean
            Get
                Return True
            End Get
        End Property
    End Class
End Namespace

Namespace iTunesLib
    Public Class iTunesApp
        Private Shared ReadOnly library As New LibraryPlaylist

        Public ReadOnly Property Version As String
            Get
                Return "stand-in"
            End Get
        End Property

        Public ReadOnly Property LibraryPlaylist As LibraryPlaylist
            Get
                Return library
            End Get
        End Property

        Public Sub Quit()
        End Sub
    End Class

    Public Class LibraryPlaylist
        Private ReadOnly files As New List(Of String)
        Private seconds As Double = 0

        Public ReadOnly Property Tracks As ICollection
            Get
                SyncLock files
                    Return files.ToArray()
                End SyncLock
            End Get
        End Property

        ''' <summary>
        ''' The library's total length, h:mm:ss.
        ''' </summary>
        Public ReadOnly Property Time As String
            Get
                Dim t As TimeSpan = TimeSpan.FromSeconds(Math.Round(seconds))
                Return String.Format("{0}:{1:00}:{2:00}", Math.Floor(t.TotalHours), t.Minutes, t.Seconds)
            End Get
        End Property

        ''' <summary>
        ''' Adds an audio file, or the audio files of a folder; anything else is refused.
        ''' </summary>
        Public Function AddFile(ByVal path As String) As Object
            Dim candidates As String() = If(IO.Directory.Exists(path), IO.Directory.GetFiles(path), {path})
            If Not IO.Directory.Exists(path) AndAlso Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("No such file", path)
            For Each f As String In candidates
                Dim length As Double = AudioOutput.MediaProbe.Duration(f)
                If length >= 0 Then
                    SyncLock files
                        files.Add(IO.Path.GetFullPath(f))
                        seconds += length
                    End SyncLock
                End If
            Next
            Return Nothing
        End Function
    End Class
End Namespace
