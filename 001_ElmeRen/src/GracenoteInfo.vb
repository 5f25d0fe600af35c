''' <summary>
''' Holds three client string settings, each starting as an empty string.
''' </summary>
Public Class GracenoteInfo
    Public Property clientID As String = ""
    Public Property clientTag As String = ""
    Public Property clientLicenseData As String = ""

End Class
