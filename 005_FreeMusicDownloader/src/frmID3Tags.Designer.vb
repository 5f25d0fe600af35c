<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmID3Tags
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
        Me.lblYear = New System.Windows.Forms.Label
        Me.txtAlbum = New System.Windows.Forms.TextBox
        Me.lblAlbum = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.txtArtist = New System.Windows.Forms.TextBox
        Me.lblArtis = New System.Windows.Forms.Label
        Me.g = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnAddImage = New System.Windows.Forms.Button
        Me.cbbGenre = New System.Windows.Forms.ComboBox
        Me.btnClearImage = New System.Windows.Forms.Button
        Me.lblGenre = New System.Windows.Forms.Label
        Me.picCover = New System.Windows.Forms.PictureBox
        Me.txtYear = New System.Windows.Forms.TextBox
        Me.btnLoadfile = New System.Windows.Forms.Button
        Me.btnClearID3 = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.g.SuspendLayout()
        CType(Me.picCover, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblYear
        '
        Me.lblYear.AutoSize = True
        Me.lblYear.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYear.Location = New System.Drawing.Point(17, 128)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(33, 13)
        Me.lblYear.TabIndex = 14
        Me.lblYear.Text = "Year:"
        '
        'txtAlbum
        '
        Me.txtAlbum.Location = New System.Drawing.Point(61, 91)
        Me.txtAlbum.Name = "txtAlbum"
        Me.txtAlbum.Size = New System.Drawing.Size(199, 21)
        Me.txtAlbum.TabIndex = 13
        '
        'lblAlbum
        '
        Me.lblAlbum.AutoSize = True
        Me.lblAlbum.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlbum.Location = New System.Drawing.Point(17, 96)
        Me.lblAlbum.Name = "lblAlbum"
        Me.lblAlbum.Size = New System.Drawing.Size(40, 13)
        Me.lblAlbum.TabIndex = 12
        Me.lblAlbum.Text = "Album:"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(61, 25)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(199, 21)
        Me.txtTitle.TabIndex = 11
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(17, 27)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(31, 13)
        Me.lblTitle.TabIndex = 10
        Me.lblTitle.Text = "Title:"
        '
        'txtArtist
        '
        Me.txtArtist.Location = New System.Drawing.Point(61, 58)
        Me.txtArtist.Name = "txtArtist"
        Me.txtArtist.Size = New System.Drawing.Size(199, 21)
        Me.txtArtist.TabIndex = 12
        '
        'lblArtis
        '
        Me.lblArtis.AutoSize = True
        Me.lblArtis.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArtis.Location = New System.Drawing.Point(17, 61)
        Me.lblArtis.Name = "lblArtis"
        Me.lblArtis.Size = New System.Drawing.Size(37, 13)
        Me.lblArtis.TabIndex = 8
        Me.lblArtis.Text = "Artist:"
        '
        'g
        '
        Me.g.Controls.Add(Me.Label1)
        Me.g.Controls.Add(Me.btnAddImage)
        Me.g.Controls.Add(Me.cbbGenre)
        Me.g.Controls.Add(Me.btnClearImage)
        Me.g.Controls.Add(Me.lblGenre)
        Me.g.Controls.Add(Me.picCover)
        Me.g.Controls.Add(Me.txtTitle)
        Me.g.Controls.Add(Me.lblArtis)
        Me.g.Controls.Add(Me.txtArtist)
        Me.g.Controls.Add(Me.lblTitle)
        Me.g.Controls.Add(Me.txtYear)
        Me.g.Controls.Add(Me.lblAlbum)
        Me.g.Controls.Add(Me.lblYear)
        Me.g.Controls.Add(Me.txtAlbum)
        Me.g.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.g.Location = New System.Drawing.Point(11, 11)
        Me.g.Name = "g"
        Me.g.Size = New System.Drawing.Size(482, 191)
        Me.g.TabIndex = 89
        Me.g.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(311, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 93
        Me.Label1.Text = "Artwork:"
        '
        'btnAddImage
        '
        Me.btnAddImage.AutoSize = True
        Me.btnAddImage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddImage.Location = New System.Drawing.Point(391, 155)
        Me.btnAddImage.Name = "btnAddImage"
        Me.btnAddImage.Size = New System.Drawing.Size(75, 23)
        Me.btnAddImage.TabIndex = 92
        Me.btnAddImage.Text = "Load..."
        Me.btnAddImage.UseVisualStyleBackColor = True
        '
        'cbbGenre
        '
        Me.cbbGenre.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cbbGenre.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbbGenre.FormattingEnabled = True
        Me.cbbGenre.Items.AddRange(New Object() {" Blues ", " Classic Rock", " Country", " Dance", " Disco", " Funk", " Grunge", " Hip-Hop", " Jazz", " Metal", " New Age", " Oldies", " Other", " Pop", " R&B", " Rap", " Reggae", " Rock", " Techno", " Industrial", " Alternative", " Ska", " Death Metal", " Pranks", " Soundtrack", " Euro-Techno", " Ambient", " Trip-Hop", " Vocal", " Jazz+Funk", " Fusion", " Trance", " Classical", " Instrumental", " Acid", " House", " Game", " Sound Clip", " Gospel", " Noise", " AlternRock", " Bass", " Soul", " Punk", " Space", " Meditative", " Instrumental Pop", " Instrumental Rock", " Ethnic", " Gothic", " Darkwave", " Techno-Industrial", " Electronic", " Pop-Folk", " Eurodance", " Dream", " Southern Rock", " Comedy", " Cult", " Gangsta", " Top 40", " Christian Rap", " Pop/Funk", " Jungle", " Native American", " Cabaret", " New Wave", " Psychadelic", " Rave", " Showtunes", " Trailer", " Lo-Fi", " Tribal", " Acid Punk", " Acid Jazz", " Polka", " Retro", " Musical", " Rock & Roll", " Hard Rock"})
        Me.cbbGenre.Location = New System.Drawing.Point(61, 158)
        Me.cbbGenre.Name = "cbbGenre"
        Me.cbbGenre.Size = New System.Drawing.Size(199, 21)
        Me.cbbGenre.TabIndex = 21
        '
        'btnClearImage
        '
        Me.btnClearImage.AutoSize = True
        Me.btnClearImage.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearImage.Location = New System.Drawing.Point(310, 155)
        Me.btnClearImage.Name = "btnClearImage"
        Me.btnClearImage.Size = New System.Drawing.Size(75, 23)
        Me.btnClearImage.TabIndex = 91
        Me.btnClearImage.Text = "Clear"
        Me.btnClearImage.UseVisualStyleBackColor = True
        '
        'lblGenre
        '
        Me.lblGenre.AutoSize = True
        Me.lblGenre.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGenre.Location = New System.Drawing.Point(17, 161)
        Me.lblGenre.Name = "lblGenre"
        Me.lblGenre.Size = New System.Drawing.Size(40, 13)
        Me.lblGenre.TabIndex = 20
        Me.lblGenre.Text = "Genre:"
        '
        'picCover
        '
        Me.picCover.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picCover.Location = New System.Drawing.Point(310, 45)
        Me.picCover.Name = "picCover"
        Me.picCover.Size = New System.Drawing.Size(156, 102)
        Me.picCover.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picCover.TabIndex = 90
        Me.picCover.TabStop = False
        '
        'txtYear
        '
        Me.txtYear.Location = New System.Drawing.Point(61, 124)
        Me.txtYear.Name = "txtYear"
        Me.txtYear.Size = New System.Drawing.Size(199, 21)
        Me.txtYear.TabIndex = 14
        '
        'btnLoadfile
        '
        Me.btnLoadfile.AutoSize = True
        Me.btnLoadfile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadfile.Image = My.Resources.Resources.browser
        Me.btnLoadfile.Location = New System.Drawing.Point(11, 216)
        Me.btnLoadfile.Name = "btnLoadfile"
        Me.btnLoadfile.Size = New System.Drawing.Size(96, 23)
        Me.btnLoadfile.TabIndex = 91
        Me.btnLoadfile.Text = "Load file..."
        Me.btnLoadfile.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnLoadfile.UseVisualStyleBackColor = True
        '
        'btnClearID3
        '
        Me.btnClearID3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearID3.AutoSize = True
        Me.btnClearID3.Location = New System.Drawing.Point(257, 216)
        Me.btnClearID3.Name = "btnClearID3"
        Me.btnClearID3.Size = New System.Drawing.Size(75, 23)
        Me.btnClearID3.TabIndex = 92
        Me.btnClearID3.Text = "Clear"
        Me.btnClearID3.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(419, 216)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 93
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.AutoSize = True
        Me.btnSave.Location = New System.Drawing.Point(338, 216)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 94
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'frmID3Tags
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(506, 248)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnClearID3)
        Me.Controls.Add(Me.btnLoadfile)
        Me.Controls.Add(Me.g)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmID3Tags"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Track Info"
        Me.g.ResumeLayout(False)
        Me.g.PerformLayout()
        CType(Me.picCover, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents lblYear As System.Windows.Forms.Label
    Private WithEvents txtAlbum As System.Windows.Forms.TextBox
    Private WithEvents lblAlbum As System.Windows.Forms.Label
    Private WithEvents txtTitle As System.Windows.Forms.TextBox
    Private WithEvents lblTitle As System.Windows.Forms.Label
    Private WithEvents txtArtist As System.Windows.Forms.TextBox
    Private WithEvents lblArtis As System.Windows.Forms.Label
    Friend WithEvents g As System.Windows.Forms.GroupBox
    Private WithEvents lblGenre As System.Windows.Forms.Label
    Friend WithEvents cbbGenre As System.Windows.Forms.ComboBox
    Private WithEvents txtYear As System.Windows.Forms.TextBox
    Friend WithEvents picCover As System.Windows.Forms.PictureBox
    Friend WithEvents btnClearImage As System.Windows.Forms.Button
    Friend WithEvents btnAddImage As System.Windows.Forms.Button
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnLoadfile As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClearID3 As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
