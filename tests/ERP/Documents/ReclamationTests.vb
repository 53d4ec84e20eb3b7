' Checks Reclamation.Validate: a new complaint first reports a missing product, and once
' IsAssessedCustomer is set it also requires IDAssessmentCustomer.
Imports Ixleza.ERP.Documents.Reclamations

Public Class ReclamationTests

    <Fact>
    Public Sub NewComplaintNeedsAProductAndAnOutcomeOnceAssessed()
        ' ID -1 gives a complaint that reports itself new and not edited.
        Dim Complaint As New Reclamation(-1)
        Assert.True(Complaint.IsNew)
        Assert.False(Complaint.Edited)
        Dim Errors As ReclamationValidationErrors = Complaint.Validate()
        Assert.True(Errors.ProductNotSet)
        Assert.False(Errors.IDAssessmentCustomerNotSelected)

        Complaint.IDProduct = 12
        Complaint.IsAssessedCustomer = True
        Errors = Complaint.Validate()
        Assert.False(Errors.ProductNotSet)
        Assert.True(Errors.IDAssessmentCustomerNotSelected)

        Complaint.IDAssessmentCustomer = IDAssessmentCustomer.WaitForSupplier
        Assert.False(Complaint.Validate().IDAssessmentCustomerNotSelected)
    End Sub

End Class
