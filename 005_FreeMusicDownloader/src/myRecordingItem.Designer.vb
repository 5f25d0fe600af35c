<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myRecordingItem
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
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.llPlay = New System.Windows.Forms.LinkLabel()
        Me.llOpen = New System.Windows.Forms.LinkLabel()
        Me.SuspendLayout()
        '
        'lblName
        '
        Me.lblName.AutoEllipsis = True
        Me.lblName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblName.Location = New System.Drawing.Point(8, 5)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(100, 16)
        Me.lblName.TabIndex = 0
        '
        'lblInfo
        '
        Me.lblInfo.ForeColor = System.Drawing.Color.Gray
        Me.lblInfo.Location = New System.Drawing.Point(8, 23)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(100, 15)
        Me.lblInfo.TabIndex = 1
        '
        'llPlay
        '
        Me.llPlay.AutoSize = True
        Me.llPlay.Name = "llPlay"
        Me.llPlay.TabIndex = 2
        '
        'llOpen
        '
        Me.llOpen.AutoSize = True
        Me.llOpen.Name = "llOpen"
        Me.llOpen.TabIndex = 3
        '
        'myRecordingItem
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.llPlay)
        Me.Controls.Add(Me.llOpen)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Name = "myRecordingItem"
        Me.Size = New System.Drawing.Size(150, 42)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents llPlay As System.Windows.Forms.LinkLabel
    Friend WithEvents llOpen As System.Windows.Forms.LinkLabel

End Class
