''' <summary>
''' What the parsers share: their error text, the job they work for and whether they fetch thumbnails.
''' </summary>
Public Module Func
    ''' <summary>The job the parsers work for: on a Download run they read titles and thumbnails too.</summary>
    Public from As FromType = FromType.Download

    Public Function ErrorMsg() As String
        Return "err: file is removed, or network is busy, or the video is for premium user only, etc..."
    End Function

    Public ReadOnly Property ShowImage As Boolean
        Get
            Return GarvoVia.ShowImage
        End Get
    End Property
End Module
