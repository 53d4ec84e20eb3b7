Namespace Reflect
''' <summary>
''' ERP object property enumerator reflector.
''' </summary>
''' <inheritdoc/>
Public Class Enums
    Inherits NSCore.Reflect.Enums

End Class
End Namespace
