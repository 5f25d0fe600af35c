''' <summary>
''' Reads a page and returns the address running from "file=http" to the last "flv" on its line. The
''' title and a thumbnail are taken only when from is FromType.Download.
''' </summary>
Module photobucket
    '.flv?
    Public Function getInfo(url As String) As VideoInfo
        Dim info As New VideoInfo
        Try
            Dim sPage As String
            Dim title As String
            Dim urlImage As String
            Dim urlVideo As String


            sPage = EasyHttp.[Send](url)
            If sPage = "" Then
                info.errInfo = ErrorMsg
                Return info
            ElseIf sPage.StartsWith("Exception") Then
                info.errInfo = sPage
                Return info
            End If

            If from = FromType.Download Then
                If ShowImage Then
                    ' The greedy match runs from the first "http" on a line to the last "jpg" on
                    ' that line, so it can span several addresses.
                    urlImage = Tools.regGet(sPage, "http.*jpg")
                    If Not urlImage = "" Then
                        info.urlImage = urlImage
                        info.Image = Tools.GetImage(urlImage)
                    End If
                End If

                title = Tools.getTitle(sPage)
                If Not title = "" Then
                    info.Title = title
                End If
            End If

            ' This match is greedy as well, so the address ends at the last "flv" on its line and
            ' includes any text in between. Every "file=" is then removed.
            urlVideo = Tools.regGet(sPage, "file=http.*flv").Replace("file=", "").Trim
            If Not urlVideo = "" Then
                info.urlVideo = urlVideo
                Return info
            End If
            info.errInfo = ErrorMsg
            Return info
        Catch ex As Exception
            info.errInfo = "Excepion:" & ex.Message
            Return info
        End Try
    End Function

End Module
