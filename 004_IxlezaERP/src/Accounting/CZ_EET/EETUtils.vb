Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports Ixleza.ERP.Accounting.CZ_EET.Structures
Imports Ixleza.ERP.Config

Namespace Accounting.CZ_EET
''' <summary>
''' Certificate checks for EET certificate files.
''' </summary>
Public Class EETUtils
    ''' <summary>
    ''' Clears CertOk first. It becomes True only after a certificate with a private key is read.
    ''' DIC, Country and the key fields are set only on success, so on failure they keep whatever
    ''' the caller passed in.
    ''' </summary>
    Public Shared Sub CertCheck(FileBytes As Byte(), Password As String, ByRef CertificateCheck As CertCheck)
        Try
            CertificateCheck.CertOk = False
            ' Starts as an empty certificate, not Nothing. If no imported certificate has a
            ' private key, the check below yields -2.
            Dim MCert As New X509Certificate2
            Dim CertsCheck As Integer = 0
            Dim CertCollection As New X509Certificate2Collection
            'Zde se provede import všech certifkátů, které jsou v souboru, pokud je certifikát chráněn heslem.
            Try
                ' Exportable is required so ExportParameters(True) below can read the private key.
                ' A wrong password or unreadable bytes end in the catch as -1.
                CertCollection.Import(FileBytes, Password, X509KeyStorageFlags.Exportable)
                'Cyklus naimportuje všechny certifikáty ze souboru a vybere ten, který má privátní klíč.
                'Pokud je některý z certifikátů vybrán z hlediska, že se s ním dá pracovat, pokusí se rovnou nastavit provider -
                'neví se, jak to ovlivní další vystupování s certifikátem. EET certifikát je vydán jako EXPORTABLE. Z tohoto důvodu je
                'navrhováno nastavit tento atribut na true.
                For Each Cert In CertCollection
                    If Cert.HasPrivateKey = True Then
                        ' If several certificates carry a private key, the last one in the file is
                        ' kept.
                        MCert = Cert
                        ' Throws when the key is not an RSACryptoServiceProvider. The catch turns
                        ' that into -1.
                        Dim keyInfo = CType(Cert.PrivateKey, RSACryptoServiceProvider).ExportParameters(True)
                        Dim parameters = New CspParameters With {
                            .ProviderName = "Microsoft Enhanced RSA and AES Cryptographic Provider"
                        }
                        Using keyPair As New RSACryptoServiceProvider(parameters)
                            keyPair.ImportParameters(keyInfo)
                        End Using
                    End If
                Next
            Catch
                CertsCheck = -1
            End Try
            If MCert Is Nothing Then
                CertsCheck = -1
            ElseIf MCert.HasPrivateKey = False Then
                CertsCheck = -2
            End If

            If CertsCheck = 0 Then
                ' Splits the subject on commas and matches any part that contains CN= or DC=. A
                ' later match overwrites an earlier one. Example: "CN=ABC123, DC=XY" gives DIC
                ' "ABC123" and Country "XY".
                Dim Names = MCert.Subject.Split(CType(",", Char))
                CertificateCheck.PrivateKey = MCert.HasPrivateKey
                CertificateCheck.KeyExchangeAlgm = MCert.PrivateKey.KeyExchangeAlgorithm
                CertificateCheck.KeyLength = MCert.PrivateKey.KeySize
                For Each Item In Names
                    If Item.Contains("CN=") Then
                        CertificateCheck.DIC = Item.Replace("CN=", "").Trim()
                    End If
                    If Item.Contains("DC=") Then
                        CertificateCheck.Country = Item.Replace("DC=", "").Trim()
                    End If
                Next
                CertificateCheck.CertOk = True
            Else
                CertificateCheck.CertOk = False
            End If
        Catch
            ' Any failure while reading key properties or the subject leaves CertOk False instead
            ' of throwing.
            CertificateCheck.CertOk = False
        End Try
    End Sub
End Class
End Namespace
