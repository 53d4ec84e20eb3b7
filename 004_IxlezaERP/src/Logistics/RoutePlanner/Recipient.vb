' Describes one delivery recipient: contact and address details, map coordinates, and the
' documents to be delivered, grouped first by document type and then by an integer key. Priority
' takes an ElvaLia partner priority on write and stores it as a rank from 1 to 3, or -1 when
' unset. PriorityText translates that stored rank.
Imports Ixleza.ERP.Logistics.Map
Imports Ixleza.ElvaLia.Logistics

Namespace Logistics.RoutePlanner
Public Class Recipient
    Public Property ID As Integer = -1
    Public Property PartnerID As Integer = -1          'Klient jako prijemce, ID v businessPartners
    Public Property Name As String = ""
    Public Property Street As String = ""
    Public Property City As String = ""
    Public Property Country As String = "" ' Kód státu, Tabulka BusinessPartnersAddressState
    Public Property Phone As String = ""
    Public Property Phone2 As String = ""
    Public Property Coordinates As Coordinates = New Coordinates()
    ''' <summary>
    ''' Each document type maps to its own sorted list of required items, so items of different
    ''' types never share one list.
    ''' </summary>
    Public Property RequiredItemList As New SortedList(Of DocType, SortedList(Of Integer, RequiredItem))
    Private Property iPriority As Ixleza.ElvaLia.Partners.Priorita = -1
    Public Property Priority As Integer
        Get
            Return iPriority
        End Get
        Set(value As Integer)
            ' Maps High, Medium and Low to ranks 1, 2 and 3. For example, setting Střední stores
            ' 2. Any other value, including the -1 default, stores -1. The getter then returns the
            ' rank, not the enum value that was set.
            Select Case value
                Case ElvaLia.Partners.Priorita.Vysoká
                    iPriority = 1
                Case ElvaLia.Partners.Priorita.Střední
                    iPriority = 2
                Case ElvaLia.Partners.Priorita.Nízká
                    iPriority = 3
                Case Else
                    iPriority = -1
            End Select
        End Set
    End Property
    Public ReadOnly Property PriorityText As String
        Get
            Return Culture.Translation.Translator.EnumItem(iPriority)
        End Get
    End Property
End Class
End Namespace
