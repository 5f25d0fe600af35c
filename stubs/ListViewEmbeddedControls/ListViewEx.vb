' Stand-in for the ListViewEmbeddedControls library (outside code that can't be had): the
' program only inherits ListViewEx and calls none of its own members, so it is a plain list view.

Public Class ListViewEx
    Inherits ListView
End Class
