' Groups a delivery's company name, address and contact details into one data object, built empty
' or from supplied values.
Namespace Entities
    Public Class DeliveryInformation

#Region "Propiedades"

        Public Property CompanyName As String

        Public Property Address As Address

        Public Property ContactInformation As ContactInformation

#End Region

#Region "Relaciones"

#End Region

#Region "Constructores"

        ''' <summary>
        ''' Pre-creates Address and ContactInformation so their members can be set right away;
        ''' CompanyName stays Nothing.
        ''' </summary>
        Public Sub New()

            Address = New Address()
            ContactInformation = New ContactInformation()

        End Sub

        ''' <summary>
        ''' Assigns the arguments unchecked, so a Nothing argument leaves that property Nothing.
        ''' </summary>
        Public Sub New(companyName As String,
                       address As Address,
                       contactInformation As ContactInformation)

            Me.CompanyName = companyName

            Me.Address = address

            Me.ContactInformation = contactInformation

        End Sub

#End Region

    End Class
End Namespace
