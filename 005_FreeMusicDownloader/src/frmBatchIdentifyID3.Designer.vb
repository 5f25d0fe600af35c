<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatchIdentifyID3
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchIdentifyID3))
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.gID3 = New System.Windows.Forms.GroupBox()
        Me.ctlID3tag = New FreeMusicDownloader.ctl_id3Tag()
        Me.btnAddMusics = New System.Windows.Forms.Button()
        Me.btnAddFolder = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.imgListButton = New System.Windows.Forms.ImageList(Me.components)
        Me.cbCheckAll = New System.Windows.Forms.CheckBox()
        Me.ploading = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblloadingFileName = New System.Windows.Forms.Label()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.cms = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuAddMusic = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuAddFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuPlay = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuSelectall = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuOpenFolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFileInformation = New System.Windows.Forms.ToolStripMenuItem()
        Me.lv = New FreeMusicDownloader.MyListView()
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colArtis = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colAlbum = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTitle = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.comGenre = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colYear = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.gID3.SuspendLayout()
        Me.ploading.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cms.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "loading0.png")
        Me.imgList.Images.SetKeyName(1, "loading1.png")
        Me.imgList.Images.SetKeyName(2, "loading2.png")
        Me.imgList.Images.SetKeyName(3, "loading3.png")
        Me.imgList.Images.SetKeyName(4, "loading4.png")
        Me.imgList.Images.SetKeyName(5, "loading5.png")
        Me.imgList.Images.SetKeyName(6, "statusSuccess.png")
        Me.imgList.Images.SetKeyName(7, "statusWarning.png")
        Me.imgList.Images.SetKeyName(8, "statusError.png")
        '
        'gID3
        '
        Me.gID3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gID3.Controls.Add(Me.ctlID3tag)
        Me.gID3.Location = New System.Drawing.Point(682, 5)
        Me.gID3.Name = "gID3"
        Me.gID3.Size = New System.Drawing.Size(226, 428)
        Me.gID3.TabIndex = 1
        Me.gID3.TabStop = False
        Me.gID3.Text = "ID3 tags"
        '
        'ctlID3tag
        '
        Me.ctlID3tag.FileName = ""
        Me.ctlID3tag.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlID3tag.Location = New System.Drawing.Point(5, 19)
        Me.ctlID3tag.MusicID3Item = Nothing
        Me.ctlID3tag.Name = "ctlID3tag"
        Me.ctlID3tag.Size = New System.Drawing.Size(214, 335)
        Me.ctlID3tag.TabIndex = 0
        '
        'btnAddMusics
        '
        Me.btnAddMusics.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddMusics.AutoSize = True
        Me.btnAddMusics.Location = New System.Drawing.Point(92, 444)
        Me.btnAddMusics.Name = "btnAddMusics"
        Me.btnAddMusics.Size = New System.Drawing.Size(82, 23)
        Me.btnAddMusics.TabIndex = 2
        Me.btnAddMusics.Text = "Add musics..."
        Me.btnAddMusics.UseVisualStyleBackColor = True
        '
        'btnAddFolder
        '
        Me.btnAddFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAddFolder.AutoSize = True
        Me.btnAddFolder.Location = New System.Drawing.Point(180, 444)
        Me.btnAddFolder.Name = "btnAddFolder"
        Me.btnAddFolder.Size = New System.Drawing.Size(82, 23)
        Me.btnAddFolder.TabIndex = 3
        Me.btnAddFolder.Text = "Add folder.."
        Me.btnAddFolder.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.AutoSize = True
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(826, 443)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(82, 23)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStart.AutoSize = True
        Me.btnStart.Enabled = False
        Me.btnStart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStart.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnStart.ImageIndex = 0
        Me.btnStart.ImageList = Me.imgListButton
        Me.btnStart.Location = New System.Drawing.Point(649, 444)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(171, 23)
        Me.btnStart.TabIndex = 5
        Me.btnStart.Text = "Identify selected musics"
        Me.btnStart.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'imgListButton
        '
        Me.imgListButton.ImageStream = CType(resources.GetObject("imgListButton.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListButton.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListButton.Images.SetKeyName(0, "recording_play.png")
        Me.imgListButton.Images.SetKeyName(1, "recording_stop.png")
        '
        'cbCheckAll
        '
        Me.cbCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbCheckAll.AutoSize = True
        Me.cbCheckAll.Enabled = False
        Me.cbCheckAll.Location = New System.Drawing.Point(17, 447)
        Me.cbCheckAll.Name = "cbCheckAll"
        Me.cbCheckAll.Size = New System.Drawing.Size(68, 17)
        Me.cbCheckAll.TabIndex = 6
        Me.cbCheckAll.Text = "Select all"
        Me.cbCheckAll.UseVisualStyleBackColor = True
        '
        'ploading
        '
        Me.ploading.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ploading.BackColor = System.Drawing.Color.White
        Me.ploading.Controls.Add(Me.PictureBox1)
        Me.ploading.Controls.Add(Me.lblloadingFileName)
        Me.ploading.Location = New System.Drawing.Point(13, 202)
        Me.ploading.Name = "ploading"
        Me.ploading.Size = New System.Drawing.Size(662, 50)
        Me.ploading.TabIndex = 7
        Me.ploading.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = My.Resources.Resources.loading_small
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(662, 24)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'lblloadingFileName
        '
        Me.lblloadingFileName.AutoEllipsis = True
        Me.lblloadingFileName.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblloadingFileName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblloadingFileName.Location = New System.Drawing.Point(0, 24)
        Me.lblloadingFileName.Name = "lblloadingFileName"
        Me.lblloadingFileName.Size = New System.Drawing.Size(662, 26)
        Me.lblloadingFileName.TabIndex = 1
        Me.lblloadingFileName.Text = "adele - make you feel my love.mp3"
        Me.lblloadingFileName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.AutoSize = True
        Me.btnRemove.Enabled = False
        Me.btnRemove.Location = New System.Drawing.Point(268, 444)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(82, 23)
        Me.btnRemove.TabIndex = 8
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClear.AutoSize = True
        Me.btnClear.Enabled = False
        Me.btnClear.Location = New System.Drawing.Point(356, 444)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(82, 23)
        Me.btnClear.TabIndex = 9
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'cms
        '
        Me.cms.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cms.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuAddMusic, Me.menuAddFolder, Me.ToolStripMenuItem1, Me.menuPlay, Me.menuRemove, Me.menuClear, Me.menuSelectall, Me.ToolStripMenuItem2, Me.menuOpenFolder, Me.menuFileInformation})
        Me.cms.Name = "cms"
        Me.cms.Size = New System.Drawing.Size(158, 192)
        '
        'menuAddMusic
        '
        Me.menuAddMusic.Image = My.Resources.Resources.playlist_add
        Me.menuAddMusic.Name = "menuAddMusic"
        Me.menuAddMusic.Size = New System.Drawing.Size(157, 22)
        Me.menuAddMusic.Text = "Add musics..."
        '
        'menuAddFolder
        '
        Me.menuAddFolder.Image = My.Resources.Resources.playlist_add
        Me.menuAddFolder.Name = "menuAddFolder"
        Me.menuAddFolder.Size = New System.Drawing.Size(157, 22)
        Me.menuAddFolder.Text = "Add folder..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(154, 6)
        '
        'menuPlay
        '
        Me.menuPlay.Image = My.Resources.Resources.recording_play
        Me.menuPlay.Name = "menuPlay"
        Me.menuPlay.Size = New System.Drawing.Size(157, 22)
        Me.menuPlay.Text = "Play"
        '
        'menuRemove
        '
        Me.menuRemove.Image = My.Resources.Resources.recording_remove
        Me.menuRemove.Name = "menuRemove"
        Me.menuRemove.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.menuRemove.Size = New System.Drawing.Size(157, 22)
        Me.menuRemove.Text = "Remove"
        '
        'menuClear
        '
        Me.menuClear.Name = "menuClear"
        Me.menuClear.Size = New System.Drawing.Size(157, 22)
        Me.menuClear.Text = "Clear"
        '
        'menuSelectall
        '
        Me.menuSelectall.Name = "menuSelectall"
        Me.menuSelectall.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.menuSelectall.Size = New System.Drawing.Size(157, 22)
        Me.menuSelectall.Text = "Select all"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(154, 6)
        '
        'menuOpenFolder
        '
        Me.menuOpenFolder.Image = My.Resources.Resources.browser
        Me.menuOpenFolder.Name = "menuOpenFolder"
        Me.menuOpenFolder.Size = New System.Drawing.Size(157, 22)
        Me.menuOpenFolder.Text = "Open file location"
        '
        'menuFileInformation
        '
        Me.menuFileInformation.Image = My.Resources.Resources.information
        Me.menuFileInformation.Name = "menuFileInformation"
        Me.menuFileInformation.Size = New System.Drawing.Size(157, 22)
        Me.menuFileInformation.Text = "File information"
        '
        'lv
        '
        Me.lv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lv.CheckBoxes = True
        Me.lv.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colTime, Me.colArtis, Me.colAlbum, Me.colTitle, Me.comGenre, Me.colYear})
        Me.lv.ContextMenuStrip = Me.cms
        Me.lv.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lv.FullRowSelect = True
        Me.lv.LargeImageList = Me.imgList
        Me.lv.Location = New System.Drawing.Point(12, 12)
        Me.lv.Name = "lv"
        Me.lv.Size = New System.Drawing.Size(664, 421)
        Me.lv.SmallImageList = Me.imgList
        Me.lv.TabIndex = 0
        Me.lv.UseCompatibleStateImageBehavior = False
        Me.lv.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 240
        '
        'colTime
        '
        Me.colTime.Text = "Time"
        '
        'colArtis
        '
        Me.colArtis.Text = "Artis"
        '
        'colAlbum
        '
        Me.colAlbum.Text = "Album"
        Me.colAlbum.Width = 90
        '
        'colTitle
        '
        Me.colTitle.Text = "Title"
        '
        'comGenre
        '
        Me.comGenre.Text = "Genre"
        '
        'colYear
        '
        Me.colYear.Text = "Year"
        '
        'frmBatchIdentifyID3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(920, 477)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.ploading)
        Me.Controls.Add(Me.cbCheckAll)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnAddFolder)
        Me.Controls.Add(Me.btnAddMusics)
        Me.Controls.Add(Me.gID3)
        Me.Controls.Add(Me.lv)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(936, 515)
        Me.Name = "frmBatchIdentifyID3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Batch identify ID3 tags online"
        Me.gID3.ResumeLayout(False)
        Me.ploading.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cms.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gID3 As System.Windows.Forms.GroupBox
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colArtis As System.Windows.Forms.ColumnHeader
    Friend WithEvents colAlbum As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents comGenre As System.Windows.Forms.ColumnHeader
    Friend WithEvents colYear As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnAddMusics As System.Windows.Forms.Button
    Friend WithEvents btnAddFolder As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents cbCheckAll As System.Windows.Forms.CheckBox
    Friend WithEvents ploading As System.Windows.Forms.Panel
    Friend WithEvents lblloadingFileName As System.Windows.Forms.Label
    Friend WithEvents ctlID3tag As FreeMusicDownloader.ctl_id3Tag
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents lv As FreeMusicDownloader.MyListView
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cms As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menuAddMusic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuAddFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuSelectall As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFileInformation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuOpenFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuPlay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents imgListButton As System.Windows.Forms.ImageList
End Class
