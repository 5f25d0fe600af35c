' Stand-in for the vendor's licence server and usage report server.

''' <summary>The licence server: it refuses every email, as no licence can be had here.</summary>
Public Class LicenceServer
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"license.vendor.example"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Return Response.Text("invalid", "text/plain")
    End Function
End Class

''' <summary>
''' The usage report server: the form field "content" is Base64 of Base64 of fifteen Base64 fields
''' joined by "&amp;" (the last, the affiliate, may be empty). A well-formed report is answered "ok";
''' it holds personal data, so one sent over plain http is refused.
''' </summary>
Public Class ReportServer
    Inherits Site

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"reports.example"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        ' The field is sent as it is, not form-encoded, so it is read raw ("+" stays "+").
        Dim body As String = request.BodyText
        If request.Url.Scheme <> "https" OrElse request.Method <> "POST" OrElse Not body.StartsWith("content=") Then Return Response.Text("error", "text/plain")
        Try
            Dim fields As String() = Decode(Decode(body.Substring(8))).Split("&"c)
            If fields.Length <> 15 OrElse Decode(fields(0)) = "" Then Return Response.Text("error", "text/plain")
            For Each field As String In fields
                Decode(field)
            Next
            Return Response.Text("ok", "text/plain")
        Catch ex As FormatException
            Return Response.Text("error", "text/plain")
        End Try
    End Function

    Private Shared Function Decode(ByVal text As String) As String
        Return Encoding.UTF8.GetString(Convert.FromBase64String(text))
    End Function
End Class
