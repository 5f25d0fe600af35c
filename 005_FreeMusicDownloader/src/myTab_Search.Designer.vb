<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myTab_Search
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(myTab_Search))
        Me.pSearchMain = New System.Windows.Forms.Panel()
        Me.pLoading = New System.Windows.Forms.Panel()
        Me.lblLoading = New System.Windows.Forms.Label()
        Me.pSearch = New FreeMusicDownloader.myPanel()
        Me.ckbCheckedAll = New System.Windows.Forms.CheckBox()
        Me.lblTotalSearchCount = New System.Windows.Forms.Label()
        Me.pControl = New System.Windows.Forms.Panel()
        Me.llDownload = New System.Windows.Forms.LinkLabel()
        Me.Panel_Main = New System.Windows.Forms.Panel()
        Me.treeviewSearch = New FreeMusicDownloader.myTreeview_Search()
        Me.pSearchMain.SuspendLayout()
        Me.pLoading.SuspendLayout()
        Me.pControl.SuspendLayout()
        Me.Panel_Main.SuspendLayout()
        Me.SuspendLayout()
        '
        'pSearchMain
        '
        Me.pSearchMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pSearchMain.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.pSearchMain.Controls.Add(Me.pLoading)
        Me.pSearchMain.Controls.Add(Me.pSearch)
        Me.pSearchMain.Location = New System.Drawing.Point(135, 1)
        Me.pSearchMain.Name = "pSearchMain"
        Me.pSearchMain.Size = New System.Drawing.Size(322, 373)
        Me.pSearchMain.TabIndex = 0
        '
        'pLoading
        '
        Me.pLoading.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pLoading.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.pLoading.Controls.Add(Me.lblLoading)
        Me.pLoading.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pLoading.Location = New System.Drawing.Point(0, 150)
        Me.pLoading.Name = "pLoading"
        Me.pLoading.Size = New System.Drawing.Size(322, 49)
        Me.pLoading.TabIndex = 23
        Me.pLoading.Visible = False
        '
        'lblLoading
        '
        Me.lblLoading.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLoading.Font = New System.Drawing.Font("Tahoma", 10.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoading.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblLoading.Image = My.Resources.Resources.loading_itunes
        Me.lblLoading.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.lblLoading.Location = New System.Drawing.Point(0, 0)
        Me.lblLoading.Name = "lblLoading"
        Me.lblLoading.Size = New System.Drawing.Size(322, 49)
        Me.lblLoading.TabIndex = 22
        Me.lblLoading.Text = "Searching..."
        Me.lblLoading.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pSearch
        '
        Me.pSearch.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pSearch.AutoScroll = True
        Me.pSearch.BackColor = System.Drawing.Color.White
        Me.pSearch.ItemsType = FreeMusicDownloader.Tab.Search
        Me.pSearch.Location = New System.Drawing.Point(0, 0)
        Me.pSearch.Name = "pSearch"
        Me.pSearch.Size = New System.Drawing.Size(322, 373)
        Me.pSearch.TabIndex = 23
        '
        'ckbCheckedAll
        '
        Me.ckbCheckedAll.AutoSize = True
        Me.ckbCheckedAll.BackColor = System.Drawing.Color.Transparent
        Me.ckbCheckedAll.Enabled = False
        Me.ckbCheckedAll.Location = New System.Drawing.Point(4, 6)
        Me.ckbCheckedAll.Name = "ckbCheckedAll"
        Me.ckbCheckedAll.Size = New System.Drawing.Size(15, 14)
        Me.ckbCheckedAll.TabIndex = 12
        Me.ckbCheckedAll.UseVisualStyleBackColor = False
        '
        'lblTotalSearchCount
        '
        Me.lblTotalSearchCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalSearchCount.AutoSize = True
        Me.lblTotalSearchCount.BackColor = System.Drawing.Color.Transparent
        Me.lblTotalSearchCount.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalSearchCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblTotalSearchCount.Location = New System.Drawing.Point(214, 6)
        Me.lblTotalSearchCount.Name = "lblTotalSearchCount"
        Me.lblTotalSearchCount.Size = New System.Drawing.Size(94, 13)
        Me.lblTotalSearchCount.TabIndex = 8
        Me.lblTotalSearchCount.Text = "Search Results : 0"
        '
        'pControl
        '
        Me.pControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pControl.BackgroundImage = CType(resources.GetObject("pControl.BackgroundImage"), System.Drawing.Image)
        Me.pControl.Controls.Add(Me.lblTotalSearchCount)
        Me.pControl.Controls.Add(Me.llDownload)
        Me.pControl.Controls.Add(Me.ckbCheckedAll)
        Me.pControl.Location = New System.Drawing.Point(135, 375)
        Me.pControl.Name = "pControl"
        Me.pControl.Size = New System.Drawing.Size(322, 24)
        Me.pControl.TabIndex = 1
        '
        'llDownload
        '
        Me.llDownload.AutoSize = True
        Me.llDownload.BackColor = System.Drawing.Color.Transparent
        Me.llDownload.Enabled = False
        Me.llDownload.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llDownload.LinkColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.llDownload.Location = New System.Drawing.Point(22, 6)
        Me.llDownload.Name = "llDownload"
        Me.llDownload.Size = New System.Drawing.Size(88, 13)
        Me.llDownload.TabIndex = 0
        Me.llDownload.TabStop = True
        Me.llDownload.Text = "Add to download"
        '
        'Panel_Main
        '
        Me.Panel_Main.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel_Main.BackColor = System.Drawing.Color.White
        Me.Panel_Main.Controls.Add(Me.treeviewSearch)
        Me.Panel_Main.Location = New System.Drawing.Point(1, 1)
        Me.Panel_Main.Name = "Panel_Main"
        Me.Panel_Main.Size = New System.Drawing.Size(133, 398)
        Me.Panel_Main.TabIndex = 0
        '
        'treeviewSearch
        '
        Me.treeviewSearch.BackColor = System.Drawing.Color.White
        Me.treeviewSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.treeviewSearch.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.treeviewSearch.Location = New System.Drawing.Point(0, 0)
        Me.treeviewSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.treeviewSearch.Name = "treeviewSearch"
        Me.treeviewSearch.Size = New System.Drawing.Size(133, 398)
        Me.treeviewSearch.TabIndex = 22
        '
        'myTab_Search
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.Controls.Add(Me.pControl)
        Me.Controls.Add(Me.pSearchMain)
        Me.Controls.Add(Me.Panel_Main)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "myTab_Search"
        Me.Size = New System.Drawing.Size(458, 400)
        Me.pSearchMain.ResumeLayout(False)
        Me.pLoading.ResumeLayout(False)
        Me.pControl.ResumeLayout(False)
        Me.pControl.PerformLayout()
        Me.Panel_Main.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pSearchMain As System.Windows.Forms.Panel
    Friend WithEvents pControl As System.Windows.Forms.Panel
    Friend WithEvents llDownload As System.Windows.Forms.LinkLabel
    Friend WithEvents lblTotalSearchCount As System.Windows.Forms.Label
    Friend WithEvents ckbCheckedAll As System.Windows.Forms.CheckBox
    Friend WithEvents Panel_Main As System.Windows.Forms.Panel
    Friend WithEvents treeviewSearch As FreeMusicDownloader.myTreeview_Search
    Friend WithEvents pSearch As FreeMusicDownloader.myPanel
    Friend WithEvents pLoading As System.Windows.Forms.Panel
    Friend WithEvents lblLoading As System.Windows.Forms.Label

End Class
