' Lists Dailymotion video resolutions, from 1080p down to 240p.
#Region "Enum"
Public Enum DailymotionVideoFormat
    video1080P
    video720P
    video480P
    video380P
    video240P
End Enum
#End Region
