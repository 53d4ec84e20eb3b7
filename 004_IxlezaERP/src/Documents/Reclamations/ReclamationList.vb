' A plain list type for Reclamation objects, and a set of flags for required reclamation inputs
' that are missing. Each flag is set to True by whoever validates a reclamation. _OK then combines
' all the flags into one pass or fail result.
Imports Ixleza.NSLibraryBase
Imports Ixleza.ERP.Errors


Namespace Documents.Reclamations
    ''' <summary>
    ''' Reclamation
    ''' </summary>
    Public Class ReclamationList
        Inherits List(Of Reclamation)

        Public Sub New()
        End Sub

    End Class

    ''' <summary>
    ''' Holds one public flag per required input. Every flag starts as False, so a fresh instance
    ''' reports _OK as True.
    ''' </summary>
    Public Class ReclamationValidationErrors
        ''' <summary>
        ''' No product selected
        ''' </summary>
        Public ProductNotSet As Boolean = False

        Public ELECTRO_DefectDescriptionNotSet As Boolean = False

        Public ELECTRO_DefectAppearingNotSet As Boolean = False

        Public CarInformationNotSet As Boolean = False

        Public DateAssemblyNotSet As Boolean = False

        ''' <summary>
        ''' No kilometrage of assembly selected
        ''' </summary>
        Public KilometrageAssemblyNotSet As Boolean = False

        Public DateDefectNotSet As Boolean = False

        ''' <summary>
        ''' No kilometrage of defect selected
        ''' </summary>
        Public KilometrageDefectNotSet As Boolean = False

        Public ContactCustomerNotSet As Boolean = False

        Public IDAssessmentCustomerNotSelected As Boolean = False

        Public ReadOnly Property _OK() As Boolean
            Get
                ' If any one of the ten flags is True, the result is False. It is True only when
                ' every flag is still False.
                Return Not (ProductNotSet Or ELECTRO_DefectDescriptionNotSet Or ELECTRO_DefectAppearingNotSet Or CarInformationNotSet Or
                            DateAssemblyNotSet Or KilometrageAssemblyNotSet Or DateDefectNotSet Or KilometrageDefectNotSet Or
                            ContactCustomerNotSet Or IDAssessmentCustomerNotSelected)
            End Get
        End Property

    End Class

End Namespace
