''' <summary>
''' Resolves a video page by finding the player's file parameter and taking the .flv address after
''' it. In Download mode the title comes from the page and the thumbnail is a fixed site logo. Any
''' failure is returned in errInfo with an otherwise empty VideoInfo.
''' </summary>
Module fvrss
    '原理：通过源码取得flv自定义参数再取url
    'http://www.fvrss.com/%e5%b0%8f%e5%be%97-%e8%bd%ac%e5%a4%a9%e4%b8%89%e6%8a%96%e6%b4%a9/
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim vh As New VideoInfo
        Try
            Dim html As String = EasyHttp.Send(url)
            If html = "" Then
                vh.errInfo = ErrorMsg
                Return vh
            ElseIf html.StartsWith("Exception") Then
                vh.errInfo = html
                Return vh
            End If

            If from = FromType.Download Then
                Dim t As String = getTitle(html)
                If t <> "" Then
                    vh.Title = t
                End If
                If ShowImage Then
                    ' A constant logo is used because no per-video image is read from the page.
                    Dim img = "http://www.fvrss.com/wp-content/logos/main.gif"
                    If img <> "" Then
                        vh.urlImage = img
                        vh.Image = GetImage(img)
                    End If
                End If
            End If

            ' Anchoring on "file" picks the player parameter rather than any other .flv mention
            ' before it.
            Dim tmp As String = regGet(html, "file.*http.*flv")
            If tmp <> "" Then
                tmp = tmp.Substring(tmp.LastIndexOf(""""c) + 1)
                vh.urlVideo = tmp.Trim
                Return vh
            End If
            vh.errInfo = ErrorMsg
            Return vh
        Catch ex As Exception
            vh.errInfo = "Excepion:" & ex.Message
            Return vh
        End Try
    End Function
End Module
