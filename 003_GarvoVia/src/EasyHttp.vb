Imports System.IO
Imports System.Net

''' <summary>
''' The parsers' web requests: through GarvoVia.Proxy and with GarvoVia.UserAgent where they are
''' set, else through the default proxy.
''' </summary>
Public Class EasyHttp
    Public Enum HTTPMethod
        [GET]
        POST
    End Enum

    Private Shared Function Create(ByVal url As String, Optional ByVal userAgent As String = "") As HttpWebRequest
        Dim request As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
        If GarvoVia.Proxy IsNot Nothing Then request.Proxy = GarvoVia.Proxy
        request.UserAgent = If(userAgent <> "", userAgent, GarvoVia.UserAgent)
        request.ServicePoint.Expect100Continue = False
        Return request
    End Function

    ''' <summary>The page's text, or "Exception:..." when the request fails.</summary>
    Public Shared Function Send(ByVal url As String, Optional ByVal PostData As String = "", Optional ByVal Method As HTTPMethod = HTTPMethod.GET,
                                Optional ByVal Referer As String = "", Optional ByVal cookie As CookieContainer = Nothing, Optional ByVal userAgent As String = "") As String
        Try
            Dim request As HttpWebRequest = Create(url, userAgent)
            request.Method = Method.ToString
            request.CookieContainer = If(cookie, New CookieContainer)
            If Referer <> "" Then request.Referer = Referer
            If Method = HTTPMethod.POST Then
                Dim body As Byte() = Text.Encoding.UTF8.GetBytes(If(PostData, ""))
                request.ContentType = "application/x-www-form-urlencoded"
                request.ContentLength = body.Length
                Using s As Stream = request.GetRequestStream()
                    s.Write(body, 0, body.Length)
                End Using
            End If
            Using response As WebResponse = request.GetResponse(), reader As New StreamReader(response.GetResponseStream(), True)
                Return reader.ReadToEnd()
            End Using
        Catch ex As WebException
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Return "Exception:" & ex.Message
        Catch ex As Exception
            Return "Exception:" & ex.Message
        End Try
    End Function

    ''' <summary>The answer to a GET of the address (after redirects), or Nothing when it fails.</summary>
    Public Shared Function GetWebResponse(ByVal url As String) As HttpWebResponse
        Try
            Return CType(Create(url).GetResponse(), HttpWebResponse)
        Catch ex As WebException
            If ex.Response IsNot Nothing Then ex.Response.Close()
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' True when the address answers with a media file: a video or audio type, or one that holds
    ''' contentType when that is given. err tells why not.
    ''' </summary>
    Public Shared Function isValideVideoUrl(ByVal url As String, Optional ByVal contentType As String = "", Optional ByRef err As String = "") As Boolean
        Try
            Using response As HttpWebResponse = CType(Create(url).GetResponse(), HttpWebResponse)
                Dim type As String = response.ContentType.ToLower
                If type.Contains("video") OrElse type.Contains("audio") OrElse (contentType <> "" AndAlso type.Contains(contentType.ToLower)) Then Return True
                err = "content type: " & type
            End Using
        Catch ex As WebException
            If ex.Response IsNot Nothing Then ex.Response.Close()
            err = ex.Message
        Catch ex As Exception
            err = ex.Message
        End Try
        Return False
    End Function
End Class
