''' <summary>
''' Resolves a 123video page into a direct FLV address. The numeric MovieID is read from the page
''' and posted as a small XML body to the player initializer. The media server host is read from
''' that reply. The file path is rebuilt from the id as host/first-four-digits/id.flv. Title and
''' optional thumbnail come from the original page, and errors are returned in errInfo.
''' </summary>
Module video123
    Function getInfo(ByVal url As String) As VideoInfo

        Dim result As New VideoInfo
        Try
            Dim strHtml As String = EasyHttp.Send(url)

            ' EasyHttp.Send signals failure either with an empty string or with text starting with
            ' Exception, and both end the lookup here.
            If strHtml = "" Then
                With result
                    .errInfo = ErrorMsg
                    Return result
                End With
            ElseIf strHtml.StartsWith("Exception") Then
                With result
                    .errInfo = strHtml
                    Return result
                End With
            End If

            ' The first match takes the rest of the line after MovieID, any one character and =.
            ' The second keeps the text between the first and last quote on it, so MovieID =
            ' "1332502"; gives 1332502.
            Dim videoId As String = regGet(strHtml, "MovieID.=.*")
            videoId = regGet(videoId, """.*""").Replace(Chr(34), "")

            Dim urlApi As String = "http://www.123video.nl/initialize_player_v3.asp"
            Dim dataApi As String = "<movie><id>" & videoId & "</id><memberid>0</memberid><cnt>1</cnt></movie>"
            Dim html_api As String = EasyHttp.Send(urlApi, dataApi, EasyHttp.HTTPMethod.POST)

            Dim mediaIP As String = "", SecundaryIP As String = "", urlImage As String = ""
            ' The reply is split on spaces and read as Name="value" tokens, so a quoted value
            ' containing a space would be cut short.
            Dim s As String, arrParams() As String = html_api.Split(" ")
            Dim title As String = ""
            For Each s In arrParams
                If s.StartsWith("MediaIP") Then
                    mediaIP = regGet(s, """.*""").Replace(Chr(34), "")
                End If
                If s.StartsWith("SecundaryIP") Then
                    SecundaryIP = regGet(s, """.*""").Replace(Chr(34), "")
                End If
                If s.StartsWith("urlImage") Then
                    urlImage = regGet(s, """.*""").Replace(Chr(34), "")
                End If
            Next

            'http://s2.g.123video.pl/1332/1332409.flv
            'http://s1.gk.123video.nl/1332/1332502.flv
            Dim s_1 As String = videoId.Substring(0, 4)
            Dim urlVideo As String = ""
            ' MediaIP is preferred. SecundaryIP is used whenever MediaIP is empty, even if it is
            ' empty too.
            If mediaIP <> "" Then
                urlVideo = "http://" & mediaIP & "/" & s_1 & "/" & videoId & ".flv"
            Else
                urlVideo = "http://" & SecundaryIP & "/" & s_1 & "/" & videoId & ".flv"
            End If

            title = getTitle(strHtml)
            If title <> "" Then
                result.Title = title
            End If

            If ShowImage Then
                Dim strImageUrl As String = getUrl(regGet(strHtml, "image_src.*"))
                If strImageUrl <> "" Then
                    result.urlImage = strImageUrl

                    result.Image = GetImage(strImageUrl)
                End If
            End If

            If urlVideo <> "" Then
                result.urlVideo = Tools.UrlDecode(urlVideo)
                Return result
            Else
                result.errInfo = ErrorMsg
            End If

            Return result
        Catch ex As Exception
            With result
                .errInfo = "Excepion:" & ex.Message
                Return result
            End With
        End Try
    End Function
End Module
