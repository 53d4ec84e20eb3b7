Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

Namespace Global.IXLEZA.SSLTunnel.Core
''' <summary>
''' The client certificate of the SSL tunnel is kept in a file bound to one machine: the PKCS#12
''' data and its password, encrypted with AES-256 under a key derived from the machine's hardware id
''' (Win.HWID). The file is: a 16-byte IV, then the encrypted SHA-256 of the content followed by
''' the content (password length, password in UTF-8, PKCS#12 bytes). On another machine the key
''' differs, the check fails and the file is refused.
''' </summary>
Public Class Certificates
    Public Enum ValidateCertificateStatus
        Success = 0
        FileNotFound = 1
        Refused = 2
    End Enum

    Public Class ValidationInfo
        Public Property Status As ValidateCertificateStatus
        Public Property ErrorText As String = ""
    End Class

    Public Shared Function ValidateCertificateFile(ByVal FilePath As String, ByVal HWID As String) As ValidationInfo
        If Not File.Exists(FilePath) Then Return New ValidationInfo With {.Status = ValidateCertificateStatus.FileNotFound, .ErrorText = "Certificate file not found."}
        Try
            Using certificate As X509Certificate2 = GetX509CertificateFromCryptedFile(FilePath, HWID)
                If Not certificate.HasPrivateKey Then Throw New CryptographicException("The certificate has no private key.")
            End Using
            Return New ValidationInfo With {.Status = ValidateCertificateStatus.Success}
        Catch ex As Exception
            Return New ValidationInfo With {.Status = ValidateCertificateStatus.Refused, .ErrorText = ex.Message}
        End Try
    End Function

    ''' <summary>
    ''' Throws a CryptographicException when the file was not made for this hardware id.
    ''' </summary>
    Public Shared Function GetX509CertificateFromCryptedFile(ByVal FilePath As String, ByVal HWID As String) As X509Certificate2
        Dim data As Byte() = File.ReadAllBytes(FilePath)
        If data.Length < 32 Then Throw New CryptographicException("The certificate file is damaged or not bound to this machine.")
        Dim content As Byte()
        Try
            Using aes As Aes = CreateAes(HWID, data.Take(16).ToArray)
                content = aes.CreateDecryptor.TransformFinalBlock(data, 16, data.Length - 16)
            End Using
        Catch ex As Exception
            Throw New CryptographicException("The certificate file is damaged or not bound to this machine.")
        End Try
        Using sha As SHA256 = SHA256.Create
            If content.Length < 36 OrElse Not sha.ComputeHash(content, 32, content.Length - 32).SequenceEqual(content.Take(32)) Then Throw New CryptographicException("The certificate file is damaged or not bound to this machine.")
        End Using
        Dim passwordLength As Integer = BitConverter.ToInt32(content, 32)
        Dim password As String = Text.Encoding.UTF8.GetString(content, 36, passwordLength)
        Return New X509Certificate2(content.Skip(36 + passwordLength).ToArray, password)
    End Function

    ''' <summary>
    ''' Writes the PKCS#12 data and its password bound to HWID.
    ''' </summary>
    Public Shared Sub WriteCryptedFile(ByVal FilePath As String, ByVal Pkcs12 As Byte(), ByVal Password As String, ByVal HWID As String)
        Dim passwordBytes As Byte() = Text.Encoding.UTF8.GetBytes(Password)
        Dim body As Byte() = BitConverter.GetBytes(passwordBytes.Length).Concat(passwordBytes).Concat(Pkcs12).ToArray
        Dim content As Byte()
        Using sha As SHA256 = SHA256.Create
            content = sha.ComputeHash(body).Concat(body).ToArray
        End Using
        Dim iv(15) As Byte
        Using random As RandomNumberGenerator = RandomNumberGenerator.Create
            random.GetBytes(iv)
        End Using
        Using aes As Aes = CreateAes(HWID, iv)
            File.WriteAllBytes(FilePath, iv.Concat(aes.CreateEncryptor.TransformFinalBlock(content, 0, content.Length)).ToArray)
        End Using
    End Sub

    Private Shared Function CreateAes(ByVal HWID As String, ByVal IV As Byte()) As Aes
        Dim aes As Aes = Aes.Create
        Using sha As SHA256 = SHA256.Create
            aes.Key = sha.ComputeHash(Text.Encoding.UTF8.GetBytes(HWID))
        End Using
        aes.IV = IV
        Return aes
    End Function
End Class
End Namespace
