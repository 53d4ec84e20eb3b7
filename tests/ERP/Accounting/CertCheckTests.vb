Imports Ixleza.ERP.Accounting.CZ_EET
Imports Ixleza.ERP.Accounting.CZ_EET.Structures

Public Class CertCheckTests

    ' A PKCS#12 file made for the test by openssl: subject CN=<DIC>, DC=<country>, RSA key, password "test".
    Private Shared Function MakePfx() As Byte()
        Dim Dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Try
            RunOpenSsl(Dir, "req -x509 -newkey rsa:2048 -nodes -days 1 -subj /DC=CZ/CN=CZ1212121218 -keyout k.pem -out c.pem")
            RunOpenSsl(Dir, "pkcs12 -export -inkey k.pem -in c.pem -out c.p12 -passout pass:test -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1")
            Return File.ReadAllBytes(Path.Combine(Dir, "c.p12"))
        Finally
            Directory.Delete(Dir, True)
        End Try
    End Function

    Private Shared Sub RunOpenSsl(Dir As String, Args As String)
        Dim Info As New Diagnostics.ProcessStartInfo("openssl", Args) With {.WorkingDirectory = Dir, .UseShellExecute = False, .RedirectStandardError = True}
        Using P = Diagnostics.Process.Start(Info)
            P.StandardError.ReadToEnd()
            P.WaitForExit()
            Assert.Equal(0, P.ExitCode)
        End Using
    End Sub

    <Fact>
    Public Sub CertCheckReadsDICAndCountryFromTheKeyCertificate()
        Dim Check As New CertCheck
        EETUtils.CertCheck(MakePfx(), "test", Check)
        Assert.True(Check.CertOk)
        Assert.True(Check.PrivateKey)
        Assert.Equal("CZ1212121218", Check.DIC)
        Assert.Equal("CZ", Check.Country)
        Assert.Equal(2048, Check.KeyLength)
    End Sub

    <Fact>
    Public Sub CertCheckFailsOnWrongPassword()
        Dim Check As New CertCheck With {.CertOk = True, .DIC = "kept"}
        EETUtils.CertCheck(MakePfx(), "wrong", Check)
        Assert.False(Check.CertOk)
        Assert.Equal("kept", Check.DIC)
    End Sub

End Class
