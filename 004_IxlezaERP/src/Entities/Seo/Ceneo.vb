' Serializable Ceneo settings holding ID and DaysToSend, both kept as strings.
Namespace Entities.Seo
<Serializable>
Public Class Ceneo
    Public Property ID As String    'ID Ceneo účtu
    Public Property DaysToSend As String
End Class
End Namespace
