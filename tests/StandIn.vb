Imports System.Net

''' <summary>
''' Starts the web stand-in in the test process: at ports 80 and 443 (https) for the hosts-file
''' entries of the .example names (the calls that bypass proxies), and at ProxyPort as the default
''' proxy; the process trusts its https answers.
''' </summary>
Public Module StandIn
    Public Const ProxyPort As Integer = 8898

    Public Sub Ensure()
        WebStandIn.Server.Start(80)
        WebStandIn.Server.Start(443)
        WebStandIn.Server.Start(ProxyPort)
        WebRequest.DefaultWebProxy = New WebProxy("127.0.0.1", ProxyPort)
        WebStandIn.Tls.TrustInThisProcess()
    End Sub
End Module
