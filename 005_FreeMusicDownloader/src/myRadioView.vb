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
        InitializeComponent()
        AddHandler Radio.Listen.eventGetRadioStreamUrlCompleted, AddressOf StreamUrlFound
        AddHandler Radio.eventInitGenreCompleted, AddressOf InitGenreCompleted
        AddHandler Radio.eventInitSearchCompleted, AddressOf InitSearchCompleted
    End Sub

    Private Sub InitGenreCompleted(ByVal html As String)
        OnUIThread("show_genres", html)
    End Sub

    Private Sub InitSearchCompleted(ByVal html As String)
        OnUIThread("show_search_form", html)
    End Sub

    Private Sub OnUIThread(ByVal ActionType As String, ByVal Args As Object)
        If IsHandleCreated Then BeginInvoke(DoSomething, ActionType, Args)
    End Sub

    ''' <summary>
    ''' What the threads and Radio's events hand on to the UI thread, through OnUIThread.
    ''' </summary>
    Dim DoSomething As New delegateDoSomething(AddressOf Do_Something)
    Private Delegate Sub delegateDoSomething(ByVal ActionType As String, ByVal Args As Object)
    Private Sub Do_Something(ByVal ActionType As String, ByVal Args As Object)
        Select Case ActionType
            Case "show_genres"
                ShowGenres(CStr(Args))
            Case "show_search_form"
                ShowSearchForm(CStr(Args))
            Case "end_loading_genres"
                loadingGenres = False
            Case "show_stations"
                Dim load As StationsLoad = CType(Args, StationsLoad)
                If load.Number = loads Then ShowStations(load.Result, load.Nav)
            Case "play_station"
                Dim entry As Radio.RadioEntry = CType(Args, Radio.RadioEntry)
                If entry.StreamUrl = "" OrElse Player Is Nothing Then Return
                Player.mediaFrom = PlayAudioFrom.Radio
                Player.mediaTitle = entry.Name
                Player.mediaURL = entry.StreamUrl
                Player.Play()
        End Select
    End Sub

    Public Sub ChangeLanguageText()
        llFavorites.Text = Lang.commMyFovorite
        lvStations.Columns(0).Text = Lang.commRadio
        lvStations.Columns(1).Text = Lang.commGenre
        lvStations.Columns(2).Text = Lang.commTitle
        menuListen.Text = Lang.btnPlay
        For Each c As Control In pSearch.Controls
            If TypeOf c Is Button Then c.Text = Lang.tab_Search
        Next
    End Sub

    ''' <summary>
    ''' Reads the templates and loads the genres and the search form once, off the UI thread.
    ''' </summary>
    Public Sub Init()
        If loaded OrElse loadingGenres Then Return
        loadingGenres = True
        Dim t As New Thread(AddressOf LoadGenres)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub LoadGenres()
        Try
            Radio.InitTemplate(IO.File.ReadAllText(IO.Path.Combine(Application.StartupPath, "images", "radio", "radio.html")))
            Radio.InitGenreAndSearch()
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
        OnUIThread("end_loading_genres", Nothing)
    End Sub

    ''' <summary>
    ''' The genres' links, href "#ID".
    ''' </summary>
    Private Sub ShowGenres(ByVal html As String)
        loaded = True
        cbGenre.Items.Clear()
        For Each m As Match In Regex.Matches(html, "<a href=""#(.*?)"">(.*?)</a>")
            Dim genre As New Radio.Genres
            genre.ID = m.Groups(1).Value
            genre.Name = Tools.RemoveHtmlTags(m.Groups(2).Value)
            cbGenre.Items.Add(genre)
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
                Dim list As New ComboBox
                list.Name = name
                list.DropDownStyle = ComboBoxStyle.DropDownList
                list.Width = 110
                list.DisplayMember = "Name"
                For Each o As Match In Regex.Matches(m.Groups(1).Value, "<option value=""(.*?)"">(.*?)</option>")
                    Dim item As New Radio.Genres
                    item.ID = o.Groups(1).Value
                    item.Name = Tools.RemoveHtmlTags(o.Groups(2).Value)
                    list.Items.Add(item)
                Next
                If list.Items.Count > 0 Then list.SelectedIndex = 0
                pSearch.Controls.Add(list)
            ElseIf m.Value.Contains("type=""button""") Then
                Dim button As New Button
                button.Name = name
                button.AutoSize = True
                AddHandler button.Click, AddressOf Search
                pSearch.Controls.Add(button)
            Else
                Dim box As New TextBox
                box.Name = name
                box.Width = 120
                pSearch.Controls.Add(box)
            End If
        Next
        ChangeLanguageText()
    End Sub

    Private Sub cbGenre_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbGenre.SelectedIndexChanged
        Dim genre As Radio.Genres = TryCast(cbGenre.SelectedItem, Radio.Genres)
        If genre Is Nothing Then Return
        CurrentGenre = genre.ID
        LoadStations(False, genre.ID, "", "", "", 1)
    End Sub

    ''' <summary>The search form's value of a field: a list's chosen value or a text box's text.</summary>
    Private Function SearchValue(ByVal name As String) As String
        Dim field As Control = pSearch.Controls(name)
        If TypeOf field Is ComboBox Then
            Dim item As Radio.Genres = TryCast(CType(field, ComboBox).SelectedItem, Radio.Genres)
            If item Is Nothing OrElse item.ID Is Nothing Then Return ""
            Return item.ID
        End If
        If field Is Nothing Then Return ""
        Return field.Text.Trim()
    End Function

    ''' <summary>
    ''' Searches by the form's genre, language, country and keywords (sent Base64 encoded, as the
    ''' page links send them).
    ''' </summary>
    Private Sub Search(ByVal sender As Object, ByVal e As EventArgs)
        Dim genre As String = SearchValue("genre")
        Dim language As String = SearchValue("language")
        Dim country As String = SearchValue("country")
        Dim keywords As String = SearchValue("keywords")
        Dim none As Boolean = keywords = ""
        For Each v As String In New String() {genre, language, country}
            If v <> "" AndAlso v <> "0" Then none = False
        Next
        If none Then
            lblStatus.Text = Lang.commSelectCriterion
            Return
        End If
        LoadStations(True, genre, language, country, Tools.Base64.Encoder(keywords), 1)
    End Sub

    Private Sub Page_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs)
        Dim page As Integer = CInt(CType(sender, LinkLabel).Text)
        Dim a As Dictionary(Of String, String) = pageArgs
        If a("from") = "search" Then
            LoadStations(True, a("genre"), a("language"), a("country"), a("keywords"), page)
        Else
            LoadStations(False, a("genre"), "", "", "", page)
        End If
    End Sub

    ''' <summary>
    ''' Fetches a page of stations and its page links off the UI thread, one fetch at a time
    ''' (Radio keeps the last list for the links), and shows them unless a later fetch was asked.
    ''' </summary>
    Private Sub LoadStations(ByVal fromSearch As Boolean, ByVal genre As String, ByVal language As String, ByVal country As String, ByVal keywords As String, ByVal page As Integer)
        lvStations.Items.Clear()
        loads += 1
        Dim load As New StationsLoad
        load.View = Me
        load.Number = loads
        load.FromSearch = fromSearch
        load.Genre = genre
        load.Language = language
        load.Country = country
        load.Keywords = keywords
        load.Page = page
        Dim t As New Thread(AddressOf load.Fetch)
        t.IsBackground = True
        t.Start()
    End Sub

    ''' <summary>
    ''' A fetch of LoadStations: what it asks for, and what it found for the UI thread.
    ''' </summary>
    Private Class StationsLoad
        Public View As myRadioView
        Public Number As Integer
        Public FromSearch As Boolean
        Public Genre As String
        Public Language As String
        Public Country As String
        Public Keywords As String
        Public Page As Integer
        Public Result As Radio.Station = Nothing
        Public Nav As String = ""

        Public Sub Fetch()
            SyncLock fetching
                Try
                    If FromSearch Then
                        Result = Radio.getStationFromSearch(Genre, Language, Country, Keywords, Page)
                    Else
                        Result = Radio.getStationFromGenre(Genre, Page)
                    End If
                    If Result IsNot Nothing Then Nav = Radio.getPagesNav()
                Catch ex As Exception
                    Tools.Log(ex.ToString)
                End Try
            End SyncLock
            View.OnUIThread("show_stations", Me)
        End Sub
    End Class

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
                Dim link As New LinkLabel
                link.Text = page
                link.AutoSize = True
                AddHandler link.LinkClicked, AddressOf Page_LinkClicked
                pPages.Controls.Add(link)
            Else
                Dim current As New Label
                current.Text = page
                current.AutoSize = True
                current.Font = New Font(Font, FontStyle.Bold)
                pPages.Controls.Add(current)
            End If
        Next
    End Sub

    Private Sub ShowEntries(ByVal entries As Radio.RadioEntry())
        lvStations.BeginUpdate()
        lvStations.Items.Clear()
        If entries IsNot Nothing Then
            For Each entry As Radio.RadioEntry In entries
                If entry Is Nothing Then Continue For
                Dim row As New ListViewItem(New String() {entry.Name, entry.Genre, entry.Description})
                row.Tag = entry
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
        Dim t As New Thread(AddressOf Radio.Listen.GetStreamUrl)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub StreamUrlFound(ByVal entry As Radio.RadioEntry)
        OnUIThread("play_station", entry)
    End Sub
End Class
