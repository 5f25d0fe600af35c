''' <summary>
''' Exposes shared entry points for showing recording or paused state, clearing the image, and
''' handling timer ticks.
''' </summary>
Public Class TaskBar

    Public Shared Property timer As Timer = Nothing

    Private Shared dida As Integer = 0

    Public Shared Sub ShowRecording()

    End Sub

    Public Shared Sub showPaused()

    End Sub

    Public Shared Sub clearImage()


    End Sub


    Private Shared Sub timerTick(ByVal sender As System.Object, ByVal e As EventArgs)
    End Sub

End Class
