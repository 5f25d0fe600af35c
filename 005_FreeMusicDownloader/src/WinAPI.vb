' Sends short text commands to a separate recording helper window through WM_COPYDATA. MessageType
' supplies two-character codes that are placed in front of an optional payload.
' sendMessageToWindow finds the helper by its window title and marshals the combined string as an
' ANSI buffer.
Imports System.Runtime.InteropServices

Class WinAPI

    ''' <summary>
    ''' Each code is two characters long and is joined directly in front of the message text.
    ''' </summary>
    Public Class MessageType
        Public Shared ReadOnly Property msgPauseRecording() As String
            Get
                Return "02"
            End Get
        End Property
        Public Shared ReadOnly Property msgResumeRecording() As String
            Get
                Return "03"
            End Get
        End Property
        Public Shared ReadOnly Property msgStopRecording() As String
            Get
                Return "04"
            End Get
        End Property
        Public Shared ReadOnly Property msgRecordingStopped() As String
            Get
                Return "05"
            End Get
        End Property
        Public Shared ReadOnly Property msgStartRecordingOK() As String
            Get
                Return "06"
            End Get
        End Property
        Public Shared ReadOnly Property msgStartRecordingError() As String
            Get
                Return "07"
            End Get
        End Property
        Public Shared ReadOnly Property msgChangeSpectrumBackColor() As String
            Get
                Return "08"
            End Get
        End Property
    End Class

    Public Structure COPYDATASTRUCT
        Public dwData As IntPtr
        Public cbData As Integer
        <MarshalAs(UnmanagedType.LPStr)> _
        Public lpData As String
    End Structure

    Public Const WM_COPYDATA As Integer = &H4A

    Private Declare Function SendMessage Lib "User32.dll" Alias "SendMessage" _
        (ByVal hWnd As Integer, ByVal Msg As Integer, _
        ByVal wParam As Integer, ByRef lParam As COPYDATASTRUCT) As Integer

    Private Declare Function FindWindow Lib "User32.dll" Alias "FindWindow" _
    (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer

    Public Shared Function sendMessageToWindow(ByVal messageType As String, Optional ByVal message As String = "") As Boolean
        ' Passing Nothing as the class name lets FindWindow match on the title alone; a result of
        ' zero means no such window exists, which is reported as False.
        Dim hWnd As Integer = FindWindow(Nothing, Func.zenvitorHelperRecordingWindowName)
        If hWnd = 0 Then
            Return False
        Else
            Dim lncount As Integer
            Dim lpData As COPYDATASTRUCT
            Dim j As Integer
            ' Bytes are counted with the system ANSI code page, which matches the LPStr marshaling
            ' of lpData. The extra byte in cbData covers the terminating null, so code "08" with
            ' message "FF0000" gives 8 bytes and a cbData of 9.
            Dim b As Byte() = System.Text.Encoding.Default.GetBytes(messageType & message)
            lncount = b.Length
            lpData.lpData = messageType & message
            lpData.cbData = lncount + 1
            j = SendMessage(hWnd, WM_COPYDATA, 0, lpData)
            ' A zero result from the receiving window's message handler is treated as success.
            If j = 0 Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

End Class
