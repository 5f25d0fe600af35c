''' <summary>
''' A row of the iTunes transfer list; frmiTunes keeps one as its current item.
''' </summary>
Public Class myiTunesItem
    Inherits ListViewItem
End Class
