' Chooses, from the Items list that callers fill, the delivery-time item a given delivery should
' use at a given moment, by comparing the start time each matching item reports for that moment.
Namespace Entities
<Serializable()> _
Public Class DeliveryTimesToCustomer
    Public Sub New()
    End Sub

    Public Property Items As New List(Of DeliveryTimeToCustomerItem)

    ''' <summary>
    ''' Returns the matching item whose start comes soonest strictly after time, else the matching
    ''' item with the earliest start, else Nothing when no item has customersDeliveryID. For
    ''' example, with time 10:00 and starts 08:00, 12:00 and 14:00 it returns the 12:00 item; with
    ''' only 08:00 and 09:00 it returns the 08:00 one.
    ''' </summary>
    Public Function GetCustomersDelivery(ByVal customersDeliveryID As Integer, ByVal time As DateTime) As DeliveryTimeToCustomerItem
        Dim earliestTime As DeliveryTimeToCustomerItem = Nothing
        Dim firstValidDeliveryAfterSelectedTime As DeliveryTimeToCustomerItem = Nothing
        For Each item In Me.Items
            If item.DeliveryID = customersDeliveryID Then
                Dim temp As DateTime = item.GetFirstValidStartStopTime(time).StartTime
                If earliestTime Is Nothing Then
                    earliestTime = item
                Else
                    ' Both starts already include their own OnHour and OnMinute, so they are
                    ' compared as they are.
                    If DateTime.Compare(temp, earliestTime.GetFirstValidStartStopTime(time).StartTime) < 0 Then
                        earliestTime = item
                    End If
                End If
                If firstValidDeliveryAfterSelectedTime Is Nothing Then
                    ' A start equal to time does not count as after it, and on equal starts the
                    ' item earlier in the list is kept.
                    If DateTime.Compare(time, temp) < 0 Then
                        firstValidDeliveryAfterSelectedTime = item
                    End If
                Else
                    If DateTime.Compare(time, temp) < 0 AndAlso DateTime.Compare(temp, firstValidDeliveryAfterSelectedTime.GetFirstValidStartStopTime(time).StartTime) < 0 Then
                        firstValidDeliveryAfterSelectedTime = item
                    End If
                End If
            End If
        Next
        If firstValidDeliveryAfterSelectedTime Is Nothing Then
            Return earliestTime
        Else
            Return firstValidDeliveryAfterSelectedTime
        End If
    End Function
End Class
End Namespace
