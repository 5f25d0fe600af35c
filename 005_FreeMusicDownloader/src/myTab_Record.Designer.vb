<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myTab_Record
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pTop = New System.Windows.Forms.Panel()
        Me.btnRecord = New System.Windows.Forms.Button()
        Me.btnPause = New System.Windows.Forms.Button()
        Me.cbSource = New System.Windows.Forms.ComboBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.lblSchedule = New System.Windows.Forms.Label()
        Me.pRecord = New FreeMusicDownloader.myPanel()
        Me.timer = New System.Windows.Forms.Timer(Me.components)
        Me.pTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'pTop
        '
        Me.pTop.Controls.Add(Me.btnRecord)
        Me.pTop.Controls.Add(Me.btnPause)
        Me.pTop.Controls.Add(Me.cbSource)
        Me.pTop.Controls.Add(Me.lblStatus)
        Me.pTop.Controls.Add(Me.lblDuration)
        Me.pTop.Controls.Add(Me.lblSchedule)
        Me.pTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pTop.Location = New System.Drawing.Point(0, 0)
        Me.pTop.Name = "pTop"
        Me.pTop.Size = New System.Drawing.Size(507, 82)
        Me.pTop.TabIndex = 1
        '
        'btnRecord
        '
        Me.btnRecord.AutoSize = True
        Me.btnRecord.Location = New System.Drawing.Point(8, 6)
        Me.btnRecord.Name = "btnRecord"
        Me.btnRecord.Size = New System.Drawing.Size(75, 23)
        Me.btnRecord.TabIndex = 0
        Me.btnRecord.Text = "Start"
        '
        'btnPause
        '
        Me.btnPause.AutoSize = True
        Me.btnPause.Enabled = False
        Me.btnPause.Location = New System.Drawing.Point(0, 6)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(75, 23)
        Me.btnPause.TabIndex = 1
        Me.btnPause.Text = "Pause"
        '
        'cbSource
        '
        Me.cbSource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSource.Location = New System.Drawing.Point(0, 0)
        Me.cbSource.Name = "cbSource"
        Me.cbSource.Size = New System.Drawing.Size(200, 21)
        Me.cbSource.TabIndex = 2
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(8, 40)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(66, 13)
        Me.lblStatus.TabIndex = 3
        Me.lblStatus.Text = "Status: Idle"
        '
        'lblDuration
        '
        Me.lblDuration.AutoSize = True
        Me.lblDuration.Location = New System.Drawing.Point(0, 0)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(161, 13)
        Me.lblDuration.TabIndex = 4
        Me.lblDuration.Text = "Recorded sound duration: 00:00"
        '
        'lblSchedule
        '
        Me.lblSchedule.AutoSize = True
        Me.lblSchedule.ForeColor = System.Drawing.Color.Gray
        Me.lblSchedule.Location = New System.Drawing.Point(8, 60)
        Me.lblSchedule.Name = "lblSchedule"
        Me.lblSchedule.Size = New System.Drawing.Size(0, 13)
        Me.lblSchedule.TabIndex = 5
        '
        'pRecord
        '
        Me.pRecord.AutoScroll = True
        Me.pRecord.BackColor = System.Drawing.Color.White
        Me.pRecord.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pRecord.ItemsType = FreeMusicDownloader.Tab.Record
        Me.pRecord.Location = New System.Drawing.Point(0, 82)
        Me.pRecord.Name = "pRecord"
        Me.pRecord.Size = New System.Drawing.Size(507, 315)
        Me.pRecord.TabIndex = 0
        '
        'timer
        '
        Me.timer.Interval = 500
        '
        'myTab_Record
        '
        Me.Controls.Add(Me.pRecord)
        Me.Controls.Add(Me.pTop)
        Me.Name = "myTab_Record"
        Me.Size = New System.Drawing.Size(507, 397)
        Me.pTop.ResumeLayout(False)
        Me.pTop.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pTop As System.Windows.Forms.Panel
    Friend WithEvents btnRecord As System.Windows.Forms.Button
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents cbSource As System.Windows.Forms.ComboBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblDuration As System.Windows.Forms.Label
    Friend WithEvents lblSchedule As System.Windows.Forms.Label
    Friend WithEvents pRecord As FreeMusicDownloader.myPanel
    Friend WithEvents timer As System.Windows.Forms.Timer

End Class
