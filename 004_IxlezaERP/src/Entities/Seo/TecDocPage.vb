' Bundles SEO page settings for each TecDoc vehicle kind plus the reverse tree; each member starts
' constructed, not Nothing.
Namespace Entities.Seo

    <Serializable> _
    Public Class TecDocPage

        Public Property PersonalVehicle As New TecDocPersonalVehiclePage

        Public Property ReverseTree As New ReverseTreePage

        Public Property CommercialVehicle As New TecDocCommercialVehiclePage

        Public Property Motorcycle As New TecDocMotorCyclePage

    End Class

End Namespace
