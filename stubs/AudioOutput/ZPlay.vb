' Stand-in for the libZPlay audio player (an output device): it opens a file or an in-memory
' stream, reads its length from the media itself and plays it on a clock.
Imports AudioOutput

Namespace FreeMusicDownloader.libZPlay
    Public Enum TStreamFormat
        sfAutodetect
    End Enum

    Public Enum TTimeFormat
        tfSecond
    End Enum

    Public Enum TSeekMethod
        smFromBeginning
    End Enum

    Public Structure TStreamTime
        Public sec As UInteger
    End Structure

    Public Structure TStreamInfo
        Public Length As TStreamTime
    End Structure

    Public Structure TStreamStatus
        Public fPlay As Boolean
    End Structure

    Public Class ZPlay
        Private ReadOnly clock As New Playback
        Private opened As Boolean = False
        Private lastError As String = ""
        Private left As Integer = 100
        Private right As Integer = 100

        ''' <summary>
        ''' The stand-in reads the format from the media itself as it opens it.
        ''' </summary>
        Public Function GetFileFormat(ByVal fileName As String) As TStreamFormat
            Return TStreamFormat.sfAutodetect
        End Function

        Public Function OpenFile(ByVal fileName As String, ByVal format As TStreamFormat) As Boolean
            Close()
            Dim seconds As Double = -1
            Try
                seconds = MediaProbe.Duration(fileName)
            Catch ex As Exception
            End Try
            If seconds < 0 Then
                lastError = "Unsupported or damaged audio: " & IO.Path.GetFileName(fileName)
                Return False
            End If
            clock.Duration = seconds
            opened = True
            Return True
        End Function

        Public Function OpenStream(ByVal buffered As Boolean, ByVal dynamic As Boolean, ByVal data As Byte(), ByVal size As UInteger, ByVal format As TStreamFormat) As Boolean
            Dim temp As String = IO.Path.GetTempFileName()
            Try
                Using f As IO.FileStream = IO.File.Create(temp)
                    f.Write(data, 0, CInt(Math.Min(size, CUInt(data.Length))))
                End Using
                Return OpenFile(temp, format)
            Finally
                IO.File.Delete(temp)
            End Try
        End Function

        Public Function GetError() As String
            Return lastError
        End Function

        Public Sub GetStreamInfo(ByRef info As TStreamInfo)
            info.Length.sec = CUInt(Math.Floor(clock.Duration))
        End Sub

        Public Sub GetPlayerVolume(ByRef leftVolume As Integer, ByRef rightVolume As Integer)
            leftVolume = left
            rightVolume = right
        End Sub

        Public Function SetPlayerVolume(ByVal leftVolume As Integer, ByVal rightVolume As Integer) As Boolean
            left = leftVolume
            right = rightVolume
            Return True
        End Function

        Public Function StartPlayback() As Boolean
            If Not opened Then Return False
            clock.Seek(0)
            clock.Start()
            Return True
        End Function

        Public Function PausePlayback() As Boolean
            clock.Pause()
            Return opened
        End Function

        Public Function ResumePlayback() As Boolean
            If opened Then clock.Start()
            Return opened
        End Function

        Public Function StopPlayback() As Boolean
            clock.Reset()
            Return opened
        End Function

        Public Function Close() As Boolean
            clock.Reset()
            clock.Duration = 0
            opened = False
            Return True
        End Function

        Public Function Seek(ByVal timeFormat As TTimeFormat, ByRef time As TStreamTime, ByVal method As TSeekMethod) As Boolean
            If Not opened Then Return False
            clock.Seek(time.sec)
            Return True
        End Function

        Public Sub GetStatus(ByRef status As TStreamStatus)
            status.fPlay = opened AndAlso clock.Running
        End Sub

        Public Sub GetPosition(ByRef time As TStreamTime)
            time.sec = CUInt(Math.Floor(clock.Position))
        End Sub
    End Class
End Namespace
