' Declares an SEO settings class that adds no members to its Configuration base.
Namespace Config.Global.Internet

    <ConfigurableByBranch()> _
    <System.ComponentModel.Browsable(True)>
    Public Class SEO
        Inherits Configuration(Of SEO)

    End Class

End Namespace
