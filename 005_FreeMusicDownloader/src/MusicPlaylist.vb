' Keeps named playlists of music files in the shared Playlists array and stores them in the XML
' file at Config.file_xml_playlist. Init loads the file, or writes a new one first, and makes sure
' a "Default" playlist exists. The nested Add, Remove, Clear, Rename, Move and GetInfo classes
' then change or read that array in place. Entry removals leave Nothing slots instead of shrinking
' the array. GetInfo.MusicInfos and Save skip those slots, so saving and reloading compacts each
' playlist. Most helpers loop over Playlists without a Nothing check, so Init has to run before
' them.
Imports System.Xml
Imports System.Text

Public Class MusicPlaylist
    ''' <summary>
    ''' The title comes from the file name when loaded by Init, and from the item's SafeName when
    ''' added by Add.Music or Move.Music.
    ''' </summary>
    Public Class MusicInfo
        Property title As String = ""
        Property path As String = ""
        Property duration As String = ""
    End Class

    Public Class PlaylistInfo
        Property title As String = ""
        ''' <summary>
        ''' May hold Nothing slots, left by Remove.Music, Move.Music or files that were missing at
        ''' load time.
        ''' </summary>
        Property entrys As MusicInfo() = Nothing
    End Class

    ''' <summary>
    ''' Stays Nothing until Init has run. After that it holds at least the "Default" playlist.
    ''' </summary>
    Public Shared Property Playlists As PlaylistInfo() = Nothing

    ''' <summary>
    ''' Builds Playlists from the XML file, one PlaylistInfo per playlist node, in file order. Items
    ''' whose path is empty or whose file no longer exists are dropped.
    ''' </summary>
    Public Shared Sub Init()
        Dim xd As New XmlDocument
        ' The first run writes the file with an empty "Default" playlist. A malformed file throws
        ' here. Nothing in Init catches it.
        If Not IO.File.Exists(Config.file_xml_playlist) Then Save()
        xd.Load(Config.file_xml_playlist)

        Dim nl As XmlNodeList = xd.SelectNodes("/playlists/playlist")
        For i As Integer = 0 To nl.Count - 1
            ' Grows the array by one slot for each node and keeps the earlier slots.
            ReDim Preserve Playlists(i)
            Playlists(i) = New PlaylistInfo

            Dim x As XmlNode = nl(i)
            Dim title As String = x.Attributes("title").Value.Trim
            Dim xInfos As XmlNodeList = nl(i).SelectNodes("item")
            Dim entrys As MusicInfo() = Nothing
            For j As Integer = 0 To xInfos.Count - 1
                Dim xInfo As XmlNode = xInfos(j)
                ' If an item has no path attribute, Attributes returns Nothing and reading .Value
                ' throws a NullReferenceException. The same holds for title and duration.
                Dim path As String = xInfo.Attributes("path").Value.Trim
                If path <> "" Then
                    If IO.File.Exists(path) Then
                        ' The array is sized by the item's index, not by a count of kept items.
                        ' With items 0 (missing file) and 1 (present), entrys becomes length 2
                        ' with entrys(0) = Nothing. Missing files at the end simply make the array
                        ' shorter.
                        ReDim Preserve entrys(j)
                        entrys(j) = New MusicInfo
                        If IO.File.Exists(path) Then
                            ' The stored title is never read from XML. It is rebuilt from the path
                            ' on each load.
                            entrys(j).title = IO.Path.GetFileName(path)
                            entrys(j).path = path

                            entrys(j).duration = xInfo.Attributes("duration").Value.Trim
                        End If
                    End If
                End If
                xInfo = Nothing
            Next

            Playlists(i).title = title
            Playlists(i).entrys = entrys

            x = Nothing
        Next

        ' Whatever the file held, a "Default" playlist is appended if none matched, or created
        ' alone if the file had no playlist nodes.
        If Playlists IsNot Nothing Then
            Dim is_default_exist As Boolean = False
            For Each x In Playlists
                If x.title = "Default" Then
                    is_default_exist = True
                    Exit For
                End If
            Next
            If is_default_exist = False Then
                ' ReDim to the old Length adds exactly one slot. For example, 2 playlists become 3
                ' and "Default" goes into index 2.
                ReDim Preserve Playlists(Playlists.Length)
                Playlists(Playlists.Length - 1) = New PlaylistInfo
                With Playlists(Playlists.Length - 1)
                    .title = "Default"
                End With
            End If
        Else
            ReDim Preserve Playlists(0)
            Playlists(0) = New PlaylistInfo

            With Playlists(0)
                .title = "Default"
            End With
        End If
    End Sub

    ''' <summary>
    ''' Writes the whole document as one string and replaces the file. Titles and paths are escaped
    ''' through Tools.XML.Encode.
    ''' </summary>
    Public Shared Sub Save()
        Dim sb As New StringBuilder
        sb.Append("<?xml version=""1.0"" encoding=""utf-8""?><playlists>")
        If Playlists IsNot Nothing Then
            For Each x In Playlists
                sb.Append(String.Format("<playlist title=""{0}"">", Tools.XML.Encode(x.title)))
                If x.entrys IsNot Nothing Then
                    For Each y In x.entrys
                        ' Skipping Nothing slots here is what removes the gaps left by
                        ' Remove.Music and Move.Music once the file is reloaded.
                        If y IsNot Nothing Then
                            sb.Append(String.Format(" <item path=""{0}"" duration=""{1}"" />", Tools.XML.Encode(y.path), y.duration))
                        End If
                    Next
                End If

                sb.Append("</playlist>")
            Next
        Else
            ' This is also the path Init takes on first run, so the new file starts with one empty
            ' "Default" playlist.
            sb.Append("<playlist title=""Default""></playlist>")
        End If
        sb.Append("</playlists>")
        IO.File.WriteAllText(Config.file_xml_playlist, sb.ToString)
    End Sub

    Public Class Add
        ''' <summary>
        ''' Returns False and changes nothing if a playlist with this exact, case-sensitive title
        ''' already exists. Otherwise it appends an empty playlist and returns True.
        ''' </summary>
        Public Shared Function Playlist(ByVal playlist_title As String) As Boolean
            For Each p In Playlists
                If p IsNot Nothing Then
                    If p.title = playlist_title Then
                        Return False
                    End If
                End If
            Next

            Dim newIndex As Integer = 0
            If Playlists IsNot Nothing Then
                newIndex = Playlists.Length
            End If

            ReDim Preserve Playlists(newIndex)
            Playlists(newIndex) = New PlaylistInfo()
            Playlists(newIndex).title = playlist_title

            Return True
        End Function

        ''' <summary>
        ''' Adds the item only to the first playlist with this title, and only if no entry there
        ''' already has the same path. If no playlist matches, nothing happens.
        ''' </summary>
        Public Shared Sub Music(ByVal playlist_title As String, ByVal MusicItem As FreeMusicDownloader.myMusicItem)
            For Each p In Playlists
                If p IsNot Nothing Then
                    If p.title = playlist_title Then
                        If p.entrys IsNot Nothing Then
                            For Each e In p.entrys
                                If e IsNot Nothing Then
                                    If e.path = MusicItem.FullName Then
                                        Exit Sub
                                    End If
                                End If
                            Next
                        End If

                        Dim newItem As New MusicInfo()
                        With newItem
                            .path = MusicItem.FullName
                            .title = MusicItem.SafeName
                            .duration = MusicItem.Duration
                        End With
                        Dim newIndex As Integer = 0
                        If p.entrys IsNot Nothing Then
                            newIndex = p.entrys.Length
                        End If

                        With p
                            ' Appends after any Nothing slots, so gaps stay where they are. For
                            ' example, {A, Nothing} becomes {A, Nothing, New}.
                            ReDim Preserve .entrys(newIndex)
                        End With
                        p.entrys(newIndex) = newItem
                        Exit Sub
                    End If
                End If
            Next
        End Sub
    End Class

    Public Class Remove
        Public Shared Sub Playlist(ByVal playlist_title As String)
            For i As Integer = 0 To Playlists.Length - 1
                If Playlists(i) IsNot Nothing Then
                    If Playlists(i).title = playlist_title Then
                        ' Only the first playlist with this title is removed; the array
                        ' shrinks by one.
                        Dim rest(Playlists.Length - 2) As PlaylistInfo
                        Array.Copy(Playlists, 0, rest, 0, i)
                        ' With 3 playlists and i = 1, the first copy moves index 0 and this copy
                        ' moves index 2 into rest(1). Removing the only playlist leaves a
                        ' zero-length array, not Nothing.
                        Array.Copy(Playlists, i + 1, rest, i, Playlists.Length - i - 1)
                        Playlists = rest
                        Exit Sub
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Clears the first matching entry in every playlist with this title by setting its slot to
        ''' Nothing. The array length is unchanged.
        ''' </summary>
        Public Shared Sub Music(ByVal playlist_title As String, ByVal music_path As String)
            For i As Integer = 0 To Playlists.Length - 1
                If Playlists(i).title = playlist_title Then
                    For j As Integer = 0 To Playlists(i).entrys.Length - 1
                        If Playlists(i).entrys(j) IsNot Nothing Then
                            If Playlists(i).entrys(j).path = music_path Then
                                Playlists(i).entrys(j) = Nothing
                                Exit For
                            End If
                        End If
                    Next
                End If
            Next
        End Sub
    End Class

    Public Class Clear
        ''' <summary>
        ''' Drops all entries of the first playlist with this title by setting entrys to Nothing.
        ''' </summary>
        Public Shared Sub Music(ByVal playlist_title As String)
            For Each p In Playlists
                If p.title = playlist_title Then
                    p.entrys = Nothing
                    Exit Sub
                End If
            Next
        End Sub
    End Class

    Public Class Rename
        ''' <summary>
        ''' Changes only the first playlist titled oldName. Later playlists with the same title keep
        ''' it.
        ''' </summary>
        Public Shared Sub Playlist(ByVal oldName As String, ByVal newName As String)
            For i As Integer = 0 To Playlists.Length - 1
                If Playlists(i).title = oldName Then
                    Playlists(i).title = newName
                    Exit Sub
                End If
            Next
        End Sub
    End Class

    Public Class Move
        ''' <summary>
        ''' Runs in three passes. It clears the item's slot in the first source playlist, checks
        ''' whether the destination already holds that path, and then appends the item to the first
        ''' destination playlist.
        ''' </summary>
        Public Shared Sub Music(ByVal fromPlaylist As String, ByVal toPlaylist As String, ByVal musicItem As FreeMusicDownloader.myMusicItem)
            Dim targetMusic As New MusicInfo

            For Each p In Playlists
                If p.title = fromPlaylist Then
                    For j As Integer = 0 To p.entrys.Length - 1
                        If p.entrys(j) IsNot Nothing Then
                            If p.entrys(j).path = musicItem.FullName Then
                                ' The moved entry is built from musicItem, not copied from the
                                ' stored entry. An empty path therefore means the source did not
                                ' contain the item.
                                With targetMusic
                                    .path = musicItem.FullName
                                    .duration = musicItem.Duration
                                    .title = musicItem.SafeName
                                End With
                                ' The source slot is cleared even when the destination already has
                                ' this path. In that case the call acts as a plain removal.
                                p.entrys(j) = Nothing

                                Exit For
                            End If
                        End If
                    Next

                    Exit For
                End If
            Next

            Dim isExist As Boolean = False

            For Each p In Playlists
                If p.title = toPlaylist Then
                    If p.entrys IsNot Nothing Then
                        For Each e In p.entrys
                            If e IsNot Nothing Then
                                If e.path = musicItem.FullName Then
                                    isExist = True
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End If
            Next

            ' When fromPlaylist equals toPlaylist, the slot is cleared and then re-appended. For
            ' example, {A, B} with A moved becomes {Nothing, B, A}, which moves A to the end.
            If isExist = False AndAlso targetMusic.path <> "" Then
                For Each p In Playlists
                    If p.title = toPlaylist Then
                        Dim newIndex As Integer = 0
                        If p.entrys IsNot Nothing Then
                            newIndex = p.entrys.Length
                        End If
                        With p
                            ReDim Preserve .entrys(newIndex)
                        End With
                        p.entrys(newIndex) = targetMusic

                        Exit For
                    End If
                Next
            End If
        End Sub
    End Class

    Public Class GetInfo
        ''' <summary>
        ''' Returns titles in array order, including duplicates. It returns Nothing, not an empty
        ''' array, when Playlists has no elements.
        ''' </summary>
        Public Shared Function PlaylistsTitle() As String()
            Dim result As String() = Nothing
            For i As Integer = 0 To Playlists.Length - 1
                ReDim Preserve result(i)
                result(i) = Playlists(i).title
            Next
            Return result
        End Function

        ''' <summary>
        ''' Returns the non-Nothing entries of the first playlist with this title that has an entry
        ''' array, or Nothing if there are none. For example, {A, Nothing, B} gives {A, B}.
        ''' </summary>
        Public Shared Function MusicInfos(ByVal playlist_title As String) As MusicInfo()
            Dim result As MusicInfo() = Nothing
            Dim len As Integer = 0

            For i As Integer = 0 To Playlists.Length - 1
                If Playlists(i) IsNot Nothing Then
                    If Playlists(i).title = playlist_title Then
                        If Playlists(i).entrys IsNot Nothing Then
                            For j As Integer = 0 To Playlists(i).entrys.Length - 1
                                If Playlists(i).entrys(j) IsNot Nothing Then
                                    ReDim Preserve result(len)
                                    ' The same MusicInfo objects are returned, not copies, so
                                    ' changing one also changes the stored playlist.
                                    result(len) = Playlists(i).entrys(j)

                                    len += 1
                                End If
                            Next
                            ' The loop stops only after a playlist with entries. A same-titled
                            ' playlist whose entrys is Nothing is passed over and the search
                            ' continues.
                            Exit For
                        End If
                    End If
                End If
            Next

            Return result
        End Function
    End Class
End Class
