<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myTabControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(myTabControl))
        Me.tabSearch = New FreeMusicDownloader.myTab_Search()
        Me.tabDownload = New FreeMusicDownloader.myTab_Download()
        Me.tabPlaylist = New FreeMusicDownloader.myTab_Playlist()
        Me.tabRecord = New FreeMusicDownloader.myTab_Record()
        Me.MyTabSwitch1 = New FreeMusicDownloader.myTabSwitch()
        Me.SuspendLayout()
        '
        'tabSearch
        '
        Me.tabSearch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.tabSearch.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabSearch.Location = New System.Drawing.Point(1, 33)
        Me.tabSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabSearch.Name = "tabSearch"
        Me.tabSearch.Player = Nothing
        Me.tabSearch.SearchKey = ""
        Me.tabSearch.Size = New System.Drawing.Size(507, 397)
        Me.tabSearch.TabIndex = 4
        '
        'tabDownload
        '
        Me.tabDownload.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabDownload.BackColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.tabDownload.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDownload.Location = New System.Drawing.Point(1, 33)
        Me.tabDownload.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabDownload.Name = "tabDownload"
        Me.tabDownload.Size = New System.Drawing.Size(507, 397)
        Me.tabDownload.TabIndex = 3
        '
        'tabPlaylist
        '
        Me.tabPlaylist.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabPlaylist.BackColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.tabPlaylist.CurrentGenre = ""
        Me.tabPlaylist.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPlaylist.Location = New System.Drawing.Point(1, 33)
        Me.tabPlaylist.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabPlaylist.Name = "tabPlaylist"
        Me.tabPlaylist.Player = Nothing
        Me.tabPlaylist.Size = New System.Drawing.Size(507, 397)
        Me.tabPlaylist.TabIndex = 2
        '
        'tabRecord
        '
        Me.tabRecord.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabRecord.BackColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.tabRecord.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabRecord.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.tabRecord.isRestartedByInterval = False
        Me.tabRecord.isRestartedByScheduleTask = False
        Me.tabRecord.isRestartedBySilience = False
        Me.tabRecord.Location = New System.Drawing.Point(1, 33)
        Me.tabRecord.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabRecord.Name = "tabRecord"
        Me.tabRecord.RecStatus = FreeMusicDownloader.RecordingStatus.Stopped
        Me.tabRecord.Size = New System.Drawing.Size(507, 397)
        Me.tabRecord.TabIndex = 1
        '
        'MyTabSwitch1
        '
        Me.MyTabSwitch1.BackgroundImage = CType(resources.GetObject("MyTabSwitch1.BackgroundImage"), System.Drawing.Image)
        Me.MyTabSwitch1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MyTabSwitch1.Location = New System.Drawing.Point(0, 0)
        Me.MyTabSwitch1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MyTabSwitch1.Name = "MyTabSwitch1"
        Me.MyTabSwitch1.Size = New System.Drawing.Size(508, 33)
        Me.MyTabSwitch1.TabIndex = 0
        '
        'myTabControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tabSearch)
        Me.Controls.Add(Me.tabDownload)
        Me.Controls.Add(Me.tabPlaylist)
        Me.Controls.Add(Me.tabRecord)
        Me.Controls.Add(Me.MyTabSwitch1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "myTabControl"
        Me.Size = New System.Drawing.Size(509, 430)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabRecord As FreeMusicDownloader.myTab_Record
    Friend WithEvents tabPlaylist As FreeMusicDownloader.myTab_Playlist
    Friend WithEvents tabDownload As FreeMusicDownloader.myTab_Download
    Friend WithEvents tabSearch As FreeMusicDownloader.myTab_Search
    Private WithEvents MyTabSwitch1 As FreeMusicDownloader.myTabSwitch

End Class
