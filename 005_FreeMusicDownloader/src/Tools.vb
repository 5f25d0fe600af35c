Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Helpers used all over the program; text and web helpers hand on to LorviVio.tools.
''' </summary>
Public Module Tools

    ''' <summary>
    ''' Appends a time-stamped line to the log file; a failure to write is dropped.
    ''' </summary>
    Public Sub Log(ByVal text As String)
        Try
            File.AppendAllText(Config.file_log, String.Format("[{0:yyyy-MM-dd HH:mm:ss}] {1}{2}", Now, text, Environment.NewLine))
        Catch ex As Exception
        End Try
    End Sub

#Region "Text"
    ''' <summary>
    ''' The first match, trimmed, or "".
    ''' </summary>
    Public Function regGet(ByVal content As String, ByVal pattern As String) As String
        Return LorviVio.tools.GetRegExp(If(content, ""), pattern)
    End Function

    Public Function regGetAll(ByVal content As String, ByVal pattern As String) As ArrayList
        Return GarvoVia.Tools.regGetAll(If(content, ""), pattern)
    End Function

    Public Function RemoveHtmlTags(ByVal html As String) As String
        Return System.Web.HttpUtility.HtmlDecode(GarvoVia.Tools.RemoveHtmlTags(html)).Trim()
    End Function

    Public Function UrlEncode(ByVal text As String) As String
        Return LorviVio.tools.UrlEncode(text)
    End Function

    Public Function UrlDecode(ByVal text As String) As String
        Return LorviVio.tools.UrlDecode(text)
    End Function

    ''' <summary>
    ''' The MD5 of the text in lowercase hex.
    ''' </summary>
    Public Function Encrypt(ByVal text As String, ByVal length As Short) As String
        Return LorviVio.tools.Enc(text, length)
    End Function

    Public Function IsValidEmail(ByVal email As String, ByVal maxLength As Integer) As Boolean
        If email Is Nothing OrElse email.Length > maxLength Then Return False
        Return Regex.IsMatch(email, "^[^@\s]+@[^@\s]+\.[^@\s]+$")
    End Function

    Public Class Base64
        Public Shared Function Encoder(ByVal content As String) As String
            Return LorviVio.tools.Base64.Encoder(content)
        End Function

        ''' <summary>
        ''' Text that isn't Base64 gives "".
        ''' </summary>
        Public Shared Function Decoder(ByVal content As String) As String
            Try
                Return LorviVio.tools.Base64.Decoder(content)
            Catch ex As Exception
                Return ""
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Tools.XML.Encode; a field rather than a nested class, so that it doesn't hide the Xml
    ''' namespace from the files' type names (Xml.XmlDocument).
    ''' </summary>
    Public ReadOnly XML As New XmlEscaper

    Public Class XmlEscaper
        ''' <summary>
        ''' Escapes text for an XML attribute or element.
        ''' </summary>
        Public Function Encode(ByVal text As String) As String
            Return System.Security.SecurityElement.Escape(If(text, ""))
        End Function
    End Class
#End Region

#Region "Time and size"
    ''' <summary>
    ''' hh:mm:ss, e.g. 3725 gives 01:02:05.
    ''' </summary>
    Public Function FormatTimeFromSeconds(ByVal seconds As Long) As String
        Return String.Format("{0:00}:{1:00}:{2:00}", seconds \ 3600, (seconds Mod 3600) \ 60, seconds Mod 60)
    End Function

    ''' <summary>
    ''' mm:ss, e.g. 245 gives 04:05.
    ''' </summary>
    Public Function FormatTimeFromSeconds2(ByVal seconds As Long) As String
        Return String.Format("{0:00}:{1:00}", seconds \ 60, seconds Mod 60)
    End Function

    ''' <summary>
    ''' mm:ss under an hour, hh:mm:ss from an hour on.
    ''' </summary>
    Public Function GetDuration(ByVal seconds As Long) As String
        Return If(seconds >= 3600, FormatTimeFromSeconds(seconds), FormatTimeFromSeconds2(seconds))
    End Function

    ''' <summary>
    ''' Bytes in the largest unit that keeps a whole part, e.g. 9814671 with 2 decimals gives
    ''' "9.36 MB".
    ''' </summary>
    Public Function FormatSize(ByVal bytes As Double, ByVal decimals As Integer) As String
        Return GarvoVia.Tools.FormatSizeFromByte(bytes, decimals)
    End Function

    Public Function GetAutoNameFromTime() As String
        Return GarvoVia.Tools.GetAutoNameFromTime(False)
    End Function
#End Region

#Region "Streams and files"
    Public Function GetStreamFromString(ByVal text As String) As Stream
        Return GarvoVia.Tools.GetStreamFromString(If(text, ""))
    End Function

    Public Function GetStringFromStream(ByVal stream As Stream) As String
        Using reader As New StreamReader(stream, System.Text.Encoding.UTF8)
            Return reader.ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' A file embedded in the program, by its file name.
    ''' </summary>
    Public Function GetResource(ByVal name As String) As Stream
        Return GetType(Tools).Assembly.GetManifestResourceStream("FreeMusicDownloader." & name)
    End Function

    Public Function getStringFromFile(ByVal path As String) As String
        If File.Exists(path) Then Return File.ReadAllText(path)
        Return ""
    End Function

    Public Sub writeStringToile(ByVal path As String, ByVal text As String)
        File.WriteAllText(path, text)
    End Sub

    Public Function GetURLFromFilePath(ByVal path As String) As String
        Return New Uri(IO.Path.GetFullPath(path)).AbsoluteUri
    End Function

    ''' <summary>
    ''' Opens an address or file with what the desktop has for it; a failure is dropped.
    ''' </summary>
    Public Sub Open(ByVal path As String)
        LorviVio.tools.Open(path)
    End Sub

    ''' <summary>
    ''' Shows the file selected in the file manager, or opens its folder where that can't be
    ''' done.
    ''' </summary>
    Public Sub BrowseAndSeletedFile(ByVal file As String)
        Try
            Process.Start("explorer.exe", "/select,""" & file & """")
        Catch ex As Exception
            Open(IO.Path.GetDirectoryName(file))
        End Try
    End Sub

    ''' <summary>
    ''' Shows the file's place, size, length and format.
    ''' </summary>
    Public Sub ShowFileInformation(ByVal file As String)
        Dim text As New System.Text.StringBuilder
        text.AppendLine(Lang.commFileName & ": " & IO.Path.GetFileName(file))
        text.AppendLine(IO.Path.GetDirectoryName(file))
        If IO.File.Exists(file) Then
            Dim info As MediaInfo.Info = MediaInfo.getMediaInfo(file)
            text.AppendLine(Lang.commSize & ": " & FormatSize(New FileInfo(file).Length, 2))
            If info.isAudio Then
                text.AppendLine(Lang.commDuration & ": " & GetDuration(info.seconds))
                text.AppendLine(Lang.commFormat & ": " & If(info.isMP3, "MP3", If(info.isAAC, "AAC", info.format)))
            End If
        End If
        Msgbox.Show(text.ToString(), MsgBoxStyle.Information, False, False)
    End Sub
#End Region

    ''' <summary>
    ''' The program's message box: the text beside an icon for its style, with Yes and No for a
    ''' question and OK otherwise.
    ''' </summary>
    Public Class Msgbox

        Private Sub New(ByVal text As String, ByVal style As MsgBoxStyle)
            InitializeComponent()
            Me.Text = App.AppName
            SuspendLayout()
            If (style And MsgBoxStyle.Critical) = MsgBoxStyle.Critical Then
                picIcon.Image = My.Resources.message_error
            ElseIf (style And MsgBoxStyle.Question) = MsgBoxStyle.Question Then
                picIcon.Image = My.Resources.message_question
            End If
            lblText.Text = text
            lblText.AutoSize = True
            lblText.MaximumSize = New Size(420, 0)
            lblText.Location = New Point(picIcon.Right + 12, 14)
            pButtons.Location = New Point(12, Math.Max(picIcon.Bottom, lblText.Bottom) + 14)
            ResumeLayout()
            If (style And MsgBoxStyle.YesNo) = MsgBoxStyle.YesNo Or (style And MsgBoxStyle.Question) = MsgBoxStyle.Question Then
                Dim no As New Button
                no.Text = Lang.btnNo
                no.DialogResult = DialogResult.No
                Dim yes As New Button
                yes.Text = Lang.btnYes
                yes.DialogResult = DialogResult.Yes
                pButtons.Controls.AddRange(New Control() {no, yes})
                AcceptButton = yes
                CancelButton = no
            Else
                Dim ok As New Button
                ok.Text = Lang.btnOK
                ok.DialogResult = DialogResult.OK
                pButtons.Controls.Add(ok)
                AcceptButton = ok
                CancelButton = ok
            End If
        End Sub

        ''' <summary>
        ''' Shows the box over owner; sound plays the system's sound first.
        ''' </summary>
        Public Overloads Shared Function Show(ByVal text As String, ByVal style As MsgBoxStyle, ByVal owner As Form, ByVal sound As Boolean) As DialogResult
            Return ShowBox(text, style, owner, Config.AppOnTop, sound)
        End Function

        ''' <summary>
        ''' Shows the box, on top of every window when topMost.
        ''' </summary>
        Public Overloads Shared Function Show(ByVal text As String, ByVal style As MsgBoxStyle, ByVal topMost As Boolean, ByVal sound As Boolean) As DialogResult
            Return ShowBox(text, style, Nothing, topMost OrElse Config.AppOnTop, sound)
        End Function

        Private Shared Function ShowBox(ByVal text As String, ByVal style As MsgBoxStyle, ByVal owner As Form, ByVal topMost As Boolean, ByVal sound As Boolean) As DialogResult
            Using box As New Msgbox(text, style)
                box.TopMost = topMost
                If sound Then System.Media.SystemSounds.Asterisk.Play()
                Return box.ShowDialog(owner)
            End Using
        End Function
    End Class

End Module
