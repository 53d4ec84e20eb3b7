Imports Ixleza.ERP.Database.Maintenance
Imports Ixleza.ERP.Database.Maintenance.Scheduller

Public Class TaskHostTests

    <Fact>
    Public Sub TaskReadsItsConfigurationFromTheXmlOfInitTask()
        ' The configuration travels as XML text, as a scheduled task receives it.
        Dim Settings As New EngineConfiguration With {.ClearInvalidProducts = True, .ClearInvalidUniparts = False}
        Using Task As New RegularMaintenance
            ' InitTask sets the task id and rebuilds Config from the XML, so the flags must
            ' survive the round trip.
            Task.InitTask(12, "", Settings.XML)

            Assert.Equal(12, Task.IDTask)
            Dim Loaded As EngineConfiguration = CType(Task.Config, EngineConfiguration)
            Assert.True(Loaded.ClearInvalidProducts)
            Assert.False(Loaded.ClearInvalidUniparts)
        End Using
    End Sub

End Class
