Partial Module Tools

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class Msgbox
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
            Me.picIcon = New System.Windows.Forms.PictureBox()
            Me.lblText = New System.Windows.Forms.Label()
            Me.pButtons = New System.Windows.Forms.FlowLayoutPanel()
            CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'picIcon
            '
            Me.picIcon.Image = Global.FreeMusicDownloader.My.Resources.Resources.message_information
            Me.picIcon.Location = New System.Drawing.Point(12, 12)
            Me.picIcon.Name = "picIcon"
            Me.picIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
            '
            'lblText
            '
            Me.lblText.Name = "lblText"
            '
            'pButtons
            '
            Me.pButtons.AutoSize = True
            Me.pButtons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
            Me.pButtons.Name = "pButtons"
            '
            'Msgbox
            '
            Me.AutoSize = True
            Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.Controls.Add(Me.picIcon)
            Me.Controls.Add(Me.lblText)
            Me.Controls.Add(Me.pButtons)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.Icon = Global.FreeMusicDownloader.My.Resources.Resources.logo
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "Msgbox"
            Me.Padding = New System.Windows.Forms.Padding(12)
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub
        Friend WithEvents picIcon As System.Windows.Forms.PictureBox
        Friend WithEvents lblText As System.Windows.Forms.Label
        Friend WithEvents pButtons As System.Windows.Forms.FlowLayoutPanel

    End Class

End Module
