Imports System.Globalization
Imports System.Text.RegularExpressions

''' <summary>
''' Turns a video or audio file into an audio file with the program's ffmpeg (Func.ffmpegName in
''' the program folder, else ffmpeg on the path).
''' </summary>
Public Class VideoToMP3

    Public Enum ConvertToAudioFormat
        MP3
        WAV
        OGG
        AAC
        WMA
    End Enum

    Public Enum ConvertStatus
        Waitting
        converting
        Complete
        [error]
    End Enum

    Public Class Info
        Public Property OutputFormat As ConvertToAudioFormat = ConvertToAudioFormat.MP3
        Public Property OutputBitrate As Integer = 256
        Public Property DeleteVideo As Boolean = True
        Public Property VideoUrl As String = ""
        Public Property MediaFormat As String = ""
        Public Property OutputAudioFullName As String = ""
        Public Property OutputVideoFullName As String = ""
        Public Property CurrentSeconds As Double = 0
    End Class

    Public Class Converter
        Private ReadOnly input As String
        Private ReadOnly info As Info
        Private ReadOnly item As myConvertItem = Nothing
        Private process As Process = Nothing
        Private stopped As Boolean = False

        ''' <summary>
        ''' Converts a list row's file to info.OutputAudioFullName, showing progress in the row.
        ''' </summary>
        Public Sub New(ByVal item As myConvertItem)
            Me.New(item.FullName, item.VideoToMP3Info)
            Me.item = item
        End Sub

        ''' <summary>
        ''' Converts a downloaded video, info.OutputVideoFullName, to info.OutputAudioFullName.
        ''' </summary>
        Public Sub New(ByVal info As Info)
            Me.New(info.OutputVideoFullName, info)
        End Sub

        Private Sub New(ByVal input As String, ByVal info As Info)
            Me.input = input
            Me.info = info
        End Sub

        Private Function Arguments() As String
            Dim codec As String
            Select Case info.OutputFormat
                Case ConvertToAudioFormat.WAV
                    codec = "-c:a pcm_s16le"
                Case ConvertToAudioFormat.OGG
                    codec = "-c:a libvorbis -q:a 5"
                Case ConvertToAudioFormat.AAC
                    codec = "-c:a aac -b:a " & info.OutputBitrate & "k"
                Case ConvertToAudioFormat.WMA
                    codec = "-c:a wmav2 -b:a " & info.OutputBitrate & "k"
                Case Else
                    codec = "-c:a libmp3lame -b:a " & info.OutputBitrate & "k"
            End Select
            ' -nostdin: ffmpeg reads no keys from the program's input (it would be stopped where the
            ' program runs in the background). The full output path, so that ffmpeg gets a name written
            ' with "\" as MONO_IOMAP reads it.
            Return String.Format("-nostdin -y -i ""{0}"" -vn {1} ""{2}""", input, codec, IO.Path.GetFullPath(info.OutputAudioFullName))
        End Function

        Private Sub SetStatus(ByVal status As ConvertStatus)
            If item IsNot Nothing Then item.ConvertStatus = status
        End Sub

        ''' <summary>
        ''' Runs the conversion to its end; True when the audio file was written.
        ''' </summary>
        Public Function StartConvert() As Boolean
            Dim ok As Boolean = False
            Try
                SetStatus(ConvertStatus.converting)
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.GetFullPath(info.OutputAudioFullName)))
                Dim exe As String = IO.Path.Combine(Application.StartupPath, Func.ffmpegName)
                If Not IO.File.Exists(exe) Then exe = "ffmpeg"
                Dim start As New ProcessStartInfo(exe, Arguments())
                start.UseShellExecute = False
                start.RedirectStandardError = True
                start.CreateNoWindow = True
                process = New Process
                process.StartInfo = start
                process.Start()
                Dim line As String = process.StandardError.ReadLine()
                While line IsNot Nothing
                    Dim time As Match = Regex.Match(line, "time=(\d+):(\d+):(\d+(\.\d+)?)")
                    If time.Success Then
                        info.CurrentSeconds = CInt(time.Groups(1).Value) * 3600 + CInt(time.Groups(2).Value) * 60 + Double.Parse(time.Groups(3).Value, CultureInfo.InvariantCulture)
                        If item IsNot Nothing Then item.ShowProgress()
                    End If
                    line = process.StandardError.ReadLine()
                End While
                process.WaitForExit()
                ok = Not stopped AndAlso process.ExitCode = 0 AndAlso IO.File.Exists(info.OutputAudioFullName)
            Catch ex As Exception
                Tools.Log(ex.ToString)
            End Try
            SetStatus(If(ok, ConvertStatus.Complete, ConvertStatus.error))
            If Func.RP IsNot Nothing Then
                If ok Then Func.RP.ConvertSuccessCount_Add() Else Func.RP.ConvertErrorCount_Add()
            End If
            Return ok
        End Function

        Public Sub StopConvert()
            stopped = True
            Try
                If process IsNot Nothing AndAlso Not process.HasExited Then process.Kill()
            Catch ex As Exception
            End Try
        End Sub
    End Class
End Class
