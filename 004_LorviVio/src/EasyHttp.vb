Imports System.IO
Imports System.Net

''' <summary>
''' Wraps HttpWebRequest for one synchronous GET or POST and returns the response body as a string.
''' Failures while writing the body or reading the response come back as text starting with
''' "Exception:" instead of being thrown, so callers must check for that prefix.
''' </summary>
Public Class EasyHttp
    Public Enum HTTPMethod As Short
        HTTP_GET = 0
        HTTP_POST = 1
    End Enum


    ''' <summary>
    ''' Both short overloads forward to the full Send with GET and empty post data. They return
    ''' Object, which holds the String result.
    ''' </summary>
    Public Shared Function Send(ByVal url As String, ByVal userAgent As String) As Object
        Return Send(url, "", HTTPMethod.HTTP_GET, "", Nothing, userAgent)
    End Function
    Public Shared Function Send(ByVal url As String, ByVal cookie As CookieContainer, Optional ByVal referer As String = "") As Object
        Return Send(url, "", HTTPMethod.HTTP_GET, referer, cookie, "")
    End Function
    Public Shared Function Send(ByVal url As String, Optional ByVal PostData As String = "", Optional ByVal Method As HTTPMethod = HTTPMethod.HTTP_GET, Optional ByVal Referer As String = "", Optional ByVal cookie As CookieContainer = Nothing, Optional ByVal userAgent As String = "") As String
        Dim myCookieContainer As New CookieContainer()
        Dim myHtml As String
        Dim httpReq As HttpWebRequest = CType((HttpWebRequest.Create(url)), HttpWebRequest)

        With httpReq
            ' Strips the five-character "HTTP_" prefix from the enum name, so HTTP_GET gives "GET"
            ' and HTTP_POST gives "POST". Renaming the enum members would change the verb sent.
            .Method = Method.ToString().Substring(5)
            If userAgent <> "" Then
                .UserAgent = userAgent
            Else
                ' Uses a fixed desktop browser string when the caller gives none.
                .UserAgent = "Mozilla/5.0 (Windows NT 6.1; rv:14.0) Gecko/20100101 Firefox/14.0.1"
            End If
            ' Stops the request from waiting for a 100-Continue reply before it sends a POST body.
            .ServicePoint.Expect100Continue = False
            ' Bypasses any default proxy, so requests go direct.
            .Proxy = Nothing

            ' Set referer for the request.
            If Referer <> "" Then
                .Referer = Referer
            End If
            ' When you use GetRespone or GetResponeStream, 
            ' the response is written into cookie container automatically.
            If cookie IsNot Nothing Then
                .CookieContainer = cookie
            Else
                .CookieContainer = New CookieContainer()
                myCookieContainer = .CookieContainer
            End If
        End With

        ' A POST with empty PostData sends no body and no content type.
        If Method = HTTPMethod.HTTP_POST AndAlso PostData <> "" Then
            Dim reqStream As Stream = Nothing
            Dim postBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(PostData)

            With httpReq
                .ContentType = "application/x-www-form-urlencoded"
                .ContentLength = postBytes.Length
            End With

            Try
                reqStream = httpReq.GetRequestStream()
                reqStream.Write(postBytes, 0, postBytes.Length)
                reqStream.Close()
            Catch e As Exception

                myHtml = "Exception:" & e.Message
                Return myHtml
            Finally
                If reqStream IsNot Nothing Then
                    reqStream.Close()
                End If
            End Try
        End If

        myHtml = Nothing
        Dim httpResp As HttpWebResponse = Nothing
        Dim sr As StreamReader = Nothing

        Try
            httpResp = CType((httpReq.GetResponse()), HttpWebResponse)
            ' Passing True lets the reader pick the encoding from a byte-order mark, falling back
            ' to UTF-8 otherwise.
            sr = New StreamReader(httpResp.GetResponseStream(), True)
            myHtml = sr.ReadToEnd()
        Catch ex As WebException
            myHtml = "Exception:" & ex.Message
            If ex.Response IsNot Nothing Then
                ' Closes an error response so that its connection is released.
                ex.Response.Close()
            End If

            Return myHtml
        Finally
            If sr IsNot Nothing Then
                sr.Close()
            End If
        End Try

        Return myHtml
    End Function
End Class
