Imports System.Net
Imports System.Net.Sockets
Imports IXLEZA.SSLTunnel.Core
Imports Tunnel = IXLEZA.SSLTunnel.Core.SSLTunnel

Public Class SSLTunnelTests

    <Fact>
    Public Sub ACertificateFileNotBoundToThisMachineIsRefused()
        ' The machine identifier passed here ties a certificate file to this machine.
        Dim hwid As String = IXLEZA.SSLTunnel.Win.HWID.HWUniqueID("VP")
        Dim file As String = Path.GetTempFileName()
        ' 600 bytes from a fixed seed are not an encrypted certificate for this machine, and the
        ' run is repeatable.
        Dim noise(599) As Byte
        Call New Random(5).NextBytes(noise)
        IO.File.WriteAllBytes(file, noise)
        Assert.Equal(Certificates.ValidateCertificateStatus.Refused, Certificates.ValidateCertificateFile(file, hwid).Status)
        ' Reading the same bytes as a certificate throws a cryptography error.
        Assert.ThrowsAny(Of System.Security.Cryptography.CryptographicException)(Function() Certificates.GetX509CertificateFromCryptedFile(file, hwid))
        ' A missing file is reported as FileNotFound, kept apart from Refused.
        Assert.Equal(Certificates.ValidateCertificateStatus.FileNotFound, Certificates.ValidateCertificateFile(file & ".missing", hwid).Status)
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ALocalConnectionIsForwardedAndOpensTLSAtTheServer()
        ' Port 0 lets the system pick a free port, so the test needs no fixed port.
        Dim server As New TcpListener(IPAddress.Loopback, 0)
        server.Start()
        Dim tunnel As New Tunnel("VP", "VP_SSL_Log_Test", "localhost", CType(server.LocalEndpoint, IPEndPoint).Port, Nothing, False, 0, False, Tunnel.OSType.WINDOWS, Tunnel.TlsVersions.TLS12)
        ' Init reports whether the tunnel started and the local port it listens on.
        Dim started As Tunnel.InitResponse = tunnel.Init()
        Assert.True(started.Started)

        Using client As New TcpClient("localhost", started.LocalListenerPort)
            Dim accepted = server.AcceptTcpClientAsync()
            ' The tunnel forwards the local client to the server. Waiting at most 10 seconds keeps
            ' a broken tunnel from hanging the test.
            Assert.True(accepted.Wait(10000))
            Dim stream As NetworkStream = accepted.Result.GetStream()
            stream.ReadTimeout = 10000
            ' 0x16 is the TLS handshake record type, so the tunnel's first byte to the server
            ' begins TLS.
            Assert.Equal(&H16, stream.ReadByte())
            accepted.Result.Close()
        End Using

        tunnel.Stop()
        server.Stop()
        ' After Stop the local listener is closed, so a new connection is refused.
        Assert.ThrowsAny(Of SocketException)(Sub()
                                                  Dim refused As New TcpClient("localhost", started.LocalListenerPort)
                                              End Sub)
    End Sub

End Class
