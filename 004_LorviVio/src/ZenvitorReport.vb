' Builds a one-shot usage report for a product install and posts it to a reporting endpoint. The
' constructor records the product, version and start time, and the caller then feeds in download
' URLs and conversion counts through the Add methods. StartReport gathers the OS, installed .NET
' folders, culture, email and a volume-derived machine id, and encodes each field with
' tools.Base64.Encoder. It joins the fields in a fixed order, encodes the result twice and sends
' it as one form field. The outcome is reduced to a Boolean, and no exception escapes StartReport.
Imports System.Net
Imports System.Net.Mail
Imports System.Threading
Imports System.Globalization
Imports System.Text
Imports System.Web
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices

Public Class ZenvitorReport

    ''' <summary>
    ''' Every string field below holds an already-encoded value, ready to be joined into the post
    ''' body, not raw text.
    ''' </summary>
    Private product As String = ""
    Private version As String = ""
    Private affID As String = ""
    Private os As String = ""
    Private dotnet As String = ""
    Private language As String = ""
    Private email As String = ""
    Private hash As String = ""
    ''' <summary>
    ''' Both URL lists keep insertion order, and each URL appears in them only once, as the Add
    ''' methods enforce.
    ''' </summary>
    Private arry_download_error_url As ArrayList
    Private arry_download_success_url As ArrayList
    Private convert_error_count As Integer = 0
    Private convert_success_count As Integer = 0
    Private download_error_urls As String = ""
    Private download_success_urls As String = ""
    Private convert_error_count_base64 As String = ""
    Private convert_success_count_base64 As String = ""
    Private start_time As Date
    Private end_time As Date
    Private elapse_seconds As Long = 0

    Public Sub DownloadErrorUrl_Add(ByVal url As String)
        ' ArrayList.Contains compares strings by value and is case-sensitive, so "A" and "a" are
        ' both kept but a repeat of "A" is dropped.
        If Not Me.arry_download_error_url.Contains(url) Then
            Me.arry_download_error_url.Add(url)
        End If
    End Sub

    Public Sub DownloadSuccessUrl_Add(ByVal url As String)
        If Not Me.arry_download_success_url.Contains(url) Then
            Me.arry_download_success_url.Add(url)
        End If
    End Sub


    Public Sub ConvertErrorCount_Add()
        ' Counts are kept raw and only encoded when StartReport builds the report.
        convert_error_count += 1
    End Sub
    Public Sub ConvertSuccessCount_Add()
        convert_success_count += 1
    End Sub

    Public Sub New(ByVal productName As String, ByVal productVersion As String)
        Me.product = tools.Base64.Encoder(productName)
        Me.version = tools.Base64.Encoder(productVersion)
        Me.arry_download_error_url = New Collections.ArrayList
        Me.arry_download_success_url = New Collections.ArrayList
        ' Elapsed time in the report is measured from construction, not from the first Add call.
        Me.start_time = Now()
    End Sub

    Function getOs() As String
        Dim strOS As String = System.Environment.OSVersion.VersionString
        Try
            Dim tmpStr As String = Space(255)
            ' The WOW64 system directory exists only on 64-bit Windows, so a zero return leaves
            ' the string unchanged and any non-zero length appends " 64bit".
            Dim num As Integer = GetSystemWow64Directory(tmpStr, tmpStr.Length)
            If num = 0 Then
            Else
                strOS &= " 64bit"
            End If
        Catch ex As Exception
        End Try
        Return tools.Base64.Encoder(strOS)
    End Function

    Public Function StartReport(ByVal userEmail As String, Optional ByVal affiliateID As String = "") As Boolean
        Try
            ' An empty affiliate id leaves affID as it was, so the last post field stays empty
            ' unless an earlier call set it.
            If Not affiliateID = "" Then
                Me.affID = tools.Base64.Encoder(affiliateID)
            End If
            Dim postDataStr As String
            Dim postBuffer As Byte()
            Dim url As String = "https://reports.example/ProductInstall_V2.php"
            If userEmail Is Nothing Then userEmail = ""
            Me.email = tools.Base64.Encoder(userEmail)
            Me.end_time = Now()
            Dim elapsed As TimeSpan = Me.end_time - Me.start_time
            ' CLng rounds to the nearest whole number, so an elapsed time of 123.6 seconds is
            ' reported as 124.
            Me.elapse_seconds = CLng(elapsed.TotalSeconds)

            Me.os = getOs()

            ' Sends the current thread culture and the installed UI culture joined by "#", for
            ' example "de-DE#en-US".
            Me.language = tools.Base64.Encoder(Thread.CurrentThread.CurrentCulture.Name & "#" & CultureInfo.InstalledUICulture.Name)
            Me.dotnet = tools.Base64.Encoder(GetDotnet())

            Me.hash = tools.Base64.Encoder(getUID())

            Me.download_error_urls = tools.Base64.Encoder(get_error_urls())
            Me.download_success_urls = tools.Base64.Encoder(get_success_urls())


            Me.convert_error_count_base64 = tools.Base64.Encoder(CStr(Me.convert_error_count))
            Me.convert_success_count_base64 = tools.Base64.Encoder(CStr(Me.convert_success_count))
            Dim sb_startTime As String = start_time.ToString("yyyy-MM-dd HH:mm:ss")
            Dim sb_endTime As String = end_time.ToString("yyyy-MM-dd HH:mm:ss")

            ' The receiver reads fields by position, so this order (product, version, os, dotnet,
            ' language, email, hash, success urls, error urls, error count, success count, start,
            ' end, seconds, affiliate) must not change.
            postDataStr = Me.product & "&" & Me.version & "&" & Me.os & "&" & Me.dotnet & "&" & Me.language & "&" & Me.email & "&" & Me.hash & "&" & Me.download_success_urls & "&" & Me.download_error_urls & "&" & Me.convert_error_count_base64 & "&" & Me.convert_success_count_base64 & "&" & tools.Base64.Encoder(sb_startTime) & "&" & tools.Base64.Encoder(sb_endTime) & "&" & tools.Base64.Encoder(CStr(Me.elapse_seconds)) & "&" & Me.affID
            ' The joined string is encoded a second time before it is placed in the single
            ' "content" form field.
            postDataStr = "content=" & tools.Base64.Encoder(tools.Base64.Encoder(postDataStr))

            Dim httpReq As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
            ' Disabling Expect: 100-continue makes the body go out with the headers instead of
            ' waiting for an interim server reply.
            httpReq.ServicePoint.Expect100Continue = False
            Dim httpRsp As HttpWebResponse = Nothing
            Dim sr As StreamReader = Nothing
            Dim reqStream As Stream = Nothing

            postBuffer = Encoding.UTF8.GetBytes(postDataStr)

            With httpReq
                ' With redirects off, a 3xx reply comes back as the response itself, its body is
                ' not "ok", and the call returns False.
                .AllowAutoRedirect = False
                .Method = "POST"
                .UserAgent = "Zenvitor"
                .ContentType = "application/x-www-form-urlencoded"
                .ContentLength = postBuffer.Length
                ' A null proxy sends the request directly and bypasses any system proxy setting.
                .Proxy = Nothing
            End With

            reqStream = httpReq.GetRequestStream()
            reqStream.Write(postBuffer, 0, postBuffer.Length)
            reqStream.Close()

            Try
                httpRsp = CType(httpReq.GetResponse(), HttpWebResponse)
                sr = New StreamReader(httpRsp.GetResponseStream(), Encoding.UTF8, True)
                Dim strRsp As String = sr.ReadToEnd
                ' Only a body of exactly "ok" counts as success, so whitespace or a different case
                ' returns False.
                If strRsp = "ok" Then
                    Return True
                Else
                    Return False
                End If
            Catch wex As WebException
                ' HTTP error statuses arrive as WebException, and their response is closed here so
                ' the connection is released.
                If wex.Response IsNot Nothing Then wex.Response.Close()
                Return False
            Finally
                If Not sr Is Nothing Then
                    sr.Close()
                End If
            End Try
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Function get_error_urls() As String
        Dim result As String = ""
        If Not Me.arry_download_error_url Is Nothing Then
            For Each str As String In Me.arry_download_error_url
                ' Each URL is encoded on its own before joining, so two URLs A and B become
                ' enc(A)&enc(B)& and then lose the trailing "&".
                result &= tools.Base64.Encoder(str) & "&"
            Next
            If result <> "" Then
                ' The loop always leaves one trailing separator, and Trim removes it.
                result = result.Trim("&"c)
            End If
        End If
        Return result
    End Function
    Private Function get_success_urls() As String
        Dim result As String = ""
        If Not Me.arry_download_success_url Is Nothing Then
            For Each str As String In Me.arry_download_success_url
                result &= tools.Base64.Encoder(str) & "&"
            Next
            If result <> "" Then
                result = result.Trim("&"c)
            End If
        End If
        Return result
    End Function


    Private Function GetDotnet() As String
        Dim result As String = ""
        Try
            ' Takes the parent of the System folder, normally the Windows directory, which holds
            ' Microsoft.NET\Framework.
            Dim rootDir As String = Directory.GetParent(System.Environment.GetFolderPath(Environment.SpecialFolder.System)).FullName
            Dim fxDir As String = rootDir & "\Microsoft.NET\Framework"
            If Directory.Exists(fxDir) Then
                Dim dotnets As String() = Directory.GetDirectories(fxDir)
                For Each dti As String In dotnets
                    Dim di As String = dti.Substring(dti.LastIndexOf("\") + 1).Trim
                    ' The match is unanchored, so folders v2.0.50727, v4.0.30319 and Config give
                    ' "v2.0.50727#v4.0.30319".
                    If Text.RegularExpressions.Regex.IsMatch(di, "[vV]\d\.\d\S*") Then
                        result &= di & " "
                    End If
                Next
                ' Spaces become "#" so the list stays one token inside the "&"-joined report.
                result = result.Trim.Replace(" ", "#")
            End If
        Catch ex As Exception

        End Try
        Return result
    End Function

    ''' <summary>
    ''' On 32-bit Windows the call returns 0 because there is no WOW64 directory.
    ''' </summary>
    Private Declare Function GetSystemWow64Directory Lib "Kernel32.dll" Alias "GetSystemWow64DirectoryA" (ByVal lpBuffer As String, ByVal uSize As Integer) As Integer

    Private Declare Function GetVolumeInformation Lib "kernel32" Alias "GetVolumeInformationA" (ByVal lpRootPathName As String, ByVal lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Long, ByVal lpMaximumComponentLength As Integer, ByVal lpFileSystemFlags As Integer, ByVal lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer

    Public Shared Function getUID() As String
        Try

            'get volume serial number
            Dim ln As New String(Chr(0), 255)
            Dim fn As New String(Chr(0), 255)
            Dim vn As String
            Dim sn As Long
            vn = IO.Directory.GetDirectoryRoot(System.Environment.GetFolderPath(System.Environment.SpecialFolder.System))
            ' The serial from this ANSI call is turned into decimal text and forms the first part
            ' of the id source.
            GetVolumeInformation(vn, ln, 256, sn, Nothing, Nothing, fn, 256)
            Dim strVolumeSerialNumber As String = CStr(sn)

            Dim strCPU As String

            Dim sVolNameBuf As System.Text.StringBuilder = New System.Text.StringBuilder(1024)
            Dim sFilesysNameBuf As System.Text.StringBuilder = New System.Text.StringBuilder(1024)
            Dim iBufSize As Integer = sVolNameBuf.Capacity()
            Dim iMaxFileNameLength As Integer = 0
            Dim iVolSerNum As Integer = 0
            Dim sVolRoot As String = vn

            ' Reads the same volume again through the wrapper below, which takes the serial as a
            ' 32-bit Integer.
            LIBWARP.GetVolumeInformation(sVolRoot, sVolNameBuf, iBufSize, iVolSerNum, iMaxFileNameLength, iMaxFileNameLength, sFilesysNameBuf, iBufSize)
            ' The hex text is lowercase, and a negative serial gives all eight two's-complement
            ' digits.
            Dim str_temp As String = Convert.ToString(iVolSerNum, 16)
            Dim i As Integer
            strCPU = ""
            For i = 0 To str_temp.Length - 1 Step 1
                ' Each hex character becomes its character code, so "1a2b" becomes "49975098".
                strCPU &= Asc(str_temp.Substring(i, 1))
            Next

            Dim tmp As String = tools.Enc(strVolumeSerialNumber & strCPU, 32)
            Dim uid As String = ""
            Dim i1 As Integer
            For i1 = 0 To tmp.Length - 1 Step 1
                ' Each character of the tools.Enc output is likewise replaced by its numeric code,
                ' giving a string of digits only.
                uid &= Asc(tmp.Substring(i1, 1))
            Next

            ' If fewer than 20 digits exist, Substring throws and the Catch returns the fixed
            ' fallback id.
            Dim result_uid As String = uid.Substring(0, 20)
            If result_uid = "" Then
                result_uid = "88888888888888888888"
            End If

            Return result_uid
        Catch ex As Exception
            ' Any failure while reading the volume yields a constant id, so the report still
            ' carries a 20-digit value.
            Return "99999999999999999999"
        End Try
    End Function

    ''' <summary>
    ''' Holds a second, DllImport-based declaration of GetVolumeInformation with StringBuilder
    ''' buffers, used by getUID alongside the Declare version above.
    ''' </summary>
    Private Class LIBWARP
        <DllImport("Kernel32.dll", EntryPoint:="GetVolumeInformation")>
        Friend Shared Function GetVolumeInformation(ByVal strRoot As String, ByVal strVolumeName As System.Text.StringBuilder, ByVal nSizeName As Integer, ByRef serial As Integer, ByRef maxComponentLength As Integer, ByRef nFSOptions As Integer, ByVal strFileSystemName As System.Text.StringBuilder, ByVal nFSNameSize As Integer) As Boolean
        End Function
    End Class

End Class
