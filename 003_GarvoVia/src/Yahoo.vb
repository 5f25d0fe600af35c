' Resolves a Yahoo video page into a direct stream address. The page HTML is fetched, optionally
' mined for a title and thumbnail, and scanned for the video id. That id is sent to a playlist
' service whose XML reply names the stream. Failures come back as a VideoInfo with errInfo set
' rather than as exceptions, so callers check errInfo.
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.IO
Imports System.Xml

Module Yahoo
  Public Function getInfo(url As String) As VideoInfo
    Dim result As VideoInfo = New VideoInfo()
    Try

      Dim resultHtml As String = EasyHttp.Send(url)
      ' EasyHttp.Send signals failure either by an empty string or by text beginning with
      ' "Exception"; that text is passed through unchanged as the error message.
      If (resultHtml = "") Then
        result.errInfo = Func.ErrorMsg()
        Return result
      Else If (resultHtml.StartsWith("Exception")) Then
        result.errInfo = resultHtml
        Return result
      End If
      If Func.from = FromType.Download Then
        Dim title As String = Tools.RemoveInvalidChars(Tools.getTitle(resultHtml))
        If Not title = "" Then
          result.Title = title
        End If
        If GarvoVia.ShowImage Then
          Dim urlImage As String = Tools.regGet(resultHtml, "so.addVariable.*thumbUrl.*jpg")
          urlImage = Tools.regGet(urlImage, "http.*jpg")
          result.urlImage = urlImage
          result.Image = Tools.GetImage(urlImage)
        End If
      End If
      Dim videoId As String = ""
      ' The id is taken in two passes: first the rest of the line from the id variable onward,
      ' then the piece from the comma to the last quote, with commas, quotes and surrounding
      ' whitespace stripped.
      videoId = Tools.regGet(resultHtml, "so.addVariable..id.,.*")
      videoId = Tools.regGet(videoId, ",.*""").Replace(",", "").Replace("""", "").Trim()
      If (videoId = "") Then
        result.errInfo = Func.ErrorMsg()
        Return result
      End If
      Dim xmlUrl As String = "http://cosmos.bcst.yahoo.com/up/yep/process/getPlaylistFOP.php?node_id=" + videoId + "&tech=flash&mode=playlist&bitrate=300&null&rd=video.yahoo.com&tk=null"
      Dim xmlHtml As String = EasyHttp.Send(xmlUrl)
      Dim ms As MemoryStream = New MemoryStream(System.Text.Encoding.Default.GetBytes(xmlHtml))
      Dim xmlDoc As XmlDocument = New XmlDocument()
      ' With no resolver set, external references in the returned XML are not fetched while
      ' loading.
      xmlDoc.XmlResolver = Nothing
      xmlDoc.Load(ms)
      Dim nodeList As XmlNodeList = xmlDoc.SelectNodes("/DATA/SEQUENCE-ITEM")

      Dim app As String = ""
      Dim fullpath As String = ""

      ' Only the first SEQUENCE-ITEM of type S_STREAM is used. A node lacking TYPE or STREAM
      ' throws, and the Catch turns that into errInfo.
      For Each ele As XmlNode In nodeList
        Dim typeAttr As String = ele.Attributes("TYPE").Value.Trim()
        If typeAttr = "S_STREAM" Then
          ' The APP value, with rtmp rewritten to http, becomes the prefix that FULLPATH is
          ' appended to.
          app = ele("STREAM").Attributes("APP").Value.Trim().Replace("rtmp", "http")
          fullpath = ele("STREAM").Attributes("FULLPATH").Value.Trim()
          Exit For
        End If
      Next
      Dim urlVideo As String = app + fullpath

      ' If no S_STREAM item exists, both parts stay empty and the generic error is reported.
      If Not urlVideo = "" Then
        result.urlVideo = urlVideo
        Return result
      End If
      result.errInfo = Func.ErrorMsg()
      Return result
    Catch ex As Exception
      result.errInfo = "Exception:" + ex.Message
    End Try
    Return result
  End Function
End Module
