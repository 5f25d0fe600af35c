' Stand-in for the MediaInfo wrapper library, which can't be had here: it reads a file's streams
' through Debian's libmediainfo (libmediainfo0v5) and keeps the values its callers read.
Imports System.Runtime.InteropServices

Public Class MediaInfo
    Private Const Library As String = "libmediainfo.so.0"
    Private Enum StreamKind
        General = 0
        Video = 1
        Audio = 2
    End Enum

    Public Class GeneralInfo
        ''' <summary>The play time in milliseconds, as text.</summary>
        Public Property PlayTime As String = ""
        ''' <summary>The file size in bytes, as text.</summary>
        Public Property FileSize As String = ""
    End Class

    Public Class AudioInfo
        Public Property Format As String = ""
    End Class

    Public ReadOnly Property General As New List(Of GeneralInfo)
    Public ReadOnly Property Audio As New List(Of AudioInfo)
    Public ReadOnly Property AudioCount As Integer
    Public ReadOnly Property VideoCount As Integer

    ''' <summary>Reads the file's streams; a file the library can't open has none.</summary>
    Public Sub New(ByVal filePath As String)
        ' The library takes the system's paths: a path written with "\" is turned to "/" here.
        If IO.Path.DirectorySeparatorChar = "/"c Then filePath = filePath.Replace("\"c, "/"c)
        Dim handle As IntPtr = MediaInfoA_New()
        Try
            If MediaInfoA_Open(handle, filePath) = UIntPtr.Zero Then Return
            For i As Integer = 0 To Count(handle, StreamKind.General) - 1
                General.Add(New GeneralInfo With {.PlayTime = GetValue(handle, StreamKind.General, i, "Duration"), .FileSize = GetValue(handle, StreamKind.General, i, "FileSize")})
            Next
            _AudioCount = Count(handle, StreamKind.Audio)
            _VideoCount = Count(handle, StreamKind.Video)
            For i As Integer = 0 To AudioCount - 1
                Audio.Add(New AudioInfo With {.Format = GetValue(handle, StreamKind.Audio, i, "Format")})
            Next
            MediaInfoA_Close(handle)
        Finally
            MediaInfoA_Delete(handle)
        End Try
    End Sub

    Private Shared Function Count(ByVal handle As IntPtr, ByVal kind As StreamKind) As Integer
        Return CInt(MediaInfoA_Count_Get(handle, kind, New UIntPtr(UInt64.MaxValue)).ToUInt64())
    End Function

    Private Shared Function GetValue(ByVal handle As IntPtr, ByVal kind As StreamKind, ByVal number As Integer, ByVal parameter As String) As String
        ' Info kind 1 is the value's text; search kind 0 looks the parameter up by name.
        Return Marshal.PtrToStringAnsi(MediaInfoA_Get(handle, kind, New UIntPtr(CUInt(number)), parameter, 1, 0))
    End Function

    <DllImport(Library)> Private Shared Function MediaInfoA_New() As IntPtr
    End Function
    <DllImport(Library, CharSet:=CharSet.Ansi)> Private Shared Function MediaInfoA_Open(ByVal handle As IntPtr, ByVal fileName As String) As UIntPtr
    End Function
    <DllImport(Library)> Private Shared Function MediaInfoA_Count_Get(ByVal handle As IntPtr, ByVal kind As StreamKind, ByVal number As UIntPtr) As UIntPtr
    End Function
    <DllImport(Library, CharSet:=CharSet.Ansi)> Private Shared Function MediaInfoA_Get(ByVal handle As IntPtr, ByVal kind As StreamKind, ByVal number As UIntPtr, ByVal parameter As String, ByVal infoKind As Integer, ByVal searchKind As Integer) As IntPtr
    End Function
    <DllImport(Library)> Private Shared Sub MediaInfoA_Close(ByVal handle As IntPtr)
    End Sub
    <DllImport(Library)> Private Shared Sub MediaInfoA_Delete(ByVal handle As IntPtr)
    End Sub
End Class
