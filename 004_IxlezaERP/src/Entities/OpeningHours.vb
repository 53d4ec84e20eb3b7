Namespace Entities
    ''' <summary>
    ''' Marked Serializable, yet it declares no fields, so it serializes no data.
    ''' </summary>
    <Serializable()>
    Public Class OpeningHours
    End Class
End Namespace
