''' <summary>
''' Waiting for the program's windows in the tests: a form that opens (a modal one included, whose
''' loop still runs OnUI's steps) and the text a message box shows.
''' </summary>
Public Module Dialogs
    ''' <summary>Waits until the condition holds (at most the seconds given, a minute unless said).</summary>
    Public Sub WaitUntil(ByVal condition As Func(Of Boolean), Optional ByVal what As String = "", Optional ByVal seconds As Integer = 60)
        For i As Integer = 1 To seconds * 10
            If condition() Then Return
            Threading.Thread.Sleep(100)
        Next
        Throw New TimeoutException("Waited in vain for " & what)
    End Sub

    ''' <summary>Waits until the condition, read on the main window's thread, holds.</summary>
    Public Sub WaitOnUI(ByVal condition As Func(Of Boolean), Optional ByVal what As String = "", Optional ByVal seconds As Integer = 60)
        WaitUntil(Function() OnUI(condition), what, seconds)
    End Sub

    ''' <summary>The first visible form that matches, once one is open.</summary>
    Public Function OpenForm(Of T As Form)(Optional ByVal match As Func(Of T, Boolean) = Nothing) As T
        Dim form As T = Nothing
        WaitUntil(Function()
                      form = OnUI(Function() Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso (match Is Nothing OrElse match(f))))
                      Return form IsNot Nothing
                  End Function)
        Return form
    End Function

    ''' <summary>Waits for the program's message box, reads its text and closes it.</summary>
    Public Function CloseMessage() As String
        Dim box As FreeMusicDownloader.Tools.Msgbox = OpenForm(Of FreeMusicDownloader.Tools.Msgbox)()
        Return OnUI(Function()
                        Dim text As String = String.Join("", box.Controls.OfType(Of Label).Select(Function(l) l.Text))
                        box.Close()
                        Return text
                    End Function)
    End Function
End Module
