<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVideoToMP3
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtUrl = New System.Windows.Forms.TextBox()
        Me.lblFormat = New System.Windows.Forms.Label()
        Me.cmOutputFormat = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.llConvertLocalVideo = New System.Windows.Forms.LinkLabel()
        Me.gOutput = New System.Windows.Forms.GroupBox()
        Me.cmbMP3Birtate = New System.Windows.Forms.ComboBox()
        Me.cbDeleteVideoFile = New System.Windows.Forms.CheckBox()
        Me.MySource1 = New FreeMusicDownloader.mySource()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAddToDownload = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.gOutput.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(22, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "URL:"
        '
        'txtUrl
        '
        Me.txtUrl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUrl.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUrl.ForeColor = System.Drawing.Color.DarkGray
        Me.txtUrl.Location = New System.Drawing.Point(58, 43)
        Me.txtUrl.Name = "txtUrl"
        Me.txtUrl.Size = New System.Drawing.Size(284, 21)
        Me.txtUrl.TabIndex = 1
        Me.txtUrl.Text = "e.g: http://www.youtube.com/watch?v=W9iwk5gD4vc"
        '
        'lblFormat
        '
        Me.lblFormat.AutoSize = True
        Me.lblFormat.Location = New System.Drawing.Point(14, 24)
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.Size = New System.Drawing.Size(45, 13)
        Me.lblFormat.TabIndex = 137
        Me.lblFormat.Text = "Format:"
        '
        'cmOutputFormat
        '
        Me.cmOutputFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmOutputFormat.FormattingEnabled = True
        Me.cmOutputFormat.Location = New System.Drawing.Point(78, 21)
        Me.cmOutputFormat.Name = "cmOutputFormat"
        Me.cmOutputFormat.Size = New System.Drawing.Size(262, 21)
        Me.cmOutputFormat.TabIndex = 138
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.llConvertLocalVideo)
        Me.GroupBox1.Controls.Add(Me.gOutput)
        Me.GroupBox1.Controls.Add(Me.MySource1)
        Me.GroupBox1.Controls.Add(Me.txtUrl)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(-11, -20)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(517, 200)
        Me.GroupBox1.TabIndex = 139
        Me.GroupBox1.TabStop = False
        '
        'llConvertLocalVideo
        '
        Me.llConvertLocalVideo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llConvertLocalVideo.AutoSize = True
        Me.llConvertLocalVideo.Location = New System.Drawing.Point(57, 76)
        Me.llConvertLocalVideo.Name = "llConvertLocalVideo"
        Me.llConvertLocalVideo.Size = New System.Drawing.Size(99, 13)
        Me.llConvertLocalVideo.TabIndex = 144
        Me.llConvertLocalVideo.TabStop = True
        Me.llConvertLocalVideo.Text = "Convert local video"
        '
        'gOutput
        '
        Me.gOutput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gOutput.Controls.Add(Me.cmbMP3Birtate)
        Me.gOutput.Controls.Add(Me.cbDeleteVideoFile)
        Me.gOutput.Controls.Add(Me.lblFormat)
        Me.gOutput.Controls.Add(Me.cmOutputFormat)
        Me.gOutput.Location = New System.Drawing.Point(23, 99)
        Me.gOutput.Name = "gOutput"
        Me.gOutput.Size = New System.Drawing.Size(457, 85)
        Me.gOutput.TabIndex = 143
        Me.gOutput.TabStop = False
        Me.gOutput.Text = "Output"
        '
        'cmbMP3Birtate
        '
        Me.cmbMP3Birtate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMP3Birtate.FormattingEnabled = True
        Me.cmbMP3Birtate.Location = New System.Drawing.Point(346, 21)
        Me.cmbMP3Birtate.Name = "cmbMP3Birtate"
        Me.cmbMP3Birtate.Size = New System.Drawing.Size(78, 21)
        Me.cmbMP3Birtate.TabIndex = 144
        '
        'cbDeleteVideoFile
        '
        Me.cbDeleteVideoFile.AutoSize = True
        Me.cbDeleteVideoFile.Location = New System.Drawing.Point(17, 52)
        Me.cbDeleteVideoFile.Name = "cbDeleteVideoFile"
        Me.cbDeleteVideoFile.Size = New System.Drawing.Size(257, 17)
        Me.cbDeleteVideoFile.TabIndex = 139
        Me.cbDeleteVideoFile.Text = "Don't delete video file after converting complete"
        Me.cbDeleteVideoFile.UseVisualStyleBackColor = True
        '
        'MySource1
        '
        Me.MySource1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MySource1.AutoSize = True
        Me.MySource1.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.MySource1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MySource1.Location = New System.Drawing.Point(348, 43)
        Me.MySource1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MySource1.Name = "MySource1"
        Me.MySource1.Size = New System.Drawing.Size(133, 21)
        Me.MySource1.TabIndex = 140
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(400, 187)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 141
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnAddToDownload
        '
        Me.btnAddToDownload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddToDownload.AutoSize = True
        Me.btnAddToDownload.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAddToDownload.Enabled = False
        Me.btnAddToDownload.Location = New System.Drawing.Point(296, 187)
        Me.btnAddToDownload.Name = "btnAddToDownload"
        Me.btnAddToDownload.Size = New System.Drawing.Size(98, 23)
        Me.btnAddToDownload.TabIndex = 140
        Me.btnAddToDownload.Text = "Add to download"
        Me.btnAddToDownload.UseVisualStyleBackColor = True
        '
        'frmVideoToMP3
        '
        Me.AcceptButton = Me.btnAddToDownload
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(487, 218)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnAddToDownload)
        Me.Controls.Add(Me.GroupBox1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVideoToMP3"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Extract MP3 from online video"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gOutput.ResumeLayout(False)
        Me.gOutput.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtUrl As System.Windows.Forms.TextBox
    Friend WithEvents lblFormat As System.Windows.Forms.Label
    Friend WithEvents cmOutputFormat As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbDeleteVideoFile As System.Windows.Forms.CheckBox
    Friend WithEvents MySource1 As FreeMusicDownloader.mySource
    Friend WithEvents gOutput As System.Windows.Forms.GroupBox
    Friend WithEvents llConvertLocalVideo As System.Windows.Forms.LinkLabel
    Friend WithEvents cmbMP3Birtate As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAddToDownload As System.Windows.Forms.Button
End Class
