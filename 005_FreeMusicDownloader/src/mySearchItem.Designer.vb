<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mySearchItem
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
        Me.ckChecked = New System.Windows.Forms.CheckBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.llListen = New System.Windows.Forms.LinkLabel()
        Me.llDownload = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'ckChecked
        '
        Me.ckChecked.AutoSize = True
        Me.ckChecked.Location = New System.Drawing.Point(6, 12)
        Me.ckChecked.Name = "ckChecked"
        Me.ckChecked.TabIndex = 0
        '
        'lblTitle
        '
        Me.lblTitle.AutoEllipsis = True
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(26, 4)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(100, 17)
        Me.lblTitle.TabIndex = 1
        '
        'lblInfo
        '
        Me.lblInfo.ForeColor = System.Drawing.Color.Gray
        Me.lblInfo.Location = New System.Drawing.Point(26, 22)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(100, 15)
        Me.lblInfo.TabIndex = 2
        '
        'llListen
        '
        Me.llListen.AutoSize = True
        Me.llListen.Name = "llListen"
        Me.llListen.TabIndex = 3
        '
        'llDownload
        '
        Me.llDownload.AutoSize = True
        Me.llDownload.Name = "llDownload"
        Me.llDownload.TabIndex = 4
        '
        'mySearchItem
        '
        Me.Controls.Add(Me.ckChecked)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.llListen)
        Me.Controls.Add(Me.llDownload)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Name = "mySearchItem"
        Me.Size = New System.Drawing.Size(150, 42)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ckChecked As System.Windows.Forms.CheckBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents llListen As System.Windows.Forms.LinkLabel
    Friend WithEvents llDownload As System.Windows.Forms.LinkLabel

End Class
