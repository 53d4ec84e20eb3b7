' Adds Translate to enum values, handing each value to the ERP translator with either its default
' language or an explicit one.
Namespace Culture.Translation
    Public Module EnumExtenstion
        <System.Runtime.CompilerServices.Extension()> _
        Public Function Translate(ByVal value As System.Enum) As String
            Return Ixleza.ERP.Culture.Translation.Translator.EnumItem(value)
        End Function

        <System.Runtime.CompilerServices.Extension()> _
        Public Function Translate(ByVal value As System.Enum, Lang As Ixleza.ElvaLia.Culture.Languages) As String
            Return Ixleza.ERP.Culture.Translation.Translator.EnumItem(value, Lang)
        End Function
    End Module
End Namespace
