<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myTreeview_Playlist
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(myTreeview_Playlist))
        Me.menuExpando = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTaskItem = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddLocalMusicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddFilesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddFolderToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Expando_PlayList = New XPExplorerBar.Expando()
        Me.taskitemRadio = New XPExplorerBar.TaskItem()
        Me.taskitemAdd = New XPExplorerBar.TaskItem()
        Me.menuExpando.SuspendLayout()
        Me.menuTaskItem.SuspendLayout()
        CType(Me.Expando_PlayList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Expando_PlayList.SuspendLayout()
        Me.SuspendLayout()
        '
        'menuExpando
        '
        Me.menuExpando.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.menuExpando.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem})
        Me.menuExpando.Name = "ContextMenuStrip1"
        Me.menuExpando.Size = New System.Drawing.Size(167, 26)
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Image = Global.FreeMusicDownloader.My.Resources.Resources.playlist_add
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.NewToolStripMenuItem.Text = "Create new playlist"
        '
        'menuTaskItem
        '
        Me.menuTaskItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.menuTaskItem.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddLocalMusicToolStripMenuItem, Me.RenameToolStripMenuItem, Me.DeleteToolStripMenuItem})
        Me.menuTaskItem.Name = "CMS_TaskItem"
        Me.menuTaskItem.Size = New System.Drawing.Size(150, 70)
        '
        'AddLocalMusicToolStripMenuItem
        '
        Me.AddLocalMusicToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddFilesToolStripMenuItem1, Me.AddFolderToolStripMenuItem1})
        Me.AddLocalMusicToolStripMenuItem.Image = Global.FreeMusicDownloader.My.Resources.Resources.playlist_add
        Me.AddLocalMusicToolStripMenuItem.Name = "AddLocalMusicToolStripMenuItem"
        Me.AddLocalMusicToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.AddLocalMusicToolStripMenuItem.Text = "Add local music"
        '
        'AddFilesToolStripMenuItem1
        '
        Me.AddFilesToolStripMenuItem1.Name = "AddFilesToolStripMenuItem1"
        Me.AddFilesToolStripMenuItem1.Size = New System.Drawing.Size(136, 22)
        Me.AddFilesToolStripMenuItem1.Text = "Add files..."
        '
        'AddFolderToolStripMenuItem1
        '
        Me.AddFolderToolStripMenuItem1.Name = "AddFolderToolStripMenuItem1"
        Me.AddFolderToolStripMenuItem1.Size = New System.Drawing.Size(136, 22)
        Me.AddFolderToolStripMenuItem1.Text = "Add folder..."
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.Image = Global.FreeMusicDownloader.My.Resources.Resources.rename
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.RenameToolStripMenuItem.Text = "Rename"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Image = Global.FreeMusicDownloader.My.Resources.Resources.recording_remove
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(149, 22)
        Me.DeleteToolStripMenuItem.Text = "Remove Playlist"
        '
        'Expando_PlayList
        '
        Me.Expando_PlayList.Animate = True
        Me.Expando_PlayList.AutoLayout = True
        Me.Expando_PlayList.CanCollapse = False
        Me.Expando_PlayList.ContextMenuStrip = Me.menuExpando
        Me.Expando_PlayList.CustomHeaderSettings.Margin = 10
        Me.Expando_PlayList.CustomHeaderSettings.NormalArrowDown = CType(resources.GetObject("Expando_PlayList.CustomHeaderSettings.NormalArrowDown"), System.Drawing.Image)
        Me.Expando_PlayList.CustomHeaderSettings.NormalArrowDownHot = CType(resources.GetObject("Expando_PlayList.CustomHeaderSettings.NormalArrowDownHot"), System.Drawing.Image)
        Me.Expando_PlayList.CustomHeaderSettings.NormalArrowUp = CType(resources.GetObject("Expando_PlayList.CustomHeaderSettings.NormalArrowUp"), System.Drawing.Image)
        Me.Expando_PlayList.CustomHeaderSettings.NormalArrowUpHot = CType(resources.GetObject("Expando_PlayList.CustomHeaderSettings.NormalArrowUpHot"), System.Drawing.Image)
        Me.Expando_PlayList.CustomHeaderSettings.NormalBackImage = Global.FreeMusicDownloader.My.Resources.Resources.titlebg
        Me.Expando_PlayList.CustomHeaderSettings.NormalTitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.Expando_PlayList.CustomHeaderSettings.NormalTitleHotColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Expando_PlayList.CustomHeaderSettings.TitleFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Expando_PlayList.CustomSettings.NormalBackColor = System.Drawing.Color.White
        Me.Expando_PlayList.CustomSettings.SpecialBackColor = System.Drawing.Color.White
        Me.Expando_PlayList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Expando_PlayList.ExpandedHeight = 80
        Me.Expando_PlayList.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Expando_PlayList.Items.AddRange(New System.Windows.Forms.Control() {Me.taskitemRadio, Me.taskitemAdd})
        Me.Expando_PlayList.Location = New System.Drawing.Point(0, 0)
        Me.Expando_PlayList.Name = "Expando_PlayList"
        Me.Expando_PlayList.Size = New System.Drawing.Size(133, 346)
        Me.Expando_PlayList.TabIndex = 1
        Me.Expando_PlayList.Text = "Playlist"
        '
        'taskitemRadio
        '
        Me.taskitemRadio.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.taskitemRadio.BackColor = System.Drawing.Color.Transparent
        Me.taskitemRadio.CustomSettings.FontDecoration = System.Drawing.FontStyle.Bold
        Me.taskitemRadio.CustomSettings.HotLinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.taskitemRadio.CustomSettings.LinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.taskitemRadio.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline)
        Me.taskitemRadio.Image = Global.FreeMusicDownloader.My.Resources.Resources.radio
        Me.taskitemRadio.Location = New System.Drawing.Point(12, 33)
        Me.taskitemRadio.Name = "taskitemRadio"
        Me.taskitemRadio.Size = New System.Drawing.Size(107, 16)
        Me.taskitemRadio.TabIndex = 8
        Me.taskitemRadio.Text = "Radio"
        Me.taskitemRadio.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.taskitemRadio.UseVisualStyleBackColor = False
        '
        'taskitemAdd
        '
        Me.taskitemAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.taskitemAdd.BackColor = System.Drawing.Color.Transparent
        Me.taskitemAdd.CustomSettings.FontDecoration = System.Drawing.FontStyle.Bold
        Me.taskitemAdd.CustomSettings.HotLinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.taskitemAdd.CustomSettings.LinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.taskitemAdd.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline)
        Me.taskitemAdd.Image = Global.FreeMusicDownloader.My.Resources.Resources.playlist_add
        Me.taskitemAdd.Location = New System.Drawing.Point(12, 53)
        Me.taskitemAdd.Name = "taskitemAdd"
        Me.taskitemAdd.Size = New System.Drawing.Size(107, 16)
        Me.taskitemAdd.TabIndex = 10
        Me.taskitemAdd.Text = "Creat Playlist..."
        Me.taskitemAdd.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.taskitemAdd.UseVisualStyleBackColor = True
        '
        'myTreeview_Playlist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Expando_PlayList)
        Me.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "myTreeview_Playlist"
        Me.Size = New System.Drawing.Size(133, 346)
        Me.menuExpando.ResumeLayout(False)
        Me.menuTaskItem.ResumeLayout(False)
        CType(Me.Expando_PlayList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Expando_PlayList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Expando_PlayList As XPExplorerBar.Expando
    Friend WithEvents menuExpando As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuTaskItem As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddLocalMusicToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddFilesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddFolderToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents taskitemRadio As XPExplorerBar.TaskItem
    Friend WithEvents taskitemAdd As XPExplorerBar.TaskItem
End Class
