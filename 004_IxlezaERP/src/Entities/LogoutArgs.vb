' EventArgs subclass that adds no members and carries no data of its own.
Namespace Entities
    Public Class LogoutArgs
        Inherits EventArgs

    End Class
End Namespace
