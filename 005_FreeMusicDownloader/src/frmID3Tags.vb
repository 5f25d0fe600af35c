' Shows and edits the tags of an .mp3 or .aac file in a dialog: title, artist, album, year, genre
' and cover picture. The file comes from the constructor argument, the load button's open dialog
' or a drag-and-drop, and each route stores it in currentFile. ReadTags fills the fields from that
' file, and SaveTags later writes the fields back to it. The constructor sets captions and drop
' handlers before Load runs. Load fills the genre list and then reads the file, if one was given
' and exists. Save and Clear stay disabled until a read succeeds.
Imports ElmeRen
Imports System.IO

Public Class frmID3Tags
    Public Sub ChangeLanguageText()
        Me.Text = App.AppName & " - " & Lang.menuID3.Replace(".", "")
        lblTitle.Text = Lang.commTitle & ":"
        lblArtis.Text = Lang.Export_Artist & ":"
        lblAlbum.Text = Lang.CDRipper_Album & ":"
        lblYear.Text = Lang.CDRipper_Year & ":"
        lblGenre.Text = Lang.CDRipper_Genre & ":"
        btnLoadfile.Text = Lang.Editor_menuLoadFile & "..."
        btnSave.Text = Lang.btnSave
        btnCancel.Text = Lang.btnClose

        ' Cancel and Save are placed right to left from g's right edge, with a 5-pixel gap between
        ' them.
        btnCancel.Left = g.Left + g.Width - btnCancel.Width - 0
        btnSave.Left = btnCancel.Left - btnSave.Width - 5
        btnLoadfile.Left = g.Left

        ' Each input is first set 5 pixels right of its own label, because the width of a
        ' translated label varies.
        txtTitle.Left = lblTitle.Left + lblTitle.Width + 5
        txtArtist.Left = lblArtis.Left + lblArtis.Width + 5
        txtAlbum.Left = lblAlbum.Left + lblAlbum.Width + 5
        txtYear.Left = lblYear.Left + lblYear.Width + 5
        cbbGenre.Left = lblGenre.Left + lblGenre.Width + 5

        ' All inputs then move to the rightmost of those positions so they form one column. For
        ' example, positions of 65 and 90 both become 90.
        Dim Tmp As Integer = Math.Max(Math.Max(Math.Max(Math.Max(txtTitle.Left, txtArtist.Left), txtAlbum.Left), txtYear.Left), cbbGenre.Left)

        txtTitle.Left = Tmp
        txtArtist.Left = Tmp
        txtAlbum.Left = Tmp
        txtYear.Left = Tmp
        cbbGenre.Left = Tmp

        ' The inputs fill the space up to the cover picture, less a 10-pixel gap. For example,
        ' with picCover.Left at 400 and Tmp at 90, each input is 300 wide.
        Dim w As Integer = (picCover.Left - Tmp - 10)
        txtTitle.Width = w
        txtArtist.Width = w
        txtAlbum.Width = w
        txtYear.Width = w
        cbbGenre.Width = w

        btnAddImage.Text = Lang.btnAdd & "..."
        btnClearImage.Text = Lang.btnClear
        btnClearID3.Text = Lang.btnClear

        Lang.Layout.Align2Right(picCover, btnAddImage, btnClearImage, Nothing, Nothing, Nothing)
        Lang.Layout.Align2Right(g, btnCancel, btnSave, btnClearID3, Nothing, Nothing)
    End Sub


    Dim currentFile As String = ""

    ''' <summary>
    ''' An empty FileName opens the form with no file, and the Save and Clear buttons stay disabled.
    ''' </summary>
    Public Sub New(Optional ByVal FileName As String = "")
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        currentFile = FileName
        ChangeLanguageText()

        '' 处理拖曳
        Dim ctrl As Control
        ' Me.Controls lists only the form's direct children, so controls nested inside containers
        ' get no handlers here.
        For Each ctrl In Me.Controls
            ctrl.AllowDrop = True
            AddHandler ctrl.DragDrop, New DragEventHandler(AddressOf eventDragDrop)
            AddHandler ctrl.DragEnter, New DragEventHandler(AddressOf eventDragEnter)
        Next
        Me.AllowDrop = True
        AddHandler Me.DragDrop, New DragEventHandler(AddressOf eventDragDrop)
        AddHandler Me.DragEnter, New DragEventHandler(AddressOf eventDragEnter)
    End Sub


    Private Sub eventDragDrop(ByVal sender As Object, ByVal e As DragEventArgs)
        Try
            ' If the drop is not a file list, arr is Nothing and arr.Length throws; the Catch then
            ' only logs the error.
            Dim arr() As String = e.Data.GetData(DataFormats.FileDrop)
            For i As Integer = 0 To arr.Length - 1
                Dim f As String = arr(i)
                Dim ext As String = Path.GetExtension(f).ToLower()
                ' The extension is lower-cased, so ".MP3" also matches. Only the first matching
                ' file is loaded, and any later dropped files are ignored.
                For Each arrext As String In {".mp3", ".aac"}
                    If ext = arrext Then
                        currentFile = f
                        ReadTags(currentFile)
                        Return
                    End If
                Next
            Next
        Catch ex As Exception
            Log(ex.ToString())
        End Try
    End Sub

    Private Sub eventDragEnter(ByVal sender As Object, ByVal e As DragEventArgs)
        Try
            If e.Data.GetDataPresent(DataFormats.FileDrop, True) Then
                ' Any file drop is accepted here; files with other extensions are filtered out in
                ' eventDragDrop.
                e.Effect = DragDropEffects.Link
            End If
        Catch ex As Exception
            Log(ex.ToString())
        End Try
    End Sub

    Private Sub btnCancel_myClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the form when it was opened with ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_myClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Writes to the last file loaded. After a failed read, currentFile still holds that name,
        ' but Save is disabled.
        SaveTags(currentFile)
    End Sub

    Private Sub btnLoadfile_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoadfile.Click
        Dim ofd As New OpenFileDialog
        With ofd
            .Filter = "All support files(*.mp3;*.aac;)|*.mp3;*.aac"
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                currentFile = .FileName
                ReadTags(.FileName)
            End If
        End With
    End Sub

    Private Sub ReadTags(ByVal filename As String)
        Try
            g.Text = Path.GetFileName(filename)
            Dim tag As GNTags = AudioIdentify.get_tags_from_File(filename)
            txtTitle.Text = tag.m_title
            txtYear.Text = tag.m_year
            cbbGenre.Text = tag.m_genre
            txtArtist.Text = tag.m_artist
            txtAlbum.Text = tag.m_albumTitle
            ' ImageLocation is cleared so that SaveTags sends the in-memory image rather than a
            ' stale path from an earlier image pick.
            picCover.ImageLocation = ""
            picCover.Image = tag.m_coverImage
            btnSave.Enabled = True
            btnClearID3.Enabled = True
        Catch ex As Exception
            ' On a read failure, saving and clearing are blocked so that a file that could not be
            ' read is not written from stale fields.
            btnSave.Enabled = False
            btnClearID3.Enabled = False
            Tools.Msgbox.Show(Lang.commFileIncorrect.Replace("[#FileName#]", filename), MsgBoxStyle.Critical, False, False)
        End Try
    End Sub

    Private Sub SaveTags(ByVal filename As String)
        Try
            ' An unregistered copy with no trial days left shows the reminder first. Any result
            ' other than OK returns without writing.
            If Not Reg.Registered Then
                If Reg.DaysLeft <= 0 Then
                    frmTrialVersionReminder.Owner = Me
                    If frmTrialVersionReminder.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                        Return
                    End If
                End If
            End If

            ' A fresh tag object is built from what the fields show now, not from the object that
            ' was read.
            Dim TagEdit As New GNTags()
            TagEdit.m_title = txtTitle.Text
            TagEdit.m_year = txtYear.Text
            TagEdit.m_genre = cbbGenre.Text
            TagEdit.m_artist = txtArtist.Text
            TagEdit.m_albumTitle = txtAlbum.Text
            ' A cover file picked in this session takes precedence. Otherwise the displayed image
            ' is passed, which is Nothing after clearing.
            If picCover.ImageLocation <> "" Then
                TagEdit.m_coverArtImgPath = picCover.ImageLocation
            Else
                TagEdit.m_coverImage = picCover.Image
            End If

            Dim reason As String = ""
            ' On failure, write_tags_to_file fills reason, and that text is shown as the error.
            If AudioIdentify.write_tags_to_file(filename, TagEdit, reason) Then
                Tools.Msgbox.Show(Lang.ID3_Success, MsgBoxStyle.Information, False, False)
            Else
                Tools.Msgbox.Show(reason, MsgBoxStyle.Critical, False, False)
            End If

        Catch ex As Exception
            Log(ex.ToString())
            Tools.Msgbox.Show(ex.Message, MsgBoxStyle.Critical, False, False)
        End Try
    End Sub

    Private Sub frmID3Tags_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.Resources.logo
        Me.TopMost = Config.AppOnTop

        ' The list is cleared before it is refilled, so running Load again does not duplicate the
        ' genres.
        cbbGenre.Items.Clear()
        cbbGenre.Items.AddRange(GNTags.Genres)

        If currentFile <> "" Then
            ' A path that no longer exists leaves the buttons disabled and shows no message.
            If File.Exists(currentFile) Then
                ReadTags(currentFile)
            Else
                btnSave.Enabled = False
                btnClearID3.Enabled = False
            End If
        Else
            btnSave.Enabled = False
            btnClearID3.Enabled = False
        End If
    End Sub

    Private Sub btnLoadImage_Click(sender As System.Object, e As System.EventArgs) Handles btnAddImage.Click
        loadImage()
    End Sub

    Private Sub btnClearImage_Click(sender As System.Object, e As System.EventArgs) Handles btnClearImage.Click
        picCover.ImageLocation = ""
        picCover.Image = Nothing
    End Sub

    Private Sub loadImage()
        Dim ofd As New OpenFileDialog
        With ofd
            .Filter = GNTags.ID3MusicPicturesFilter
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Setting ImageLocation makes the picture box load from the path, and SaveTags
                ' then passes this path.
                picCover.ImageLocation = .FileName
            End If
        End With
    End Sub

    Private Sub picCover_Click(sender As System.Object, e As System.EventArgs) Handles picCover.Click
        loadImage()
    End Sub

    Private Sub btnClearID3_myClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearID3.Click
        ' Only the fields are emptied; the file is not changed until Save is clicked.
        txtTitle.Text = ""
        txtYear.Text = ""
        cbbGenre.Text = ""
        txtArtist.Text = ""
        txtAlbum.Text = ""
        picCover.ImageLocation = ""
        picCover.Image = Nothing
    End Sub
End Class
