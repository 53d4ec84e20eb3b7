' Runs CountryList.Synchronize as a low-impact background job, using a list built with the default
' filter and language.
Namespace Culture.Maintenance
    Public Class CountrySynchronizer
        Inherits Ixleza.ERP.Processing.AsyncWorker

        Public Sub New()
            MyBase.New(True, "Country snychornizing", False, Processing.PerformanceImpact.low)
        End Sub
        Protected Overrides Sub Process()
            Dim cDB As CountryList = New CountryList
            cDB.Synchronize()
        End Sub
    End Class

End Namespace
