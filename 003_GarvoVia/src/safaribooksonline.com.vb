''' <summary>
''' Holds fixed settings for one site: an example page address, the login page address, the login
''' window size and a logged-in marker string. It also has a helper that returns a content address
''' unchanged and one that extracts a video address from page HTML. A shared Hashtable caches HTML
''' by URL. addHashTable stores or replaces an entry, and getHtmlFromHashTable reads it back; both
''' treat a Nothing table as empty.
''' </summary>
Public Class safaribooksonline
    'Tested~ 20131203 

    Public Class info
        Public Shared ReadOnly Property exampleUrl() As String
            Get
                Return "http://my.safaribooksonline.com/9780768690729"
            End Get
        End Property
        Public Shared Property loginUrl() As String = "https://ssl.safaribooksonline.com/login"
        'Def:    
        Public Shared ReadOnly Property loginWindowSize() As System.Drawing.Size
            Get
                Return New Drawing.Size(820, 450)
            End Get
        End Property
        Public Shared Property loggedinSuccessFlag() As String = "logout"
        'Result:
        Public Shared Function getContentUrlFromUrl(ByVal url As String) As Object

            Return url
        End Function
        Public Shared Function getVideoUrlFromHtml(ByVal html As String) As String
            ' Three nested regex passes narrow the match step by step: first the whole
            ' flashtocdiv_content attribute, then its value="..." part, then only the quoted text.
            ' Quotes are stripped and the text trimmed before HTML-decoding.
            Dim tmp As String = Tools.regGet(Tools.regGet(Tools.regGet(html, """flashtocdiv_content""\s+value="".*?"""), "value="".*?"""), """.*?""").Replace("""", "").Trim
            tmp = Tools.HtmlDecode(tmp)
            Return tmp
        End Function


        '' Login对象隐藏实现
        Public Shared Property ht() As System.Collections.Hashtable = Nothing
        Public Shared Property isLoggedIn() As Boolean = False
        Public Shared Sub addHashTable(ByVal url As String, ByVal html As String)
            If ht Is Nothing Then
                ht = New System.Collections.Hashtable
            End If
            ' An existing key is removed first so a repeated URL replaces its cached HTML, because
            ' Hashtable.Add throws on a duplicate key.
            If ht.ContainsKey(url) Then
                ht.Remove(url)
            End If
            ht.Add(url, html)
        End Sub
        Public Shared Function getHtmlFromHashTable(ByVal url As String) As String
            If ht IsNot Nothing Then
                If ht.ContainsKey(url) Then
                    Return CType(ht(url), String)
                End If
            End If
            ' An empty string comes back both when nothing has been cached yet and when the URL is
            ' not in the table.
            Return ""
        End Function
    End Class
End Class
