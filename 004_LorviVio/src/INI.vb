''' <summary>
''' Reads and writes INI-file values through the ANSI Windows profile APIs in kernel32. GetINI
''' passes a 256-character buffer for the API to fill, then cuts it at the first null, so returned
''' values hold at most 255 characters. WriteINI stores lpDefault as the value of AppName in
''' Section.
''' </summary>
Public Class INI
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    Public Shared Function GetINI(ByVal Section As String, ByVal AppName As String, ByVal lpDefault As String, ByVal FileName As String) As String

        Dim text As String = ""

        text = LSet(text, 256)
        GetPrivateProfileString(Section, AppName, lpDefault, text, Len(text), FileName)
        Return Left(text, InStr(text, Chr(0)) - 1)
    End Function

    Public Shared Function WriteINI(ByVal Section As String, ByVal AppName As String, ByVal lpDefault As String, ByVal FileName As String) As Long

        Return WritePrivateProfileString(Section, AppName, lpDefault, FileName)

    End Function

End Class
