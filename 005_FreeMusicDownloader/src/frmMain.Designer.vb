<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.menuMain = New System.Windows.Forms.MenuStrip()
        Me.menuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuAudioConverter = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuID3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuIdentifyID3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuiTunes = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuScheduleTask = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuDownloadLogs = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuViewLogs = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuLanguage = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuOnlineSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuRegister = New System.Windows.Forms.ToolStripMenuItem()
        Me.mySearch1 = New FreeMusicDownloader.mySearch()
        Me.tabControl = New FreeMusicDownloader.myTabControl()
        Me.menuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'menuMain
        '
        Me.menuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuFile, Me.menuTools, Me.menuLanguage, Me.menuHelp})
        Me.menuMain.Location = New System.Drawing.Point(0, 0)
        Me.menuMain.Name = "menuMain"
        Me.menuMain.Size = New System.Drawing.Size(509, 24)
        Me.menuMain.TabIndex = 0
        '
        'menuFile
        '
        Me.menuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuExit})
        Me.menuFile.Name = "menuFile"
        Me.menuFile.Text = "File"
        '
        'menuExit
        '
        Me.menuExit.Image = Global.FreeMusicDownloader.My.Resources.Resources.ExitApplication
        Me.menuExit.Name = "menuExit"
        Me.menuExit.Text = "Exit"
        '
        'menuTools
        '
        Me.menuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuAudioConverter, Me.menuID3, Me.menuIdentifyID3, Me.menuiTunes, Me.menuScheduleTask, Me.menuDownloadLogs, Me.menuViewLogs})
        Me.menuTools.Name = "menuTools"
        Me.menuTools.Text = "Tools"
        '
        'menuAudioConverter
        '
        Me.menuAudioConverter.Image = Global.FreeMusicDownloader.My.Resources.Resources.menu_convert
        Me.menuAudioConverter.Name = "menuAudioConverter"
        Me.menuAudioConverter.Text = "Audio Converter"
        '
        'menuID3
        '
        Me.menuID3.Image = Global.FreeMusicDownloader.My.Resources.Resources.tag_blue_edit
        Me.menuID3.Name = "menuID3"
        Me.menuID3.Text = "ID3 Tag Editor"
        '
        'menuIdentifyID3
        '
        Me.menuIdentifyID3.Name = "menuIdentifyID3"
        Me.menuIdentifyID3.Text = "ID3 Tags Identifier"
        '
        'menuiTunes
        '
        Me.menuiTunes.Image = Global.FreeMusicDownloader.My.Resources.Resources.iTunes_16
        Me.menuiTunes.Name = "menuiTunes"
        Me.menuiTunes.Text = "Transfer music to iTunes"
        '
        'menuScheduleTask
        '
        Me.menuScheduleTask.Image = Global.FreeMusicDownloader.My.Resources.Resources.menu_schedule_task
        Me.menuScheduleTask.Name = "menuScheduleTask"
        Me.menuScheduleTask.Text = "Create schedule task"
        '
        'menuDownloadLogs
        '
        Me.menuDownloadLogs.Name = "menuDownloadLogs"
        Me.menuDownloadLogs.Text = "Download Logs"
        '
        'menuViewLogs
        '
        Me.menuViewLogs.Name = "menuViewLogs"
        Me.menuViewLogs.Text = "View logs"
        '
        'menuLanguage
        '
        Me.menuLanguage.Name = "menuLanguage"
        Me.menuLanguage.Text = "Language"
        '
        'menuHelp
        '
        Me.menuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuOnlineSupport, Me.menuRegister})
        Me.menuHelp.Name = "menuHelp"
        Me.menuHelp.Text = "Help"
        '
        'menuOnlineSupport
        '
        Me.menuOnlineSupport.Image = Global.FreeMusicDownloader.My.Resources.Resources.menuhelp
        Me.menuOnlineSupport.Name = "menuOnlineSupport"
        Me.menuOnlineSupport.Text = "Online Support"
        '
        'menuRegister
        '
        Me.menuRegister.Image = Global.FreeMusicDownloader.My.Resources.Resources.register
        Me.menuRegister.Name = "menuRegister"
        Me.menuRegister.Text = "Register"
        '
        'mySearch1
        '
        Me.mySearch1.Dock = System.Windows.Forms.DockStyle.Top
        Me.mySearch1.Location = New System.Drawing.Point(0, 24)
        Me.mySearch1.Name = "mySearch1"
        Me.mySearch1.Size = New System.Drawing.Size(509, 89)
        Me.mySearch1.TabIndex = 1
        '
        'tabControl
        '
        Me.tabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabControl.Location = New System.Drawing.Point(0, 113)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.Size = New System.Drawing.Size(509, 430)
        Me.tabControl.TabIndex = 2
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(509, 543)
        Me.Controls.Add(Me.tabControl)
        Me.Controls.Add(Me.mySearch1)
        Me.Controls.Add(Me.menuMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MainMenuStrip = Me.menuMain
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.menuMain.ResumeLayout(False)
        Me.menuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents menuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents menuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuAudioConverter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuID3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuIdentifyID3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuiTunes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuScheduleTask As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuDownloadLogs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuViewLogs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuLanguage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuOnlineSupport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuRegister As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mySearch1 As FreeMusicDownloader.mySearch
    Friend WithEvents tabControl As FreeMusicDownloader.myTabControl
End Class
