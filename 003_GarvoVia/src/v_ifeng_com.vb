' Turns a v.ifeng.com .shtml address into a VideoInfo by building the address of an XML info file
' from the page's file id and reading the Name, SmallPosterUrl and VideoPlayUrl attributes from
' it. The attribute values are cut out as text between markers rather than parsed as XML. An
' address without a .shtml name returns an empty info with no error set.
Imports System.Windows.Forms

Public Class v_ifeng_com

    Public Shared Function getInfo(ByVal url As String) As VideoInfo
        Dim Info As New VideoInfo

        Try

            ' The file id is the word-and-dash run before ".shtml". The unescaped dot in the
            ' pattern matches any character.
            Dim fileId As String = Tools.regGet(url, "[\w\-]+.shtml").Replace(".shtml", "").Trim

            If Not fileId = "" Then
                ' The folder parts come from the id's last two characters, so an id ending "…642"
                ' gives path "4" and subpath "42". An id shorter than two characters throws and is
                ' caught below.
                Dim path As String = fileId.Substring(fileId.Length - 2, 1)
                Dim subpath As String = fileId.Substring(fileId.Length - 2, 2)

                Dim infoUrl As String = String.Format("http://v.ifeng.com/video_info_new/{0}/{1}/{2}.xml", path, subpath, fileId)
                Dim xmlInfo As String = EasyHttp.Send(infoUrl, "", EasyHttp.HTTPMethod.GET, "", Nothing, "")

                Dim videoTitle As String = Tools.RemoveInvalidChars(Tools.copyBetween(xmlInfo, "Name=""", """"))
                Info.Title = videoTitle

                Dim imgUrl As String = Tools.copyBetween(xmlInfo, "SmallPosterUrl=""", """")
                If Not imgUrl = "" Then
                    If ShowImage Then
                        If Not imgUrl = "" Then
                            Info.urlImage = imgUrl
                            Info.Image = Tools.GetImage(imgUrl)
                        End If
                    End If
                End If

                Dim videoUrl As String = Tools.copyBetween(xmlInfo, "VideoPlayUrl=""", """")
                If Not videoUrl = "" Then
                    ' The play address is URL-decoded before it is stored.
                    Info.urlVideo = Tools.UrlDecode(videoUrl)
                    Return Info
                Else
                    Info.errInfo = ErrorMsg
                    Return Info
                End If



                'http://v.ifeng.com/video_info_new/6/42/2017-11-7-14-55-31-60-h264_ud_SD-43af2956652.xml
            End If
            ' Reached only when no .shtml file id was found. The info goes back with no title,
            ' video or errInfo.
            Return Info

        Catch ex As Exception
            Info.errInfo = "Excepion:" & ex.Message
            Return Info
        End Try

    End Function

End Class
