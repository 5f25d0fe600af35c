' Stand-in for the sign-in pages that GarvoVia's login window opens (GarvoVia.checkNeedLogin):
' a form asking for an email and a password; sending both signs in, and the page then shows what
' the site shows a signed-in member (the mark that the login window looks for).

''' <summary>
''' The sign-in page of each site (over https where the site has it): GET gives the form, a POST
''' with email and password the signed-in page with a session cookie, a POST without them the form
''' again with an error.
''' </summary>
Public Class SignInSite
    Inherits Site

    ' host, path, what a signed-in member's page holds ({0} the email)
    Private Shared ReadOnly pages As String(,) = {
        {"accounts.google.com", "/ServiceLogin", "<a href=""https://accounts.google.com/logout"">Sign out</a>"},
        {"www.facebook.com", "/login.php", "<a href=""https://www.facebook.com/editaccount.php"">Settings</a>"},
        {"www.dailymotion.com", "/signin", "<a href=""/logout"">Log out</a>"},
        {"www.udemy.com", "/join/login-popup/", "<script>mixpanel.name_tag('{0}');</script>"},
        {"www.lynda.com", "/user/login/modal", "<a href=""/logout.aspx"">Log out</a>"},
        {"ssl.safaribooksonline.com", "/login", "<a href=""/logout"">Sign out</a>"}}

    Public Overrides ReadOnly Property Hosts As String()
        Get
            Return Enumerable.Range(0, pages.GetLength(0)).Select(Function(i) pages(i, 0)).ToArray()
        End Get
    End Property

    Public Overrides Function Answer(ByVal request As Request) As Response
        For i As Integer = 0 To pages.GetLength(0) - 1
            If request.Host = pages(i, 0) AndAlso request.Path = pages(i, 1) Then
                Dim email As String = If(request.Form("email"), "")
                If request.Method = "POST" AndAlso email.Contains("@") AndAlso request.Form("password") <> "" Then
                    Dim signedIn As Response = Response.Text("<html><head><title>Welcome</title></head><body><p>Signed in as " & Web.HttpUtility.HtmlEncode(email) & "</p>" &
                        String.Format(pages(i, 2), Web.HttpUtility.JavaScriptStringEncode(email)) & "</body></html>")
                    signedIn.Headers("Set-Cookie") = "session=" & VideoPages.Token(email) & "; path=/"
                    Return signedIn
                End If
                Return Response.Text("<html><head><title>Sign in</title></head><body>" & If(request.Method = "POST", "<p class=""error"">Enter your email and password.</p>", "") &
                    "<form method=""post"" action=""" & pages(i, 1) & """><input name=""email"" /><input name=""password"" type=""password"" /><input type=""submit"" value=""Sign in"" /></form></body></html>")
            End If
        Next
        Return Nothing
    End Function
End Class
