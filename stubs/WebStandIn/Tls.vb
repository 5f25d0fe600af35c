' The web stand-in's TLS: the certificate it answers https hosts with (Tls/standin.pfx, made by
' Tls/make.sh, signed by the stand-in's own authority Tls/standin-ca.pem) and the trust in it for
' one process. Mono trusts no such authority: the tests call TrustInThisProcess; ./start puts
' standin-ca.pem in the user's Mono trust store for the run (see README).
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates

Public Module Tls
    Private ReadOnly chain As X509Certificate2Collection = Load()

    Private Function Load() As X509Certificate2Collection
        Dim pfx As New MemoryStream()
        GetType(Tls).Assembly.GetManifestResourceStream("standin.pfx").CopyTo(pfx)
        Dim certificates As New X509Certificate2Collection()
        certificates.Import(pfx.ToArray(), "", X509KeyStorageFlags.Exportable)
        Return certificates
    End Function

    ''' <summary>The certificate (with its key) that the stand-in shows for every https host.</summary>
    Public ReadOnly Property Certificate As X509Certificate2
        Get
            Return chain.Cast(Of X509Certificate2)().First(Function(c) c.HasPrivateKey)
        End Get
    End Property

    ''' <summary>
    ''' Makes this process's web requests trust the stand-in's certificate (for the names it holds)
    ''' besides what Mono trusts already.
    ''' </summary>
    Public Sub TrustInThisProcess()
        ServicePointManager.ServerCertificateValidationCallback =
            Function(sender, shown, path, errors) errors = SslPolicyErrors.None OrElse
                (errors = SslPolicyErrors.RemoteCertificateChainErrors AndAlso shown.GetCertHashString() = Certificate.GetCertHashString())
    End Sub
End Module
