' Works out the next delivery window for a customer from a weekly schedule: a start clock time, a
' set of weekday flags and a delivery duration. GetFirstValidStartStopTime takes a reference time
' and picks the start day in one of three ways. If every weekday flag is set, it uses today or
' tomorrow. If no flag is set, it treats the schedule as Monday to Friday. Otherwise it scans
' forward from the reference day, wrapping around the week. The stop time is always the chosen
' start plus DeliveryHour and DeliveryMinute, and the result comes back as a new StartStopTime.
Imports System.Runtime.Serialization
Imports Ixleza.ERP.Entities

Namespace Entities
''' <summary>
''' Each property is a public read/write DataMember with no range checks, so whatever a caller or
''' the serialized data supplies is used as is by the calculation below.
''' </summary>
<Serializable()> _
<DataContract()> Public Class DeliveryTimeToCustomerItem


    ''' <summary>
    ''' Name, CustomName and DeliveryID are carried with the item, but GetFirstValidStartStopTime
    ''' never reads them.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property Name As String

    <System.Runtime.Serialization.DataMember()> _
    Public Property CustomName As String

    <System.Runtime.Serialization.DataMember()> _
    Public Property DeliveryID As Integer

    ''' <summary>
    ''' Clock hour of the start slot; it is added to midnight of the chosen day with AddHours, so a
    ''' value of 24 or more rolls into the following day instead of failing.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property OnHour As Integer

    ''' <summary>
    ''' Clock minute of the start slot, added after OnHour; for example, OnHour 8 and OnMinute 30
    ''' give a start of 08:30 on the chosen day.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property OnMinute As Integer

    ''' <summary>
    ''' Length of the delivery window in hours, not a clock time: it is added to the computed start
    ''' to produce the stop time.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property DeliveryHour As Integer

    ''' <summary>
    ''' Minutes part of the delivery window length, added after DeliveryHour; for example, a start
    ''' of 08:30 with DeliveryHour 2 and DeliveryMinute 45 stops at 11:15.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property DeliveryMinute As Integer

    ''' <summary>
    ''' The seven On&lt;Day&gt; flags mark which weekdays a start slot exists on. All true means
    ''' every day, all false is read as Monday to Friday, and any other mix is searched day by day.
    ''' </summary>
    <System.Runtime.Serialization.DataMember()> _
    Public Property OnMonday As Boolean

    <System.Runtime.Serialization.DataMember()> _
    Public Property OnTuesday As Boolean

    <System.Runtime.Serialization.DataMember()> _
    Public Property OnWednesday As Boolean

    <System.Runtime.Serialization.DataMember()> _
    Public Property OnThursday As Boolean

    <System.Runtime.Serialization.DataMember()> _
    Public Property OnFriday As Boolean

    <System.Runtime.Serialization.DataMember()> _
    Public Property OnSaturday As Boolean

    <System.Runtime.Serialization.DataMember()> _
    Public Property OnSunday As Boolean

    ''' <summary>
    ''' This is the only constructor, so code has to supply every value in one call. DataContract
    ''' deserialization fills the DataMember properties without running it.
    ''' </summary>
    Public Sub New(name As String, customName As String, deliveryID As Integer, onHour As Integer, onMinute As Integer, deliveryHour As Integer, deliveryMinute As Integer, onMonday As Boolean, onTuesday As Boolean, onWednesday As Boolean, onThursday As Boolean, onFriday As Boolean, onSaturday As Boolean, onSunday As Boolean)
        Me.Name = name
        Me.CustomName = customName
        Me.DeliveryID = deliveryID
        Me.OnHour = onHour
        Me.OnMinute = onMinute
        Me.DeliveryHour = deliveryHour
        Me.DeliveryMinute = deliveryMinute
        Me.OnMonday = onMonday
        Me.OnTuesday = onTuesday
        Me.OnWednesday = onWednesday
        Me.OnThursday = onThursday
        Me.OnFriday = onFriday
        Me.OnSaturday = onSaturday
        Me.OnSunday = onSunday
    End Sub

    ''' <summary>
    ''' Returns the first start at or after the slot time on a scheduled day that lies strictly
    ''' after time, together with its stop time. Only the date part of time is kept when building
    ''' candidates, and DateTime arithmetic keeps the Kind of the input.
    ''' </summary>
    Public Function GetFirstValidStartStopTime(time As Date) As Entities.StartStopTime
        ' Every branch below assigns StartTime, so the value returned is never the default of a
        ' freshly created StartStopTime.
        Dim ssTime As New StartStopTime
        ' Daily schedule: the weekday of time does not matter, only whether today's slot has
        ' passed.
        If OnMonday AndAlso OnTuesday AndAlso OnWednesday AndAlso OnThursday AndAlso OnFriday AndAlso OnSaturday AndAlso OnSunday Then
            ' The comparison is strict, so a reference time exactly equal to the slot counts as
            ' missed and moves the start to the next day.
            If time < time.Date.AddHours(OnHour).AddMinutes(OnMinute) Then
                ssTime.StartTime = time.Date.AddHours(OnHour).AddMinutes(OnMinute)
            Else
                ' For example, with a reference time of 09:00 and a slot of 08:00, the start
                ' becomes 08:00 tomorrow.
                ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
            End If
        ElseIf Not OnMonday AndAlso Not OnTuesday AndAlso Not OnWednesday AndAlso Not OnThursday AndAlso Not OnFriday AndAlso Not OnSaturday AndAlso Not OnSunday Then
            ' No day selected: the schedule falls back to working days, so weekend reference times
            ' are pushed to Monday.
            Select Case time.DayOfWeek
                ' Monday to Thursday always have a working day next, so a missed slot moves
                ' forward by exactly one day.
                Case DayOfWeek.Monday, DayOfWeek.Tuesday, DayOfWeek.Wednesday, DayOfWeek.Thursday
                    If time < time.Date.AddHours(OnHour).AddMinutes(OnMinute) Then
                        ssTime.StartTime = time.Date.AddHours(OnHour).AddMinutes(OnMinute)
                    Else
                        ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
                    End If
                ' A Friday slot that has passed skips the weekend. For example, Friday 17:00 with
                ' a 16:00 slot becomes Monday 16:00, three days later.
                Case DayOfWeek.Friday
                    If time < time.Date.AddHours(OnHour).AddMinutes(OnMinute) Then
                        ssTime.StartTime = time.Date.AddHours(OnHour).AddMinutes(OnMinute)
                    Else
                        ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
                    End If
                ' Saturday and Sunday never compare the time of day. Any Saturday reference time
                ' goes to Monday two days later, whatever the hour.
                Case DayOfWeek.Saturday
                    ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
                ' Sunday is one day before Monday.
                Case DayOfWeek.Sunday
                    ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
            End Select
        ElseIf time.DayOfWeek = DayOfWeek.Monday Then
            ' Mixed schedule with Monday as the reference day: today is used only if it is flagged
            ' and its slot is still ahead; otherwise the following days are tried in calendar
            ' order.
            If OnMonday Then
                ' Same strict test as the daily case, so equality falls through to the later days.
                If time < time.Date.AddHours(OnHour).AddMinutes(OnMinute) Then
                    ssTime.StartTime = time.Date.AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnTuesday Then
                    ' Each later ElseIf adds one more day than the one before, so the first
                    ' flagged day found gives the smallest offset from today.
                    ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnWednesday Then
                    ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnThursday Then
                    ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnFriday Then
                    ssTime.StartTime = time.Date.AddDays(4).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnSaturday Then
                    ssTime.StartTime = time.Date.AddDays(5).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnSunday Then
                    ssTime.StartTime = time.Date.AddDays(6).AddHours(OnHour).AddMinutes(OnMinute)
                Else
                    ' Reached when Monday is the only flagged day and its slot has already passed.
                    ' For example, Monday 10:00 with an 08:00 slot gives the next Monday at 08:00.
                    ssTime.StartTime = time.Date.AddDays(7).AddHours(OnHour).AddMinutes(OnMinute)
                End If
            ElseIf OnTuesday Then
                ' Today is not flagged, so the time of day is irrelevant and the next flagged day
                ' in Tuesday to Sunday order is taken.
                ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnWednesday Then
                ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnThursday Then
                ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnFriday Then
                ssTime.StartTime = time.Date.AddDays(4).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnSaturday Then
                ssTime.StartTime = time.Date.AddDays(5).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnSunday Then
                ssTime.StartTime = time.Date.AddDays(6).AddHours(OnHour).AddMinutes(OnMinute)
            Else
                ssTime.StartTime = time.Date.AddDays(7).AddHours(OnHour).AddMinutes(OnMinute)
            End If
        ElseIf time.DayOfWeek = DayOfWeek.Tuesday Then
            ' The Tuesday block repeats the Monday pattern, with the search order rotated to start
            ' at Wednesday and wrap round to Monday.
            If OnTuesday Then
                If time < time.Date.AddHours(OnHour).AddMinutes(OnMinute) Then
                    ssTime.StartTime = time.Date.AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnWednesday Then
                    ' For example, with Tuesday and Thursday flagged, a Tuesday 15:00 reference
                    ' and a 14:00 slot: Wednesday is not flagged, so Thursday 14:00 is chosen, two
                    ' days ahead.
                    ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnThursday Then
                    ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnFriday Then
                    ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnSaturday Then
                    ssTime.StartTime = time.Date.AddDays(4).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnSunday Then
                    ssTime.StartTime = time.Date.AddDays(5).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnMonday Then
                    ' Monday comes last in this order because it is six days after Tuesday once
                    ' the week wraps.
                    ssTime.StartTime = time.Date.AddDays(6).AddHours(OnHour).AddMinutes(OnMinute)
                Else
                    ssTime.StartTime = time.Date.AddDays(7).AddHours(OnHour).AddMinutes(OnMinute)
                End If
            ElseIf OnWednesday Then
                ' With Tuesday unflagged, the next flagged day from Wednesday onward wins,
                ' regardless of the hour.
                ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnThursday Then
                ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnFriday Then
                ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnSaturday Then
                ssTime.StartTime = time.Date.AddDays(4).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnSunday Then
                ssTime.StartTime = time.Date.AddDays(5).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnMonday Then
                ssTime.StartTime = time.Date.AddDays(6).AddHours(OnHour).AddMinutes(OnMinute)
            Else
                ssTime.StartTime = time.Date.AddDays(7).AddHours(OnHour).AddMinutes(OnMinute)
            End If
        ElseIf time.DayOfWeek = DayOfWeek.Wednesday Then
            ' Wednesday reference day follows the same pattern, searching Thursday through
            ' Tuesday.
            If OnWednesday Then
                If time < time.Date.AddHours(OnHour).AddMinutes(OnMinute) Then
                    ssTime.StartTime = time.Date.AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnThursday Then
                    ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnFriday Then
                    ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnSaturday Then
                    ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnSunday Then
                    ssTime.StartTime = time.Date.AddDays(4).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnMonday Then
                    ssTime.StartTime = time.Date.AddDays(5).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnTuesday Then
                    ssTime.StartTime = time.Date.AddDays(6).AddHours(OnHour).AddMinutes(OnMinute)
                Else
                    ssTime.StartTime = time.Date.AddDays(7).AddHours(OnHour).AddMinutes(OnMinute)
                End If
            ElseIf OnThursday Then
                ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnFriday Then
                ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnSaturday Then
                ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnSunday Then
                ssTime.StartTime = time.Date.AddDays(4).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnMonday Then
                ssTime.StartTime = time.Date.AddDays(5).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnTuesday Then
                ssTime.StartTime = time.Date.AddDays(6).AddHours(OnHour).AddMinutes(OnMinute)
            Else
                ssTime.StartTime = time.Date.AddDays(7).AddHours(OnHour).AddMinutes(OnMinute)
            End If
        ElseIf time.DayOfWeek = DayOfWeek.Thursday Then
            ' Thursday reference day follows the same pattern, searching Friday through Wednesday.
            If OnThursday Then
                If time < time.Date.AddHours(OnHour).AddMinutes(OnMinute) Then
                    ssTime.StartTime = time.Date.AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnFriday Then
                    ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnSaturday Then
                    ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnSunday Then
                    ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnMonday Then
                    ssTime.StartTime = time.Date.AddDays(4).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnTuesday Then
                    ssTime.StartTime = time.Date.AddDays(5).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnWednesday Then
                    ssTime.StartTime = time.Date.AddDays(6).AddHours(OnHour).AddMinutes(OnMinute)
                Else
                    ssTime.StartTime = time.Date.AddDays(7).AddHours(OnHour).AddMinutes(OnMinute)
                End If
            ElseIf OnFriday Then
                ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnSaturday Then
                ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnSunday Then
                ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnMonday Then
                ssTime.StartTime = time.Date.AddDays(4).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnTuesday Then
                ssTime.StartTime = time.Date.AddDays(5).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnWednesday Then
                ssTime.StartTime = time.Date.AddDays(6).AddHours(OnHour).AddMinutes(OnMinute)
            Else
                ssTime.StartTime = time.Date.AddDays(7).AddHours(OnHour).AddMinutes(OnMinute)
            End If
        ElseIf time.DayOfWeek = DayOfWeek.Friday Then
            ' Friday reference day follows the same pattern. Unlike the all-false fallback,
            ' Saturday and Sunday can be chosen here if they are flagged.
            If OnFriday Then
                If time < time.Date.AddHours(OnHour).AddMinutes(OnMinute) Then
                    ssTime.StartTime = time.Date.AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnSaturday Then
                    ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnSunday Then
                    ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnMonday Then
                    ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnTuesday Then
                    ssTime.StartTime = time.Date.AddDays(4).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnWednesday Then
                    ssTime.StartTime = time.Date.AddDays(5).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnThursday Then
                    ssTime.StartTime = time.Date.AddDays(6).AddHours(OnHour).AddMinutes(OnMinute)
                Else
                    ssTime.StartTime = time.Date.AddDays(7).AddHours(OnHour).AddMinutes(OnMinute)
                End If
            ElseIf OnSaturday Then
                ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnSunday Then
                ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnMonday Then
                ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnTuesday Then
                ssTime.StartTime = time.Date.AddDays(4).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnWednesday Then
                ssTime.StartTime = time.Date.AddDays(5).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnThursday Then
                ssTime.StartTime = time.Date.AddDays(6).AddHours(OnHour).AddMinutes(OnMinute)
            Else
                ssTime.StartTime = time.Date.AddDays(7).AddHours(OnHour).AddMinutes(OnMinute)
            End If
        ElseIf time.DayOfWeek = DayOfWeek.Saturday Then
            ' Saturday reference day follows the same pattern. Here a flagged Saturday does honour
            ' the time of day, unlike the all-false fallback.
            If OnSaturday Then
                If time < time.Date.AddHours(OnHour).AddMinutes(OnMinute) Then
                    ssTime.StartTime = time.Date.AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnSunday Then
                    ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnMonday Then
                    ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnTuesday Then
                    ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnWednesday Then
                    ssTime.StartTime = time.Date.AddDays(4).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnThursday Then
                    ssTime.StartTime = time.Date.AddDays(5).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnFriday Then
                    ssTime.StartTime = time.Date.AddDays(6).AddHours(OnHour).AddMinutes(OnMinute)
                Else
                    ssTime.StartTime = time.Date.AddDays(7).AddHours(OnHour).AddMinutes(OnMinute)
                End If
            ElseIf OnSunday Then
                ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnMonday Then
                ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnTuesday Then
                ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnWednesday Then
                ssTime.StartTime = time.Date.AddDays(4).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnThursday Then
                ssTime.StartTime = time.Date.AddDays(5).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnFriday Then
                ssTime.StartTime = time.Date.AddDays(6).AddHours(OnHour).AddMinutes(OnMinute)
            Else
                ssTime.StartTime = time.Date.AddDays(7).AddHours(OnHour).AddMinutes(OnMinute)
            End If
        ElseIf time.DayOfWeek = DayOfWeek.Sunday Then
            ' Sunday reference day follows the same pattern, searching Monday through Saturday.
            If OnSunday Then
                If time < time.Date.AddHours(OnHour).AddMinutes(OnMinute) Then
                    ' A flagged Sunday whose slot has not yet passed keeps today's date.
                    ssTime.StartTime = time.Date.AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnMonday Then
                    ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnTuesday Then
                    ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnWednesday Then
                    ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnThursday Then
                    ssTime.StartTime = time.Date.AddDays(4).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnFriday Then
                    ssTime.StartTime = time.Date.AddDays(5).AddHours(OnHour).AddMinutes(OnMinute)
                ElseIf OnSaturday Then
                    ssTime.StartTime = time.Date.AddDays(6).AddHours(OnHour).AddMinutes(OnMinute)
                Else
                    ssTime.StartTime = time.Date.AddDays(7).AddHours(OnHour).AddMinutes(OnMinute)
                End If
            ElseIf OnMonday Then
                ssTime.StartTime = time.Date.AddDays(1).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnTuesday Then
                ssTime.StartTime = time.Date.AddDays(2).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnWednesday Then
                ssTime.StartTime = time.Date.AddDays(3).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnThursday Then
                ssTime.StartTime = time.Date.AddDays(4).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnFriday Then
                ssTime.StartTime = time.Date.AddDays(5).AddHours(OnHour).AddMinutes(OnMinute)
            ElseIf OnSaturday Then
                ssTime.StartTime = time.Date.AddDays(6).AddHours(OnHour).AddMinutes(OnMinute)
            Else
                ssTime.StartTime = time.Date.AddDays(7).AddHours(OnHour).AddMinutes(OnMinute)
            End If
        End If
        ' The stop time is derived from the chosen start rather than from the reference time, so
        ' it lands on the start's day unless the duration crosses midnight.
        ssTime.StopTime = ssTime.StartTime.AddHours(DeliveryHour).AddMinutes(DeliveryMinute)
        ' A new StartStopTime is built on every call, and the item's own properties are never
        ' changed, so repeated calls with the same time give equal results.
        Return ssTime
    End Function

End Class
End Namespace
