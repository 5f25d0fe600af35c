' Extracts a direct FLV address from a yourdailymedia page. It fetches the HTML, optionally takes
' the page title, and regex-matches an http-to-flv run in the page text, returning errInfo instead
' of throwing on failure.
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.IO

Module yourdailymedia
  Public Function getInfo(url As String) As VideoInfo
    Dim result As VideoInfo = New VideoInfo()
    Try
      'http://www.yourdailymedia.com/l.php?v=l1ywar36bz3maxws&min=2&sec=36
      Dim resultHtml As String = EasyHttp.Send(url)
      If (resultHtml = "") Then
        result.errInfo = Func.ErrorMsg()
        Return result
      Else If (resultHtml.StartsWith("Exception")) Then
        result.errInfo = resultHtml
        Return result
      End If
      If Func.from = FromType.Download Then
        Dim title As String = Tools.getTitle(resultHtml)
        If Not String.IsNullOrEmpty(title) Then
          result.Title = title
        End If
      End If
      'so.addVariable('file','http%3A%2F%2Fi.contentquotient.net%2F%2Fvideo%2Fflv%2F2013%2F07%2F02%2F5cbdfb49-4d41-433d-bb93-92badfb0f9e1.flv');
      Dim regHtml As String = "http.*flv"
      Dim urlVideo As String = ""
      For Each item As Match In Regex.Matches(resultHtml, regHtml)
        urlVideo = item.Value.Trim()
      Next
      If Not String.IsNullOrEmpty(urlVideo) Then
        result.urlVideo = System.Uri.UnescapeDataString(urlVideo)
        Return result
      End If
      result.errInfo = Func.ErrorMsg()
      Return result
    Catch ex As Exception
      result.errInfo = "Excepion:" + ex.Message
    End Try
    Return result
  End Function
End Module
