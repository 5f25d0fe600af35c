Imports System.Threading

''' <summary>
''' The radio: genres from the radio directory (and the custom stations), the stations of the
''' chosen genre page by page, a keyword search and the favourites. A double click plays a
''' station once its stream address is found.
''' </summary>
Public Class myRadioView
    Inherits UserControl

    Private WithEvents cbGenre As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 150, .Location = New Point(4, 4)}
    Private WithEvents txtKeywords As New TextBox With {.Width = 110, .Location = New Point(160, 4)}
    Private WithEvents btnSearch As New Button With {.AutoSize = True, .Location = New Point(274, 3)}
    Private WithEvents llFavorites As New LinkLabel With {.AutoSize = True, .Location = New Point(4, 32)}
    Private WithEvents llPrevious As New LinkLabel With {.AutoSize = True, .Text = "<<"}
    Private WithEvents llNext As New LinkLabel With {.AutoSize = True, .Text = ">>"}
    Private ReadOnly lblPage As New Label With {.AutoSize = True}
    Private WithEvents lvStations As New ListView With {.View = View.Details, .FullRowSelect = True, .HideSelection = False, .Location = New Point(0, 52), .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom}
    Private WithEvents menuStation As New ContextMenuStrip
    Private WithEvents menuListen As New ToolStripMenuItem
    Private WithEvents menuFavorite As New ToolStripMenuItem

    Private station As Radio.Station = Nothing
    Private showingFavorites As Boolean = False
    Private loaded As Boolean = False
    Private loadingGenres As Boolean = False

    Public Property Player As MyPlayer = Nothing
    Public Property CurrentGenre As String = ""

    Public Sub New()
        lvStations.Size = New Size(Width, Height - 52)
        lvStations.Columns.Add("", 170)
        lvStations.Columns.Add("", 90)
        lvStations.Columns.Add("", 200)
        menuStation.Items.AddRange(New ToolStripItem() {menuListen, menuFavorite})
        lvStations.ContextMenuStrip = menuStation
        Controls.AddRange(New Control() {cbGenre, txtKeywords, btnSearch, llFavorites, llPrevious, lblPage, llNext, lvStations})
        AddHandler Radio.Listen.eventGetRadioStreamUrlCompleted, AddressOf StreamUrlFound
    End Sub

    Public Sub ChangeLanguageText()
        btnSearch.Text = Lang.btnSearchMusic
        llFavorites.Text = Lang.commMyFovorite
        lvStations.Columns(0).Text = Lang.commRadio
        lvStations.Columns(1).Text = Lang.commGenre
        lvStations.Columns(2).Text = Lang.commTitle
        menuListen.Text = Lang.btnPlay
        llNext.Left = Width - llNext.Width - 6
        lblPage.Left = llNext.Left - lblPage.Width - 4
        llPrevious.Left = lblPage.Left - llPrevious.Width - 4
        llNext.Top = 32 : lblPage.Top = 32 : llPrevious.Top = 32
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        MyBase.OnResize(e)
        lvStations.Size = New Size(Width, Math.Max(10, Height - 52))
        If lvStations.Columns.Count > 0 Then ChangeLanguageText()
    End Sub

    ''' <summary>
    ''' Loads the genres once, off the UI thread.
    ''' </summary>
    Public Sub Init()
        If loaded OrElse loadingGenres Then Return
        loadingGenres = True
        Dim t As New Thread(AddressOf LoadGenres) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub LoadGenres()
        Dim genres As New List(Of Radio.Genres)
        Try
            Dim html As String = Radio.GetHtmlFromCache("http://www.windowsmedia.com/radioui/Search.aspx?culture=" & Radio.Culture)
            Dim found As Radio.Genres() = Radio.getGenres(html)
            If found IsNot Nothing Then genres.AddRange(found)
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
        If Radio.customRadio.radios IsNot Nothing AndAlso Radio.customRadio.radios.Length > 0 Then
            genres.Add(New Radio.Genres With {.Name = Radio.customRadio.generName, .ID = Radio.customRadio.generID})
        End If
        If IsHandleCreated Then BeginInvoke(New Action(Sub() ShowGenres(genres)))
    End Sub

    Private Sub ShowGenres(ByVal genres As List(Of Radio.Genres))
        loadingGenres = False
        loaded = genres.Count > 0
        cbGenre.DisplayMember = "Name"
        cbGenre.Items.Clear()
        cbGenre.Items.AddRange(genres.ToArray())
        If cbGenre.Items.Count > 0 Then cbGenre.SelectedIndex = 0
    End Sub

    Private Sub cbGenre_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbGenre.SelectedIndexChanged
        Dim genre As Radio.Genres = TryCast(cbGenre.SelectedItem, Radio.Genres)
        If genre Is Nothing Then Return
        CurrentGenre = genre.ID
        LoadStations(Function() Radio.getStationFromGenre(genre.ID, 1))
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        Dim keywords As String = txtKeywords.Text.Trim()
        If keywords <> "" Then LoadStations(Function() Radio.getStationFromSearch("", "", "", keywords, 1))
    End Sub

    Private Sub llPage_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llPrevious.LinkClicked, llNext.LinkClicked
        If station Is Nothing OrElse showingFavorites Then Return
        Dim page As Integer = station.CurrentPage + If(sender Is llNext, 1, -1)
        Dim pages As Integer = CInt(Math.Ceiling(station.TotalCount / station.ItemsPerPage))
        If page < 1 OrElse page > pages Then Return
        Dim s As Radio.Station = station
        If s.From = Radio.RadioFrom.Search Then
            LoadStations(Function() Radio.getStationFromSearch(s.Genre, s.Language, s.Country, s.Keywords, page))
        Else
            LoadStations(Function() Radio.getStationFromGenre(s.Genre, page))
        End If
    End Sub

    ''' <summary>
    ''' Fetches a page of stations off the UI thread and shows it.
    ''' </summary>
    Private Sub LoadStations(ByVal fetch As Func(Of Radio.Station))
        lvStations.Items.Clear()
        Dim t As New Thread(Sub()
                                Dim result As Radio.Station = Nothing
                                Try
                                    result = fetch()
                                Catch ex As Exception
                                    Tools.Log(ex.ToString)
                                End Try
                                If IsHandleCreated Then BeginInvoke(New Action(Sub() ShowStations(result)))
                            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub ShowStations(ByVal result As Radio.Station)
        station = result
        showingFavorites = False
        ShowEntries(If(result IsNot Nothing, result.RadioEntrys, Nothing))
        If result IsNot Nothing Then lblPage.Text = String.Format("{0} / {1}", result.CurrentPage, Math.Max(1, CInt(Math.Ceiling(result.TotalCount / result.ItemsPerPage))))
        ChangeLanguageText()
    End Sub

    Private Sub ShowEntries(ByVal entries As Radio.RadioEntry())
        lvStations.BeginUpdate()
        lvStations.Items.Clear()
        If entries IsNot Nothing Then
            For Each entry As Radio.RadioEntry In entries
                If entry Is Nothing Then Continue For
                Dim row As New ListViewItem(New String() {entry.Name, entry.Genre, entry.Description}) With {.Tag = entry}
                lvStations.Items.Add(row)
            Next
        End If
        lvStations.EndUpdate()
    End Sub

    Private Sub llFavorites_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llFavorites.LinkClicked
        showingFavorites = True
        ShowEntries(Radio.Favorites.GetInfo())
        lblPage.Text = ""
    End Sub

    Private Function SelectedEntry() As Radio.RadioEntry
        If lvStations.SelectedItems.Count = 0 Then Return Nothing
        Return CType(lvStations.SelectedItems(0).Tag, Radio.RadioEntry)
    End Function

    Private Sub menuStation_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles menuStation.Opening
        Dim entry As Radio.RadioEntry = SelectedEntry()
        e.Cancel = entry Is Nothing
        menuFavorite.Text = If(showingFavorites, Lang.btnRemoveFromFavorite, Lang.btnAddToFavorite)
    End Sub

    Private Sub menuFavorite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuFavorite.Click
        Dim entry As Radio.RadioEntry = SelectedEntry()
        If entry Is Nothing Then Return
        If showingFavorites Then
            Radio.Favorites.Remove(entry.StationID)
            ShowEntries(Radio.Favorites.GetInfo())
        Else
            Radio.Favorites.Add(entry.StationID)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the station's stream off the UI thread; StreamUrlFound plays it.
    ''' </summary>
    Private Sub lvStations_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvStations.DoubleClick, menuListen.Click
        Dim entry As Radio.RadioEntry = SelectedEntry()
        If entry Is Nothing Then Return
        Radio.Listen.station_id = entry.StationID
        Dim t As New Thread(AddressOf Radio.Listen.GetStreamUrl) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub StreamUrlFound(ByVal entry As Radio.RadioEntry)
        If Not IsHandleCreated Then Return
        BeginInvoke(New Action(Sub()
                                   If entry.StreamUrl = "" OrElse Player Is Nothing Then Return
                                   Player.mediaFrom = PlayAudioFrom.Radio
                                   Player.mediaTitle = entry.Name
                                   Player.mediaURL = entry.StreamUrl
                                   Player.Play()
                               End Sub))
    End Sub
End Class
