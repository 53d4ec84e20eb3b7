' Holds one process-wide shared list of extended configurations, starting empty.
Imports Ixleza.ERP.Config

Namespace Config.Extensions
    Public Class Repository

#Region "Variables"
        Public Shared ConfigurationsGlobal As New List(Of Config.Extensions.ExtendedConfiguration)
#End Region

    End Class

End Namespace
