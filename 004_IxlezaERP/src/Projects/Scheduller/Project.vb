Imports nsc = Ixleza.ElvaLia
Namespace Projects.Scheduller
    ''' <summary>
    ''' Declares no members. This is Scheduller.Project, distinct from
    ''' Ixleza.ERP.Projects.Project.
    ''' </summary>
    Public Class Project

    End Class
End Namespace
