' Keeps a licence string, held encrypted in the store, and a demo-licence notice text as
' properties over the Configuration(Of TecRMI) store.
Namespace Config.Global.Catalogs
Public Class TecRMI
    Inherits Configuration(Of TecRMI)

    Public Property LicenceStringID As String
        Get
            ' The store holds only ciphertext: the setter encrypts before writing and the getter
            ' decrypts after reading with the same key. A value written to this identifier by any
            ' other path will not read back correctly.
            Return NSCore.Encryption.Encryptor.Decrypt(GetValueNString(1100, ""), "<ENCRYPTION_KEY>")
        End Get
        Set(value As String)
            SetValueNString(1100, NSCore.Encryption.Encryptor.Encrypt(value, "<ENCRYPTION_KEY>"))
        End Set
    End Property

    <System.ComponentModel.Category("")>
    <System.ComponentModel.DisplayName("Informační text demo licence")>
    <System.ComponentModel.Description("Text, zobrazený v rozhraní servisních dat, pokud má přihlášený zákazník dostupnou pouze demo licenci.")>
    <CustomEditor(CustomEditors.ValueLongStringListEditor)>
    <CustomConverter(CustomConverters.ValueLongStringListConverter)>
    Public Property DemoVersionText As String
        Get
            Return GetValueNString(1101, "")
        End Get
        Set(value As String)
            SetValueNString(1101, value)
        End Set
    End Property

End Class
End Namespace
