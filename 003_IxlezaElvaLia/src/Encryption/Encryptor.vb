Imports System.Security.Cryptography
Imports System.Text

Namespace Encryption
    ''' <summary>
    ''' Encrypts a text setting (e.g. a stored password) with a key: TripleDES keyed by the MD5 of
    ''' the key, the result as Base64. An empty text stays empty both ways.
    ''' </summary>
    Public Class Encryptor

        Public Shared Function Encrypt(ByVal Value As String, ByVal Key As String) As String
            If String.IsNullOrEmpty(Value) Then Return ""
            Using Des As TripleDES = Create(Key), Enc As ICryptoTransform = Des.CreateEncryptor
                Dim Data As Byte() = Encoding.UTF8.GetBytes(Value)
                Return Convert.ToBase64String(Enc.TransformFinalBlock(Data, 0, Data.Length))
            End Using
        End Function

        Public Shared Function Decrypt(ByVal Value As String, ByVal Key As String) As String
            If String.IsNullOrEmpty(Value) Then Return ""
            Using Des As TripleDES = Create(Key), Dec As ICryptoTransform = Des.CreateDecryptor
                Dim Data As Byte() = Convert.FromBase64String(Value)
                Return Encoding.UTF8.GetString(Dec.TransformFinalBlock(Data, 0, Data.Length))
            End Using
        End Function

        Private Shared Function Create(ByVal Key As String) As TripleDES
            Dim Des As TripleDES = TripleDES.Create
            Using Hash As MD5 = MD5.Create
                Des.Key = Hash.ComputeHash(Encoding.UTF8.GetBytes(Key))
            End Using
            Des.IV = Des.Key.Take(8).ToArray
            Return Des
        End Function

    End Class
End Namespace
