' Fills a side panel's two collapsible groups, top songs and top albums, from two XML files once
' Init is called. The two StateChanged handlers keep the groups opposite, so only one is open at a
' time. Each item shows a filtered display string and keeps the raw title in its Tag. Hovering
' shows the title as a tooltip, and clicking raises KeyWordClick with the displayed text.
Imports XPExplorerBar

Imports System.Xml
Public Class myTreeview_Search

    Public Delegate Sub KeyWordClickEventHandler(ByVal keyword As String)
    Public Event KeyWordClick As KeyWordClickEventHandler

    Public Sub ChangeText()
        Expando_Top_Songs.Text = Lang.TabSearch_Top10Songs
        Expando_Top_Albums.Text = Lang.TabSearch_Top10Albums
    End Sub
    ''' <summary>
    ''' Expanding the songs group collapses albums, and collapsing it expands albums. The albums
    ''' handler below mirrors this.
    ''' </summary>
    Private Sub Expando_Search_Top_StateChanged(ByVal sender As System.Object, ByVal e As XPExplorerBar.ExpandoEventArgs) Handles Expando_Top_Songs.StateChanged
        With Expando_Top_Songs
            If Not .Collapsed Then
                Expando_Top_Albums.Collapsed = True
            Else
                Expando_Top_Albums.Collapsed = False
            End If
        End With
    End Sub

    Private Sub Expando_Search_Recently_StateChanged(ByVal sender As System.Object, ByVal e As XPExplorerBar.ExpandoEventArgs) Handles Expando_Top_Albums.StateChanged
        With Expando_Top_Albums
            If Not .Collapsed Then
                Expando_Top_Songs.Collapsed = True
            Else
                Expando_Top_Songs.Collapsed = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Starts with the songs group open and the albums group closed.
    ''' </summary>
    Private Sub myTreeview_Search_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Expando_Top_Songs.Expand()
        Expando_Top_Albums.Collapse()
    End Sub
    Private Function getTaskItem(ByVal title As String, ByVal description As String)
        Dim temp As New TaskItem
        ' The display text is passed through Tools.regGet with a pattern of word characters,
        ' whitespace, hyphens, underscores and colons before it becomes the item text.
        description = Tools.regGet(description, "[\w\s\-_\:]+")
        With temp
            .Tag = title
            .BackColor = Color.White
            .CustomSettings.HotLinkColor = color_TaskItem_BackGroundColor
            .CustomSettings.LinkColor = color_TaskItem_BackGroundColor
            .CustomSettings.FontDecoration = FontStyle.Bold
            .Text = description
        End With
        AddHandler temp.Click, AddressOf TaskItem_Click
        AddHandler temp.MouseEnter, AddressOf TaskItem_MouseEnter
        Return temp
    End Function
    Public Sub Init()
        Try

            'Top song
            Dim xdoc As New XmlDocument
            ' With no resolver, external DTDs and entities in the files are not fetched.
            xdoc.XmlResolver = Nothing
            xdoc.Load(file_xml_Top10_Songs)
            Dim nodes As XmlNodeList = xdoc.SelectNodes("/Zenvitor/item")
            With Expando_Top_Songs
                For Each tmpNode As XmlNode In nodes
                    ' Each item needs both title and display children. If either is missing, Item
                    ' returns Nothing and InnerText throws, which jumps to the Catch and leaves
                    ' the groups only partly filled.
                    Dim title As String = tmpNode.Item("title").InnerText.Trim
                    Dim disp As String = tmpNode.Item("display").InnerText.Trim
                    .Items.Add(getTaskItem(title, disp))
                Next
            End With
            'Top album
            xdoc.Load(file_xml_Top10_Albums)
            nodes = xdoc.SelectNodes("/Zenvitor/item")
            With Expando_Top_Albums
                For Each tmpNode As XmlNode In nodes
                    Dim title As String = tmpNode.Item("title").InnerText.Trim
                    Dim disp As String = tmpNode.Item("display").InnerText.Trim
                    .Items.Add(getTaskItem(title, disp))
                Next
            End With
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
    Private Sub TaskItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The keyword passed on is the filtered display text, not the title in Tag.
        RaiseEvent KeyWordClick(CType(sender, XPExplorerBar.TaskItem).Text)
    End Sub

    Private Sub TaskItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        ToolTip1.SetToolTip(sender, CType(sender, TaskItem).Tag)
    End Sub
End Class
