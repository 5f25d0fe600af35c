<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myTrackBar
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
        Me.PFore = New System.Windows.Forms.PictureBox
        CType(Me.PFore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PFore
        '
        Me.PFore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PFore.Image = My.Resources.Resources.jdtbutton
        Me.PFore.Location = New System.Drawing.Point(0, 0)
        Me.PFore.Name = "PFore"
        Me.PFore.Size = New System.Drawing.Size(13, 7)
        Me.PFore.TabIndex = 0
        Me.PFore.TabStop = False
        '
        'myTrackBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.PFore)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "myTrackBar"
        Me.Size = New System.Drawing.Size(525, 7)
        CType(Me.PFore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PFore As System.Windows.Forms.PictureBox

End Class
