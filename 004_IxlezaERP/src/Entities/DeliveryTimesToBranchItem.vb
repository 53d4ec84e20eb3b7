' Models one delivery-schedule row that ties a branch to a supplier, a supplier branch, and an
' ordering branch and stock. It turns the row's send time and weekday flags into the next order
' send moment and the matching delivery moment. Values enter through the constructor, through the
' property setters or through deserialization, and each property reads and writes the private
' field of the same name in the Variables region with no checks. GetFirstValidStartStopTime reads
' the seven flags and OnHour/OnMinute to choose a start moment relative to the time it is given,
' then adds DeliveryHour and DeliveryMinute to that start for the stop moment. The method writes
' no fields, so calls can be repeated with different times and in any order.
Imports System.Runtime.Serialization
Namespace Entities
''' <summary>
''' Object reprezentujuci polozku z tabulky tDeliveryTimesToBranch
''' </summary>
<Serializable()> _
<DataContract()> _
Public Class DeliveryTimesToBranchItem
    ''' <summary>
    ''' Vytvorenie instance triedy prvkov poloziek z tabuky tDeliveryTimesToBranch
    ''' </summary>
    ''' <param name="typeID">ID Typu casov dodavky</param>
    ''' <param name="branchID">ID prevadzky (skladu)</param>
    ''' <param name="supplierID">ID partnera</param>
    ''' <param name="supplierBranchID">ID pobocky a kontaktom partnera</param>
    ''' <param name="connectedBranchID">ID prevadzky Objednavajuceho</param>    
    ''' <param name="connectedStockID">ID sauceho skladu Objednavajuceho</param>    
    ''' <param name="onHour">ODHour - Hodina odoslania objednavky</param>
    ''' <param name="onMinute">ODMinute - Minuta odoslania objednavky</param>
    ''' <param name="deliveryHour">DeliveryHour - Hodina pozadovaneho termínu dodania</param>
    ''' <param name="deliveryMinute">DeliveryMinute - Minuta pozadovaneho termínu dodania</param>    
    ''' <param name="onMonday">Objednavka sa posiela v pondelok (True/False)</param>    
    ''' <param name="onTuesday">Objednavka sa posiela v utorok (True/False)</param>    
    ''' <param name="onWednesday">Objednavka sa posiela v stredu (True/False)</param>    
    ''' <param name="onThursday">Objednavka sa posiela vo stvrtok (True/False)</param>    
    ''' <param name="onFriday">Objednavka sa posiela v piatok (True/False)</param>    
    ''' <param name="onSaturday">Objednavka sa posiela v sobotu (True/False)</param>    
    ''' <param name="onSunday">Objednavka sa posiela v nedelu (True/False)</param>    
    Public Sub New( _
    typeID As Int32, _
    branchID As Int32, _
    supplierID As Int32, _
    supplierBranchID As Int32, _
    connectedBranchID As Int32, _
    connectedStockID As Int32, _
    onHour As Int32, _
    onMinute As Int32, _
    deliveryHour As Int32, _
    deliveryMinute As Int32, _
    onMonday As Boolean, _
    onTuesday As Boolean, _
    onWednesday As Boolean, _
    onThursday As Boolean, _
    onFriday As Boolean, _
    onSaturday As Boolean, _
    onSunday As Boolean
)
        ' Each argument is copied into its property with no range or consistency checks, so an
        ' hour of 25 or a negative minute is stored as given and later moves the computed moments
        ' by that many hours or minutes.
        Me.TypeID = typeID
        Me.BranchID = branchID
        Me.SupplierID = supplierID
        Me.SupplierBranchID = supplierBranchID
        ' ConnectedBranchID and ConnectedStockID, like the other IDs, are stored for callers and
        ' are not read by GetFirstValidStartStopTime.
        Me.ConnectedBranchID = connectedBranchID
        Me.ConnectedStockID = connectedStockID
        ' OnHour and OnMinute together form the send time of day: they are added to midnight of a
        ' day, so 14 and 30 mean 14:30. That moment also serves as the same-day cutoff in
        ' GetFirstValidStartStopTime.
        Me.OnHour = onHour
        Me.OnMinute = onMinute
        ' In the computation, DeliveryHour and DeliveryMinute are used as a duration added to the
        ' chosen start moment, not as a clock time, so 20 and 30 put the stop moment 20.5 hours
        ' after the start.
        Me.DeliveryHour = deliveryHour
        Me.DeliveryMinute = deliveryMinute
        ' The seven weekday flags decide the branch in GetFirstValidStartStopTime: all True means
        ' any day, all False means Monday to Friday only, and any other mix means only the flagged
        ' days.
        Me.OnMonday = onMonday
        Me.OnTuesday = onTuesday
        Me.OnWednesday = onWednesday
        Me.OnThursday = onThursday
        Me.OnFriday = onFriday
        Me.OnSaturday = onSaturday
        ' Setting this last flag completes the flag set, and the constructor does nothing after
        ' it, so the method can be called right away.
        Me.OnSunday = onSunday
    End Sub

#Region "Property"
    ''' <summary>
    ''' Typy casov dodavky
    ''' </summary>    
    <DataMember()> _
    Public Property TypeID() As Int32
        Get
            ' Plain pass-through to the backing field; the value is zero only if neither the
            ' constructor, the setter nor deserialization assigned it.
            Return Me._TypeID
        End Get
        Set(ByVal value As Int32)
            ' No validation; because DataMember sits on the property, data-contract
            ' deserialization also assigns through this setter.
            Me._TypeID = value
        End Set
    End Property
    ''' <summary>
    ''' Prevadzka (sklad)
    ''' </summary>    
    <DataMember()> _
    Public Property BranchID() As Int32
        Get
            ' Not read anywhere else in this class, so changing it has no effect on the computed
            ' send or delivery moments.
            Return Me._BranchID
        End Get
        Set(ByVal value As Int32)
            Me._BranchID = value
        End Set
    End Property
    ''' <summary>
    ''' Partner
    ''' </summary>    
    <DataMember()> _
    Public Property SupplierID() As Int32
        Get
            ' Like the other ID properties, it is serialized through its DataMember attribute but
            ' takes no part in the scheduling logic.
            Return Me._SupplierID
        End Get
        Set(ByVal value As Int32)
            Me._SupplierID = value
        End Set
    End Property    
    ''' <summary>
    ''' Pobocka a kontaktom partnera
    ''' </summary>    
    <DataMember()> _
    Public Property SupplierBranchID() As Int32
        Get
            Return Me._SupplierBranchID
        End Get
        Set(ByVal value As Int32)
            Me._SupplierBranchID = value
        End Set
    End Property
    ''' <summary>
    ''' Prevadzka Objednavajuceho
    ''' </summary>    
    <DataMember()> _
    Public Property ConnectedBranchID() As Int32
        Get
            Return Me._ConnectedBranchID
        End Get
        Set(ByVal value As Int32)
            Me._ConnectedBranchID = value
        End Set
    End Property
    ''' <summary>
    ''' Sauci sklad Objednavajuceho
    ''' </summary>    
    <DataMember()> _
    Public Property ConnectedStockID() As Int32
        Get
            Return Me._ConnectedStockID
        End Get
        Set(ByVal value As Int32)
            Me._ConnectedStockID = value
        End Set
    End Property
    ''' <summary>
    ''' Hodina odoslania objednavky
    ''' </summary>    
    <DataMember()> _
    Public Property OnHour() As Int32
        Get
            ' Read both for the same-day cutoff comparison and for building the start moment on
            ' the target day, so one value controls both.
            Return Me._OnHour
        End Get
        Set(ByVal value As Int32)
            Me._OnHour = value
        End Set
    End Property
    ''' <summary>
    ''' Minuta odoslania objednavky
    ''' </summary>    
    <DataMember()> _
    Public Property OnMinute() As Int32
        Get
            ' Added after OnHour, so OnHour 9 with OnMinute 75 yields 10:15 on the target day
            ' rather than an error.
            Return Me._OnMinute
        End Get
        Set(ByVal value As Int32)
            Me._OnMinute = value
        End Set
    End Property
    ''' <summary>
    ''' Hodina pozadovaneho termínu dodania
    ''' </summary>    
    <DataMember()> _
    Public Property DeliveryHour() As Int32
        Get
            ' Used at the end of GetFirstValidStartStopTime as whole hours added to StartTime.
            Return Me._DeliveryHour
        End Get
        Set(ByVal value As Int32)
            Me._DeliveryHour = value
        End Set
    End Property
    ''' <summary>
    ''' Minuta pozadovaneho termínu dodania
    ''' </summary>    
    <DataMember()> _
    Public Property DeliveryMinute() As Int32
        Get
            ' Added after DeliveryHour; with StartTime Friday 16:00, DeliveryHour 16 and
            ' DeliveryMinute 30 give StopTime Saturday 08:30.
            Return Me._DeliveryMinute
        End Get
        Set(ByVal value As Int32)
            Me._DeliveryMinute = value
        End Set
    End Property
    ''' <summary>
    ''' Objednavka sa posiela v pondelok (True/False)
    ''' </summary>
    <DataMember()> _
    Public Property OnMonday() As Boolean
        Get
            ' Tested first in the all-True and all-False checks; in the mixed case it is today's
            ' flag on a Monday and a later candidate day from any other weekday.
            Return Me._OnMonday
        End Get
        Set(ByVal value As Boolean)
            Me._OnMonday = value
        End Set
    End Property
    ''' <summary>
    ''' Objednavka sa posiela v utorok (True/False)
    ''' </summary>
    <DataMember()> _
    Public Property OnTuesday() As Boolean
        Get
            Return Me._OnTuesday
        End Get
        Set(ByVal value As Boolean)
            Me._OnTuesday = value
        End Set
    End Property
    ''' <summary>
    ''' Objednavka sa posiela v stredu (True/False)
    ''' </summary>
    <DataMember()> _
    Public Property OnWednesday() As Boolean
        Get
            Return Me._OnWednesday
        End Get
        Set(ByVal value As Boolean)
            Me._OnWednesday = value
        End Set
    End Property
    ''' <summary>
    ''' Objednavka sa posiela vo stvrtok (True/False)
    ''' </summary>
    <DataMember()> _
    Public Property OnThursday() As Boolean
        Get
            Return Me._OnThursday
        End Get
        Set(ByVal value As Boolean)
            Me._OnThursday = value
        End Set
    End Property
    ''' <summary>
    ''' Objednavka sa posiela v piatok (True/False)
    ''' </summary>
    <DataMember()> _
    Public Property OnFriday() As Boolean
        Get
            Return Me._OnFriday
        End Get
        Set(ByVal value As Boolean)
            Me._OnFriday = value
        End Set
    End Property
    ''' <summary>
    ''' Objednavka sa posiela v sobotu (True/False)
    ''' </summary>    
    <DataMember()> _
    Public Property OnSaturday() As Boolean
        Get
            Return Me._OnSaturday
        End Get
        Set(ByVal value As Boolean)
            Me._OnSaturday = value
        End Set
    End Property
    ''' <summary>
    ''' Objednavka sa posiela v nedelu (True/False)
    ''' </summary>    
    <DataMember()> _
    Public Property OnSunday() As Boolean
        Get
            ' Sunday is matched in the method through DayOfWeek value 0, which is DayOfWeek.Sunday
            ' in .NET.
            Return Me._OnSunday
        End Get
        Set(ByVal value As Boolean)
            Me._OnSunday = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Vrati prvy platny planovany cas odoslania objednavky a termín dodania
    ''' </summary>
    ''' <param name="time">aktualny dátum a čas</param>
    Public Function GetFirstValidStartStopTime( _
        time As DateTime _
    ) As StartStopTime
        ' StartTime is assigned on every path below, because each of the three schedule shapes has
        ' a branch for all seven weekdays; StopTime is filled in only after the branches.
        Dim res As New StartStopTime
        ' Three schedule shapes are told apart here: all seven flags True, all seven False, or a
        ' mix. The mixed case is then split by the weekday of time, and its search starts at today
        ' and walks forward day by day, wrapping from Sunday to Monday.
        If Me.OnMonday AndAlso
            Me.OnTuesday AndAlso
            Me.OnWednesday AndAlso
            Me.OnThursday AndAlso
            Me.OnFriday AndAlso
            Me.OnSaturday AndAlso
            Me.OnSunday Then
            'Everyday
            If time < time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute) Then
                ' The comparison is strict, so a call at exactly the send time counts as too late.
                ' With OnHour 14 and OnMinute 0, Wednesday 13:59 gives Wednesday 14:00, while
                ' Wednesday 14:00 or later gives Thursday 14:00.
                res.StartTime = time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            Else
                'tomorrow
                res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            End If
        ElseIf Not Me.OnMonday AndAlso Not Me.OnTuesday AndAlso
               Not Me.OnWednesday AndAlso Not Me.OnThursday AndAlso
               Not Me.OnFriday AndAlso Not Me.OnSaturday AndAlso
               Not Me.OnSunday Then
            'Robime objednavku len z priamych dodavatelov
            If time.DayOfWeek = DayOfWeek.Monday OrElse
               time.DayOfWeek = DayOfWeek.Tuesday OrElse
               time.DayOfWeek = DayOfWeek.Wednesday OrElse
               time.DayOfWeek = DayOfWeek.Thursday Then
                'dnes
                If time < time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute) Then
                    ' Monday to Thursday before the cutoff keep today's date with the send time.
                    res.StartTime = time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                Else
                    ' After the cutoff on Monday to Thursday the next day is used, which is still
                    ' a weekday, so Thursday 15:00 with a 14:00 send time gives Friday 14:00.
                    res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                End If
            ElseIf time.DayOfWeek = DayOfWeek.Friday Then
                'zajtra -> sobota
                If time < time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute) Then
                    ' Friday before the cutoff still sends today. After it, three days are added
                    ' to skip the weekend, so Friday 15:00 with a 14:00 send time gives Monday
                    ' 14:00. Saturday adds two days and Sunday one, so any weekend call also lands
                    ' on Monday at the send time, whatever its clock time.
                    res.StartTime = time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                Else
                    'o 3 dni
                    res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                End If
            ElseIf time.DayOfWeek = DayOfWeek.Saturday Then
                'dalsi den
                res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf time.DayOfWeek = 0 Then 'Sunday
                'dalsi den
                res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            End If
        ElseIf time.DayOfWeek = DayOfWeek.Monday Then
            ' In the mixed case on a Monday, today is used only if Monday is flagged and the
            ' cutoff has not passed. Otherwise the first flagged day from Tuesday on is taken,
            ' offset by its distance from Monday: with Monday and Thursday flagged and a 09:00
            ' send time, Monday 08:00 gives Monday 09:00 and Monday 10:00 gives Thursday 09:00.
            If Me.OnMonday Then
                'dnes
                If time < time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute) Then
                    ' After the cutoff, the chain under this line repeats the outer one; its
                    ' seven-day fallback is reached when Monday is the single flagged day, so a
                    ' late Monday call then moves to next Monday.
                    res.StartTime = time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnTuesday Then
                    'zajtra -> utorok
                    res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnWednesday Then
                    'o 2 dni -> streda
                    res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnThursday Then
                    'o 3 dni -> stvrtok
                    res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnFriday Then
                    'o 4 dni -> piatok
                    res.StartTime = time.Date.AddDays(4).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnSaturday Then
                    'o 5 dni -> sobota
                    res.StartTime = time.Date.AddDays(5).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnSunday Then
                    'o 6 dni -> nedela
                    res.StartTime = time.Date.AddDays(6).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                Else
                    'o 7 dni -> pondelok
                    res.StartTime = time.Date.AddDays(7).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                End If
            ElseIf Me.OnTuesday Then
                'zajtra -> utorok
                res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnWednesday Then
                'o 2 dni -> streda
                res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnThursday Then
                'o 3 dni -> stvrtok
                res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnFriday Then
                'o 4 dni -> piatok
                res.StartTime = time.Date.AddDays(4).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnSaturday Then
                'o 5 dni -> sobota
                res.StartTime = time.Date.AddDays(5).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnSunday Then
                'o 6 dni -> nedela
                res.StartTime = time.Date.AddDays(6).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            Else
                'o 7 dni -> pondelok
                res.StartTime = time.Date.AddDays(7).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            End If
        ElseIf time.DayOfWeek = DayOfWeek.Tuesday Then
            ' Tuesday follows the same pattern with the scan order Wednesday through Monday. With
            ' Monday and Thursday flagged and a 09:00 send time, any Tuesday call gives Thursday
            ' 09:00, because Tuesday is not flagged and Thursday is two days ahead.
            If Me.OnTuesday Then
                ' Strict less-than again: a call at Tuesday 09:00 exactly, with Tuesday flagged
                ' and a 09:00 send time, already moves on to the next flagged day.
                If time < time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute) Then
                    ' The start is midnight of time plus whole hours and minutes, so it never
                    ' carries the seconds or ticks of time.
                    res.StartTime = time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnWednesday Then
                    'zajtra -> streda
                    res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnThursday Then
                    'o 2 dni -> stvrtok
                    res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnFriday Then
                    'o 3 dni -> piatok
                    res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnSaturday Then
                    'o 4 dni -> sobota
                    res.StartTime = time.Date.AddDays(4).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnSunday Then
                    'o 5 dni -> nedela
                    res.StartTime = time.Date.AddDays(5).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnMonday Then
                    'o 6 dni -> pondelok
                    res.StartTime = time.Date.AddDays(6).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                Else
                    'o 7 dni -> utorok
                    res.StartTime = time.Date.AddDays(7).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                End If
            ElseIf Me.OnWednesday Then
                'zajtra -> streda
                res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnThursday Then
                'o 2 dni -> stvrtok
                res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnFriday Then
                'o 3 dni -> piatok
                res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnSaturday Then
                'o 4 dni -> sobota
                res.StartTime = time.Date.AddDays(4).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnSunday Then
                'o 5 dni -> nedela
                res.StartTime = time.Date.AddDays(5).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnMonday Then
                'o 6 dni -> pondelok
                res.StartTime = time.Date.AddDays(6).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            Else
                'o 7 dni -> utorok
                res.StartTime = time.Date.AddDays(7).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            End If
        ElseIf time.DayOfWeek = DayOfWeek.Wednesday Then
            ' On Wednesday the scan runs Thursday, Friday, Saturday, Sunday, Monday and Tuesday,
            ' each one day further; Monday is five days ahead, so Wednesday with only Monday
            ' flagged gives the coming Monday.
            If Me.OnWednesday Then
                ' When Wednesday is flagged but the cutoff has passed, the forward scan is used,
                ' so the result falls on a later calendar day than time.
                If time < time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute) Then
                    ' Date and the Add methods keep the Kind of time, so the start moment has the
                    ' same Kind as the argument.
                    res.StartTime = time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnThursday Then
                    'zajtra -> stvrtok
                    res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnFriday Then
                    'o 2 dni -> piatok
                    res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnSaturday Then
                    'o 3 dni -> sobota
                    res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnSunday Then
                    'o 4 dni -> nedela
                    res.StartTime = time.Date.AddDays(4).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnMonday Then
                    'o 5 dni -> pondelok
                    res.StartTime = time.Date.AddDays(5).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnTuesday Then
                    'o 6 dni -> utorok
                    res.StartTime = time.Date.AddDays(6).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                Else
                    'o 7 dni -> streda
                    res.StartTime = time.Date.AddDays(7).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                End If
            ElseIf Me.OnThursday Then
                'zajtra -> stvrtok
                res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnFriday Then
                'o 2 dni -> piatok
                res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnSaturday Then
                'o 3 dni -> sobota
                res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnSunday Then
                'o 4 dni -> nedela
                res.StartTime = time.Date.AddDays(4).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnMonday Then
                'o 5 dni -> pondelok
                res.StartTime = time.Date.AddDays(5).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnTuesday Then
                'o 6 dni -> utorok
                res.StartTime = time.Date.AddDays(6).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            Else
                'o 7 dni -> streda
                res.StartTime = time.Date.AddDays(7).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            End If
        ElseIf time.DayOfWeek = DayOfWeek.Thursday Then
            ' Thursday scans Friday first. With Monday and Thursday flagged and a 09:00 send time,
            ' Thursday 10:00 passes over Friday, Saturday and Sunday to Monday, four days ahead,
            ' giving Monday 09:00.
            If Me.OnThursday Then
                ' The cutoff is rebuilt from today's date on each call, so two calls on the same
                ' Thursday before the send time return the same start.
                If time < time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute) Then
                    ' Before the cutoff, a flagged Thursday yields the same moment that the cutoff
                    ' comparison used.
                    res.StartTime = time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnFriday Then
                    'Zajtra
                    res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnSaturday Then
                    'o 2 dni
                    res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnSunday Then
                    'o 3 dni
                    res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnMonday Then
                    'o 4 dni
                    res.StartTime = time.Date.AddDays(4).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnTuesday Then
                    'o 5 dni
                    res.StartTime = time.Date.AddDays(5).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnWednesday Then
                    'o 6 dni
                    res.StartTime = time.Date.AddDays(6).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                Else
                    'o 7 dni
                    res.StartTime = time.Date.AddDays(7).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                End If
            ElseIf Me.OnFriday Then
                'Zajtra
                res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnSaturday Then
                'o 2 dni
                res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnSunday Then
                'o 3 dni
                res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnMonday Then
                'o 4 dni
                res.StartTime = time.Date.AddDays(4).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnTuesday Then
                'o 5 dni
                res.StartTime = time.Date.AddDays(5).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnWednesday Then
                'o 6 dni
                res.StartTime = time.Date.AddDays(6).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            Else
                'o 7 dni
                res.StartTime = time.Date.AddDays(7).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            End If
        ElseIf time.DayOfWeek = DayOfWeek.Friday Then
            ' Unlike the all-False case, a mixed schedule honours weekend flags: with Friday and
            ' Saturday flagged, Friday after the cutoff gives Saturday, one day ahead, not Monday.
            If Me.OnFriday Then
                ' Same strict cutoff as on the other weekdays.
                If time < time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute) Then
                    ' Today's Friday send moment, used only before the cutoff.
                    res.StartTime = time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnSaturday Then
                    'o den neskor
                    res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnSunday Then
                    'o 2 dni neskor
                    res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnMonday Then
                    'o 3 dni neskor
                    res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnTuesday Then
                    'o 4 dni neskor
                    res.StartTime = time.Date.AddDays(4).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.Onwednesday Then
                    'o 5 dni neskor
                    res.StartTime = time.Date.AddDays(5).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnThursday Then
                    'o 6 dni neskor
                    res.StartTime = time.Date.AddDays(6).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                Else
                    'o 7 dni neskor
                    res.StartTime = time.Date.AddDays(7).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                End If
            ElseIf Me.OnSaturday Then
                'o den neskor
                res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnSunday Then
                'o 2 dni neskor
                res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnMonday Then
                'o 3 dni neskor
                res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnTuesday Then
                'o 4 dni neskor
                res.StartTime = time.Date.AddDays(4).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.Onwednesday Then
                'o 5 dni neskor
                res.StartTime = time.Date.AddDays(5).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnThursday Then
                'o 6 dni neskor
                res.StartTime = time.Date.AddDays(6).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            Else
                'o 7 dni neskor
                res.StartTime = time.Date.AddDays(7).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            End If
        ElseIf time.DayOfWeek = DayOfWeek.Saturday Then
            ' Saturday scans Sunday first, then Monday through Friday; Saturday with only Tuesday
            ' flagged gives Tuesday, three days ahead.
            If Me.OnSaturday Then
                ' Before the cutoff, a flagged Saturday keeps today, so a weekend send is possible
                ' here, unlike the all-False schedule.
                If time < time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute) Then
                    ' Today's Saturday send moment.
                    res.StartTime = time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnSunday Then
                    'o den neskor
                    res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnMonday Then
                    'o 2 dni neskor
                    res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnTuesday Then
                    'o 3 dni neskor
                    res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnWednesday Then
                    'o 4 dni neskor
                    res.StartTime = time.Date.AddDays(4).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnThursday Then
                    'o 5 dni neskor
                    res.StartTime = time.Date.AddDays(5).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnFriday Then
                    'o 6 dni neskor
                    res.StartTime = time.Date.AddDays(6).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                Else
                    'o 7 dni neskor
                    res.StartTime = time.Date.AddDays(7).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                End If
            ElseIf Me.OnSunday Then
                'o den neskor
                res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnMonday Then
                'o 2 dni neskor
                res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnTuesday Then
                'o 3 dni neskor
                res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnWednesday Then
                'o 4 dni neskor
                res.StartTime = time.Date.AddDays(4).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnThursday Then
                'o 5 dni neskor
                res.StartTime = time.Date.AddDays(5).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnFriday Then
                'o 6 dni neskor
                res.StartTime = time.Date.AddDays(6).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            Else
                'o 7 dni neskor
                res.StartTime = time.Date.AddDays(7).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            End If
        ElseIf time.DayOfWeek = 0 Then 'nedela
            ' Sunday is matched through DayOfWeek value 0. The scan then runs Monday through
            ' Saturday with offsets of one to six days, and seven days leads to next Sunday.
            If Me.OnSunday Then
                ' A flagged Sunday before the cutoff keeps today; with a 09:00 send time, Sunday
                ' 07:00 gives Sunday 09:00.
                If time < time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute) Then
                    ' Today's Sunday send moment.
                    res.StartTime = time.Date.AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnMonday Then
                    'zajtra
                    res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnTuesday Then
                    'za 2 dni
                    res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnWednesday Then
                    'za 3 dni
                    res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnThursday Then
                    'za 4 dni
                    res.StartTime = time.Date.AddDays(4).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnFriday Then
                    'za 5 dni
                    res.StartTime = time.Date.AddDays(5).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                ElseIf Me.OnSaturday Then
                    'za 6 dni
                    res.StartTime = time.Date.AddDays(6).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                Else
                    'za tyzden
                    res.StartTime = time.Date.AddDays(7).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
                End If
            ElseIf Me.OnMonday Then
                'zajtra
                res.StartTime = time.Date.AddDays(1).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnTuesday Then
                'za 2 dni
                res.StartTime = time.Date.AddDays(2).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnWednesday Then
                'za 3 dni
                res.StartTime = time.Date.AddDays(3).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnThursday Then
                'za 4 dni
                res.StartTime = time.Date.AddDays(4).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnFriday Then
                'za 5 dni
                res.StartTime = time.Date.AddDays(5).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            ElseIf Me.OnSaturday Then
                'za 6 dni
                res.StartTime = time.Date.AddDays(6).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            Else
                'za tyzden
                res.StartTime = time.Date.AddDays(7).AddHours(Me.OnHour).AddMinutes(Me.OnMinute)
            End If
        End If
        'prevzatie
        res.StopTime = res.StartTime.
            AddHours(Me.DeliveryHour).
            AddMinutes(Me.DeliveryMinute)
        ' StopTime is StartTime plus DeliveryHour hours and DeliveryMinute minutes, so it can fall
        ' on a later day: StartTime Monday 14:00 with 20 and 30 gives Tuesday 10:30, and zero for
        ' both makes StopTime equal to StartTime.
        Return res
    End Function

#Region "Variables"
    ''' <summary>
    ''' Backing fields for the properties. With Serializable, formatter-based serialization copies
    ''' these fields directly, while data-contract serialization goes through the DataMember
    ''' properties.
    ''' </summary>
    Private _TypeID As Int32
    Private _BranchID As Int32
    Private _SupplierID As Int32
    Private _SupplierBranchID As Int32
    Private _ConnectedBranchID As Int32
    Private _ConnectedStockID As Int32
    ''' <summary>
    ''' A zero default here and in _OnMinute means a send time of midnight if the value is never
    ''' assigned.
    ''' </summary>
    Private _OnHour As Int32
    Private _OnMinute As Int32
    ''' <summary>
    ''' Zero defaults here make StopTime equal to StartTime.
    ''' </summary>
    Private _DeliveryHour As Int32
    Private _DeliveryMinute As Int32
    ''' <summary>
    ''' Boolean flags default to False, so an instance whose flags were never set to True follows
    ''' the Monday-to-Friday schedule.
    ''' </summary>
    Private _OnMonday As Boolean
    Private _OnTuesday As Boolean
    Private _OnWednesday As Boolean
    Private _OnThursday As Boolean
    Private _OnFriday As Boolean
    Private _OnSaturday As Boolean
    ''' <summary>
    ''' Last of the seven flags; its position among them does not matter, since the method reads
    ''' each flag by name.
    ''' </summary>
    Private _OnSunday As Boolean
#End Region
End Class
End Namespace
