''' <summary>
''' Cuts one quoted fragment starting at "/files" out of the fetched page and finds both the .flv
''' path and the .jpg path inside it. Each path is relative and gets the site's host prepended.
''' Title and image are filled only in download mode. The video link is filled whenever the .flv
''' path is found. A missing fragment, empty or "Exception" responses, and thrown exceptions are
''' reported through errInfo.
''' </summary>
Module Drunkcow
    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo
        Try
            Dim s As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            If s = "" Then
                vidInfo.errInfo = ErrorMsg
                Return vidInfo
            ElseIf s.StartsWith("Exception") Then
                vidInfo.errInfo = s
                Return vidInfo
            End If

            ' Both later searches run only within this fragment, so a page without it fails early
            ' with ErrorMsg.
            Dim sTmp As String = regGet(s, "/files.*""")
            If sTmp = "" Then
                vidInfo.errInfo = ErrorMsg
                Return vidInfo
            End If

            Dim surl As String = regGet(sTmp, "/files.*flv")
            ' The image match must follow an "=". That "=" is then removed, so "=/files/a.jpg"
            ' becomes "/files/a.jpg".
            Dim image As String = regGet(sTmp, "=/files.*jpg").Replace("=", "")

            If from = FromType.Download Then
                Dim title As String = getTitle(s)
                If title <> "" Then vidInfo.Title = title

                If ShowImage Then
                    Dim img As String = ""
                    If image <> "" Then
                        img = "http://www.drunkcow.com" & image
                        vidInfo.urlImage = img
                        vidInfo.Image = Tools.GetImage(img)
                    End If
                End If
            End If

            Dim url2 As String = ""
            If surl <> "" Then
                ' The .flv path is relative, so the host prefix makes it a full link.
                url2 = "http://www.drunkcow.com" & surl
                vidInfo.urlVideo = url2.Trim
                Return vidInfo
            End If

            vidInfo.errInfo = ErrorMsg
            Return vidInfo
        Catch ex As Exception
            vidInfo.errInfo = "Excepion:" & ex.Message
            Return vidInfo
        End Try
    End Function
End Module
