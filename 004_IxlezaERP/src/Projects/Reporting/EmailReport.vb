' Declares an empty reporting class with no members or behaviour.
Imports nsc = Ixleza.ElvaLia
Namespace Projects.Reporting
    Public Class EmailReport

    End Class
End Namespace
