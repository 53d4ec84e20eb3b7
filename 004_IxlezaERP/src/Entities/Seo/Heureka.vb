' Serializable Heureka settings: IDOverenoZakazniky, ConversionKey and Type, all strings.
Namespace Entities.Seo
<Serializable>
Public Class Heureka
    Public Property IDOverenoZakazniky As String
    Public Property ConversionKey As String
    Public Property Type As String
End Class
End Namespace
