''' <summary>
''' Waiting for the program's windows in the tests: a form that opens (a modal one included, whose
''' loop still runs OnUI's steps) and the text a message box shows; and raising their controls'
''' events as the mouse and the keyboard do.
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

    ''' <summary>Clicks a menu entry (which may open a modal dialog) and waits for a form of type T to open.</summary>
    Public Function ClickAndWaitFor(Of T As Form)(ByVal item As ToolStripMenuItem) As T
        Return ClickAndWaitFor(Of T)(AddressOf item.PerformClick)
    End Function

    ''' <summary>Clicks (on the window's thread, not waiting) and waits for a form of type T to open.</summary>
    Public Function ClickAndWaitFor(Of T As Form)(ByVal click As MethodInvoker) As T
        Main.BeginInvoke(click)
        Return OpenForm(Of T)()
    End Function

    ''' <summary>Calls a control's own On... method, as the mouse or the keyboard does.</summary>
    Public Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        control.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(control, {e})
    End Sub

    Public Sub ClickLink(ByVal link As LinkLabel)
        Raise(link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(link.Links(0)))
    End Sub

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
