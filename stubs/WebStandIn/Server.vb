' Stand-in for the web servers that the program calls, which can't be reached here.
' A small HTTP/1.1 server on 127.0.0.1 that answers as a proxy does (absolute addresses in the
' request line) and as a plain server (the Host header), so the program reaches it through
' http_proxy, GarvoVia.Proxy or hosts-file entries. Each host's answer comes from a Site class.
' An https address reaches it as a proxy's tunnel (CONNECT), or straight through a hosts-file entry
' (a TLS handshake as the first bytes, at port 443), which it answers itself over TLS with its own
' certificate (Tls.vb).
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports System.Collections.Specialized
Imports System.Net.Security
Imports System.Security.Authentication

Public Class Request
    Public Property Method As String = "GET"
    Public Property Url As Uri
    Public Property Headers As New NameValueCollection(StringComparer.OrdinalIgnoreCase)
    Public Property Body As Byte() = New Byte() {}

    Public ReadOnly Property Host As String
        Get
            Return Url.Host.ToLowerInvariant()
        End Get
    End Property

    Public ReadOnly Property Path As String
        Get
            Return Uri.UnescapeDataString(Url.AbsolutePath)
        End Get
    End Property

    Public ReadOnly Property Query As NameValueCollection
        Get
            Return Web.HttpUtility.ParseQueryString(Url.Query)
        End Get
    End Property

    Public ReadOnly Property BodyText As String
        Get
            Return Encoding.UTF8.GetString(Body)
        End Get
    End Property

    ''' <summary>The form fields of a POST body, decoded.</summary>
    Public ReadOnly Property Form As NameValueCollection
        Get
            Return Web.HttpUtility.ParseQueryString(BodyText)
        End Get
    End Property
End Class

Public Class Response
    Public Property Status As Integer = 200
    Public Property ContentType As String = "text/html; charset=utf-8"
    Public Property Body As Byte() = New Byte() {}
    Public Property Headers As New NameValueCollection()
    ''' <summary>The rate the body is sent at, in bytes a second (0: as fast as it goes).</summary>
    Public Property BytesPerSecond As Integer = 0

    Public Shared Function Text(ByVal body As String, Optional ByVal contentType As String = "text/html; charset=utf-8") As Response
        Return New Response With {.Body = Encoding.UTF8.GetBytes(body), .ContentType = contentType}
    End Function

    Public Shared Function File(ByVal body As Byte(), ByVal contentType As String) As Response
        Return New Response With {.Body = body, .ContentType = contentType}
    End Function

    Public Shared Function NotFound() As Response
        Return New Response With {.Status = 404, .Body = Encoding.UTF8.GetBytes("Not Found"), .ContentType = "text/plain"}
    End Function

    Public Shared Function Redirect(ByVal location As String) As Response
        Dim r As New Response With {.Status = 302}
        r.Headers("Location") = location
        Return r
    End Function
End Class

''' <summary>
''' One web site of the stand-in: the hosts it answers for (a host or any of its subdomains) and
''' its answers (Nothing for a path it doesn't know, so another site of the host may answer).
''' Every concrete Site in this assembly is found and used by the server.
''' </summary>
Public MustInherit Class Site
    Public MustOverride ReadOnly Property Hosts As String()
    Public MustOverride Function Answer(ByVal request As Request) As Response

    ''' <summary>True for a site that answers any path of its hosts: it is asked after the others.</summary>
    Public Overridable ReadOnly Property CatchAll As Boolean
        Get
            Return False
        End Get
    End Property

    Public Function Serves(ByVal host As String) As Boolean
        Return Hosts.Any(Function(h) host = h OrElse host.EndsWith("." & h))
    End Function
End Class

Public Class Server
    Private Shared ReadOnly sites As Site() =
        GetType(Site).Assembly.GetTypes().
            Where(Function(t) t.IsSubclassOf(GetType(Site)) AndAlso Not t.IsAbstract).
            Select(Function(t) CType(Activator.CreateInstance(t), Site)).OrderBy(Function(s) s.CatchAll).ToArray()
    Private Shared ReadOnly listeners As New Dictionary(Of Integer, TcpListener)

    ''' <summary>Listens on 127.0.0.1 at the port, on a background thread; False when the port is taken.</summary>
    Public Shared Function Start(ByVal port As Integer) As Boolean
        SyncLock listeners
            If listeners.ContainsKey(port) Then Return True
            Dim listener As New TcpListener(IPAddress.Loopback, port)
            Try
                listener.Start()
            Catch ex As SocketException
                Return False
            End Try
            listeners(port) = listener
            Dim t As New Thread(Sub() AcceptLoop(listener)) With {.IsBackground = True}
            t.Start()
            Return True
        End SyncLock
    End Function

    Private Shared Sub AcceptLoop(ByVal listener As TcpListener)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        Loop
    End Sub

    Private Shared Sub Serve(ByVal client As TcpClient)
        Try
            Using client
                Dim stream As Stream = client.GetStream()
                Dim first(0) As Byte
                ' 22: a TLS handshake, an https host reached straight: the stand-in is that host.
                Dim direct As Boolean = client.Client.Receive(first, 1, SocketFlags.Peek) = 1 AndAlso first(0) = 22
                If direct Then stream = Secure(stream)
                Dim request As Request = ReadRequest(stream, If(direct, "https", "http"))
                If request Is Nothing Then Return
                If request.Method = "CONNECT" Then
                    ' A tunnel to an https host: the stand-in is that host, behind TLS.
                    Dim established As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                    stream.Write(established, 0, established.Length)
                    stream = Secure(stream)
                    request = ReadRequest(stream, "https")
                    If request Is Nothing Then Return
                End If
                Write(stream, request, Answer(request))
            End Using
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As AuthenticationException
        End Try
    End Sub

    Private Shared Function Secure(ByVal stream As Stream) As Stream
        Dim secured As New SslStream(stream)
        secured.AuthenticateAsServer(Tls.Certificate, False, SslProtocols.Tls12 Or SslProtocols.Tls11 Or SslProtocols.Tls, False)
        Return secured
    End Function

    Public Shared Function Answer(ByVal request As Request) As Response
        ' Several sites may share a host: the first that answers (not Nothing) wins.
        Try
            For Each site As Site In sites.Where(Function(s) s.Serves(request.Host))
                Dim siteAnswer As Response = site.Answer(request)
                If siteAnswer IsNot Nothing Then Return siteAnswer
            Next
            Return Response.NotFound()
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString())
            Return New Response With {.Status = 500, .Body = Encoding.UTF8.GetBytes(ex.Message), .ContentType = "text/plain"}
        End Try
    End Function

    Private Shared Function ReadLine(ByVal stream As Stream) As String
        Dim bytes As New List(Of Byte)
        Do
            Dim b As Integer = stream.ReadByte()
            If b < 0 Then Return If(bytes.Count = 0, Nothing, Encoding.ASCII.GetString(bytes.ToArray()))
            If b = 10 Then Return Encoding.ASCII.GetString(bytes.ToArray()).TrimEnd(ChrW(13))
            bytes.Add(CByte(b))
        Loop
    End Function

    ''' <summary>Reads a request; a relative address is on the Host header's host, in the scheme given.</summary>
    Private Shared Function ReadRequest(ByVal stream As Stream, ByVal scheme As String) As Request
        Dim first As String = ReadLine(stream)
        If String.IsNullOrEmpty(first) Then Return Nothing
        Dim parts As String() = first.Split(" "c)
        Dim request As New Request With {.Method = parts(0).ToUpperInvariant()}
        Do
            Dim line As String = ReadLine(stream)
            If String.IsNullOrEmpty(line) Then Exit Do
            Dim colon As Integer = line.IndexOf(":"c)
            If colon > 0 Then request.Headers(line.Substring(0, colon).Trim()) = line.Substring(colon + 1).Trim()
        Loop
        Dim target As String = parts(1)
        If request.Method = "CONNECT" Then
            target = "https://" & target & "/"
        ElseIf Not target.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Then
            target = scheme & "://" & request.Headers("Host") & target
        End If
        request.Url = New Uri(target)
        Dim length As Integer = CInt(Val(request.Headers("Content-Length")))
        If length > 0 Then
            Dim body(length - 1) As Byte
            Dim read As Integer = 0
            While read < length
                Dim n As Integer = stream.Read(body, read, length - read)
                If n <= 0 Then Exit While
                read += n
            End While
            request.Body = body
        End If
        Return request
    End Function

    ''' <summary>Writes the answer; a Range header is honoured for any 200 answer.</summary>
    Private Shared Sub Write(ByVal stream As Stream, ByVal request As Request, ByVal response As Response)
        Dim body As Byte() = response.Body
        Dim status As Integer = response.Status
        Dim head As New StringBuilder()
        Dim range As String = request.Headers("Range")
        If status = 200 AndAlso range IsNot Nothing AndAlso range.StartsWith("bytes=") Then
            Dim fromTo As String() = range.Substring(6).Split("-"c)
            Dim from As Long = CLng(Val(fromTo(0)))
            Dim upTo As Long = If(fromTo(1).Trim() = "", body.Length - 1, Math.Min(CLng(Val(fromTo(1))), body.Length - 1))
            If from >= body.Length Then
                status = 416
                head.AppendFormat("Content-Range: bytes */{0}" & vbCrLf, body.Length)
                body = New Byte() {}
            Else
                status = 206
                head.AppendFormat("Content-Range: bytes {0}-{1}/{2}" & vbCrLf, from, upTo, body.Length)
                body = body.Skip(CInt(from)).Take(CInt(upTo - from + 1)).ToArray()
            End If
        End If
        Dim reason As String = If(status = 200, "OK", If(status = 206, "Partial Content", If(status = 302, "Found", If(status = 404, "Not Found", "Status"))))
        head.Insert(0, String.Format("HTTP/1.1 {0} {1}" & vbCrLf, status, reason))
        head.AppendFormat("Content-Type: {0}" & vbCrLf & "Content-Length: {1}" & vbCrLf, response.ContentType, body.Length)
        head.Append("Accept-Ranges: bytes" & vbCrLf & "Connection: close" & vbCrLf)
        For Each name As String In response.Headers
            head.AppendFormat("{0}: {1}" & vbCrLf, name, response.Headers(name))
        Next
        head.Append(vbCrLf)
        Dim headBytes As Byte() = Encoding.ASCII.GetBytes(head.ToString())
        stream.Write(headBytes, 0, headBytes.Length)
        If request.Method = "HEAD" Then body = New Byte() {}
        ' A slow answer goes in tenths of its rate, a tenth of a second apart.
        Dim chunk As Integer = If(response.BytesPerSecond > 0, Math.Max(1, response.BytesPerSecond \ 10), Math.Max(1, body.Length))
        For offset As Integer = 0 To body.Length - 1 Step chunk
            If offset > 0 Then Thread.Sleep(100)
            stream.Write(body, offset, Math.Min(chunk, body.Length - offset))
        Next
        stream.Flush()
    End Sub
End Class
