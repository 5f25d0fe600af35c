''' <summary>
''' Read-only log viewer. The constructor puts the given text into the rich text box once the
''' designer controls exist. Load localizes the captions and disables the copy link when that text
''' is empty. The link copies the whole text to the clipboard and confirms with a message box.
''' </summary>
Public Class frmDownloadLog

    Public Sub New(ByVal content As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        rtbInformation.Text = content
    End Sub

#Region "Events"
    Private Sub frmDownloadLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Icon
        Me.Icon = My.Resources.logo
        'Language
        Me.Text = Lang.menuDownloadLogs
        'AppOnTop
        Me.TopMost = Config.AppOnTop

        Me.btnClose.Text = Lang.btnClose
        Me.llCopy.Text = Lang.btnCopyToClipboard

        'Controls align
        Lang.Layout.Align2RightWindow(Me, btnClose, Nothing, Nothing, Nothing, Nothing)

        'disable link if no value
        Me.llCopy.Enabled = Me.rtbInformation.Text <> ""
    End Sub

    Private Sub btnClose_myClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub llCopy_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llCopy.LinkClicked
        ' This check repeats the Load guard, so an empty box never reaches the clipboard call.
        If Me.rtbInformation.Text <> "" Then
            My.Computer.Clipboard.SetText(rtbInformation.Text)
            Interaction.MsgBox(Lang.commCopiedToClipboard, MsgBoxStyle.Information, App.AppName)
        End If
    End Sub
#End Region

End Class
