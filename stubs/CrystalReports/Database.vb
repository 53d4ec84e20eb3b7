' Stand-in for the Crystal Reports runtime (not the vendor's code). A report file is not read, so
' a report has no tables of its own; a table keeps the logon info applied to it.
Namespace CrystalDecisions.CrystalReports.Engine
    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class Tables
        Inherits List(Of Table)
    End Class

    Public Class Table
        Public Property LogOnInfo As CrystalDecisions.Shared.TableLogOnInfo

        Public Sub ApplyLogOnInfo(ByVal logOnInfo As CrystalDecisions.Shared.TableLogOnInfo)
            Me.LogOnInfo = logOnInfo
        End Sub
    End Class
End Namespace
