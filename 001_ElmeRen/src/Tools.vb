Imports System.IO
Imports System.Text

''' <summary>
''' The tools AudioIdentify calls: LorviVio's (Base64 and the rest) and the few it lacks.
''' </summary>
Friend Class Tools
    Inherits LorviVio.tools

    Public Shared Function GetStreamFromString(ByVal content As String) As Stream
        Return New MemoryStream(Encoding.UTF8.GetBytes(content))
    End Function

    ''' <summary>A file embedded in ElmeRen, by its file name.</summary>
    Public Shared Function GetResource(ByVal name As String) As Stream
        Return GetType(Tools).Assembly.GetManifestResourceStream(GetType(Tools), name)
    End Function

    ''' <summary>The first match, trimmed; "" when none.</summary>
    Public Shared Function regGet(ByVal content As String, ByVal regexp As String) As String
        Return GetRegExp(content, regexp)
    End Function
End Class
