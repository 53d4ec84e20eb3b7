' Describes a recipient shown on a map: address parts, latitude and longitude as text, priority,
' transport and the orders going to it. The constructor sets every string to empty and every ID to
' -1. That lets Key, Address and Coordinates read Length without null checks, as long as callers
' do not later assign Nothing. OrderList is a SortedList, so orders enumerate in ascending key
' order and adding a duplicate key throws.
Namespace Logistics.Map
    Public Class RecipientOnMap

        Public Sub New()
            Me.ID = -1
            Me.PartnerID = -1
            Me.Name = ""
            Me.Street = ""
            Me.City = ""
            Me.Country = ""
            Me.Latitude = ""
            Me.Longitude = ""
            Me.PriorityID = -1
            Me.PriorityName = ""
            Me.TransportID = -1
            Me.OrderList = New SortedList(Of Integer, OrderOnMap)
        End Sub

        Public Property ID As Integer
        Public Property PartnerID As Integer
        Public Property Name As String
        Public Property Street As String
        Public Property City As String
        Public Property Country As String
        Public Property Latitude As String
        Public Property Longitude As String
        Public Property PriorityID As Integer
        Public Property PriorityName As String
        Public Property TransportID As Integer
        Public Property OrderList As SortedList(Of Integer, OrderOnMap)


        ''' <summary>
        ''' Joins ID, name, address parts, coordinates and TransportID with underscores, keeping
        ''' empty parts. For example, ID 5, Name "A", City "B", TransportID -1 and everything else
        ''' empty give "5_A__B____-1".
        ''' </summary>
        Public Overloads ReadOnly Property Key As String
            Get
                Return Me.ID & "_" & Me.Name & "_" & Me.Street & "_" & Me.City & "_" & Me.Country & "_" & Me.Latitude & "_" & Me.Longitude & "_" & Me.TransportID
            End Get
        End Property

        ''' <summary>
        ''' Skips empty parts and puts ", " only between parts that are present. For example, an
        ''' empty street, City "X" and Country "Y" give "X, Y".
        ''' </summary>
        Public ReadOnly Property Address As String
            Get
                Dim Text As String = ""

                If Me.Street.Length > 0 Then
                    Text &= Me.Street
                End If

                If Me.City.Length > 0 Then
                    Text &= If(Text.Length > 0, ", ", "") & Me.City
                End If

                If Me.Country.Length > 0 Then
                    Text &= If(Text.Length > 0, ", ", "") & Me.Country
                End If

                Return Text
            End Get
        End Property

        Public ReadOnly Property Coordinates As String
            Get
                ' Returns text if either value is non-empty. For example, Latitude "49.1" with an
                ' empty Longitude gives "49.1 x ".
                If Latitude.Length > 0 Or Longitude.Length > 0 Then
                    Return Latitude.ToString & " x " & Longitude.ToString
                End If

                Return ""
            End Get
        End Property

    End Class

End Namespace
