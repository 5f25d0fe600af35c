''' <summary>
''' The login state and the kept pages of a site whose pages may need a login, one set per site's
''' info class T. The host keeps the page it fetched after logging in with addHashTable; GetInfo
''' reads a kept page before fetching one.
''' </summary>
Public Class LoginPages(Of T)
    Private Shared ht As Hashtable = Nothing

    Public Shared Property isLoggedIn As Boolean = False

    ''' <summary>Keeps the page of the url; the latest page replaces an older one.</summary>
    Public Shared Sub addHashTable(ByVal url As String, ByVal html As String)
        If ht Is Nothing Then ht = New Hashtable
        ht(url) = html
    End Sub

    ''' <summary>The page kept for the url, else "".</summary>
    Friend Shared Function keptPage(ByVal url As String) As String
        If ht IsNot Nothing AndAlso ht.ContainsKey(url) Then Return CStr(ht(url))
        Return ""
    End Function
End Class
