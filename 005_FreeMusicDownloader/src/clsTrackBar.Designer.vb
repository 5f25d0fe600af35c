<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class clsTrackBar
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
        Me.tb = New System.Windows.Forms.TrackBar()
        Me.lblSelectcionRegion = New System.Windows.Forms.Label()
        Me.btnSetStart = New System.Windows.Forms.Button()
        Me.btnSetEnd = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudBeginMin = New System.Windows.Forms.NumericUpDown()
        Me.nudBeginSec = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudEndSec = New System.Windows.Forms.NumericUpDown()
        Me.nudEndMin = New System.Windows.Forms.NumericUpDown()
        Me.txtDuration = New System.Windows.Forms.TextBox()
        CType(Me.tb, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBeginMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBeginSec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEndSec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEndMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tb
        '
        Me.tb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tb.AutoSize = False
        Me.tb.Location = New System.Drawing.Point(0, 3)
        Me.tb.Maximum = 300000
        Me.tb.Name = "tb"
        Me.tb.Size = New System.Drawing.Size(715, 23)
        Me.tb.TabIndex = 0
        Me.tb.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblSelectcionRegion
        '
        Me.lblSelectcionRegion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSelectcionRegion.BackColor = System.Drawing.Color.Blue
        Me.lblSelectcionRegion.Location = New System.Drawing.Point(11, 26)
        Me.lblSelectcionRegion.Name = "lblSelectcionRegion"
        Me.lblSelectcionRegion.Size = New System.Drawing.Size(692, 10)
        Me.lblSelectcionRegion.TabIndex = 1
        '
        'btnSetStart
        '
        Me.btnSetStart.Location = New System.Drawing.Point(458, 55)
        Me.btnSetStart.Name = "btnSetStart"
        Me.btnSetStart.Size = New System.Drawing.Size(75, 23)
        Me.btnSetStart.TabIndex = 2
        Me.btnSetStart.Text = "[ Set start"
        Me.btnSetStart.UseVisualStyleBackColor = True
        '
        'btnSetEnd
        '
        Me.btnSetEnd.Location = New System.Drawing.Point(542, 55)
        Me.btnSetEnd.Name = "btnSetEnd"
        Me.btnSetEnd.Size = New System.Drawing.Size(75, 23)
        Me.btnSetEnd.TabIndex = 3
        Me.btnSetEnd.Text = "Set end ]"
        Me.btnSetEnd.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(15, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Begin:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(170, 59)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "End:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(308, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Duration:"
        '
        'nudBeginMin
        '
        Me.nudBeginMin.Location = New System.Drawing.Point(59, 56)
        Me.nudBeginMin.Name = "nudBeginMin"
        Me.nudBeginMin.Size = New System.Drawing.Size(37, 21)
        Me.nudBeginMin.TabIndex = 9
        Me.nudBeginMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudBeginSec
        '
        Me.nudBeginSec.Location = New System.Drawing.Point(114, 56)
        Me.nudBeginSec.Name = "nudBeginSec"
        Me.nudBeginSec.Size = New System.Drawing.Size(38, 21)
        Me.nudBeginSec.TabIndex = 10
        Me.nudBeginSec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(100, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(11, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = ":"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(246, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(11, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = ":"
        '
        'nudEndSec
        '
        Me.nudEndSec.Location = New System.Drawing.Point(261, 56)
        Me.nudEndSec.Name = "nudEndSec"
        Me.nudEndSec.Size = New System.Drawing.Size(38, 21)
        Me.nudEndSec.TabIndex = 13
        Me.nudEndSec.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nudEndMin
        '
        Me.nudEndMin.Location = New System.Drawing.Point(205, 56)
        Me.nudEndMin.Name = "nudEndMin"
        Me.nudEndMin.Size = New System.Drawing.Size(37, 21)
        Me.nudEndMin.TabIndex = 12
        Me.nudEndMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDuration
        '
        Me.txtDuration.Location = New System.Drawing.Point(373, 56)
        Me.txtDuration.Name = "txtDuration"
        Me.txtDuration.Size = New System.Drawing.Size(65, 21)
        Me.txtDuration.TabIndex = 15
        Me.txtDuration.Text = "01:02"
        Me.txtDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'clsTrackBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Controls.Add(Me.txtDuration)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.nudEndSec)
        Me.Controls.Add(Me.nudEndMin)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nudBeginSec)
        Me.Controls.Add(Me.nudBeginMin)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnSetEnd)
        Me.Controls.Add(Me.btnSetStart)
        Me.Controls.Add(Me.tb)
        Me.Controls.Add(Me.lblSelectcionRegion)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "clsTrackBar"
        Me.Size = New System.Drawing.Size(715, 88)
        CType(Me.tb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBeginMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBeginSec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEndSec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEndMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tb As System.Windows.Forms.TrackBar
    Friend WithEvents lblSelectcionRegion As System.Windows.Forms.Label
    Friend WithEvents btnSetStart As System.Windows.Forms.Button
    Friend WithEvents btnSetEnd As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nudBeginMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudBeginSec As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents nudEndSec As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudEndMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtDuration As System.Windows.Forms.TextBox

End Class
