''' <summary>
''' Enumerates where an item comes from: a search, a download, a recording, or one of several
''' streaming protocols.
''' </summary>
Public Enum FromType
    ''' <summary>
    ''' Search is fixed at 0 and the rest follow in declaration order, so Download is 1 and F4M is
    ''' 7.
    ''' </summary>
    Search = 0
    Download
    Record
    RTMP
    MMS
    RTSP
    M3U8
    F4M
End Enum


#Region "Enum"
Public Enum SearchVideoDuration
    Any
    ''' <summary>
    ''' Short and Long are bracketed because they are Visual Basic keywords.
    ''' </summary>
    [Short]
    Medium
    [Long]
End Enum

Public Enum SearchVideoLastUpdate
    Any
    PastHour
    Past24Hours
    PastWeek
    PastMonth
    PastYear
End Enum

Public Enum SearchVideoQualityType
    AnyQuality
    HighQuality
End Enum

Public Enum YouTubeVideoFormat
    videoHD
    videoMP4
    videoWEBM
    videoFLV
    video3GP
    video3D
    video4K
End Enum

Public Enum VimeoVideoFormat
    videoHD
    videoSD
    videoLD
End Enum

Public Enum YoukuVideoFromat
    videoHD
    videoSD
    videoLD
End Enum

Public Enum VevoVideoFromat
    videoHD
    videoSD
    videoLD
End Enum
#End Region
