''' <summary>
''' Extends the embedded-controls list view to paint with double buffering, which reduces flicker,
''' and gives it a fixed blue text color.
''' </summary>
Public Class MyListView
    Inherits ListViewEmbeddedControls.ListViewEx
    Dim _tags() As String

    Public Sub New()
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.DoubleBuffered = True
        Me.ForeColor = Color.FromArgb(37, 128, 190)
    End Sub

End Class
