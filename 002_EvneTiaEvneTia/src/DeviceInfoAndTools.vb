' Holds plain data objects for playback devices, recording devices with their input channel, and
' audio repeater settings, along with a shared Tools class of unrelated static helpers. The
' helpers read a window's text through user32 calls, cut or clean strings by their bytes in the
' system default code page, append timestamped lines to a log file, and turn recorder channel type
' values into names. Other helpers describe the operating system and pull the first regex match
' from text. The only shared state is the fileLog path, which must be set before Log can write
' anything.
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.VisualBasic.Logging
Imports System.IO
Imports System.Text.RegularExpressions

Public Class PlaybackDeviceInfo
    Public Property ID As Integer = 0

    Public Property DeviceType As DeviceType = DeviceType.Playback_Speakers

    Public Property FullName As String = ""

    Public Property Description As String = ""

    Public Property SoundCard As String = ""

    ''' <summary>
    ''' Only the full name is shown, so two devices with the same FullName look the same when
    ''' displayed.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return String.Format("{0}", Me.FullName)
    End Function
End Class

Public Class RecordingDeviceInfo
    Public Property ID As Integer = 0

    Public Property DeviceType As DeviceType = DeviceType.Unknown

    Public Property FullName As String = ""

    Public Property Description As String = ""

    Public Property SoundCard As String = ""

    Public Property ChannelID As Integer = 0

    Public Property ChannelName As String = ""

    Public Property ChannelType As AudioSoundRecorder.enumInputChannelTypes = 0

    Public Property StereoMixVolume As Integer = 0

    ''' <summary>
    ''' With no channel the device name is returned alone; a FullName of "X" with ChannelName "Mic"
    ''' gives "X (Mic)".
    ''' </summary>
    Public Overrides Function ToString() As String
        If Me.ChannelName = "" Then
            Return Me.FullName
        Else
            Return String.Format("{0} ({1})", Me.FullName, Me.ChannelName)
        End If
    End Function
End Class

Public Class AudioRepeaterArgs
    Public Enum Channel
        Mono
        Stereo
        Surround
        Surround51
        HomeTheater71
    End Enum

    Public Enum Priority
        Normal
        High
        Realtime
    End Enum

    Public Property SamplingRate As Integer = 44100

    Public Property BitsPerSample As Integer = 16

    Public Property Channels As AudioRepeaterArgs.Channel = AudioRepeaterArgs.Channel.Stereo

    Public Property BufferMs As Integer = 200

    Public Property Buffers As Integer = 20

    Public Property PriorityLevel As AudioRepeaterArgs.Priority = AudioRepeaterArgs.Priority.High
End Class

Public Class Tools
    Public Class API
        Private Declare Auto Function GetWindowText Lib "user32.dll" Alias "GetWindowText" (ByVal hwnd As IntPtr, ByVal lpString As StringBuilder, ByVal cch As Integer) As Integer

        Private Declare Auto Function GetWindowTextLength Lib "user32.dll" Alias "GetWindowTextLength" (ByVal hwnd As IntPtr) As Integer

        ''' <summary>
        ''' Returns Nothing for a non-positive handle or a window without text, and returns an empty
        ''' string when a call throws. A handle too large for Int32 makes ToInt32 throw, so it also
        ''' ends in the empty string.
        ''' </summary>
        Public Shared Function GetMessageBoxTextAPI(ByVal hWnd As IntPtr) As String
            Try
                If hWnd.ToInt32() <= 0 Then
                    Return Nothing
                End If

                Dim len As Integer = GetWindowTextLength(hWnd)
                If len = 0 Then
                    Return Nothing
                End If

                ' The capacity is one more than the text length to leave room for the terminating
                ' null, and that capacity is passed as the maximum count.
                Dim sb As New System.Text.StringBuilder("", len + 1)

                GetWindowText(hWnd, sb, sb.Capacity)
                Return sb.ToString()
            Catch ex As Exception
                Return ""
            End Try
        End Function

        Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer

        Public Declare Auto Function GetDlgItem Lib "user32.dll" Alias "GetDlgItem" (ByVal hDlg As IntPtr, ByVal nIDDlgItem As Integer) As IntPtr
    End Class

    ''' <summary>
    ''' Strings of 31 bytes or less come back unchanged, and an empty string gives an empty string.
    ''' </summary>
    Public Shared Function Get31String(ByVal content As String) As String
        Try
            If content <> "" Then
                Dim bContents As Byte() = System.Text.Encoding.[Default].GetBytes(content)
                Dim cutBytes As Byte() = Nothing

                If bContents.Length > 31 Then
                    Dim i As Short = 0

                    ' Copies bytes 0 through 30, so a 40-byte string keeps its first 31 bytes. A
                    ' multi-byte character split at that boundary decodes to a character outside
                    ' the pattern below.
                    While i <= 30
                        ReDim Preserve cutBytes(i)

                        cutBytes(i) = bContents(i)
                        i = CShort((i + 1))
                    End While
                    Dim name As String = System.Text.Encoding.[Default].GetString(cutBytes)
                    ' Only the first run of characters from the listed set is kept, so the result
                    ' ends at the first character outside that set.
                    Dim result As String = Regex.Match(name, "[\w\s\(\)\-\.\/\!\@\#\$\%\^\&\*_\=\+\\\[\]\\{\}\~\:\'\|\<\>\,]+").Value

                    Return result
                End If

                Return content
            End If

            Return ""
        Catch e As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Copies the string's bytes in the default code page, skipping zero bytes, then decodes and
    ''' trims the result.
    ''' </summary>
    Public Shared Function TrimByByte(ByVal content As String) As String
        Try
            If content <> "" Then
                Dim bContents As Byte() = System.Text.Encoding.[Default].GetBytes(content)
                Dim cutBytes As Byte() = Nothing

                For i As Integer = 0 To (bContents.Length - 1)
                    ' If every byte is zero, cutBytes stays Nothing, GetString throws, and the
                    ' catch returns an empty string.
                    If bContents(i).ToString() <> 0 Then
                        ReDim Preserve cutBytes(i)

                        cutBytes(i) = bContents(i)
                    End If
                Next
                Dim name As String = System.Text.Encoding.[Default].GetString(cutBytes).Trim()

                Return name
            End If

            Return ""
        Catch e As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Path used by Log. While it is empty, the StreamWriter constructor throws, the error is
    ''' swallowed, and nothing is logged.
    ''' </summary>
    Public Shared Property fileLog As String = ""

    ''' <summary>
    ''' Opens the file in append mode and closes it on each call, so each line is on disk once the
    ''' call returns. Any I/O error is silently ignored.
    ''' </summary>
    Public Shared Sub Log(ByVal content As String)
        Try
            Dim sw As StreamWriter
            sw = New StreamWriter(fileLog, True)

            With sw
                .WriteLine(Now.ToString & ":[EvneTia] ->  " + content)
                .Flush()
                .Close()
            End With

            sw = Nothing
        Catch e As Exception
        End Try
    End Sub

    Public Shared Function RemoveAllNonAlphanumeric(ByVal content As String) As String
        ' "\W" removes every character that is not a letter, digit or underscore. If nothing is
        ' left, as with "!!!", the original input is returned instead of an empty string.
        Dim strResult As String = Regex.Replace(content, "\W", "").Trim()

        If strResult <> "" Then
            Return strResult
        Else
            Return content
        End If
    End Function

    ''' <summary>
    ''' Values with no listed name come back as their number in text, so 12 gives "12".
    ''' </summary>
    Public Shared Function GetInputChannelType(ByVal t As AudioSoundRecorder.enumInputChannelTypes) As String
        Select Case CInt(t)
            Case 10
                Return "INPUT_CHANNEL_TYPE_ANALOG"
            Case 5
                Return "INPUT_CHANNEL_TYPE_ANALOG_AUDIO_CD"
            Case 9
                Return "INPUT_CHANNEL_TYPE_AUX"
            Case 3
                Return "INPUT_CHANNEL_TYPE_DIGITAL_INTERFACE"
            Case 2
                Return "INPUT_CHANNEL_TYPE_LINEIN"
            Case 1
                Return "INPUT_CHANNEL_TYPE_MIC"
            Case 4
                Return "INPUT_CHANNEL_TYPE_MIDI_SYNTH"
            Case 7
                Return "INPUT_CHANNEL_TYPE_PC_SPEAKER"
            Case 6
                Return "INPUT_CHANNEL_TYPE_PHONE"
            Case 0
                Return "INPUT_CHANNEL_TYPE_UNDEF"
            Case 8
                Return "INPUT_CHANNEL_TYPE_WAVEMIX"
            Case Else
                Return CStr(CInt(t))
        End Select
    End Function

    ''' <summary>
    ''' The primary result joins ProductName, CurrentVersion and BuildLab from the registry. A
    ''' missing value gives an empty part rather than an error.
    ''' </summary>
    Public Shared Function GetOSDisplayString() As Object
        Try
            Dim key As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion"
            Dim nProductName As String = CStr(My.Computer.Registry.GetValue(key, "ProductName", ""))

            Dim nCurrentVersion As String = CStr(My.Computer.Registry.GetValue(key, "CurrentVersion", ""))

            Dim nBuildLab As String = CStr(My.Computer.Registry.GetValue(key, "BuildLab", ""))

            Return String.Format("{0} {1} # {2}", nProductName, nCurrentVersion, nBuildLab)
        Catch e As Exception
            ' This path is used only when the registry read throws. It maps the major and minor
            ' version to a name.
            Dim _MajorVersion As Short = CShort(Environment.OSVersion.Version.Major)

            Dim _MinorVersion As Short = CShort(Environment.OSVersion.Version.Minor)

            ' Major versions at or below 5 are matched only on minor 0 to 2, and later versions
            ' only on minor 0 or 1. Any other pair falls through to "Unknown Operating System".
            If _MajorVersion <= 5 Then

                Select Case _MinorVersion
                    Case 0
                        Return "Windows 2000"
                    Case 1
                        Return "Windows XP"
                    Case 2
                        Return "Windows XP 64-Bit Edition | Windows Server 2003 | Windows Server 2003 R2"
                End Select
            Else

                Select Case _MinorVersion
                    Case 0
                        Return "Windows Vista | Windows Server 2008"
                    Case 1
                        Return "Windows 7 | Windows Server 2008 R2"
                End Select
            End If
        End Try

        Return "Unknown Operating System"
    End Function

    ''' <summary>
    ''' Returns True for every major version below 6, not only for Windows XP.
    ''' </summary>
    Public Shared Function isXP() As Boolean
        Dim os As OperatingSystem = System.Environment.OSVersion()

        If os.Version.Major >= 6 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns the first match, trimmed, or an empty string if the pattern does not match.
    ''' </summary>
    Public Shared Function regGet(ByVal content As String, ByVal regexp As String) As String
        For Each m As Match In Regex.Matches(content, regexp)
            Return m.Value.Trim()
        Next

        Return ""
    End Function
End Class
