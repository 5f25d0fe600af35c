' Claims a named mutex keyed on the entry assembly's full name so a caller can tell whether it is
' the first running instance, then closes that handle on release.
Imports System.Threading.Mutex
Imports System.Threading
Public Class SingleInstance
    'Create Instance
    Public Shared Property Mutex As System.Threading.Mutex = Nothing
    Public Shared Function CreateMutex() As Boolean
        Dim createdNew As Boolean = False
        Try
            Mutex = New System.Threading.Mutex(True, System.Reflection.Assembly.GetEntryAssembly.FullName, createdNew)
        Catch ex As Exception
        End Try
        ' If the constructor throws, createdNew stays False, so a failure reads the same as
        ' another instance already running.
        Return createdNew
    End Function
    'Release Instance
    Public Shared Sub ReleaseMutex()
        Try
            If Mutex IsNot Nothing Then
                Mutex.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
