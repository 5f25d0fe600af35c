''' <summary>
''' The page form that most video sites share: the title in the page's title, the thumbnail in
''' og:image and the media link in the player's "file" setting. The sites' classes that read
''' this form inherit GetInfo from here.
''' </summary>
Public Class PageVideo

    ''' <summary>The page's text; "" with errInfo set when it can't be had.</summary>
    Friend Shared Function Fetch(ByVal url As String, ByVal vidInfo As VideoInfo) As String
        Dim src As String = EasyHttp.Send(url)
        If src = "" Then
            vidInfo.errInfo = ErrorMsg()
        ElseIf src.StartsWith("Exception") Then
            vidInfo.errInfo = src
            Return ""
        End If
        Return src
    End Function

    ''' <summary>On a Download run: the title, and the og:image thumbnail when ShowImage is on.</summary>
    Friend Shared Sub ReadTitleAndImage(ByVal src As String, ByVal vidInfo As VideoInfo)
        If from <> FromType.Download Then Return
        Dim title As String = getTitle(src)
        If title <> "" Then vidInfo.Title = title
        Dim image As String = getMetaValue("og:image", src)
        If ShowImage AndAlso image <> "" Then
            vidInfo.urlImage = image
            vidInfo.Image = GetImage(image)
        End If
    End Sub

    ''' <summary>Sets the media link and, where its type or address tells it, its extension.</summary>
    Friend Shared Sub SetLink(ByVal vidInfo As VideoInfo, ByVal videoUrl As String, Optional ByVal type As String = "")
        vidInfo.urlVideo = videoUrl
        Dim ext As String = GarvoVia.GetExtname(type, videoUrl)
        If ext <> "" Then vidInfo.ExtName = ext
    End Sub

    Public Shared Function GetInfo(ByVal url As String) As VideoInfo
        Dim vidInfo As New VideoInfo
        Try
            Dim src As String = Fetch(url, vidInfo)
            If src = "" Then Return vidInfo
            ReadTitleAndImage(src, vidInfo)
            Dim videoUrl As String = getUrl(regGet(src, "\bfile[""']?\s*[:=]\s*[""']?https?://[^""'\s&]+"))
            If videoUrl = "" Then
                vidInfo.errInfo = ErrorMsg()
                Return vidInfo
            End If
            SetLink(vidInfo, videoUrl)
        Catch ex As Exception
            vidInfo.errInfo = "Exception:" & ex.Message
        End Try
        Return vidInfo
    End Function
End Class
