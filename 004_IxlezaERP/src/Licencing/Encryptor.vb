Imports System.Security.Cryptography
Imports System.IO

Namespace Licencing
<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
Public Class Encryptor

  ''' <summary>
  ''' Pads the key with spaces to the smallest legal TripleDES key size that holds it, then takes
  ''' its ASCII bytes. With sizes 128 to 192 in 64-bit steps, a 10-character key becomes 16 bytes
  ''' and a 20-character key becomes 24.
  ''' </summary>
  Private Shared Function GetLegalKey(ByVal Key As String) As Byte()
    Dim sTemp As String
    Dim TDESProviderTest As New TripleDESCryptoServiceProvider()

    If TDESProviderTest.LegalKeySizes.Length > 0 Then
      Dim lessSize As Integer = TDESProviderTest.LegalKeySizes(0).MinSize
      While (Key.Length * 8) > lessSize
        lessSize += TDESProviderTest.LegalKeySizes(0).SkipSize
      End While

      sTemp = Key.PadRight(lessSize \ 8, " "c)
    Else
      sTemp = Key
    End If
    Return System.Text.Encoding.ASCII.GetBytes(sTemp)
  End Function

  Public Shared Function Encrypt(ByVal input As Byte(), ByVal Key As String) As Byte()
    Dim DES As New TripleDESCryptoServiceProvider()
    Dim memoryStream As New MemoryStream()
    ' The same padded bytes serve as both key and IV, so Decrypt must be given the identical key
    ' string.
    Dim cryptoStream As New CryptoStream(memoryStream, DES.CreateEncryptor(GetLegalKey(Key), GetLegalKey(Key)), CryptoStreamMode.Write)

    cryptoStream.Write(input, 0, input.Length)
    ' Writes the padded last block; without it the output would lack its final bytes.
    cryptoStream.FlushFinalBlock()

    memoryStream.Position = 0
    Dim result As Byte() = New [Byte](CInt(memoryStream.Length - 1)) {}
    memoryStream.Read(result, 0, result.Length)
    memoryStream.Close()
    cryptoStream.Close()
    Return result
  End Function

  Public Shared Function Decrypt(ByVal input As Byte(), ByVal Key As String) As Byte()
    Dim DES As New TripleDESCryptoServiceProvider()
    Dim memoryStream As New MemoryStream()
    ' A wrong key or altered input usually fails at FlushFinalBlock below with a
    ' CryptographicException for invalid padding.
    Dim cryptoStream As New CryptoStream(memoryStream, DES.CreateDecryptor(GetLegalKey(Key), GetLegalKey(Key)), CryptoStreamMode.Write)
    cryptoStream.Write(input, 0, input.Length)
    cryptoStream.FlushFinalBlock()

    memoryStream.Position = 0
    ' VB array bounds are inclusive, so Length - 1 gives exactly Length bytes of plaintext.
    Dim result As Byte() = New [Byte](CInt(memoryStream.Length - 1)) {}
    memoryStream.Read(result, 0, result.Length)
    memoryStream.Close()
    cryptoStream.Close()
    Return result
  End Function

End Class
End Namespace
