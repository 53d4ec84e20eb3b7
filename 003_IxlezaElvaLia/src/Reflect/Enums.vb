Namespace Reflect
''' <summary>
''' Declares a public class in the Reflect namespace with no members.
''' </summary>
Public Class Enums

End Class
End Namespace
