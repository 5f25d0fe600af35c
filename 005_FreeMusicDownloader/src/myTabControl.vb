''' <summary>
''' Hosts four page panels and a tab switch strip, and shows only the panel for the current tab.
''' ChangeTab hides the other three panels, shows the chosen one and stores it in currentTab. When
''' change_tab_button is True, it also tells the strip to select the matching button. The strip's
''' TabChange handler passes False, so the call does not go back to the strip. Load starts on
''' Record. MinWidth is the larger of the strip's width and the Record page's minimum. ChangeTitle
''' forwards the four titles to the strip.
''' </summary>
Public Class myTabControl
    Private Sub MyTabSwitch1_TabChange(ByVal sender As myTabButton, ByVal e As Tab) Handles MyTabSwitch1.TabChange
        Me.ChangeTab(e, False)
    End Sub

    Public ReadOnly Property MinWidth As Integer
        Get
            Return Math.Max(MyTabSwitch1.Width, tabRecord.MinWidth)
        End Get
    End Property

    Property currentTab As Tab = Tab.Record
    Sub ChangeTab(ByVal selectedTab As Tab, ByVal change_tab_button As Boolean)
        If change_tab_button Then
            MyTabSwitch1.Change2Tab(selectedTab)
        End If

        Select Case selectedTab
            Case Tab.Record
                tabSearch.Visible = False
                tabDownload.Visible = False
                tabPlaylist.Visible = False
                tabRecord.Visible = True
            Case Tab.Download
                tabSearch.Visible = False
                tabPlaylist.Visible = False
                tabRecord.Visible = False
                tabDownload.Visible = True
            Case Tab.Playlist
                tabSearch.Visible = False
                tabDownload.Visible = False
                tabRecord.Visible = False
                tabPlaylist.Visible = True

            Case Tab.Search
                tabDownload.Visible = False
                tabPlaylist.Visible = False
                tabRecord.Visible = False
                tabSearch.Visible = True

        End Select
        currentTab = selectedTab
    End Sub


    Public Sub ChangeTitle(ByVal recordTitle As String, _
                                       ByVal searchTitle As String, _
                                       ByVal downloadTitle As String, _
                                       ByVal playlistTitle As String)
        MyTabSwitch1.ChangeTitle(recordTitle, searchTitle, downloadTitle, playlistTitle)

    End Sub

    Private Sub myTabControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ChangeTab(Tab.Record, False)
    End Sub
End Class
