Partial Public Class myPanel

    ''' <summary>
    ''' The rectangle between where the drag began and where the mouse is, whichever way it went.
    ''' </summary>
    Private Sub SetSelectionRect()
        selection = New Rectangle(Math.Min(selectionStart.X, selectionEnd.X), Math.Min(selectionStart.Y, selectionEnd.Y),
                                  Math.Abs(selectionEnd.X - selectionStart.X), Math.Abs(selectionEnd.Y - selectionStart.Y))
    End Sub
End Class
