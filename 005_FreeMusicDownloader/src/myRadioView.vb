Imports System.Threading
Imports System.Text.RegularExpressions

''' <summary>
''' The radio: the genres and the search form of the radio directory (and the custom stations),
''' the stations of a genre or a search page by page, and the favourites. Radio builds the
''' genre list, the search form and the page links as HTML from the templates of
''' images\radio\radio.html; this view shows that HTML as plain controls. A double click plays a
''' station once its stream address is found.
''' </summary>
Public Class myRadioView
    Inherits UserControl

    Friend WithEvents cbGenre As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 150, .DisplayMember = "Name"}
    Friend WithEvents llFavorites As New LinkLabel With {.AutoSize = True, .Margin = New Padding(6, 6, 3, 0)}
    Private ReadOnly pTop As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
    Friend ReadOnly pSearch As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
    Friend ReadOnly pPages As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
    Friend ReadOnly lblStatus As New Label With {.AutoSize = True, .Margin = New Padding(4, 3, 8, 0)}
    Friend WithEvents lvStations As New ListView With {.View = View.Details, .FullRowSelect = True, .HideSelection = False, .Dock = DockStyle.Fill}
    Private WithEvents menuStation As New ContextMenuStrip
    Friend WithEvents menuListen As New ToolStripMenuItem
    Friend WithEvents menuFavorite As New ToolStripMenuItem

    Private showingFavorites As Boolean = False
    Private loaded As Boolean = False
    Private loadingGenres As Boolean = False
    ''' <summary>The attributes of the page links' list: from, genre, language, country, keywords.</summary>
    Private pageArgs As New Dictionary(Of String, String)
    Private loads As Integer = 0
    Private Shared ReadOnly fetching As New Object

    Public Property Player As MyPlayer = Nothing
    Public Property CurrentGenre As String = ""

    Public Sub New()
        lvStations.Columns.Add("", 170)
        lvStations.Columns.Add("", 90)
        lvStations.Columns.Add("", 200)
        menuStation.Items.AddRange(New ToolStripItem() {menuListen, menuFavorite})
        lvStations.ContextMenuStrip = menuStation
        pTop.Controls.AddRange(New Control() {cbGenre, llFavorites})
        ' Docked from the last added: the genres on top, then the search form, the page links, the stations.
        Controls.AddRange(New Control() {lvStations, pPages, pSearch, pTop})
        AddHandler Radio.Listen.eventGetRadioStreamUrlCompleted, AddressOf StreamUrlFound
        AddHandler Radio.eventInitGenreCompleted, Sub(html) OnUIThread(Sub() ShowGenres(html))
        AddHandler Radio.eventInitSearchCompleted, Sub(html) OnUIThread(Sub() ShowSearchForm(html))
    End Sub

    Private Sub OnUIThread(ByVal action As Action)
        If IsHandleCreated Then BeginInvoke(action)
    End Sub

    Public Sub ChangeLanguageText()
        llFavorites.Text = Lang.commMyFovorite
        lvStations.Columns(0).Text = Lang.commRadio
        lvStations.Columns(1).Text = Lang.commGenre
        lvStations.Columns(2).Text = Lang.commTitle
        menuListen.Text = Lang.btnPlay
        For Each b As Button In pSearch.Controls.OfType(Of Button)()
            b.Text = Lang.tab_Search
        Next
    End Sub

    ''' <summary>
    ''' Reads the templates and loads the genres and the search form once, off the UI thread.
    ''' </summary>
    Public Sub Init()
        If loaded OrElse loadingGenres Then Return
        loadingGenres = True
        Dim t As New Thread(Sub()
                                Try
                                    Radio.InitTemplate(IO.File.ReadAllText(IO.Path.Combine(Application.StartupPath, "images", "radio", "radio.html")))
                                    Radio.InitGenreAndSearch()
                                Catch ex As Exception
                                    Tools.Log(ex.ToString)
                                End Try
                                OnUIThread(Sub() loadingGenres = False)
                            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    ''' <summary>
    ''' The genres' links, href "#ID".
    ''' </summary>
    Private Sub ShowGenres(ByVal html As String)
        loaded = True
        cbGenre.Items.Clear()
        For Each m As Match In Regex.Matches(html, "<a href=""#(.*?)"">(.*?)</a>")
            cbGenre.Items.Add(New Radio.Genres With {.ID = m.Groups(1).Value, .Name = Tools.RemoveHtmlTags(m.Groups(2).Value)})
        Next
        If cbGenre.Items.Count > 0 Then cbGenre.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The search form: a text box for a text input, a list for each select (its options kept as
    ''' name and value pairs) and a button for a button input, in the form's order.
    ''' </summary>
    Private Sub ShowSearchForm(ByVal html As String)
        pSearch.Controls.Clear()
        For Each m As Match In Regex.Matches(html, "<input[^>]*>|<select[^>]*>([\s\S]*?)</select>")
            Dim name As String = Tools.regGet(Tools.regGet(m.Value, "name="".*?"""), """.*?""").Trim(""""c)
            If m.Value.StartsWith("<select") Then
                Dim list As New ComboBox With {.Name = name, .DropDownStyle = ComboBoxStyle.DropDownList, .Width = 110, .DisplayMember = "Name"}
                For Each o As Match In Regex.Matches(m.Groups(1).Value, "<option value=""(.*?)"">(.*?)</option>")
                    list.Items.Add(New Radio.Genres With {.ID = o.Groups(1).Value, .Name = Tools.RemoveHtmlTags(o.Groups(2).Value)})
                Next
                If list.Items.Count > 0 Then list.SelectedIndex = 0
                pSearch.Controls.Add(list)
            ElseIf m.Value.Contains("type=""button""") Then
                Dim button As New Button With {.Name = name, .AutoSize = True}
                AddHandler button.Click, AddressOf Search
                pSearch.Controls.Add(button)
            Else
                pSearch.Controls.Add(New TextBox With {.Name = name, .Width = 120})
            End If
        Next
        ChangeLanguageText()
    End Sub

    Private Sub cbGenre_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbGenre.SelectedIndexChanged
        Dim genre As Radio.Genres = TryCast(cbGenre.SelectedItem, Radio.Genres)
        If genre Is Nothing Then Return
        CurrentGenre = genre.ID
        LoadStations(Function() Radio.getStationFromGenre(genre.ID, 1))
    End Sub

    ''' <summary>The search form's value of a field: a list's chosen value or a text box's text.</summary>
    Private Function SearchValue(ByVal name As String) As String
        Dim field As Control = pSearch.Controls(name)
        If TypeOf field Is ComboBox Then Return If(TryCast(CType(field, ComboBox).SelectedItem, Radio.Genres)?.ID, "")
        Return If(field?.Text.Trim(), "")
    End Function

    ''' <summary>
    ''' Searches by the form's genre, language, country and keywords (sent Base64 encoded, as the
    ''' page links send them).
    ''' </summary>
    Private Sub Search(ByVal sender As Object, ByVal e As EventArgs)
        Dim genre As String = SearchValue("genre"), language As String = SearchValue("language"), country As String = SearchValue("country")
        Dim keywords As String = SearchValue("keywords")
        If keywords = "" AndAlso {genre, language, country}.All(Function(v) v = "" OrElse v = "0") Then
            lblStatus.Text = Lang.commSelectCriterion
            Return
        End If
        LoadStations(Function() Radio.getStationFromSearch(genre, language, country, Tools.Base64.Encoder(keywords), 1))
    End Sub

    Private Sub Page_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)
        Dim page As Integer = CInt(CType(sender, LinkLabel).Text)
        Dim a As Dictionary(Of String, String) = pageArgs
        If a("from") = "search" Then
            LoadStations(Function() Radio.getStationFromSearch(a("genre"), a("language"), a("country"), a("keywords"), page))
        Else
            LoadStations(Function() Radio.getStationFromGenre(a("genre"), page))
        End If
    End Sub

    ''' <summary>
    ''' Fetches a page of stations and its page links off the UI thread, one fetch at a time
    ''' (Radio keeps the last list for the links), and shows them unless a later fetch was asked.
    ''' </summary>
    Private Sub LoadStations(ByVal fetch As Func(Of Radio.Station))
        lvStations.Items.Clear()
        loads += 1
        Dim mine As Integer = loads
        Dim t As New Thread(Sub()
                                Dim result As Radio.Station = Nothing
                                Dim nav As String = ""
                                SyncLock fetching
                                    Try
                                        result = fetch()
                                        If result IsNot Nothing Then nav = Radio.getPagesNav()
                                    Catch ex As Exception
                                        Tools.Log(ex.ToString)
                                    End Try
                                End SyncLock
                                OnUIThread(Sub() If mine = loads Then ShowStations(result, nav))
                            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    ''' <summary>
    ''' The stations, their count (the total where there are pages) and the page links: the
    ''' current page as a label, the others as links.
    ''' </summary>
    Private Sub ShowStations(ByVal result As Radio.Station, ByVal nav As String)
        showingFavorites = False
        ShowEntries(If(result IsNot Nothing, result.RadioEntrys, Nothing))
        pPages.Controls.Clear()
        lblStatus.Text = CStr(If(nav <> "", result.TotalCount, lvStations.Items.Count))
        pPages.Controls.Add(lblStatus)
        pageArgs = New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Tools.regGet(nav, "<ul[^>]*>"), "(\w+)=""(.*?)""")
            pageArgs(m.Groups(1).Value) = m.Groups(2).Value
        Next
        For Each m As Match In Regex.Matches(nav, "<li[^>]*>(.*?)</li>")
            Dim page As String = Tools.RemoveHtmlTags(m.Groups(1).Value)
            If m.Groups(1).Value.Contains("<a ") Then
                Dim link As New LinkLabel With {.Text = page, .AutoSize = True}
                AddHandler link.LinkClicked, AddressOf Page_LinkClicked
                pPages.Controls.Add(link)
            Else
                pPages.Controls.Add(New Label With {.Text = page, .AutoSize = True, .Font = New Font(Font, FontStyle.Bold)})
            End If
        Next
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
        pPages.Controls.Clear()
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
            lblStatus.Text = Lang.commAddToFavorite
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
        OnUIThread(Sub()
                       If entry.StreamUrl = "" OrElse Player Is Nothing Then Return
                       Player.mediaFrom = PlayAudioFrom.Radio
                       Player.mediaTitle = entry.Name
                       Player.mediaURL = entry.StreamUrl
                       Player.Play()
                   End Sub)
    End Sub
End Class
