<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mySource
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
        Me.customComboBox1 = New CustomComboBox.CustomComboBox()
        Me.SuspendLayout()
        '
        'customComboBox1
        '
        Me.customComboBox1.AllowResizeDropDown = False
        Me.customComboBox1.BackColor = System.Drawing.Color.White
        Me.customComboBox1.ControlSize = New System.Drawing.Size(320, 222)
        Me.customComboBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.customComboBox1.DropDownControl = Nothing
        Me.customComboBox1.DropSize = New System.Drawing.Size(0, 0)
        Me.customComboBox1.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.customComboBox1.ForeColor = System.Drawing.Color.Green
        Me.customComboBox1.FormattingEnabled = True
        Me.customComboBox1.Location = New System.Drawing.Point(0, 0)
        Me.customComboBox1.Name = "customComboBox1"
        Me.customComboBox1.Size = New System.Drawing.Size(121, 21)
        Me.customComboBox1.TabIndex = 114
        Me.customComboBox1.Text = "youtube.com"
        '
        'mySource
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.Controls.Add(Me.customComboBox1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "mySource"
        Me.Size = New System.Drawing.Size(121, 21)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents customComboBox1 As CustomComboBox.CustomComboBox

End Class
