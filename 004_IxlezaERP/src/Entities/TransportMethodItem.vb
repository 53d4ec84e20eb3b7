Namespace Entities
    ''' <summary>
    ''' Shipping method offered as an option. Properties the chosen constructor does not set keep
    ''' their defaults: Description and Price stay Nothing, AdditionalPrice stays 0, and IsVisible
    ''' and IsRemovable stay False.
    ''' </summary>
    Public Class TransportMethodItem
        ''' <summary>
        ''' ID
        ''' </summary>
        Public Property ID As Integer
        ''' <summary>
        ''' Název
        ''' </summary>
        Public Property Name As String
        ''' <summary>
        ''' Popis
        ''' </summary>
        Public Property Description As String
        ''' <summary>
        ''' Typ metody
        ''' </summary>
        Public Property Type As Types
        ''' <summary>
        ''' Objekt ceny
        ''' </summary>
        Public Property Price As Price
        ''' <summary>
        ''' Dodatečná cena
        ''' </summary>
        Public Property AdditionalPrice As Double
        ''' <summary>
        ''' True, pokud je tato položka viditelná pro uživatele jako možnost.
        ''' </summary>
        Public Property IsVisible As Boolean
        ''' <summary>
        ''' True, pokud lze tuto položku ze seznamu možností odebrat
        ''' </summary>
        Public Property IsRemovable As Boolean
        ''' <summary>
        ''' Typ platby
        ''' </summary>
        Public Property PaymentType As Orders.PaymentTypes
        ''' <summary>
        ''' Typy doručení, nyní nelze nastavovat přes nastavení
        ''' </summary>
        Public Enum Types
            ''' <summary>
            ''' Each member has an explicit number, so reordering or inserting members does not
            ''' change the values of existing ones. The Description text is only a label.
            ''' </summary>
            <ComponentModel.Description("<-Bez odběrného místa->")> Standard = 1
            <ComponentModel.Description("Zásilkovna")> Zasilkovna = 2
            <ComponentModel.Description("Osobní odběr")> PersonalPick = 3
            <ComponentModel.Description("Balíkovna")> Balikovna = 4
            <ComponentModel.Description("DPD")> DPD = 5
            <ComponentModel.Description("PPL")> PPL = 6
            <ComponentModel.Description("InPost")> InPost = 7
        End Enum

        ''' <summary>
        ''' AdditionalPrice stays 0 and IsVisible stays False, so the item is not shown as an option
        ''' until it is set later.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal type As Types)
            Me.ID = id
            Me.Name = name
            Me.Type = type
        End Sub

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal type As Types, ByVal additionalPrice As Double, ByVal isVisible As Boolean)
            Me.ID = id
            Me.Name = name
            Me.Type = type
            Me.AdditionalPrice = additionalPrice
            Me.IsVisible = isVisible
        End Sub

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal type As Types, ByVal additionalPrice As Double, ByVal isVisible As Boolean, ByVal isRemovable As Boolean)
            Me.ID = id
            Me.Name = name
            Me.Type = type
            Me.AdditionalPrice = additionalPrice
            Me.IsVisible = isVisible
            Me.IsRemovable = isRemovable
        End Sub

        ''' <summary>
        ''' This is the only overload that sets Description and PaymentType. AdditionalPrice stays 0
        ''' and IsVisible stays False.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal description As String, ByVal type As Types, ByVal paymentType As Orders.PaymentTypes)
            Me.ID = id
            Me.Name = name
            Me.Description = description
            Me.Type = type
            Me.PaymentType = paymentType
        End Sub
    End Class
End Namespace
