''' <summary>
''' Resolves a video page to a .wmv link and marks ExtName as "wmv". In Download mode the title
''' comes from the address, not from the page. The thumbnail comes from an img tag whose
''' single-quoted src is followed by a border attribute. Errors from the fetch, the search or any
''' exception inside the Try end up in errInfo.
''' </summary>
Module Holylemon
    'http://www.hollylemon.com/feel-good/high-striding-mutt--weird-walking-dog.html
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
                ' Takes the last path segment; with no slash, LastIndexOf gives -1 and the whole
                ' address is used.
                Dim Title As String = url.Substring(url.LastIndexOf("/") + 1)
                If Title <> "" Then
                    If Title.LastIndexOf(".") >= 0 Then Title = Title.Substring(0, Title.LastIndexOf("."))
                    If Title.Contains("--") Then
                        ' Keeps only the text before the last "--", so
                        ' "high-striding-mutt--weird-walking-dog" becomes "high-striding-mutt".
                        Title = RemoveInvalidChars(Title.Substring(0, Title.LastIndexOf("--")))
                    End If
                    vh.Title = Title
                End If
                If ShowImage Then
                    Dim urlI = regGet(html, "src='http.*jpg'.border=").Replace("'", "").Replace("border=", "")
                    If urlI <> "" Then
                        urlI = urlI.Substring(urlI.IndexOf("=") + 1).Trim
                        vh.urlImage = urlI
                        vh.Image = GetImage(urlI)
                    End If
                End If
            End If

            Dim tmp As String = ""
            tmp = regGet(html, "http.*wmv")
            If tmp <> "" Then
                ' ExtName is set here so the result isn't treated as the default format.
                vh.ExtName = "wmv"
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
