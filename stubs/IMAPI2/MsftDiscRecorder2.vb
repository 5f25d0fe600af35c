' Stand-in for Windows' IMAPI2 disc recorder (a device): the program only holds one in a
' property of ZenvitorCD.CDInfo and calls nothing on it.

Public Class MsftDiscRecorder2
End Class
