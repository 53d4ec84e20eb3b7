' Collects a customer's billing name, company details, address and contact data, and derives a
' display name that prefers the company name over the person's name.
Namespace Entities
Public Class BillingInformation

#Region "Properties"

    Public Property FirstName() As String
    Public Property LastName() As String
    Public Property CompanyName() As String
    Public Property IsCompany() As Boolean = False
    Public Property CompanyInformation() As CompanyInformation
    Public Property Address() As Address
    Public Property ContactInformation() As ContactInformation

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Creates empty sub-objects so their fields can be set without null checks; the other
    ''' constructor keeps the references it is given, even Nothing.
    ''' </summary>
    Public Sub New()
        Me.Address = New Address()
        Me.ContactInformation = New ContactInformation()
        Me.CompanyInformation = New CompanyInformation()
    End Sub

    Public Sub New(ByVal firstName As String, ByVal lastName As String, ByVal companyName As String, ByVal isCompany As Boolean, ByVal address As Address, ByVal companyInformation As CompanyInformation, ByVal contactInformation As ContactInformation)
        Me.FirstName = firstName
        Me.LastName = lastName
        Me.CompanyName = companyName
        Me.IsCompany = isCompany
        Me.Address = address
        Me.ContactInformation = contactInformation
        Me.CompanyInformation = companyInformation
    End Sub

#End Region

#Region "Methods"

    Public ReadOnly Property GetCustomerName() As String
        Get
            ' IsCompany is not consulted. A whitespace-only CompanyName falls back to first and
            ' last name, and with both names Nothing the result is a single space.
            If String.IsNullOrWhiteSpace(Me.CompanyName) Then
                Return Me.FirstName & " " & Me.LastName
            Else
                Return Me.CompanyName
            End If
        End Get
    End Property

#End Region

End Class
End Namespace
