<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myTab_Playlist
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
        Me.treeviewPlaylist = New FreeMusicDownloader.myTreeview_Playlist()
        Me.lvMusics = New MyListView()
        Me.colFileName = New System.Windows.Forms.ColumnHeader()
        Me.colDuration = New System.Windows.Forms.ColumnHeader()
        Me.menuMusic = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuPlay = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuMove = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuOpenLocation = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuiTunes = New System.Windows.Forms.ToolStripMenuItem()
        Me.radioView = New FreeMusicDownloader.myRadioView()
        Me.menuMusic.SuspendLayout()
        Me.SuspendLayout()
        '
        'treeviewPlaylist
        '
        Me.treeviewPlaylist.Dock = System.Windows.Forms.DockStyle.Left
        Me.treeviewPlaylist.Location = New System.Drawing.Point(0, 0)
        Me.treeviewPlaylist.lvMusics = Me.lvMusics
        Me.treeviewPlaylist.Name = "treeviewPlaylist"
        Me.treeviewPlaylist.Size = New System.Drawing.Size(133, 397)
        Me.treeviewPlaylist.TabIndex = 2
        '
        'lvMusics
        '
        Me.lvMusics.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFileName, Me.colDuration})
        Me.lvMusics.ContextMenuStrip = Me.menuMusic
        Me.lvMusics.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvMusics.FullRowSelect = True
        Me.lvMusics.HideSelection = False
        Me.lvMusics.Location = New System.Drawing.Point(133, 0)
        Me.lvMusics.Name = "lvMusics"
        Me.lvMusics.Size = New System.Drawing.Size(374, 397)
        Me.lvMusics.TabIndex = 0
        Me.lvMusics.View = System.Windows.Forms.View.Details
        '
        'colFileName
        '
        Me.colFileName.Text = "File name"
        Me.colFileName.Width = 240
        '
        'colDuration
        '
        Me.colDuration.Text = "Duration"
        Me.colDuration.Width = 70
        '
        'menuMusic
        '
        Me.menuMusic.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuPlay, Me.menuRemove, Me.menuMove, Me.menuClear, Me.menuOpenLocation, Me.menuiTunes})
        Me.menuMusic.Name = "menuMusic"
        Me.menuMusic.Size = New System.Drawing.Size(184, 136)
        '
        'menuPlay
        '
        Me.menuPlay.Name = "menuPlay"
        Me.menuPlay.Size = New System.Drawing.Size(183, 22)
        Me.menuPlay.Text = "Play"
        '
        'menuRemove
        '
        Me.menuRemove.Name = "menuRemove"
        Me.menuRemove.Size = New System.Drawing.Size(183, 22)
        Me.menuRemove.Text = "Remove from playlist"
        '
        'menuMove
        '
        Me.menuMove.Name = "menuMove"
        Me.menuMove.Size = New System.Drawing.Size(183, 22)
        Me.menuMove.Text = "Move to playlist"
        '
        'menuClear
        '
        Me.menuClear.Name = "menuClear"
        Me.menuClear.Size = New System.Drawing.Size(183, 22)
        Me.menuClear.Text = "Clear all"
        '
        'menuOpenLocation
        '
        Me.menuOpenLocation.Name = "menuOpenLocation"
        Me.menuOpenLocation.Size = New System.Drawing.Size(183, 22)
        Me.menuOpenLocation.Text = "Open file location"
        '
        'menuiTunes
        '
        Me.menuiTunes.Name = "menuiTunes"
        Me.menuiTunes.Size = New System.Drawing.Size(183, 22)
        Me.menuiTunes.Text = "Add to iTunes"
        '
        'radioView
        '
        Me.radioView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.radioView.Location = New System.Drawing.Point(133, 0)
        Me.radioView.Name = "radioView"
        Me.radioView.Size = New System.Drawing.Size(374, 397)
        Me.radioView.TabIndex = 1
        Me.radioView.Visible = False
        '
        'myTab_Playlist
        '
        Me.Controls.Add(Me.lvMusics)
        Me.Controls.Add(Me.radioView)
        Me.Controls.Add(Me.treeviewPlaylist)
        Me.Name = "myTab_Playlist"
        Me.Size = New System.Drawing.Size(507, 397)
        Me.menuMusic.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents treeviewPlaylist As FreeMusicDownloader.myTreeview_Playlist
    Friend WithEvents lvMusics As MyListView
    Friend WithEvents colFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDuration As System.Windows.Forms.ColumnHeader
    Friend WithEvents radioView As FreeMusicDownloader.myRadioView
    Friend WithEvents menuMusic As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menuPlay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuMove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuOpenLocation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuiTunes As System.Windows.Forms.ToolStripMenuItem

End Class
