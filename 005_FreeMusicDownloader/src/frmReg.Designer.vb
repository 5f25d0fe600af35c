<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReg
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
        Me.llChangecode = New System.Windows.Forms.LinkLabel()
        Me.lblRegInfo = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.lblEmail = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.txtLicenseCode = New System.Windows.Forms.TextBox()
        Me.gUnregistred = New System.Windows.Forms.GroupBox()
        Me.gRegistred = New System.Windows.Forms.GroupBox()
        Me.lblTechnicalSupport = New System.Windows.Forms.Label()
        Me.llsupportEmail = New System.Windows.Forms.LinkLabel()
        Me.lblBenefits1 = New System.Windows.Forms.Label()
        Me.lblBenefits2 = New System.Windows.Forms.Label()
        Me.lblBenefits3 = New System.Windows.Forms.Label()
        Me.lblBenefits4 = New System.Windows.Forms.Label()
        Me.GroupBoxBenefits = New System.Windows.Forms.GroupBox()
        Me.picLoading = New System.Windows.Forms.PictureBox()
        Me.btnReg = New System.Windows.Forms.Button()
        Me.btnOrder = New System.Windows.Forms.Button()
        Me.btnEvaluate = New System.Windows.Forms.Button()
        Me.gUnregistred.SuspendLayout()
        Me.gRegistred.SuspendLayout()
        Me.GroupBoxBenefits.SuspendLayout()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'llChangecode
        '
        Me.llChangecode.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.llChangecode.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llChangecode.AutoSize = True
        Me.llChangecode.DisabledLinkColor = System.Drawing.Color.Silver
        Me.llChangecode.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llChangecode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.llChangecode.LinkColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.llChangecode.Location = New System.Drawing.Point(10, 312)
        Me.llChangecode.Name = "llChangecode"
        Me.llChangecode.Size = New System.Drawing.Size(105, 13)
        Me.llChangecode.TabIndex = 9
        Me.llChangecode.TabStop = True
        Me.llChangecode.Text = "Change license code"
        '
        'lblRegInfo
        '
        Me.lblRegInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblRegInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRegInfo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblRegInfo.Location = New System.Drawing.Point(3, 17)
        Me.lblRegInfo.Name = "lblRegInfo"
        Me.lblRegInfo.Size = New System.Drawing.Size(443, 114)
        Me.lblRegInfo.TabIndex = 6
        Me.lblRegInfo.Text = "Registered for support@musicapp.example"
        Me.lblRegInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtEmail
        '
        Me.txtEmail.BackColor = System.Drawing.Color.White
        Me.txtEmail.ForeColor = System.Drawing.Color.Black
        Me.txtEmail.Location = New System.Drawing.Point(14, 51)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(415, 21)
        Me.txtEmail.TabIndex = 1
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblEmail.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblEmail.Location = New System.Drawing.Point(14, 29)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(77, 13)
        Me.lblEmail.TabIndex = 10
        Me.lblEmail.Text = "Email Address:"
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.lblCode.Location = New System.Drawing.Point(14, 76)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(97, 13)
        Me.lblCode.TabIndex = 16
        Me.lblCode.Text = "Registration Code:"
        '
        'txtLicenseCode
        '
        Me.txtLicenseCode.BackColor = System.Drawing.Color.White
        Me.txtLicenseCode.ForeColor = System.Drawing.Color.Black
        Me.txtLicenseCode.Location = New System.Drawing.Point(14, 98)
        Me.txtLicenseCode.Name = "txtLicenseCode"
        Me.txtLicenseCode.Size = New System.Drawing.Size(415, 21)
        Me.txtLicenseCode.TabIndex = 4
        '
        'gUnregistred
        '
        Me.gUnregistred.Controls.Add(Me.lblEmail)
        Me.gUnregistred.Controls.Add(Me.txtEmail)
        Me.gUnregistred.Controls.Add(Me.txtLicenseCode)
        Me.gUnregistred.Controls.Add(Me.lblCode)
        Me.gUnregistred.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gUnregistred.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gUnregistred.Location = New System.Drawing.Point(13, 157)
        Me.gUnregistred.Name = "gUnregistred"
        Me.gUnregistred.Size = New System.Drawing.Size(449, 134)
        Me.gUnregistred.TabIndex = 41
        Me.gUnregistred.TabStop = False
        Me.gUnregistred.Text = "Note: Email address is case-sensitive."
        '
        'gRegistred
        '
        Me.gRegistred.Controls.Add(Me.lblRegInfo)
        Me.gRegistred.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gRegistred.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gRegistred.Location = New System.Drawing.Point(13, 490)
        Me.gRegistred.Name = "gRegistred"
        Me.gRegistred.Size = New System.Drawing.Size(449, 134)
        Me.gRegistred.TabIndex = 42
        Me.gRegistred.TabStop = False
        Me.gRegistred.Text = "Thank you for your registration"
        Me.gRegistred.Visible = False
        '
        'lblTechnicalSupport
        '
        Me.lblTechnicalSupport.AutoSize = True
        Me.lblTechnicalSupport.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTechnicalSupport.Location = New System.Drawing.Point(18, 109)
        Me.lblTechnicalSupport.Name = "lblTechnicalSupport"
        Me.lblTechnicalSupport.Size = New System.Drawing.Size(95, 13)
        Me.lblTechnicalSupport.TabIndex = 7
        Me.lblTechnicalSupport.Text = "Technical support:"
        '
        'llsupportEmail
        '
        Me.llsupportEmail.ActiveLinkColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.llsupportEmail.AutoSize = True
        Me.llsupportEmail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llsupportEmail.Location = New System.Drawing.Point(119, 109)
        Me.llsupportEmail.Name = "llsupportEmail"
        Me.llsupportEmail.Size = New System.Drawing.Size(132, 13)
        Me.llsupportEmail.TabIndex = 8
        Me.llsupportEmail.TabStop = True
        Me.llsupportEmail.Text = "support@musicapp.example"
        '
        'lblBenefits1
        '
        Me.lblBenefits1.AutoSize = True
        Me.lblBenefits1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBenefits1.Location = New System.Drawing.Point(19, 25)
        Me.lblBenefits1.Name = "lblBenefits1"
        Me.lblBenefits1.Size = New System.Drawing.Size(196, 13)
        Me.lblBenefits1.TabIndex = 0
        Me.lblBenefits1.Text = "1, You will not see any more reminders."
        '
        'lblBenefits2
        '
        Me.lblBenefits2.AutoSize = True
        Me.lblBenefits2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBenefits2.Location = New System.Drawing.Point(19, 45)
        Me.lblBenefits2.Name = "lblBenefits2"
        Me.lblBenefits2.Size = New System.Drawing.Size(221, 13)
        Me.lblBenefits2.TabIndex = 1
        Me.lblBenefits2.Text = "2, All trial version limitations will be removed."
        '
        'lblBenefits3
        '
        Me.lblBenefits3.AutoSize = True
        Me.lblBenefits3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBenefits3.Location = New System.Drawing.Point(19, 65)
        Me.lblBenefits3.Name = "lblBenefits3"
        Me.lblBenefits3.Size = New System.Drawing.Size(234, 13)
        Me.lblBenefits3.TabIndex = 2
        Me.lblBenefits3.Text = "3, Free updates within the same major version."
        '
        'lblBenefits4
        '
        Me.lblBenefits4.AutoSize = True
        Me.lblBenefits4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBenefits4.Location = New System.Drawing.Point(19, 85)
        Me.lblBenefits4.Name = "lblBenefits4"
        Me.lblBenefits4.Size = New System.Drawing.Size(210, 13)
        Me.lblBenefits4.TabIndex = 3
        Me.lblBenefits4.Text = "4, Free lifetime technical support by email."
        '
        'GroupBoxBenefits
        '
        Me.GroupBoxBenefits.Controls.Add(Me.lblBenefits4)
        Me.GroupBoxBenefits.Controls.Add(Me.lblBenefits3)
        Me.GroupBoxBenefits.Controls.Add(Me.lblBenefits2)
        Me.GroupBoxBenefits.Controls.Add(Me.lblBenefits1)
        Me.GroupBoxBenefits.Controls.Add(Me.llsupportEmail)
        Me.GroupBoxBenefits.Controls.Add(Me.lblTechnicalSupport)
        Me.GroupBoxBenefits.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxBenefits.Location = New System.Drawing.Point(12, 12)
        Me.GroupBoxBenefits.Name = "GroupBoxBenefits"
        Me.GroupBoxBenefits.Size = New System.Drawing.Size(450, 131)
        Me.GroupBoxBenefits.TabIndex = 43
        Me.GroupBoxBenefits.TabStop = False
        Me.GroupBoxBenefits.Text = "Purchase now and get these benefits:"
        '
        'picLoading
        '
        Me.picLoading.Image = My.Resources.Resources.loading_small
        Me.picLoading.Location = New System.Drawing.Point(191, 311)
        Me.picLoading.Name = "picLoading"
        Me.picLoading.Size = New System.Drawing.Size(16, 16)
        Me.picLoading.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLoading.TabIndex = 44
        Me.picLoading.TabStop = False
        '
        'btnReg
        '
        Me.btnReg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReg.AutoSize = True
        Me.btnReg.Location = New System.Drawing.Point(220, 305)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(75, 23)
        Me.btnReg.TabIndex = 17
        Me.btnReg.Text = "Register"
        Me.btnReg.UseVisualStyleBackColor = True
        '
        'btnOrder
        '
        Me.btnOrder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOrder.AutoSize = True
        Me.btnOrder.Location = New System.Drawing.Point(303, 305)
        Me.btnOrder.Name = "btnOrder"
        Me.btnOrder.Size = New System.Drawing.Size(75, 23)
        Me.btnOrder.TabIndex = 18
        Me.btnOrder.Text = "Order now"
        Me.btnOrder.UseVisualStyleBackColor = True
        '
        'btnEvaluate
        '
        Me.btnEvaluate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEvaluate.AutoSize = True
        Me.btnEvaluate.Location = New System.Drawing.Point(386, 305)
        Me.btnEvaluate.Name = "btnEvaluate"
        Me.btnEvaluate.Size = New System.Drawing.Size(75, 23)
        Me.btnEvaluate.TabIndex = 19
        Me.btnEvaluate.Text = "Evaluate"
        Me.btnEvaluate.UseVisualStyleBackColor = True
        '
        'frmReg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(477, 338)
        Me.Controls.Add(Me.btnEvaluate)
        Me.Controls.Add(Me.picLoading)
        Me.Controls.Add(Me.btnOrder)
        Me.Controls.Add(Me.GroupBoxBenefits)
        Me.Controls.Add(Me.btnReg)
        Me.Controls.Add(Me.gRegistred)
        Me.Controls.Add(Me.gUnregistred)
        Me.Controls.Add(Me.llChangecode)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Register"
        Me.gUnregistred.ResumeLayout(False)
        Me.gUnregistred.PerformLayout()
        Me.gRegistred.ResumeLayout(False)
        Me.GroupBoxBenefits.ResumeLayout(False)
        Me.GroupBoxBenefits.PerformLayout()
        CType(Me.picLoading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblRegInfo As System.Windows.Forms.Label
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents txtLicenseCode As System.Windows.Forms.TextBox
    Friend WithEvents llChangecode As System.Windows.Forms.LinkLabel
    Friend WithEvents gUnregistred As System.Windows.Forms.GroupBox
    Friend WithEvents gRegistred As System.Windows.Forms.GroupBox
    Friend WithEvents lblTechnicalSupport As System.Windows.Forms.Label
    Friend WithEvents llsupportEmail As System.Windows.Forms.LinkLabel
    Friend WithEvents lblBenefits1 As System.Windows.Forms.Label
    Friend WithEvents lblBenefits2 As System.Windows.Forms.Label
    Friend WithEvents lblBenefits3 As System.Windows.Forms.Label
    Friend WithEvents lblBenefits4 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxBenefits As System.Windows.Forms.GroupBox
    Friend WithEvents picLoading As System.Windows.Forms.PictureBox
    Friend WithEvents btnEvaluate As System.Windows.Forms.Button
    Friend WithEvents btnOrder As System.Windows.Forms.Button
    Friend WithEvents btnReg As System.Windows.Forms.Button
End Class
