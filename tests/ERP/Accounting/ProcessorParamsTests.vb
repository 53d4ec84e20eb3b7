' Checks that a new ProcessorParams counts six active sections and that each rebuild switched off
' lowers ActiveSections by one.
Imports Ixleza.ERP.Accounting

Public Class ProcessorParamsTests

    <Fact>
    Public Sub ActiveSectionsCountsEnabledRebuilds()
        Dim Params As New ProcessorParams
        Assert.Equal(6, Params.ActiveSections)
        Params.RebuildPayments = False
        Params.RebuildDocumentsOther = False
        Assert.Equal(4, Params.ActiveSections)
    End Sub

End Class
