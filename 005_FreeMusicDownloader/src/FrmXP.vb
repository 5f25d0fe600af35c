''' <summary>
''' Shows a help dialog for audio recording on Windows XP. On load it sets localized captions, fills
''' the embedded browser with an HTML resource after placeholder substitution, and lets the checkbox
''' turn off the config flag that controls whether this help is shown again.
''' </summary>
Public Class frmXP
    Private Sub frmXP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.logo
        Me.Text = "Couldn't record audio on Windows XP?"
        Me.TopMost = Config.AppOnTop
        btnClose.Text = Lang.btnClose
        ckDontShow.Text = Lang.commDonntAsk

        Lang.Layout.Align2RightWindow(Me, btnClose, Nothing, Nothing, Nothing, Nothing)

        Dim strHTMLtext As String = Tools.GetStringFromStream(Tools.GetResource("help-xp.html"))
        ' Replace is literal and affects every occurrence; a template lacking a placeholder simply
        ' passes through unchanged.
        strHTMLtext = strHTMLtext.Replace("{AppName}", App.AppName)
        strHTMLtext = strHTMLtext.Replace("{style_image_path}", Config.dir_styleImage)

        wb.DocumentText = strHTMLtext
    End Sub

    Private Sub ckDontShow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckDontShow.CheckedChanged
        ' Inverted on purpose: ticking the box stores False, so the flag means "keep showing XP
        ' help".
        Config.Recording_ShowXPHelp = Not (ckDontShow.Checked)
    End Sub

    Private Sub btnClose_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
