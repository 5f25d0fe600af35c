<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWebLogin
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
        Me.components = New System.ComponentModel.Container()
        Me.startusBar = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.llAutoClose = New System.Windows.Forms.ToolStripStatusLabel()
        Me.sc = New System.Windows.Forms.SplitContainer()
        Me.wb = New System.Windows.Forms.WebBrowser()
        Me.picLoginTips = New System.Windows.Forms.PictureBox()
        Me.lblLoginTips = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.timerAutoClose = New System.Windows.Forms.Timer(Me.components)
        Me.startusBar.SuspendLayout()
        Me.sc.Panel1.SuspendLayout()
        Me.sc.Panel2.SuspendLayout()
        Me.sc.SuspendLayout()
        CType(Me.picLoginTips, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'startusBar
        '
        Me.startusBar.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.startusBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.llAutoClose})
        Me.startusBar.Location = New System.Drawing.Point(0, 471)
        Me.startusBar.Name = "startusBar"
        Me.startusBar.Size = New System.Drawing.Size(737, 22)
        Me.startusBar.TabIndex = 2
        Me.startusBar.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(38, 17)
        Me.lblStatus.Text = "Ready"
        '
        'llAutoClose
        '
        Me.llAutoClose.Name = "llAutoClose"
        Me.llAutoClose.Size = New System.Drawing.Size(684, 17)
        Me.llAutoClose.Spring = True
        Me.llAutoClose.Text = "This window will close in 180 seconds..."
        Me.llAutoClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'sc
        '
        Me.sc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sc.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.sc.Location = New System.Drawing.Point(0, 0)
        Me.sc.Name = "sc"
        Me.sc.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'sc.Panel1
        '
        Me.sc.Panel1.Controls.Add(Me.wb)
        '
        'sc.Panel2
        '
        Me.sc.Panel2.Controls.Add(Me.picLoginTips)
        Me.sc.Panel2.Controls.Add(Me.lblLoginTips)
        Me.sc.Panel2.Controls.Add(Me.btnCancel)
        Me.sc.Panel2.Controls.Add(Me.btnOK)
        Me.sc.Size = New System.Drawing.Size(737, 471)
        Me.sc.SplitterDistance = 441
        Me.sc.SplitterWidth = 2
        Me.sc.TabIndex = 3
        '
        'wb
        '
        Me.wb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wb.Location = New System.Drawing.Point(0, 0)
        Me.wb.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wb.Name = "wb"
        Me.wb.Size = New System.Drawing.Size(737, 441)
        Me.wb.TabIndex = 1
        '
        'picLoginTips
        '
        Me.picLoginTips.Image = My.Resources.Resources.tips
        Me.picLoginTips.Location = New System.Drawing.Point(12, 8)
        Me.picLoginTips.Name = "picLoginTips"
        Me.picLoginTips.Size = New System.Drawing.Size(16, 16)
        Me.picLoginTips.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLoginTips.TabIndex = 5
        Me.picLoginTips.TabStop = False
        '
        'lblLoginTips
        '
        Me.lblLoginTips.AutoSize = True
        Me.lblLoginTips.ForeColor = System.Drawing.Color.Red
        Me.lblLoginTips.Location = New System.Drawing.Point(32, 9)
        Me.lblLoginTips.Name = "lblLoginTips"
        Me.lblLoginTips.Size = New System.Drawing.Size(204, 13)
        Me.lblLoginTips.TabIndex = 4
        Me.lblLoginTips.Text = "You have to log in to download this video"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Image = My.Resources.Resources.btnCancel
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(659, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(71, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Image = My.Resources.Resources.btnOK
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(527, 2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(126, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "I have logged in"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'timerAutoClose
        '
        Me.timerAutoClose.Interval = 1000
        '
        'frmWebLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(737, 493)
        Me.Controls.Add(Me.sc)
        Me.Controls.Add(Me.startusBar)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmWebLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Login"
        Me.startusBar.ResumeLayout(False)
        Me.startusBar.PerformLayout()
        Me.sc.Panel1.ResumeLayout(False)
        Me.sc.Panel2.ResumeLayout(False)
        Me.sc.Panel2.PerformLayout()
        Me.sc.ResumeLayout(False)
        CType(Me.picLoginTips, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents startusBar As System.Windows.Forms.StatusStrip
    Friend WithEvents sc As System.Windows.Forms.SplitContainer
    Friend WithEvents wb As System.Windows.Forms.WebBrowser
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblLoginTips As System.Windows.Forms.Label
    Friend WithEvents picLoginTips As System.Windows.Forms.PictureBox
    Friend WithEvents llAutoClose As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents timerAutoClose As System.Windows.Forms.Timer
End Class
