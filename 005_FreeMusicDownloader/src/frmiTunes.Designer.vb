<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmiTunes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmiTunes))
        Me.menuMain = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menuOpenfolder = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuFileInformation = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList_Convert = New System.Windows.Forms.ImageList(Me.components)
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblTrackCounts = New System.Windows.Forms.Label()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.pHeader = New System.Windows.Forms.Panel()
        Me.lvConvert = New MyListView()
        Me.colStatus = New System.Windows.Forms.ColumnHeader()
        Me.colFileName = New System.Windows.Forms.ColumnHeader()
        Me.colSize = New System.Windows.Forms.ColumnHeader()
        Me.colDuration = New System.Windows.Forms.ColumnHeader()
        Me.colProgress = New System.Windows.Forms.ColumnHeader()
        Me.TimerLoadingiTunes = New System.Windows.Forms.Timer(Me.components)
        Me.picLoading = New System.Windows.Forms.PictureBox()
        Me.pLoading = New System.Windows.Forms.Panel()
        Me.lblLoading = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.menuMain.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pHeader.SuspendLayout()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pLoading.SuspendLayout()
        Me.SuspendLayout()
        '
        'menuMain
        '
        Me.menuMain.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.menuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuAdd, Me.menuRemove, Me.menuClear, Me.ToolStripMenuItem1, Me.menuOpenfolder, Me.menuFileInformation})
        Me.menuMain.Name = "ContextMenuStrip1"
        Me.menuMain.Size = New System.Drawing.Size(168, 120)
        '
        'menuAdd
        '
        Me.menuAdd.Image = My.Resources.Resources.playlist_add
        Me.menuAdd.Name = "menuAdd"
        Me.menuAdd.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.menuAdd.Size = New System.Drawing.Size(167, 22)
        Me.menuAdd.Text = "Add files..."
        '
        'menuRemove
        '
        Me.menuRemove.Enabled = False
        Me.menuRemove.Image = My.Resources.Resources.recording_remove
        Me.menuRemove.Name = "menuRemove"
        Me.menuRemove.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.menuRemove.Size = New System.Drawing.Size(167, 22)
        Me.menuRemove.Text = "Remove"
        '
        'menuClear
        '
        Me.menuClear.Enabled = False
        Me.menuClear.Name = "menuClear"
        Me.menuClear.Size = New System.Drawing.Size(167, 22)
        Me.menuClear.Text = "Clear"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(164, 6)
        '
        'menuOpenfolder
        '
        Me.menuOpenfolder.Image = My.Resources.Resources.browser
        Me.menuOpenfolder.Name = "menuOpenfolder"
        Me.menuOpenfolder.Size = New System.Drawing.Size(167, 22)
        Me.menuOpenfolder.Text = "Open folder"
        '
        'menuFileInformation
        '
        Me.menuFileInformation.Image = My.Resources.Resources.information
        Me.menuFileInformation.Name = "menuFileInformation"
        Me.menuFileInformation.Size = New System.Drawing.Size(167, 22)
        Me.menuFileInformation.Text = "File information.."
        '
        'ImageList_Convert
        '
        Me.ImageList_Convert.ImageStream = CType(resources.GetObject("ImageList_Convert.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_Convert.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_Convert.Images.SetKeyName(0, "convert_converting.png")
        Me.ImageList_Convert.Images.SetKeyName(1, "convert_complete.png")
        Me.ImageList_Convert.Images.SetKeyName(2, "convert_error.png")
        Me.ImageList_Convert.Images.SetKeyName(3, "convert_wait.png")
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(66, 23)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(258, 24)
        Me.lblTitle.TabIndex = 7
        Me.lblTitle.Text = "Transfer music to iTunes"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.iTunes
        Me.PictureBox1.Location = New System.Drawing.Point(10, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 49)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(627, 12)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(94, 13)
        Me.lblVersion.TabIndex = 9
        Me.lblVersion.Text = "iTunes version:  --"
        '
        'lblTrackCounts
        '
        Me.lblTrackCounts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTrackCounts.AutoSize = True
        Me.lblTrackCounts.Location = New System.Drawing.Point(627, 30)
        Me.lblTrackCounts.Name = "lblTrackCounts"
        Me.lblTrackCounts.Size = New System.Drawing.Size(83, 13)
        Me.lblTrackCounts.TabIndex = 10
        Me.lblTrackCounts.Text = "Tracks count: --"
        '
        'lblDuration
        '
        Me.lblDuration.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDuration.AutoSize = True
        Me.lblDuration.Location = New System.Drawing.Point(627, 48)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(89, 13)
        Me.lblDuration.TabIndex = 11
        Me.lblDuration.Text = "Total duration: --"
        '
        'pHeader
        '
        Me.pHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pHeader.BackColor = System.Drawing.Color.White
        Me.pHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pHeader.Controls.Add(Me.lblVersion)
        Me.pHeader.Controls.Add(Me.lblTitle)
        Me.pHeader.Controls.Add(Me.lblDuration)
        Me.pHeader.Controls.Add(Me.lblTrackCounts)
        Me.pHeader.Controls.Add(Me.PictureBox1)
        Me.pHeader.Location = New System.Drawing.Point(7, 5)
        Me.pHeader.Margin = New System.Windows.Forms.Padding(10)
        Me.pHeader.Name = "pHeader"
        Me.pHeader.Size = New System.Drawing.Size(772, 75)
        Me.pHeader.TabIndex = 12
        '
        'lvConvert
        '
        Me.lvConvert.AllowDrop = True
        Me.lvConvert.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvConvert.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStatus, Me.colFileName, Me.colSize, Me.colDuration, Me.colProgress})
        Me.lvConvert.ContextMenuStrip = Me.menuMain
        Me.lvConvert.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lvConvert.FullRowSelect = True
        Me.lvConvert.Location = New System.Drawing.Point(7, 85)
        Me.lvConvert.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.lvConvert.Name = "lvConvert"
        Me.lvConvert.ShowGroups = False
        Me.lvConvert.ShowItemToolTips = True
        Me.lvConvert.Size = New System.Drawing.Size(772, 337)
        Me.lvConvert.SmallImageList = Me.ImageList_Convert
        Me.lvConvert.TabIndex = 14
        Me.lvConvert.UseCompatibleStateImageBehavior = False
        Me.lvConvert.View = System.Windows.Forms.View.Details
        '
        'colStatus
        '
        Me.colStatus.Text = "#"
        Me.colStatus.Width = 30
        '
        'colFileName
        '
        Me.colFileName.Text = "File name"
        Me.colFileName.Width = 478
        '
        'colSize
        '
        Me.colSize.Text = "Size"
        Me.colSize.Width = 75
        '
        'colDuration
        '
        Me.colDuration.Text = "Duration"
        Me.colDuration.Width = 67
        '
        'colProgress
        '
        Me.colProgress.Text = "Progress"
        Me.colProgress.Width = 78
        '
        'TimerLoadingiTunes
        '
        Me.TimerLoadingiTunes.Interval = 1
        '
        'picLoading
        '
        Me.picLoading.BackColor = System.Drawing.Color.White
        Me.picLoading.Image = My.Resources.Resources.loading_itunes
        Me.picLoading.Location = New System.Drawing.Point(166, 58)
        Me.picLoading.Name = "picLoading"
        Me.picLoading.Size = New System.Drawing.Size(100, 9)
        Me.picLoading.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLoading.TabIndex = 21
        Me.picLoading.TabStop = False
        '
        'pLoading
        '
        Me.pLoading.BackColor = System.Drawing.Color.White
        Me.pLoading.Controls.Add(Me.lblLoading)
        Me.pLoading.Controls.Add(Me.picLoading)
        Me.pLoading.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pLoading.Location = New System.Drawing.Point(96, 184)
        Me.pLoading.Name = "pLoading"
        Me.pLoading.Size = New System.Drawing.Size(430, 79)
        Me.pLoading.TabIndex = 22
        '
        'lblLoading
        '
        Me.lblLoading.AutoSize = True
        Me.lblLoading.Font = New System.Drawing.Font("Tahoma", 20.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoading.ForeColor = System.Drawing.Color.FromArgb(CType(CType(163, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.lblLoading.Location = New System.Drawing.Point(149, 20)
        Me.lblLoading.Name = "lblLoading"
        Me.lblLoading.Size = New System.Drawing.Size(146, 33)
        Me.lblLoading.TabIndex = 22
        Me.lblLoading.Text = "Loading..."
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.AutoSize = True
        Me.btnAdd.Location = New System.Drawing.Point(7, 431)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 23
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.AutoSize = True
        Me.btnRemove.Enabled = False
        Me.btnRemove.Location = New System.Drawing.Point(88, 431)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(75, 23)
        Me.btnRemove.TabIndex = 24
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStart.AutoSize = True
        Me.btnStart.Enabled = False
        Me.btnStart.Location = New System.Drawing.Point(622, 431)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(75, 23)
        Me.btnStart.TabIndex = 25
        Me.btnStart.Text = "Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.AutoSize = True
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(703, 431)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 27
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmiTunes
        '
        Me.AcceptButton = Me.btnStart
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(784, 462)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnStart)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.pLoading)
        Me.Controls.Add(Me.lvConvert)
        Me.Controls.Add(Me.pHeader)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(700, 400)
        Me.Name = "frmiTunes"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add to iTunes"
        Me.menuMain.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pHeader.ResumeLayout(False)
        Me.pHeader.PerformLayout()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pLoading.ResumeLayout(False)
        Me.pLoading.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents menuMain As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menuAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImageList_Convert As System.Windows.Forms.ImageList
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblDuration As System.Windows.Forms.Label
    Friend WithEvents lblTrackCounts As System.Windows.Forms.Label
    Friend WithEvents pHeader As System.Windows.Forms.Panel
    Friend WithEvents lvConvert As MyListView
    Friend WithEvents colStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDuration As System.Windows.Forms.ColumnHeader
    Friend WithEvents colProgress As System.Windows.Forms.ColumnHeader
    Friend WithEvents menuOpenfolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFileInformation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimerLoadingiTunes As System.Windows.Forms.Timer
    Friend WithEvents picLoading As System.Windows.Forms.PictureBox
    Friend WithEvents pLoading As System.Windows.Forms.Panel
    Friend WithEvents lblLoading As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
