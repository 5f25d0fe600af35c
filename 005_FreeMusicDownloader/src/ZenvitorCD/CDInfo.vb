' Describes one optical drive: its volume path, its product, revision and vendor identifiers, and
' its IMAPI2 recorder.
Imports IMAPI2.Interop

Namespace ZenvitorCD
Public Class CDInfo
    Property volumePathName As String = ""
    Public Property ProductId As String = ""
    Public Property ProductRevision As String = ""
    Public Property VendorId As String = ""
    Public Property discRecorder As MsftDiscRecorder2 = Nothing

    ''' <summary>
    ''' Shows only the path when ProductId is empty; otherwise the path is followed by the bracketed
    ''' id, as in "D:\ [X]".
    ''' </summary>
    Public Overrides Function ToString() As String
        If ProductId <> "" Then
            Return String.Format("{0} [{1}]", volumePathName, ProductId)
        Else
            Return volumePathName
        End If
    End Function
End Class
End Namespace
