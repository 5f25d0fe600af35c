<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTrialVersionReminder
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
        Me.lblLimitations = New System.Windows.Forms.Label()
        Me.lblLines = New System.Windows.Forms.Label()
        Me.llLearnMore = New System.Windows.Forms.LinkLabel()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnRegister = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.countDown = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblLimitations
        '
        Me.lblLimitations.AutoSize = True
        Me.lblLimitations.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblLimitations.Location = New System.Drawing.Point(16, 14)
        Me.lblLimitations.Name = "lblLimitations"
        Me.lblLimitations.Size = New System.Drawing.Size(150, 17)
        Me.lblLimitations.TabIndex = 0
        '
        'lblLines
        '
        Me.lblLines.AutoSize = True
        Me.lblLines.Location = New System.Drawing.Point(16, 38)
        Me.lblLines.Name = "lblLines"
        Me.lblLines.Size = New System.Drawing.Size(349, 45)
        Me.lblLines.TabIndex = 1
        '
        'llLearnMore
        '
        Me.llLearnMore.AutoSize = True
        Me.llLearnMore.Location = New System.Drawing.Point(16, 100)
        Me.llLearnMore.Name = "llLearnMore"
        Me.llLearnMore.Size = New System.Drawing.Size(111, 17)
        Me.llLearnMore.TabIndex = 2
        '
        'btnOK
        '
        Me.btnOK.AutoSize = True
        Me.btnOK.Location = New System.Drawing.Point(253, 130)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        '
        'btnRegister
        '
        Me.btnRegister.AutoSize = True
        Me.btnRegister.Location = New System.Drawing.Point(173, 130)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(75, 23)
        Me.btnRegister.TabIndex = 4
        '
        'btnCancel
        '
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(333, 130)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        '
        'countDown
        '
        Me.countDown.Interval = 1000
        '
        'frmTrialVersionReminder
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(420, 170)
        Me.Controls.Add(Me.lblLimitations)
        Me.Controls.Add(Me.lblLines)
        Me.Controls.Add(Me.llLearnMore)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnRegister)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTrialVersionReminder"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLimitations As System.Windows.Forms.Label
    Friend WithEvents lblLines As System.Windows.Forms.Label
    Friend WithEvents llLearnMore As System.Windows.Forms.LinkLabel
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnRegister As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents countDown As System.Windows.Forms.Timer
End Class
