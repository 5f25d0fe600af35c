<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecordRadioTips
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.cbDontShow = New System.Windows.Forms.CheckBox()
        Me.p = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnClose = New System.Windows.Forms.LinkLabel()
        Me.TimerShow = New System.Windows.Forms.Timer(Me.components)
        Me.TimerClose = New System.Windows.Forms.Timer(Me.components)
        Me.Ctl_message_window1 = New FreeMusicDownloader.ctl_message_window()
        Me.p.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.AutoEllipsis = True
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(30, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(230, 42)
        Me.lblTitle.TabIndex = 121
        Me.lblTitle.Text = "Audio Recorder is turned on, you can check and control it from here!"
        '
        'cbDontShow
        '
        Me.cbDontShow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbDontShow.AutoSize = True
        Me.cbDontShow.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.cbDontShow.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cbDontShow.Location = New System.Drawing.Point(12, 58)
        Me.cbDontShow.Name = "cbDontShow"
        Me.cbDontShow.Size = New System.Drawing.Size(133, 17)
        Me.cbDontShow.TabIndex = 122
        Me.cbDontShow.Text = "Don's show this again."
        Me.cbDontShow.UseVisualStyleBackColor = False
        '
        'p
        '
        Me.p.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.p.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.p.Controls.Add(Me.PictureBox1)
        Me.p.Controls.Add(Me.btnClose)
        Me.p.Controls.Add(Me.lblTitle)
        Me.p.Controls.Add(Me.cbDontShow)
        Me.p.Location = New System.Drawing.Point(8, 7)
        Me.p.Name = "p"
        Me.p.Size = New System.Drawing.Size(272, 83)
        Me.p.TabIndex = 124
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.information
        Me.PictureBox1.Location = New System.Drawing.Point(8, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 125
        Me.PictureBox1.TabStop = False
        '
        'btnClose
        '
        Me.btnClose.AutoSize = True
        Me.btnClose.Location = New System.Drawing.Point(230, 60)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(33, 13)
        Me.btnClose.TabIndex = 124
        Me.btnClose.TabStop = True
        Me.btnClose.Text = "Close"
        '
        'TimerShow
        '
        Me.TimerShow.Interval = 1
        '
        'TimerClose
        '
        Me.TimerClose.Interval = 1000
        '
        'Ctl_message_window1
        '
        Me.Ctl_message_window1.AutoClose = True
        Me.Ctl_message_window1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Ctl_message_window1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Ctl_message_window1.Form = Nothing
        Me.Ctl_message_window1.Location = New System.Drawing.Point(0, 0)
        Me.Ctl_message_window1.MyBorderWidth = 2
        Me.Ctl_message_window1.MycolorBackground = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Ctl_message_window1.MycolorBorder = System.Drawing.Color.LightSkyBlue
        Me.Ctl_message_window1.MycornerRadius = 5
        Me.Ctl_message_window1.MycurveHeight = 30
        Me.Ctl_message_window1.MyCurveOrientation = FreeMusicDownloader.CurveOrientation.Left
        Me.Ctl_message_window1.MycurveWidth = 40
        Me.Ctl_message_window1.MyleftSpace = 30
        Me.Ctl_message_window1.MyOrientation = FreeMusicDownloader.Orientation.Bottom
        Me.Ctl_message_window1.MyrightSpace = 30
        Me.Ctl_message_window1.Name = "Ctl_message_window1"
        Me.Ctl_message_window1.Size = New System.Drawing.Size(289, 130)
        Me.Ctl_message_window1.TabIndex = 120
        '
        'frmRecordRadioTips
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(289, 130)
        Me.Controls.Add(Me.p)
        Me.Controls.Add(Me.Ctl_message_window1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmRecordRadioTips"
        Me.Opacity = 0.9R
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmRecordRadioTips"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.p.ResumeLayout(False)
        Me.p.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Ctl_message_window1 As FreeMusicDownloader.ctl_message_window
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cbDontShow As System.Windows.Forms.CheckBox
    Friend WithEvents p As System.Windows.Forms.Panel
    Friend WithEvents TimerShow As System.Windows.Forms.Timer
    Friend WithEvents TimerClose As System.Windows.Forms.Timer
    Friend WithEvents btnClose As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
