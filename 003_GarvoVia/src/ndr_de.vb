''' <summary>
''' Extracts a downloadable MP4 address from a page whose player setup is embedded as a script
''' object, as in the sample below. The playlist array is cut out of the page first, and the title
''' and video source are read from that piece. The thumbnail comes from the og:image tag instead.
''' When the playlist has no title, the page title is used.
''' </summary>
Module ndr_de

    Public Function GetInfo(url As String) As VideoInfo
        Dim info As New VideoInfo
        Try
            Dim sPage As String
            Dim title As String
            Dim playlistPart As String
            Dim urlImage As String
            Dim urlVideo As String
            Dim regArray As ArrayList

            sPage = EasyHttp.[Send](url)
            If sPage = "" Then
                info.errInfo = ErrorMsg
                Return info
            ElseIf sPage.StartsWith("Exception") Then
                info.errInfo = sPage
                Return info
            End If
            urlImage = Tools.getUrl(Tools.regGet(sPage, """og:image"".*"""))

            '/*ndr*/player.init({
            '    playlist: [
            '        {
            '            image:"/image-621x349.jpg",
            '            title:"Schleusenwärter Peter Pommer",
            '            src:[
            '                {quality:'high',src:['http://www.ndr.de/regional/schleswig-holstein/schnackenburg100-V-agof.mp4','image/mp4'],isHls:0},
            '                {quality:'low',src:['http://www.ndr.de/regional/schleswig-holstein/schnackenburg100-V-vl.mp4','video/mp4'],isHls:0},
            '                {quality:'low',src:['rtmp://cp46814.edgefcs.net/ondemand/4/184/schnackenburg100-V-vl.mp4','video/mp4'],isHls:0}
            '            ]
            '        }
            '        
            '    ], config:{loop:false,title:""}
            '}, 'playerApple');

            playlistPart = Tools.regGet(sPage, "playlist:[\s\[]+[\s\S]+?\}\s*\]")

            ' The playlist piece ends at the first "}" followed by "]", which in the sample closes
            ' the src list, so the title and every source line fall inside it. The title is the
            ' first quoted string on the first "title:" line.
            title = Tools.regGet(Tools.regGet(playlistPart, "title:.*"), """.*?""").Replace("""", "")
            If title = "" Then
                title = Tools.getTitle(sPage)
            End If

            If Not title = "" Then
                info.Title = title
            End If

            If ShowImage Then
                If Not urlImage = "" Then
                    info.urlImage = urlImage
                    info.Image = Tools.GetImage(urlImage)
                End If
            End If

            urlVideo = ""

            ' Source lines are scanned in order, and the first one containing "video/mp4" supplies
            ' its first single-quoted http address. In the sample the high entry is labelled
            ' image/mp4, so the low http entry is chosen; the rtmp entry has no 'http match.
            regArray = Tools.regGetAll(playlistPart, "src:.*")
            If regArray.Count > 0 Then
                For Each reg As String In regArray
                    If reg.Contains("video/mp4") Then
                        urlVideo = Tools.regGet(reg, "'http.*?'").Replace("'", "").Trim
                        Exit For
                    End If
                Next
            End If

            If Not urlVideo = "" Then
                info.urlVideo = urlVideo
                Return info
            End If

            info.errInfo = ErrorMsg
            Return info
        Catch ex As Exception
            info.errInfo = "Exception:" & ex.Message
            Return info
        End Try
    End Function

End Module
