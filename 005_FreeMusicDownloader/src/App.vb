''' <summary>
''' Holds application-wide identity and link settings as shared members, so callers read them
''' without creating an instance. ID, version and support links are fixed values. Name, home page,
''' purchase link and share text are fetched on every read from
''' LorviVio.CommProduct.FreeMusicDownloader using Config.AppLanguage, so they follow the current
''' language setting. The update and news URLs are built from AppName, so they also depend on the
''' language.
''' </summary>
Public Class App

    Shared Property AppID As Integer = 5008
    Shared Property AppVersion As String = "V3.3.4 (Build 01/23/2014)"
    Public Const SupportEmail = "support@vendor.example"
    Shared Property URL_Support As String = "http://www.product.example/download-music-support"
    Shared Property URL_OnlineHelp As String = "http://www.product.example/online-help/"
    Shared Property URL_Download As String = "http://www.product.example/download-free-music"


    ''' <summary>
    ''' Gives a fixed name that does not depend on Config.AppLanguage, unlike AppName.
    ''' </summary>
    Shared ReadOnly Property ReportAppName As String
        Get
            Return "Free Music Downloader"
        End Get
    End Property

    Shared ReadOnly Property AppName As String
        Get
            Return LorviVio.CommProduct.FreeMusicDownloader.Name(Config.AppLanguage)
        End Get
    End Property

    Shared ReadOnly Property HomePage As String
        Get
            Return LorviVio.CommProduct.FreeMusicDownloader.UrlHome(Config.AppLanguage)
        End Get
    End Property

    Shared ReadOnly Property URL_Buy As String
        Get
            Return LorviVio.CommProduct.FreeMusicDownloader.UrlPurchase(Config.AppLanguage)
        End Get
    End Property

    Shared ReadOnly Property Copyright As String
        Get
            Return LorviVio.CommProduct.Copyright
        End Get
    End Property

    Shared ReadOnly Property URL_Update As String
        Get
            Return LorviVio.CommProduct.getUpdateUrl(AppName)
        End Get
    End Property

    Shared ReadOnly Property URL_LatestNews As String
        Get
            Return LorviVio.CommProduct.getNewsUrl(AppName)
        End Get
    End Property

    Shared ReadOnly Property ShareText As String
        Get
            Return LorviVio.CommProduct.FreeMusicDownloader.ShareText(Config.AppLanguage)
        End Get
    End Property

End Class
