Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

Namespace Global.IXLEZA.SSLTunnel.Win
Public Class Certificates
    Public Enum StoreCertificateStatus
        Success = 0
        Cancelled = 1
        [Error] = 2
    End Enum

    Public Class StoreCertificateResponse
        Public Property Status As StoreCertificateStatus
        Public Property Filename As String = ""
        Public Property ErrorText As String = ""
    End Class

    ''' <summary>
    ''' Lets the user choose a PKCS#12 file (.pfx, .p12) with the client certificate and its private
    ''' key, opened with Password, and stores it bound to this machine's hardware id for AppName
    ''' (Core.Certificates) as AppName_thumbprint.cer beside the program. Filename is that file's
    ''' name.
    ''' </summary>
    Public Shared Function StoreCertificate(ByVal AppName As String, ByVal Password As String) As StoreCertificateResponse
        Using dialog As New Windows.Forms.OpenFileDialog With {.Filter = "PKCS#12 (*.pfx;*.p12)|*.pfx;*.p12"}
            If dialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return New StoreCertificateResponse With {.Status = StoreCertificateStatus.Cancelled}
            Try
                Dim pkcs12 As Byte() = File.ReadAllBytes(dialog.FileName)
                Dim fileName As String
                Using certificate As New X509Certificate2(pkcs12, Password)
                    If Not certificate.HasPrivateKey Then Throw New CryptographicException("The certificate has no private key.")
                    fileName = AppName & "_" & certificate.Thumbprint & ".cer"
                End Using
                Core.Certificates.WriteCryptedFile(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, fileName), pkcs12, Password, HWID.HWUniqueID(AppName))
                Return New StoreCertificateResponse With {.Status = StoreCertificateStatus.Success, .Filename = fileName}
            Catch ex As Exception
                Return New StoreCertificateResponse With {.Status = StoreCertificateStatus.Error, .ErrorText = ex.Message}
            End Try
        End Using
    End Function
End Class
End Namespace
