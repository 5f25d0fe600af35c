' Sends one synchronous HTTP GET or POST and returns the response body as text. The verb comes
' from the HTTPMethod member's name and the user agent from the shared UserAgent property. Any
' POST body is written before the response is requested. Failures do not throw to the caller: they
' come back as a string starting with "Exception:", so callers must check for that prefix.
Imports System.Net
Imports System.Text

Public Class EasyHttp
    Public Shared Function Send(ByVal URL As String, Optional ByVal PostData As String = "", Optional ByVal Method As HTTPMethod = HTTPMethod.HTTP_GET, Optional ByVal ContentType As String = "") As String
        Dim HRQ As HttpWebRequest = HttpWebRequest.Create(URL)
        Dim HRP As HttpWebResponse = Nothing
        Dim SR As IO.StreamReader = Nothing
        Dim RS As IO.Stream = Nothing
        Dim Result As String = ""
        Dim encoding As ASCIIEncoding = New ASCIIEncoding()
        Dim PostStr As Byte() = Nothing
        Dim myCookie As CookieContainer = New CookieContainer()
        With HRQ
            ' Drops the five-character "HTTP_" prefix from the enum member name, so HTTP_POST
            ' becomes "POST"; new members must keep that prefix.
            .Method = [Enum].GetName(GetType(HTTPMethod), Method).Substring(5)
            .UserAgent = UserAgent
            ' The shared value is reset to the default after being copied onto this request, so a
            ' caller-set agent lasts for one call only.
            UserAgent = "Mozilla/5.0 (Windows NT 6.1; rv:11.0) Gecko/20100101 Firefox/11.0"
        End With
        ' A body is written only for POST with non-empty data, by default form-encoded.
        ' ASCII encoding turns any non-ASCII character into "?".
        If Method = HTTPMethod.HTTP_POST AndAlso PostData <> "" Then
            If ContentType = "" Then ContentType = "application/x-www-form-urlencoded"
            PostStr = encoding.GetBytes(PostData)
            With HRQ
                .ContentType = ContentType
                .ContentLength = PostStr.Length
            End With

            Try
                RS = HRQ.GetRequestStream()
                RS.Write(PostStr, 0, PostStr.Length)
                RS.Close()
            Catch Ex As Exception
                Return "Exception:" & Ex.Message
            Finally
                If Not (RS Is Nothing) Then
                    RS.Close()
                End If
            End Try
        End If

        Try
            HRP = HRQ.GetResponse()
            ' Error statuses raise WebException, but other success codes such as 204 skip the read
            ' and return the empty Result.
            If HRP.StatusCode = HttpStatusCode.OK Then
                ' The body is always decoded as UTF-8, whatever charset the server declares.
                SR = New IO.StreamReader(HRP.GetResponseStream, System.Text.Encoding.UTF8)
                Result = SR.ReadToEnd()
            End If
        Catch Ex As WebException
            ' Closing the attached error response releases its connection before the message is
            ' returned.
            If Ex.Response IsNot Nothing Then Ex.Response.Close()
            Return "Exception:" & Ex.Message
        Catch Ex As Exception
            Return "Exception:" & Ex.Message
        Finally
            If Not (SR Is Nothing) Then
                SR.Close()
            End If
            If Not (HRP Is Nothing) Then
                HRP.Close()
            End If
        End Try
        Return Result
    End Function
    Public Shared Property UserAgent As String = "Mozilla/5.0 (Windows NT 6.1; rv:11.0) Gecko/20100101 Firefox/11.0"
    Public Enum HTTPMethod As Short
        HTTP_GET = 0
        HTTP_POST = 1
    End Enum
End Class
