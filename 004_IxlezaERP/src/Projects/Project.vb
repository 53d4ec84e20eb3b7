Imports nsc = Ixleza.ElvaLia
Namespace Projects
    ''' <summary>
    ''' Declares no members. Ixleza.ERP.Projects.Scheduller has its own separate Project class.
    ''' </summary>
    Public Class Project

    End Class
End Namespace
