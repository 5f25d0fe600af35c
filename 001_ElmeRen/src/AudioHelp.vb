' Turns an audio file into a usable WAV file path and reads a file's duration.
' get_wav_from_any_file is the entry point. It calls getAudioType, which classifies the file by
' MediaInfo's first audio stream and falls back to the file extension. WAV input is passed back
' unchanged. Other known types go to convertFileToWAV, which decodes MP3 in-process with NAudio
' and sends the other types, or a failed MP3 decode, to an external command-line decoder. All
' methods are shared and keep no state, and conversion failures show up as an empty string or
' UNKNOWN, with exception text in the ByRef error argument.
Imports System.IO
Imports System.Windows.Forms
Imports MediaInfoWrapper
Imports System.Diagnostics
Imports NAudio.Wave

Public Class AudioHelp
    Public Enum audioType
        UNKNOWN = 0
        MP3 = 1
        OGG = 2
        AAC = 3
        WMA = 4
        WAV = 5
    End Enum

    ''' <summary>
    ''' Returns whole seconds, treating PlayTime as milliseconds. CInt rounds half to even, so 2500
    ''' becomes 2.5 and then 2. A file with a video stream, no audio, a non-numeric time or any
    ''' exception gives 0.
    ''' </summary>
    Public Shared Function getDuration(ByVal file As String) As Integer
        Try
            Dim mediaInfo = New MediaInfo(file)
            If mediaInfo.AudioCount > 0 AndAlso mediaInfo.VideoCount = 0 Then
                Dim durationString As String = mediaInfo.General(0).PlayTime
                If IsNumeric(durationString) Then
                    Dim milliseconds = CDbl(mediaInfo.General(0).PlayTime)
                    Dim parsedDuration As Integer = CInt((milliseconds / 1000))
                    Return parsedDuration
                End If
                Return 0
            End If
        Catch e As Exception
            Return 0
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' errorMsg is written only when an exception is thrown; otherwise it keeps the caller's value.
    ''' </summary>
    Public Shared Function getAudioType(ByVal file As String, ByRef errorMsg As String) As AudioHelp.audioType
        Try
            Dim mediaInfo = New MediaInfo(file)
            If mediaInfo.AudioCount > 0 AndAlso mediaInfo.VideoCount = 0 Then
                ' The format is matched by substring, and the first match wins, so a format name
                ' containing both MPEG and AAC is reported as MP3.
                Dim fileFormat As String = mediaInfo.Audio(0).Format
                ' Audio Format
                If fileFormat.Contains("MPEG") Then
                    Return AudioHelp.audioType.MP3
                End If
                If fileFormat.Contains("AAC") Then
                    Return AudioHelp.audioType.AAC
                End If
                If fileFormat.Contains("OGG") OrElse fileFormat.Contains("Vorbis") Then
                    Return AudioHelp.audioType.OGG
                End If
                If fileFormat.Contains("WMA") OrElse fileFormat.Contains("Windows Media") Then
                    Return AudioHelp.audioType.WMA
                End If
                If fileFormat.Contains("PCM") OrElse fileFormat.Contains("Wave") Then
                    Return AudioHelp.audioType.WAV
                End If
            End If

            ' A file with video, no audio or an unmatched format lands here. For example
            ' "Song.WAV" gives "wav", and a path with no extension gives UNKNOWN.
            Dim extension = System.IO.Path.GetExtension(file).Replace(".", "").Trim().ToLower()
            If extension = "wav" Then
                Return AudioHelp.audioType.WAV
            End If
            Return AudioHelp.audioType.UNKNOWN
        Catch e As Exception
            errorMsg = e.ToString()
        End Try

        Return AudioHelp.audioType.UNKNOWN
    End Function

    ''' <summary>
    ''' Returns the path of a new temporary WAV file, or "" when the type has no converter or
    ''' conversion fails. An exception's text is written to errorMessage.
    ''' </summary>
    Private Shared Function convertFileToWAV(ByVal file As String, ByVal audioType As audioType, ByRef errorMessage As String) As String
        Dim filename = ""
        Dim arguments = ""
        Dim outputFilePath As String = ""
        Dim tempFilePath As String = ""
        Try
            ' GetTempFileName creates an empty placeholder file, and the output goes to that name
            ' plus ".wav". Finally removes the placeholder even after a successful Return.
            tempFilePath = System.IO.Path.GetTempFileName()
            outputFilePath = tempFilePath + ".wav"
            Select Case audioType
                Case AudioHelp.audioType.MP3
                    Dim mp3Stream = New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Try
                        ' Decodes MP3 frames, converts them to PCM and writes the WAV. If anything
                        ' throws, the Catch switches to the external lame decoder instead of
                        ' failing.
                        Using reader = New Mp3FileReader(mp3Stream, AddressOf Mp3FrameDecompressor.Create)
                            Using stream As WaveStream = WaveFormatConversionStream.CreatePcmStream(reader)
                                WaveFileWriter.CreateWaveFile(outputFilePath, stream)
                            End Using
                            reader.Close()
                            reader.Dispose()
                        End Using
                        If mp3Stream IsNot Nothing Then
                            mp3Stream.Close()
                            mp3Stream.Dispose()
                        End If
                        Return outputFilePath
                    Catch e As Exception
                        If mp3Stream IsNot Nothing Then
                            mp3Stream.Close()
                        End If
                        filename = "lame"
                        arguments = String.Format("--decode ""{0}"" ""{1}""", file, outputFilePath)
                    End Try
                Case AudioHelp.audioType.OGG
                    filename = "oggdec"
                    arguments = String.Format("""{0}"" -o ""{1}""", file, outputFilePath)
                Case AudioHelp.audioType.WMA
                    filename = "ZenvitorAudioHelperWMA.dll"
                    arguments = String.Format("""{0}"" ""{1}""", file, outputFilePath)
                Case AudioHelp.audioType.AAC
                    ' Each tool takes its input and output in its own order; faad gets the output
                    ' after -o, before the input.
                    filename = "faad"
                    arguments = String.Format("-o ""{0}"" ""{1}""", outputFilePath, file)
            End Select

            ' These are set only when an external tool was chosen; otherwise control falls through
            ' to cleanup and an empty result.
            If filename <> "" AndAlso arguments <> "" Then
                Using Proc As New Process()
                    With Proc
                        Dim StartInfo = Proc.StartInfo
                        StartInfo.FileName = filename
                        ' Redirecting the output streams requires UseShellExecute set to False.
                        StartInfo.UseShellExecute = False
                        StartInfo.RedirectStandardOutput = True
                        StartInfo.RedirectStandardError = True
                        StartInfo.CreateNoWindow = True
                        StartInfo.Arguments = arguments
                        StartInfo.WorkingDirectory = Application.StartupPath

                        ' Both streams are read asynchronously so the tool cannot stall on a full
                        ' pipe while WaitForExit blocks.
                        AddHandler Proc.OutputDataReceived, AddressOf OutputDataHandler
                        AddHandler Proc.ErrorDataReceived, AddressOf OutputDataHandler
                        .Start()

                        .BeginOutputReadLine()
                        .BeginErrorReadLine()
                        .WaitForExit()
                        ' A nonzero exit code falls through to deleting any partial output.
                        If .ExitCode = 0 Then
                            ' Successful
                            Return outputFilePath
                        End If
                    End With
                End Using
            End If

        Catch e As Exception
            errorMessage = e.ToString()
        Finally
            If tempFilePath <> "" Then
                System.IO.File.Delete(tempFilePath)
            End If
        End Try

        ' Removes a half-written file so a failed call leaves nothing behind the empty result.
        If outputFilePath <> "" AndAlso System.IO.File.Exists(outputFilePath) Then
            System.IO.File.Delete(outputFilePath)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Subscribed only so the redirected lines are consumed; their text is discarded.
    ''' </summary>
    Private Shared Sub OutputDataHandler(ByVal sendingProcess As Object, ByVal outLine As DataReceivedEventArgs)
    End Sub

    ''' <summary>
    ''' WAV input comes back as the same path, and other types as a new temporary file that this
    ''' class never deletes. A caller can compare the result with input to decide whether to clean
    ''' up.
    ''' </summary>
    Public Shared Function get_wav_from_any_file(ByVal input As String, ByRef errorMsg As String) As String
        Try
            Dim audioType = getAudioType(input, errorMsg)
            If audioType = AudioHelp.audioType.UNKNOWN Then
                Return ""
            End If
            If audioType = AudioHelp.audioType.WAV Then
                Return input
            End If

            Return convertFileToWAV(input, audioType, errorMsg)
        Catch e As Exception
            errorMsg = e.ToString()
        End Try
        Return ""
    End Function
End Class
