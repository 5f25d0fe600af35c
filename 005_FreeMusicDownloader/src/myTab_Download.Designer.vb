<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myTab_Download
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
        Me.treeviewDownload = New FreeMusicDownloader.myTreeview_Download()
        Me.pDownload = New FreeMusicDownloader.myPanel()
        Me.SuspendLayout()
        '
        'treeviewDownload
        '
        Me.treeviewDownload.Dock = System.Windows.Forms.DockStyle.Left
        Me.treeviewDownload.Location = New System.Drawing.Point(0, 0)
        Me.treeviewDownload.Name = "treeviewDownload"
        Me.treeviewDownload.Size = New System.Drawing.Size(133, 397)
        Me.treeviewDownload.TabIndex = 1
        '
        'pDownload
        '
        Me.pDownload.AutoScroll = True
        Me.pDownload.BackColor = System.Drawing.Color.White
        Me.pDownload.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pDownload.ItemsType = FreeMusicDownloader.Tab.Download
        Me.pDownload.Location = New System.Drawing.Point(133, 0)
        Me.pDownload.Name = "pDownload"
        Me.pDownload.Size = New System.Drawing.Size(374, 397)
        Me.pDownload.TabIndex = 0
        '
        'myTab_Download
        '
        Me.Controls.Add(Me.pDownload)
        Me.Controls.Add(Me.treeviewDownload)
        Me.Name = "myTab_Download"
        Me.Size = New System.Drawing.Size(507, 397)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents treeviewDownload As FreeMusicDownloader.myTreeview_Download
    Friend WithEvents pDownload As FreeMusicDownloader.myPanel

End Class
