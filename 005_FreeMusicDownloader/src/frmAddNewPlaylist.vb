''' <summary>
''' Dialog that asks for a playlist name. The caller can set Title and PlayListName before showing
''' it, and the user edits the text box. On OK, PlayListName holds the trimmed name with ampersands
''' removed and DialogResult is OK; Cancel sets DialogResult to Cancel. Load localizes the labels
''' and lays out the controls, and Shown puts focus in the name box.
''' </summary>
Public Class frmAddNewPlaylist

#Region "Properties"
    ''' <summary>
    ''' Title maps straight onto the window caption, so a value set before the dialog is shown is
    ''' the caption the user sees.
    ''' </summary>
    Public Property Title() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property

    Public Property PlayListName() As String
        Get
            Return Me.txtName.Text.Trim
        End Get
        Set(ByVal value As String)
            Me.txtName.Text = value.Trim
        End Set
    End Property
#End Region

#Region "Events"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Me.txtName.Text = "" Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            ' Trimming and then removing ampersands turns "  Rock & Roll " into "Rock  Roll". The
            ' setter trims again, so the stored name never has outer spaces.
            Me.PlayListName = Me.txtName.Text.Trim().Replace("&", "")
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' OK starts disabled and is enabled while the box holds a name.
    ''' </summary>
    Private Sub txtName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        Me.btnOK.Enabled = Me.txtName.Text.Trim <> ""
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmAddNewPlaylist_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.logo
        'Language
        Me.Text = Me.Title
        Me.lblName.Text = Lang.TabPlaylist_PlaylistName + ": "
        Me.btnOK.Text = Lang.btnOK
        Me.btnCancel.Text = Lang.btnCancel

        'AppOnTop
        Me.TopMost = Config.AppOnTop

        Lang.Layout.Align2Previous(lblName, txtName, Nothing, Nothing, Nothing, Nothing, Nothing)
        Lang.Layout.Align2RightWindow(Me, btnCancel, btnOK, Nothing, Nothing, Nothing)
    End Sub

    Private Sub frmAddNewPlaylist_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        txtName.Focus()
    End Sub
#End Region

End Class
