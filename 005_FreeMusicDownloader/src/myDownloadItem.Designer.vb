<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myDownloadItem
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
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.progress = New System.Windows.Forms.ProgressBar()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.llStart = New System.Windows.Forms.LinkLabel()
        Me.llRemove = New System.Windows.Forms.LinkLabel()
        Me.llOpen = New System.Windows.Forms.LinkLabel()
        Me.refreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoEllipsis = True
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(8, 4)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(100, 16)
        Me.lblTitle.TabIndex = 0
        '
        'progress
        '
        Me.progress.Location = New System.Drawing.Point(8, 22)
        Me.progress.Maximum = 1000
        Me.progress.Name = "progress"
        Me.progress.Size = New System.Drawing.Size(100, 10)
        Me.progress.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.AutoEllipsis = True
        Me.lblStatus.ForeColor = System.Drawing.Color.Gray
        Me.lblStatus.Location = New System.Drawing.Point(8, 35)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(100, 15)
        Me.lblStatus.TabIndex = 2
        '
        'llStart
        '
        Me.llStart.AutoSize = True
        Me.llStart.Name = "llStart"
        Me.llStart.TabIndex = 3
        '
        'llRemove
        '
        Me.llRemove.AutoSize = True
        Me.llRemove.Name = "llRemove"
        Me.llRemove.TabIndex = 4
        '
        'llOpen
        '
        Me.llOpen.AutoSize = True
        Me.llOpen.Name = "llOpen"
        Me.llOpen.TabIndex = 5
        '
        'refreshTimer
        '
        Me.refreshTimer.Interval = 500
        '
        'myDownloadItem
        '
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.progress)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.llStart)
        Me.Controls.Add(Me.llRemove)
        Me.Controls.Add(Me.llOpen)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Name = "myDownloadItem"
        Me.Size = New System.Drawing.Size(150, 54)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents progress As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents llStart As System.Windows.Forms.LinkLabel
    Friend WithEvents llRemove As System.Windows.Forms.LinkLabel
    Friend WithEvents llOpen As System.Windows.Forms.LinkLabel
    Friend WithEvents refreshTimer As System.Windows.Forms.Timer

End Class
