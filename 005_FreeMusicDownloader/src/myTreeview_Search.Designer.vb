<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myTreeview_Search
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
        Me.components = New System.ComponentModel.Container()
        Me.Expando_Top_Albums = New XPExplorerBar.Expando()
        Me.Expando_Top_Songs = New XPExplorerBar.Expando()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.Expando_Top_Albums, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Expando_Top_Songs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Expando_Top_Albums
        '
        Me.Expando_Top_Albums.Animate = True
        Me.Expando_Top_Albums.AutoLayout = True
        Me.Expando_Top_Albums.CustomHeaderSettings.Margin = 10
        Me.Expando_Top_Albums.CustomHeaderSettings.NormalArrowDown = My.Resources.Resources.NORMALGROUPEXPAND
        Me.Expando_Top_Albums.CustomHeaderSettings.NormalArrowDownHot = My.Resources.Resources.NORMALGROUPEXPANDHOT
        Me.Expando_Top_Albums.CustomHeaderSettings.NormalArrowUp = My.Resources.Resources.NORMALGROUPCOLLAPSE
        Me.Expando_Top_Albums.CustomHeaderSettings.NormalArrowUpHot = My.Resources.Resources.NORMALGROUPCOLLAPSEHOT
        Me.Expando_Top_Albums.CustomHeaderSettings.NormalBackImage = My.Resources.Resources.titlebg
        Me.Expando_Top_Albums.CustomHeaderSettings.NormalTitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.Expando_Top_Albums.CustomHeaderSettings.NormalTitleHotColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Expando_Top_Albums.CustomHeaderSettings.TitleFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Expando_Top_Albums.CustomSettings.NormalBackColor = System.Drawing.Color.White
        Me.Expando_Top_Albums.CustomSettings.SpecialBackColor = System.Drawing.Color.White
        Me.Expando_Top_Albums.Dock = System.Windows.Forms.DockStyle.Top
        Me.Expando_Top_Albums.ExpandedHeight = 44
        Me.Expando_Top_Albums.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Expando_Top_Albums.Location = New System.Drawing.Point(0, 44)
        Me.Expando_Top_Albums.Name = "Expando_Top_Albums"
        Me.Expando_Top_Albums.Size = New System.Drawing.Size(133, 44)
        Me.Expando_Top_Albums.TabIndex = 2
        Me.Expando_Top_Albums.Text = "Top 10 Albums"
        '
        'Expando_Top_Songs
        '
        Me.Expando_Top_Songs.Animate = True
        Me.Expando_Top_Songs.AutoLayout = True
        Me.Expando_Top_Songs.CustomHeaderSettings.Margin = 10
        Me.Expando_Top_Songs.CustomHeaderSettings.NormalArrowDown = My.Resources.Resources.NORMALGROUPEXPAND
        Me.Expando_Top_Songs.CustomHeaderSettings.NormalArrowDownHot = My.Resources.Resources.NORMALGROUPEXPANDHOT
        Me.Expando_Top_Songs.CustomHeaderSettings.NormalArrowUp = My.Resources.Resources.NORMALGROUPCOLLAPSE
        Me.Expando_Top_Songs.CustomHeaderSettings.NormalArrowUpHot = My.Resources.Resources.NORMALGROUPCOLLAPSEHOT
        Me.Expando_Top_Songs.CustomHeaderSettings.NormalBackImage = My.Resources.Resources.titlebg
        Me.Expando_Top_Songs.CustomHeaderSettings.NormalTitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.Expando_Top_Songs.CustomHeaderSettings.NormalTitleHotColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Expando_Top_Songs.CustomHeaderSettings.TitleFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Expando_Top_Songs.CustomSettings.NormalBackColor = System.Drawing.Color.White
        Me.Expando_Top_Songs.CustomSettings.SpecialBackColor = System.Drawing.Color.White
        Me.Expando_Top_Songs.Dock = System.Windows.Forms.DockStyle.Top
        Me.Expando_Top_Songs.ExpandedHeight = 44
        Me.Expando_Top_Songs.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Expando_Top_Songs.Location = New System.Drawing.Point(0, 0)
        Me.Expando_Top_Songs.Name = "Expando_Top_Songs"
        Me.Expando_Top_Songs.Size = New System.Drawing.Size(133, 44)
        Me.Expando_Top_Songs.TabIndex = 1
        Me.Expando_Top_Songs.Text = "Top 10 Songs"
        '
        'myTreeview_Search
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Expando_Top_Albums)
        Me.Controls.Add(Me.Expando_Top_Songs)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "myTreeview_Search"
        Me.Size = New System.Drawing.Size(133, 321)
        CType(Me.Expando_Top_Albums, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Expando_Top_Songs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Expando_Top_Songs As XPExplorerBar.Expando
    Friend WithEvents Expando_Top_Albums As XPExplorerBar.Expando
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
