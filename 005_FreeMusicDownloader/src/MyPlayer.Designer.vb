<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyPlayer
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MyPlayer))
        Me.TimerPosition = New System.Windows.Forms.Timer(Me.components)
        Me.lblTime = New System.Windows.Forms.Label()
        Me.Timer_Loop = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblNowPlaying = New System.Windows.Forms.Label()
        Me.wmpPlayer = New AxWMPLib.AxWindowsMediaPlayer()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tbVolume = New FreeMusicDownloader.myTrackBar()
        Me.btnPlay = New FreeMusicDownloader.myButton()
        Me.btnPause = New FreeMusicDownloader.myButton()
        Me.tbPosition = New FreeMusicDownloader.myTrackBar()
        Me.btnNext = New FreeMusicDownloader.myButton()
        Me.btnPre = New FreeMusicDownloader.myButton()
        CType(Me.wmpPlayer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TimerPosition
        '
        Me.TimerPosition.Interval = 1000
        '
        'lblTime
        '
        Me.lblTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTime.AutoSize = True
        Me.lblTime.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.lblTime.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblTime.Location = New System.Drawing.Point(365, 7)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(63, 12)
        Me.lblTime.TabIndex = 6
        Me.lblTime.Text = "00:00 / 00:00"
        '
        'Timer_Loop
        '
        Me.Timer_Loop.Interval = 1000
        '
        'lblNowPlaying
        '
        Me.lblNowPlaying.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNowPlaying.AutoEllipsis = True
        Me.lblNowPlaying.Font = New System.Drawing.Font("Tahoma", 7.0!)
        Me.lblNowPlaying.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblNowPlaying.Location = New System.Drawing.Point(115, 5)
        Me.lblNowPlaying.Name = "lblNowPlaying"
        Me.lblNowPlaying.Size = New System.Drawing.Size(208, 14)
        Me.lblNowPlaying.TabIndex = 12
        Me.lblNowPlaying.Text = "Enjoy music, enjoy life."
        Me.lblNowPlaying.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'wmpPlayer
        '
        Me.wmpPlayer.Enabled = True
        Me.wmpPlayer.Location = New System.Drawing.Point(193, 5)
        Me.wmpPlayer.Name = "wmpPlayer"
        Me.wmpPlayer.OcxState = CType(resources.GetObject("wmpPlayer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.wmpPlayer.Size = New System.Drawing.Size(41, 16)
        Me.wmpPlayer.TabIndex = 16
        Me.wmpPlayer.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.volume
        Me.PictureBox1.Location = New System.Drawing.Point(339, 22)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(12, 9)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        '
        'tbVolume
        '
        Me.tbVolume.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbVolume.BackColor = System.Drawing.Color.Transparent
        Me.tbVolume.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.tbVolume.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tbVolume.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tbVolume.IsScrolling = False
        Me.tbVolume.Location = New System.Drawing.Point(358, 23)
        Me.tbVolume.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbVolume.Max = 100
        Me.tbVolume.Min = 0
        Me.tbVolume.Name = "tbVolume"
        Me.tbVolume.Size = New System.Drawing.Size(70, 7)
        Me.tbVolume.TabIndex = 13
        Me.tbVolume.Value = 100
        '
        'btnPlay
        '
        Me.btnPlay.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPlay.Location = New System.Drawing.Point(35, 7)
        Me.btnPlay.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.btnPlay.MouseDown_Image = My.Resources.play3
        Me.btnPlay.MouseNormal_Image = My.Resources.play1
        Me.btnPlay.MouseOver_Image = My.Resources.play2
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(34, 30)
        Me.btnPlay.TabIndex = 0
        '
        'btnPause
        '
        Me.btnPause.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPause.Location = New System.Drawing.Point(35, 7)
        Me.btnPause.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.btnPause.MouseDown_Image = My.Resources.paused3
        Me.btnPause.MouseNormal_Image = My.Resources.paused1
        Me.btnPause.MouseOver_Image = My.Resources.paused2
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(34, 26)
        Me.btnPause.TabIndex = 10
        Me.btnPause.Visible = False
        '
        'tbPosition
        '
        Me.tbPosition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbPosition.BackColor = System.Drawing.Color.Transparent
        Me.tbPosition.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tbPosition.Cursor = System.Windows.Forms.Cursors.Hand
        Me.tbPosition.Enabled = False
        Me.tbPosition.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.tbPosition.IsScrolling = False
        Me.tbPosition.Location = New System.Drawing.Point(116, 23)
        Me.tbPosition.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbPosition.Max = 100
        Me.tbPosition.Min = 0
        Me.tbPosition.Name = "tbPosition"
        Me.tbPosition.Size = New System.Drawing.Size(207, 7)
        Me.tbPosition.TabIndex = 7
        Me.tbPosition.Value = 0
        '
        'btnNext
        '
        Me.btnNext.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.Location = New System.Drawing.Point(69, 9)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.btnNext.MouseDown_Image = My.Resources.next3
        Me.btnNext.MouseNormal_Image = My.Resources.next1
        Me.btnNext.MouseOver_Image = My.Resources.next2
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(32, 26)
        Me.btnNext.TabIndex = 2
        '
        'btnPre
        '
        Me.btnPre.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPre.Location = New System.Drawing.Point(3, 9)
        Me.btnPre.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.btnPre.MouseDown_Image = My.Resources.previous3
        Me.btnPre.MouseNormal_Image = My.Resources.previous1
        Me.btnPre.MouseOver_Image = My.Resources.previous2
        Me.btnPre.Name = "btnPre"
        Me.btnPre.Size = New System.Drawing.Size(32, 26)
        Me.btnPre.TabIndex = 1
        '
        'MyPlayer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.wmpPlayer)
        Me.Controls.Add(Me.tbVolume)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblNowPlaying)
        Me.Controls.Add(Me.btnPlay)
        Me.Controls.Add(Me.btnPause)
        Me.Controls.Add(Me.tbPosition)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnPre)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "MyPlayer"
        Me.Size = New System.Drawing.Size(436, 34)
        CType(Me.wmpPlayer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPlay As myButton
    Friend WithEvents btnPre As myButton
    Friend WithEvents btnNext As myButton
    Friend WithEvents TimerPosition As System.Windows.Forms.Timer
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents Timer_Loop As System.Windows.Forms.Timer 'time loop 
    Friend WithEvents btnPause As myButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tbPosition As MyTrackBar
    Friend WithEvents lblNowPlaying As System.Windows.Forms.Label
    Friend WithEvents tbVolume As MyTrackBar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents wmpPlayer As AxWMPLib.AxWindowsMediaPlayer
End Class
