''' <summary>
''' Turns a page link into a VideoInfo by fetching the page, taking the title in download mode, and
''' building the video file link from the thumbnail's file name. If the response is empty, errInfo
''' gets ErrorMsg. If the response starts with "Exception", that text becomes the error. Any thrown
''' exception is caught and written to errInfo, so callers get a VideoInfo on every path and must
''' check errInfo.
''' </summary>
Module Bofunk

    Public Function GetInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo
        Try
            Dim src As String = EasyHttp.Send(url, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")
            If src = "" Then
                vidInfo.errInfo = ErrorMsg
                Return vidInfo
            ElseIf src.StartsWith("Exception") Then
                vidInfo.errInfo = src
                Return vidInfo
            End If

            Dim id As String = ""

            If from = FromType.Download Then
                Dim title As String = getTitle(src)
                If title <> "" Then vidInfo.Title = title
            End If

            ' The match runs from "thumb" to "jpg" and has its single quotes removed. Only the
            ' text after the first "=" is kept, so thumb = 'http…/abc.jpg' becomes http…/abc.jpg.
            Dim Image As String = regGet(src, "thumb.*http.*jpg").Replace("'", "")
            If Image <> "" Then
                Image = Image.Substring(Image.IndexOf("=") + 1).Trim
                If from = FromType.Download AndAlso ShowImage Then
                    vidInfo.urlImage = Image
                    vidInfo.Image = Tools.GetImage(Image)
                End If
                ' The video id is the thumbnail's file name without its extension. A video
                ' link is built whenever a thumbnail is found.
                id = Image.Substring(Image.LastIndexOf("/") + 1)
                id = IO.Path.GetFileNameWithoutExtension(id)
            End If

            Dim url2 As String = ""
            ' For a thumbnail named abc.jpg the id is abc and the link ends in /flvs/abc.flv. If
            ' no thumbnail matched, the id stays empty and the method returns ErrorMsg.
            If id <> "" Then url2 = "http://media.bofunk.com/media/flvs/" & id & ".flv"
            If url2 <> "" Then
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
