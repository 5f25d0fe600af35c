' Stand-in for iTunes (a host program) and its detector: iTunes counts as installed; its library is
' a folder, "iTunes/iTunes Media" in the user's music folder, that AddFile copies audio files into,
' and its track count and total time are read from the files there.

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
        Public ReadOnly Property Version As String = GetType(iTunesApp).Assembly.GetName().Version.ToString()

        Public ReadOnly Property LibraryPlaylist As New LibraryPlaylist

        Public Sub Quit()
        End Sub
    End Class

    Public Class LibraryPlaylist
        Private ReadOnly folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic), "iTunes", "iTunes Media")

        ''' <summary>
        ''' The library's audio files with their lengths in seconds.
        ''' </summary>
        Private Function Files() As Dictionary(Of String, Double)
            Dim found As New Dictionary(Of String, Double)
            If IO.Directory.Exists(folder) Then
                For Each f As String In IO.Directory.GetFiles(folder)
                    Dim length As Double = AudioOutput.MediaProbe.Duration(f)
                    If length >= 0 Then found(f) = length
                Next
            End If
            Return found
        End Function

        Public ReadOnly Property Tracks As ICollection
            Get
                Return Files().Keys
            End Get
        End Property

        ''' <summary>
        ''' The library's total length, h:mm:ss.
        ''' </summary>
        Public ReadOnly Property Time As String
            Get
                Dim t As TimeSpan = TimeSpan.FromSeconds(Math.Round(Files().Values.Sum()))
                Return String.Format("{0}:{1:00}:{2:00}", Math.Floor(t.TotalHours), t.Minutes, t.Seconds)
            End Get
        End Property

        ''' <summary>
        ''' Copies an audio file, or the audio files of a folder, into the library; anything else
        ''' is left out.
        ''' </summary>
        Public Function AddFile(ByVal path As String) As Object
            If Not IO.Directory.Exists(path) AndAlso Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("No such file", path)
            IO.Directory.CreateDirectory(folder)
            ' Names written with "\" become the ones MONO_IOMAP reads, for ffprobe.
            path = IO.Path.GetFullPath(path)
            For Each f As String In If(IO.Directory.Exists(path), IO.Directory.GetFiles(path), {path})
                If AudioOutput.MediaProbe.Duration(f) >= 0 Then IO.File.Copy(f, IO.Path.Combine(folder, IO.Path.GetFileName(f)), True)
            Next
            Return Nothing
        End Function
    End Class
End Namespace
