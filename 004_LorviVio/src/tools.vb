' Stateless shared helpers for regex matching, URL and Base64 conversion, MD5 hashing, image
' scaling and opening a path. None keeps state between calls, so they can be called in any order.
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Web

Public Class tools

    ''' <summary>
    ''' 正规表达式
    ''' </summary>
    Public Shared Function GetRegExp(ByVal content As String, ByVal regexp As String) As String
        ' The loop returns on its first pass, so only the first match counts, trimmed. With no
        ' match it falls through to an empty string.
        For Each m As Match In Regex.Matches(content, regexp, RegexOptions.IgnoreCase)
            Return m.Value.Trim()
        Next
        Return ""
    End Function

    Public Shared Function UrlDecode(url As String) As String
        Return HttpUtility.UrlDecode(url)
    End Function

    Public Shared Function UrlEncode(url As String) As String
        Return HttpUtility.UrlEncode(url)
    End Function

    Public Shared Function ZoomImage(ByVal img As Image, ByVal newSize As Size)
        Dim NewImage As Bitmap
        ' The Bitmap constructor scales the whole image to newSize. The result comes back typed as
        ' Object.
        NewImage = New Bitmap(img, newSize)
        Return NewImage
    End Function


    ''' <summary>
    ''' 文本编码，生成MD5值
    ''' </summary>
    ''' <param name="strSource">Source为编码文本</param>
    ''' <param name="Code">Code为文本长度</param>
    ''' <returns>返回MD5值</returns>
    Public Shared Function Enc(ByVal strSource As String, Optional Code As Short = 32) As String
        Dim md5 As System.Security.Cryptography.HashAlgorithm = System.Security.Cryptography.CryptoConfig.CreateFromName("MD5")
        ' ASCII encoding turns each non-ASCII character into a question mark before hashing.
        Dim bs As [Byte]() = System.Text.Encoding.ASCII.GetBytes(strSource)
        bs = md5.ComputeHash(bs)
        Dim s As System.Text.StringBuilder = New System.Text.StringBuilder()
        Dim i As Integer
        For i = 0 To 15
            ' Hex gives uppercase digits with no leading zero, so byte 10 becomes "A", then "0A",
            ' then "0a".
            s.Append(Hex(bs(i)).PadLeft(2, "0"c).ToLower())
        Next
        If Code = 16 Then
            ' Code 16 keeps characters 8 through 23 of the 32. Any other value returns the full
            ' digest.
            Return s.ToString().Substring(8, 16)
        End If
        Return s.ToString()
    End Function
    Public Class Base64
        ''' <summary>
        ''' 文本编码
        ''' </summary>
        ''' <param name="content">编码文本</param>
        ''' <returns>返回编码文本</returns>
        Public Shared Function Encoder(ByVal content As String) As String
            ' Edge whitespace is dropped before encoding, so Decoder cannot restore it.
            content = content.Trim()
            Return Trim(Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(content)))
        End Function

        ''' <summary>
        ''' 文本解码
        ''' </summary>
        ''' <param name="content">解码文本</param>
        ''' <returns>返回解码文本</returns>
        Public Shared Function Decoder(ByVal content As String) As String
            content = content.Trim()
            ' Invalid Base64 throws here, and the exception reaches the caller.
            Dim str As Byte() = Convert.FromBase64String(content)
            Return System.Text.Encoding.UTF8.GetString(str)
        End Function
    End Class

    Public Shared Sub Open(path As String)
        Try
            ' Exceptions from starting the process are swallowed, so the caller gets no signal
            ' when the path cannot be opened.
            System.Diagnostics.Process.Start(path)
        Catch ex As Exception
        End Try
    End Sub
End Class
