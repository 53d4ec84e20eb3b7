Imports System.Runtime.Serialization

Namespace Entities
    ' Uživatelské rozhraní vyžaduje, aby byly tyto třídy serializovatelné
    <Serializable>
    Public Class DeliveryTimes
        Public Property Items As List(Of Entities.DeliveryTimeItem)

        Public Sub New()
            Me.Items = New List(Of Entities.DeliveryTimeItem)
        End Sub
        ''' <summary>
        ''' Vrátí počet hodin nejrychlejší dostupnosti
        ''' </summary>
        Public ReadOnly Property GetFastersHours As Integer
            Get
                ' Starts at Integer.MaxValue so that any item lowers it. With no items the result
                ' is 2147483647, which callers must not treat as a real number of hours.
                Dim hours As Integer = Integer.MaxValue

                For Each deliveryTimeItem In Items
                    If deliveryTimeItem.DeliveryToTimeHours < hours Then
                        hours = deliveryTimeItem.DeliveryToTimeHours
                    End If
                Next

                Return hours
            End Get
        End Property
        ''' <summary>
        ''' Upraví zadané množství, případně vrátí limit
        ''' </summary>
        ''' <param name="limit">Limit množství</param>
        Public Function GetLimitedAmount(ByVal limit As Double) As String
            ' Adds up pickup stock across all delivery items. Items without PersonalPickups add
            ' nothing. Branches with IsUsableForSum False are left out by GetTotalAmount.
            Dim amount As Double = 0.0

            For Each item In Me.Items
                If item.PersonalPickups IsNot Nothing Then amount += item.PersonalPickups.GetTotalAmount
            Next

            ' The limit is compared by exact equality, so only 0, 5, 10 and 100 are recognised. A
            ' limit of 0 hides the amount, and any other value returns the plain sum. The cap is
            ' exclusive: with limit 10, an amount of 12 gives "> 10" and an amount of 10 gives
            ' "10".
            If limit = 0 Then
                Return ""
            ElseIf limit = 5 Then
                Return If(amount > 5, "> 5", amount.ToString)
            ElseIf limit = 10 Then
                Return If(amount > 10, "> 10", amount.ToString)
            ElseIf limit = 100 Then
                Return If(amount > 100, "> 100", amount.ToString)
            Else
                ' ToString uses the current culture, so 2.5 may appear as "2,5".
                Return amount.ToString
            End If
        End Function
    End Class

    ' Uživatelské rozhraní vyžaduje, aby byly tyto třídy serializovatelné
    <DataContract, Serializable>
    Public Class DeliveryTimeItem

        ''' <summary>
        ''' ID produktu, přes které se jedná o produktech vyskytylo
        ''' </summary>
        Public Property ProductID As Integer
        ''' <summary>
        ''' Seznam ID produktů, pokud byly seskupeny
        ''' </summary>
        ''' <returns>List(Of Integer)</returns>
        Public Property GroupedProductIDs As List(Of Integer)

        ''' <summary>
        ''' True, pokud je duplikátem jiného produktu se vstupní jednotkou
        ''' </summary>
        Public Property IsAlternative As Boolean
        ''' <summary>
        ''' True, pokud je duplikátem jiného produktu
        ''' </summary>
        Public Property IsDuplicate As Boolean
        ''' <summary>
        ''' True, pokud už byla provedena částečná kontrola duplikátů
        ''' </summary>
        Public Property IsCheckedForDuplicates As Boolean
        ' Dostupnost do

        ' Barvy hodnot u dostupnosti
        Public Enum States
            ''' <summary>
            ''' Numbering starts at 1, so an unset State of 0 matches no colour.
            ''' </summary>
            Red = 1
            Yellow = 2
            GreenYellow = 3
            Green = 4
        End Enum

        ''' <summary>
        ''' Barva dostupnosti
        ''' </summary>
        Public Property State As States
        ''' <summary>
        ''' Dostupnost do text
        ''' </summary>
        Public Property DeliveryToTimeText As String
        ''' <summary>
        ''' Dostupnost do hodin
        ''' </summary>
        Public Property DeliveryToTimeHours As Integer
        ''' <summary>
        ''' Objednat do
        ''' </summary>
        Public Property OrderToTimeText As String


        ' Omezené množství kusů u dané pobočky

        ''' <summary>
        ''' Množství
        ''' </summary>
        Public Property PersonalPickups As PersonalPickups

        ''' <summary>
        ''' PersonalPickups stays Nothing until assigned, which DeliveryTimes.GetLimitedAmount
        ''' allows for. State stays 0.
        ''' </summary>
        Public Sub New(ByVal productID As Integer, ByVal isAlternative As Boolean)
            Me.ProductID = productID
            Me.IsAlternative = isAlternative
            Me.IsDuplicate = False
            Me.IsCheckedForDuplicates = False
            Me.GroupedProductIDs = New List(Of Integer)
        End Sub
    End Class

    ' Uživatelské rozhraní vyžaduje, aby byly tyto třídy serializovatelné
    <Serializable>
    Public Class PersonalPickups
        Public Property Items As List(Of PersonalPickupItem)

        Public Sub New()
            Me.Items = New List(Of PersonalPickupItem)
        End Sub
        ''' <summary>
        ''' Vrátí sumu množství z poboček
        ''' </summary>
        Public ReadOnly Property GetTotalAmount As Double
            Get
                ' Branches with IsUsableForSum False stay listed but are not counted. An empty
                ' list gives 0.
                Dim amount As Double = 0.0

                For Each personalPickupItem In Me.Items
                    If personalPickupItem.IsUsableForSum Then
                        amount += personalPickupItem.Amount
                    End If
                Next

                Return amount
            End Get
        End Property

        ''' <summary>
        ''' Přidá položky bez duplikátů
        ''' </summary>
        Public Sub AddWithoutDuplicates(ByVal personalPickups As PersonalPickups)
            ' Merges by branch ID. An unknown ID is appended as a copy of the item. For a
            ' known ID, the amount is added to the existing entry, which is owned by this set.
            For Each item In personalPickups.Items
                If Me.Items.Exists(Function(x) x.ID = item.ID) Then
                    ' Pokud se v polích už nachází daná pobočka a přidávaná pobočka je pobočka z nadjající skupiny, nezapočte ji do základní nabídky
                    If item.ID = -1 And item.IsUsableForSum Then
                        Me.Items.Add(CopyItem(item))
                    Else
                        ' Find returns the first match. Amounts for a repeated ID always go to the
                        ' earliest entry.
                        Dim personalPickup = Me.Items.Find(Function(x) x.ID = item.ID)

                        personalPickup.Amount += item.Amount
                    End If

                Else
                    Me.Items.Add(CopyItem(item))
                End If
            Next
        End Sub

        Private Shared Function CopyItem(ByVal item As PersonalPickupItem) As PersonalPickupItem
            Dim copy As New PersonalPickupItem(item.ID, item.Name, item.ShortName, item.Amount, item.IsUsableForSum, item.IsVisible)
            copy.OpeningHours = item.OpeningHours
            Return copy
        End Function
        ''' <summary>
        ''' Upraví zadané množství, případně vrátí limit
        ''' </summary>
        ''' <param name="limit">Limit množství</param>
        Public Function GetLimitedAmount(ByVal limit As Double) As String
            ' Same caps as in DeliveryTimes, applied only to this set of branches.
            Dim amount = GetTotalAmount

            If limit = 0 Then
                Return ""
            ElseIf limit = 5 Then
                Return If(amount > 5, "> 5", amount.ToString)
            ElseIf limit = 10 Then
                Return If(amount > 10, "> 10", amount.ToString)
            ElseIf limit = 100 Then
                Return If(amount > 100, "> 100", amount.ToString)
            Else
                Return amount.ToString
            End If
        End Function
    End Class

    ' Uživatelské rozhraní vyžaduje, aby byly tyto třídy serializovatelné
    <DataContract, Serializable>
    Public Class PersonalPickupItem
        ' ID
        Public Property ID As Integer
        ' Název
        Public Property Name As String
        ' Jednotka
        Public Property ShortName As String
        ' Množství
        Public Property Amount As Double
        ' Otevírací doba skladu eshopu
        Public Property OpeningHours As OpeningHours
        ' IsUsableForSum
        Public Property IsUsableForSum As Boolean
        ''' <summary>
        ''' True, pokud má pobočka být vidět v detailu produktu
        ''' </summary>
        Public Property IsVisible As Boolean

        ''' <summary>
        ''' Defaults to a branch that is counted in sums and is visible.
        ''' </summary>
        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal shortName As String, ByVal amount As Double)
            Me.ID = id
            Me.Name = name
            Me.ShortName = shortName
            Me.Amount = amount
            Me.IsUsableForSum = True
            Me.IsVisible = True
        End Sub

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal shortName As String, ByVal amount As Double, ByVal isUsableForSum As Boolean)
            Me.ID = id
            Me.Name = name
            Me.ShortName = shortName
            Me.Amount = amount
            Me.IsUsableForSum = isUsableForSum
            Me.IsVisible = True
        End Sub

        Public Sub New(ByVal id As Integer, ByVal name As String, ByVal shortName As String, ByVal amount As Double, ByVal isUsableForSum As Boolean, ByVal isVisible As Boolean)
            Me.ID = id
            Me.Name = name
            Me.ShortName = shortName
            Me.Amount = amount
            Me.IsUsableForSum = isUsableForSum
            Me.IsVisible = isVisible
        End Sub

        ''' <summary>
        ''' Upraví zadané množství, případně vrátí limit
        ''' </summary>
        ''' <param name="limit">Limit množství</param>
        Public Function GetLimitedAmount(ByVal limit As Double) As String
            ' Same caps as in DeliveryTimes, applied to this one branch.
            Dim amount = Me.Amount

            If limit = 0 Then
                Return ""
            ElseIf limit = 5 Then
                Return If(amount > 5, "> 5", amount.ToString)
            ElseIf limit = 10 Then
                Return If(amount > 10, "> 10", amount.ToString)
            ElseIf limit = 100 Then
                Return If(amount > 100, "> 100", amount.ToString)
            Else
                Return amount.ToString
            End If
        End Function
    End Class
End Namespace
