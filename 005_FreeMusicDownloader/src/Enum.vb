Public Enum CurveOrientation
    Left
    Right
End Enum
''' <summary>
''' Members take values in declaration order, None = 0 to Complete = 5.
''' </summary>
Public Enum BurnStatus
    None
    Pending
    Preparing
    Burning
    Cancelled
    Complete
End Enum

''' <summary>
''' The four tabs; the values index the tab switch's buttons, in this order.
''' </summary>
Public Enum Tab
    Record = 0
    Search = 1
    Download = 2
    Playlist = 3
End Enum

Public Enum DownloadTab
    Downloading
    Completed
    All
End Enum

Public Enum PlayAudioFrom
    Local
    Search
    Remote
    Radio
End Enum

Public Enum PlayStatus
    Stopped
    Paused
    Playing
End Enum

Public Enum RecordingStatus
    Stopped
    Recording
    Paused
    Completed
End Enum

Public Enum DownloadStatus
    Waitting
    Downloading
    Paused
    Converting
    Complete
    [Error]
End Enum

''' <summary>
''' The side of a message window that its pointer sits on.
''' </summary>
Public Enum Orientation
    Top
    Bottom
End Enum
