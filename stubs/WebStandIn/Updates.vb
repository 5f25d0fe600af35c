' Stand-in for the vendor's update server: the song recognition credentials (gn-license.php).

''' <summary>
''' Answers a client's credential version (?ver=N) with "latest=N" when it holds the newest,
''' "updates={Base64 of the newest file}" when it is one version behind, and "redirect={address}"
''' of the newest file, as Base64, when further behind.
''' </summary>
Public Class CredentialUpdates
    Inherits Site

    Public Const Latest As Integer = 3

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return New String() {"support.vendor.example"}
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        Select Case request.Path
            Case "/update/gn-license.php"
                Dim version As Integer = CInt(Val(request.Query("ver")))
                If version >= Latest Then Return Response.Text("latest=" & Latest, "text/plain")
                If version = Latest - 1 Then Return Response.Text("updates={" & Newest() & "}", "text/plain")
                Return Response.Text("redirect={http://support.vendor.example/update/gn-license-" & Latest & ".dat}", "text/plain")
            Case "/update/gn-license-" & Latest & ".dat"
                Return Response.Text(Newest(), "text/plain")
        End Select
        Return Nothing
    End Function

    ''' <summary>The newest credentials file, as Base64.</summary>
    Private Shared Function Newest() As String
        Dim xml As String = String.Format("<Zenvitor version=""{0}""><item clientID=""300001"" clientTag=""STANDIN-TAG-300001""><license>stand-in licence 300001</license></item></Zenvitor>", Latest)
        Return Convert.ToBase64String(Encoding.UTF8.GetBytes(xml))
    End Function
End Class
