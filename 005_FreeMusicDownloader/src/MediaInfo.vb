' Reads an audio file's metadata into an Info object holding format flags, duration and file size.
' getMediaInfo queries MediaInfoWrapper first. Only when that leaves seconds at zero does it open
' the file with libZPlay to read the length. A file with no audio streams returns a default Info
' with isAudio False and format "mp3".
Imports MediaInfoWrapper

Public Class MediaInfo

    Class Info
        Public Sub New()

        End Sub
        Property isAudio As Boolean = False
        Property millisecond As Integer = 0
        Property seconds As Integer = 0
        ''' <summary>
        ''' Returns an empty string when seconds is zero; 3600 seconds or more goes to
        ''' FormatTimeFromSeconds, anything shorter to FormatTimeFromSeconds2.
        ''' </summary>
        ReadOnly Property duration As String
            Get
                If seconds > 0 Then
                    If seconds >= 3600 Then
                        Return FormatTimeFromSeconds(seconds)
                    Else
                        Return FormatTimeFromSeconds2(seconds)
                    End If
                End If
                Return ""
            End Get
        End Property
        Property sizeByte As Integer = 0
        Property sizeFormated As String = ""
        Property format As String = "mp3"
        Property isMP3 As Boolean = False
        Property isAAC As Boolean = False
        Property bitrate As String = ""

    End Class

    Public Shared Function getMediaInfo(filename As String) As Info

        Dim info As New Info
        Dim media As New MediaInfoWrapper.MediaInfo(filename)

        If media.AudioCount > 0 Then
            info.isAudio = True

            Dim r_durationS = media.General(0).PlayTime
            Dim r_format = media.Audio(0).Format
            info.format = r_format
            ' Substring checks are independent, so a format string containing both "MPEG" and
            ' "AAC" sets both flags.
            If r_format.Contains("MPEG") Then
                info.isMP3 = True
            End If
            If r_format.Contains("AAC") Then
                info.isAAC = True
            End If

            If IsNumeric(r_durationS) Then
                ' Keeps the value within Integer range; CInt rounds half to even, so 1500 ms gives
                ' 2 seconds and 2500 ms also gives 2.
                If r_durationS <= Int32.MaxValue Then
                    info.millisecond = r_durationS
                    info.seconds = CInt(r_durationS / 1000)
                End If
            End If

            ' Any libZPlay failure is swallowed and leaves seconds at 0. This path never updates
            ' millisecond.
            If info.seconds = 0 Then
                ' Trying to read duration from file using libZPlay
                Try
                    Dim m_ZP = New libZPlay.ZPlay()
                    m_ZP.OpenFile(filename, libZPlay.TStreamFormat.sfAutodetect)
                    Dim info_z As New libZPlay.TStreamInfo()
                    m_ZP.GetStreamInfo(info_z)
                    info.seconds = CInt(info_z.Length.sec)
                    m_ZP.Close()
                Catch ex As Exception
                End Try
            End If

            Dim r_size = media.General(0).FileSize
            ' A non-numeric size leaves sizeByte at 0 and sizeFormated empty.
            If IsNumeric(r_size) Then
                info.sizeByte = r_size
                info.sizeFormated = FormatSize(r_size, 2)
            End If
        End If

        Return info
    End Function

End Class
