' Displays log text in a rich text box and lets the user copy it, save it as a .txt file, or clear
' it. The constructor stores optional content before Load runs. Load then shows that content, or
' falls back to reading the configured log file when none was passed. The Save and Copy controls
' are enabled only while the box holds text.
Option Strict On
Public Class frmViewLog
    ''' <summary>
    ''' Empty string is the sentinel for "no content supplied, read the log file instead".
    ''' </summary>
    Dim logContent As String = ""

    Public Sub New(Optional ByVal Content As String = "")
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        logContent = Content
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub llCopy_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llCopy.LinkClicked
        ' Guarded because Clipboard.SetText rejects empty text.
        If (rtbContent.Text) <> "" Then
            My.Computer.Clipboard.SetText(rtbContent.Text)
            Interaction.MsgBox(Lang.commCopiedToClipboard, MsgBoxStyle.Information, App.AppName)
        End If
    End Sub

    Private Sub frmViewLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.logo
        Me.Text = App.AppName
        Me.TopMost = Config.AppOnTop

        btnClose.Text = Lang.btnClose
        llCopy.Text = Lang.btnCopyToClipboard
        btnSaveAs.Text = Lang.commSaveAs
        btnClear.Text = Lang.btnClear

        Lang.Layout.Align2RightWindow(Me, btnClose, btnClear, btnSaveAs, Nothing, Nothing)

        rtbContent.Clear()
        If logContent <> "" Then
            rtbContent.AppendText(logContent)
        Else
            rtbContent.AppendText(Tools.getStringFromFile(Config.file_log))
        End If
        ' Example: an empty log file leaves both Save and Copy disabled.
        btnSaveAs.Enabled = (rtbContent.Text <> "")
        llCopy.Enabled = (rtbContent.Text <> "")
    End Sub

    Private Sub btnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveAs.Click
        Dim sDlg As New SaveFileDialog()
        sDlg.Filter = "Text file|*.txt"
        sDlg.DefaultExt = ".txt"
        ' The default name combines the app name with a time-based suffix, for example "AppName
        ' <time>.txt".
        sDlg.FileName = String.Format("{0} {1}.txt", App.AppName, Tools.GetAutoNameFromTime)
        If sDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If sDlg.FileName <> "" Then
                IO.File.WriteAllText(sDlg.FileName, rtbContent.Text)
            End If
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ' Truncates the log file on disk even when the form was opened with passed-in content
        ' rather than the file's text.
        Tools.writeStringToile(Config.file_log, "")
        rtbContent.Clear()
        ' Re-evaluated after clearing so Copy and Save become disabled, matching the rule applied
        ' in Load.
        llCopy.Enabled = (rtbContent.Text <> "")
        btnSaveAs.Enabled = (rtbContent.Text <> "")
    End Sub
End Class
