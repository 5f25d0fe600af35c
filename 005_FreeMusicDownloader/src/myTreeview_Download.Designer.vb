<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myTreeview_Download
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(myTreeview_Download))
        Me.Expando_Download_Task = New XPExplorerBar.Expando
        Me.TaskItem_Video2MP3 = New XPExplorerBar.TaskItem
        Me.TaskItem_AllTask = New XPExplorerBar.TaskItem
        Me.TaskItem_Downloading = New XPExplorerBar.TaskItem
        Me.TaskItem_Completed = New XPExplorerBar.TaskItem
        CType(Me.Expando_Download_Task, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Expando_Download_Task.SuspendLayout()
        Me.SuspendLayout()
        '
        'Expando_Download_Task
        '
        Me.Expando_Download_Task.Animate = True
        Me.Expando_Download_Task.AutoLayout = True
        Me.Expando_Download_Task.CanCollapse = False
        Me.Expando_Download_Task.CustomHeaderSettings.Margin = 10
        Me.Expando_Download_Task.CustomHeaderSettings.NormalArrowDown = CType(resources.GetObject("Expando_Download_Task.CustomHeaderSettings.NormalArrowDown"), System.Drawing.Image)
        Me.Expando_Download_Task.CustomHeaderSettings.NormalArrowDownHot = CType(resources.GetObject("Expando_Download_Task.CustomHeaderSettings.NormalArrowDownHot"), System.Drawing.Image)
        Me.Expando_Download_Task.CustomHeaderSettings.NormalArrowUp = CType(resources.GetObject("Expando_Download_Task.CustomHeaderSettings.NormalArrowUp"), System.Drawing.Image)
        Me.Expando_Download_Task.CustomHeaderSettings.NormalArrowUpHot = CType(resources.GetObject("Expando_Download_Task.CustomHeaderSettings.NormalArrowUpHot"), System.Drawing.Image)
        Me.Expando_Download_Task.CustomHeaderSettings.NormalBackImage = Global.FreeMusicDownloader.My.Resources.Resources.titlebg
        Me.Expando_Download_Task.CustomHeaderSettings.NormalTitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.Expando_Download_Task.CustomHeaderSettings.NormalTitleHotColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Expando_Download_Task.CustomHeaderSettings.TitleFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Expando_Download_Task.CustomSettings.NormalBackColor = System.Drawing.Color.White
        Me.Expando_Download_Task.CustomSettings.SpecialBackColor = System.Drawing.Color.White
        Me.Expando_Download_Task.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Expando_Download_Task.ExpandedHeight = 120
        Me.Expando_Download_Task.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Expando_Download_Task.Items.AddRange(New System.Windows.Forms.Control() {Me.TaskItem_Video2MP3, Me.TaskItem_AllTask, Me.TaskItem_Downloading, Me.TaskItem_Completed})
        Me.Expando_Download_Task.Location = New System.Drawing.Point(0, 0)
        Me.Expando_Download_Task.Name = "Expando_Download_Task"
        Me.Expando_Download_Task.Size = New System.Drawing.Size(133, 321)
        Me.Expando_Download_Task.TabIndex = 1
        Me.Expando_Download_Task.Text = "Download Task"
        '
        'TaskItem_Video2MP3
        '
        Me.TaskItem_Video2MP3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TaskItem_Video2MP3.AutoEllipsis = True
        Me.TaskItem_Video2MP3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TaskItem_Video2MP3.BackColor = System.Drawing.Color.Transparent
        Me.TaskItem_Video2MP3.CustomSettings.FontDecoration = System.Drawing.FontStyle.Bold
        Me.TaskItem_Video2MP3.CustomSettings.HotLinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_Video2MP3.CustomSettings.LinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_Video2MP3.Image = Global.FreeMusicDownloader.My.Resources.Resources.video_to_mp3
        Me.TaskItem_Video2MP3.Location = New System.Drawing.Point(12, 33)
        Me.TaskItem_Video2MP3.Name = "TaskItem_Video2MP3"
        Me.TaskItem_Video2MP3.Size = New System.Drawing.Size(107, 16)
        Me.TaskItem_Video2MP3.TabIndex = 7
        Me.TaskItem_Video2MP3.Text = "Video to MP3"
        Me.TaskItem_Video2MP3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TaskItem_Video2MP3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.TaskItem_Video2MP3.UseVisualStyleBackColor = False
        '
        'TaskItem_AllTask
        '
        Me.TaskItem_AllTask.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TaskItem_AllTask.BackColor = System.Drawing.Color.Transparent
        Me.TaskItem_AllTask.CustomSettings.FontDecoration = System.Drawing.FontStyle.Bold
        Me.TaskItem_AllTask.CustomSettings.HotLinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_AllTask.CustomSettings.LinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_AllTask.Image = Nothing
        Me.TaskItem_AllTask.Location = New System.Drawing.Point(12, 53)
        Me.TaskItem_AllTask.Name = "TaskItem_AllTask"
        Me.TaskItem_AllTask.Size = New System.Drawing.Size(107, 16)
        Me.TaskItem_AllTask.TabIndex = 3
        Me.TaskItem_AllTask.Text = "All tasks"
        Me.TaskItem_AllTask.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TaskItem_AllTask.UseVisualStyleBackColor = False
        '
        'TaskItem_Downloading
        '
        Me.TaskItem_Downloading.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TaskItem_Downloading.BackColor = System.Drawing.Color.Transparent
        Me.TaskItem_Downloading.CustomSettings.FontDecoration = System.Drawing.FontStyle.Bold
        Me.TaskItem_Downloading.CustomSettings.HotLinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_Downloading.CustomSettings.LinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_Downloading.Image = Nothing
        Me.TaskItem_Downloading.Location = New System.Drawing.Point(12, 73)
        Me.TaskItem_Downloading.Name = "TaskItem_Downloading"
        Me.TaskItem_Downloading.Size = New System.Drawing.Size(107, 16)
        Me.TaskItem_Downloading.TabIndex = 4
        Me.TaskItem_Downloading.Text = "Downloading"
        Me.TaskItem_Downloading.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TaskItem_Downloading.UseVisualStyleBackColor = False
        '
        'TaskItem_Completed
        '
        Me.TaskItem_Completed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TaskItem_Completed.BackColor = System.Drawing.Color.Transparent
        Me.TaskItem_Completed.CustomSettings.FontDecoration = System.Drawing.FontStyle.Bold
        Me.TaskItem_Completed.CustomSettings.HotLinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_Completed.CustomSettings.LinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_Completed.Image = Nothing
        Me.TaskItem_Completed.Location = New System.Drawing.Point(12, 93)
        Me.TaskItem_Completed.Name = "TaskItem_Completed"
        Me.TaskItem_Completed.Size = New System.Drawing.Size(107, 16)
        Me.TaskItem_Completed.TabIndex = 5
        Me.TaskItem_Completed.Text = "Completed"
        Me.TaskItem_Completed.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TaskItem_Completed.UseVisualStyleBackColor = False
        '
        'myTreeview_Download
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Expando_Download_Task)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "myTreeview_Download"
        Me.Size = New System.Drawing.Size(133, 321)
        CType(Me.Expando_Download_Task, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Expando_Download_Task.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Expando_Download_Task As XPExplorerBar.Expando
    Friend WithEvents TaskItem_AllTask As XPExplorerBar.TaskItem
    Friend WithEvents TaskItem_Downloading As XPExplorerBar.TaskItem
    Friend WithEvents TaskItem_Completed As XPExplorerBar.TaskItem
    Friend WithEvents TaskItem_Video2MP3 As XPExplorerBar.TaskItem

End Class
