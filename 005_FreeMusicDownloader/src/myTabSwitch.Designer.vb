<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myTabSwitch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(myTabSwitch))
        Me.tabPlaylist = New FreeMusicDownloader.myTabButton
        Me.tabDownload = New FreeMusicDownloader.myTabButton
        Me.tabSearch = New FreeMusicDownloader.myTabButton
        Me.tabRecord = New FreeMusicDownloader.myTabButton
        Me.SuspendLayout()
        '
        'tabPlaylist
        '
        Me.tabPlaylist.BackgroundImage = CType(resources.GetObject("tabPlaylist.BackgroundImage"), System.Drawing.Image)
        Me.tabPlaylist.ColorNormal = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.tabPlaylist.ColorSelected = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.tabPlaylist.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPlaylist.Location = New System.Drawing.Point(343, 2)
        Me.tabPlaylist.MinimumSize = New System.Drawing.Size(120, 0)
        Me.tabPlaylist.Name = "tabPlaylist"
        Me.tabPlaylist.Selected = False
        Me.tabPlaylist.Size = New System.Drawing.Size(120, 30)
        Me.tabPlaylist.TabIndex = 24
        Me.tabPlaylist.Title = "Playlist"
        Me.tabPlaylist.WhichTab = FreeMusicDownloader.Tab.PlayList
        '
        'tabDownload
        '
        Me.tabDownload.BackgroundImage = CType(resources.GetObject("tabDownload.BackgroundImage"), System.Drawing.Image)
        Me.tabDownload.ColorNormal = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.tabDownload.ColorSelected = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.tabDownload.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDownload.Location = New System.Drawing.Point(229, 2)
        Me.tabDownload.MinimumSize = New System.Drawing.Size(120, 0)
        Me.tabDownload.Name = "tabDownload"
        Me.tabDownload.Selected = False
        Me.tabDownload.Size = New System.Drawing.Size(120, 30)
        Me.tabDownload.TabIndex = 23
        Me.tabDownload.Title = "Download"
        Me.tabDownload.WhichTab = FreeMusicDownloader.Tab.Download
        '
        'tabSearch
        '
        Me.tabSearch.BackgroundImage = CType(resources.GetObject("tabSearch.BackgroundImage"), System.Drawing.Image)
        Me.tabSearch.ColorNormal = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.tabSearch.ColorSelected = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.tabSearch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabSearch.Location = New System.Drawing.Point(114, 2)
        Me.tabSearch.MinimumSize = New System.Drawing.Size(120, 0)
        Me.tabSearch.Name = "tabSearch"
        Me.tabSearch.Selected = False
        Me.tabSearch.Size = New System.Drawing.Size(120, 30)
        Me.tabSearch.TabIndex = 22
        Me.tabSearch.Title = "Search"
        Me.tabSearch.WhichTab = FreeMusicDownloader.Tab.Search
        '
        'tabRecord
        '
        Me.tabRecord.BackgroundImage = CType(resources.GetObject("tabRecord.BackgroundImage"), System.Drawing.Image)
        Me.tabRecord.ColorNormal = System.Drawing.Color.FromArgb(CType(CType(131, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.tabRecord.ColorSelected = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(152, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.tabRecord.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabRecord.Location = New System.Drawing.Point(2, 2)
        Me.tabRecord.MinimumSize = New System.Drawing.Size(120, 0)
        Me.tabRecord.Name = "tabRecord"
        Me.tabRecord.Selected = True
        Me.tabRecord.Size = New System.Drawing.Size(120, 30)
        Me.tabRecord.TabIndex = 21
        Me.tabRecord.Title = "Record"
        Me.tabRecord.WhichTab = FreeMusicDownloader.Tab.Record
        '
        'myTabSwitch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tabPlaylist)
        Me.Controls.Add(Me.tabDownload)
        Me.Controls.Add(Me.tabSearch)
        Me.Controls.Add(Me.tabRecord)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "myTabSwitch"
        Me.Size = New System.Drawing.Size(456, 33)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabRecord As FreeMusicDownloader.myTabButton
    Friend WithEvents tabSearch As FreeMusicDownloader.myTabButton
    Friend WithEvents tabDownload As FreeMusicDownloader.myTabButton
    Friend WithEvents tabPlaylist As FreeMusicDownloader.myTabButton

End Class
