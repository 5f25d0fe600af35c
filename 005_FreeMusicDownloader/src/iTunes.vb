' Wraps the iTunes COM detector and application objects in shared properties. IsiTunesAvailable
' must succeed first, because it creates the iTunesApp that the other two methods use.
Imports ITDETECTORLib
Imports iTunesLib

Public Class iTunes
    Public Class TransferiTunes
        Public Shared Property iDetect As ITDETECTORLib.iTunesDetector
        Public Shared Property iTunesApp As iTunesLib.iTunesApp

        Public Shared Function IsiTunesAvailable() As Boolean
            Try
                ' Any COM failure, such as the library not being registered, is turned into False.
                iDetect = New ITDETECTORLib.iTunesDetector
                If iDetect.IsiTunesAvailable Then
                    iTunesApp = New iTunesLib.iTunesApp
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' fileName is untyped and converted with CStr. A file or a folder path can be given.
        ''' </summary>
        Public Shared Function AddFileToLibraryPlaylist(fileName) As Boolean
            Try
                If (Not iTunesApp Is Nothing) Then
                    ' add file or folder to iTunes Library Playlist
                    iTunesApp.LibraryPlaylist.AddFile(CStr(fileName))
                End If
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Shared Function QuickiTunes() As Boolean
            ' Throws if IsiTunesAvailable has not created iTunesApp.
            iTunesApp.Quit()
        End Function
    End Class
End Class
