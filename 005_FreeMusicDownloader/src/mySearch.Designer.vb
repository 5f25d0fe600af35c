<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mySearch
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtKey = New System.Windows.Forms.TextBox()
        Me.Ctl_inputbox_background1 = New FreeMusicDownloader.ctl_inputbox_background()
        Me.btnSearch = New FreeMusicDownloader.mySearchButton()
        Me.ctlPlayer = New FreeMusicDownloader.MyPlayer()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel4
        '
        Me.Panel4.BackgroundImage = My.Resources.Resources.bg22
        Me.Panel4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel4.Controls.Add(Me.Ctl_inputbox_background1)
        Me.Panel4.Controls.Add(Me.btnSearch)
        Me.Panel4.Controls.Add(Me.ctlPlayer)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(3, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(467, 89)
        Me.Panel4.TabIndex = 6
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = My.Resources.Resources.search_bg_right
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(470, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(3, 89)
        Me.Panel3.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.BackgroundImage = My.Resources.Resources.search_bg_left
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(3, 89)
        Me.Panel2.TabIndex = 4
        '
        'txtKey
        '
        Me.txtKey.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtKey.BackColor = System.Drawing.Color.FromArgb(CType(CType(229, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(252, Byte), Integer))
        Me.txtKey.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtKey.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKey.ForeColor = System.Drawing.Color.Silver
        Me.txtKey.Location = New System.Drawing.Point(23, 21)
        Me.txtKey.Name = "txtKey"
        Me.txtKey.Size = New System.Drawing.Size(275, 13)
        Me.txtKey.TabIndex = 0
        Me.txtKey.Text = "Input keywords of the music..."
        '
        'Ctl_inputbox_background1
        '
        Me.Ctl_inputbox_background1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ctl_inputbox_background1.BackColor = System.Drawing.Color.Transparent
        Me.Ctl_inputbox_background1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ctl_inputbox_background1.Location = New System.Drawing.Point(15, 14)
        Me.Ctl_inputbox_background1.Name = "Ctl_inputbox_background1"
        Me.Ctl_inputbox_background1.Size = New System.Drawing.Size(287, 27)
        Me.Ctl_inputbox_background1.TabIndex = 4
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.Transparent
        Me.btnSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnSearch.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(308, 14)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(148, 27)
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.Text = "Search Music"
        Me.btnSearch.Title = "Search Musics"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'ctlPlayer
        '
        Me.ctlPlayer.Advertisement = "Enjoy music, enjoy life."
        Me.ctlPlayer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlPlayer.BackColor = System.Drawing.Color.Transparent
        Me.ctlPlayer.DurationSeconds = CType(0UI, UInteger)
        Me.ctlPlayer.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.ctlPlayer.ListviewPlaylist = Nothing
        Me.ctlPlayer.Location = New System.Drawing.Point(1, 52)
        Me.ctlPlayer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ctlPlayer.mediaFrom = FreeMusicDownloader.PlayAudioFrom.Local
        Me.ctlPlayer.mediaTitle = ""
        Me.ctlPlayer.mediaURL = ""
        Me.ctlPlayer.Name = "ctlPlayer"
        Me.ctlPlayer.NowPlaying = "Now playing:"
        Me.ctlPlayer.PanelRecordItem = Nothing
        Me.ctlPlayer.PlayerStatus = FreeMusicDownloader.PlayStatus.Stopped
        Me.ctlPlayer.Size = New System.Drawing.Size(460, 34)
        Me.ctlPlayer.TabIndex = 2
        '
        'mySearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.txtKey)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "mySearch"
        Me.Size = New System.Drawing.Size(473, 89)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ctlPlayer As FreeMusicDownloader.MyPlayer
    Friend WithEvents btnSearch As FreeMusicDownloader.mySearchButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Ctl_inputbox_background1 As FreeMusicDownloader.ctl_inputbox_background
    Friend WithEvents txtKey As System.Windows.Forms.TextBox

End Class
