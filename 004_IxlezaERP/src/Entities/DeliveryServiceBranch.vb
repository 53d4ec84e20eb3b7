' Holds a delivery service branch's identity, address, contacts, coordinates and opening hours as
' plain properties. Each of the four constructors fills a different subset, and anything a
' constructor leaves out keeps its default: Nothing for strings, 0.0 for the coordinates and
' TimeSpan.Zero for every opening-hours value. There is no parameterless constructor, so every
' instance starts with at least an ID, name, street and city.
Namespace Entities

    Public Class DeliveryServiceBranch

#Region "Properties"

        Public Property ID As Integer

        Public Property Name As String

        Public Property AdditionalName As String

        Public Property Street As String

        Public Property City As String

        Public Property ZipCode As String

        Public Property State As String

        Public Property Email As String

        Public Property Phone As String

        Public Property Latitude As Double

        Public Property Longitude As Double

        Public Property Url As String

        ''' <summary>
        ''' Opening hours are also kept as a prebuilt HTML string. Only the last constructor sets
        ''' it, and nothing here keeps it in step with the per-day TimeSpan properties below.
        ''' </summary>
        Public Property OpeningHoursHtmlText As String

#Region "Opening Hours"

        ''' <summary>
        ''' Each day has four TimeSpans: opening, break start, break end and closing. No constructor
        ''' sets them, so they hold values only when the properties are assigned after construction.
        ''' </summary>
        Public Property OpeningHoursModayFrom As TimeSpan

        Public Property OpeningHoursModayBreakFrom As TimeSpan

        Public Property OpeningHoursModayBreakTo As TimeSpan

        Public Property OpeningHoursModayTo As TimeSpan

        Public Property OpeningHoursTuesdayFrom As TimeSpan

        Public Property OpeningHoursTuesdayBreakFrom As TimeSpan

        Public Property OpeningHoursTuesdayBreakTo As TimeSpan

        Public Property OpeningHoursTuesdayTo As TimeSpan

        Public Property OpeningHoursWednesdayFrom As TimeSpan

        Public Property OpeningHoursWednesdayBreakFrom As TimeSpan

        Public Property OpeningHoursWednesdayBreakTo As TimeSpan

        Public Property OpeningHoursWednesdayTo As TimeSpan

        Public Property OpeningHoursThursdayFrom As TimeSpan

        Public Property OpeningHoursThursdayBreakFrom As TimeSpan

        Public Property OpeningHoursThursdayBreakTo As TimeSpan

        Public Property OpeningHoursThursdayTo As TimeSpan

        Public Property OpeningHoursFridayFrom As TimeSpan

        Public Property OpeningHoursFridayBreakFrom As TimeSpan

        Public Property OpeningHoursFridayBreakTo As TimeSpan

        Public Property OpeningHoursFridayTo As TimeSpan

        Public Property OpeningHoursSaturdayFrom As TimeSpan

        Public Property OpeningHoursSaturdayBreakFrom As TimeSpan

        Public Property OpeningHoursSaturdayBreakTo As TimeSpan

        Public Property OpeningHoursSaturdayTo As TimeSpan

        Public Property OpeningHoursSundayFrom As TimeSpan

        Public Property OpeningHoursSundayBreakFrom As TimeSpan

        Public Property OpeningHoursSundayBreakTo As TimeSpan

        Public Property OpeningHoursSundayTo As TimeSpan

#End Region

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Sets ID, name, street, city, State and Url. ZipCode stays Nothing and Latitude and
        ''' Longitude stay 0.0, so a branch built this way sits at coordinates (0, 0) unless they
        ''' are assigned later.
        ''' </summary>
        Public Sub New(id As Integer,
                       name As String,
                       street As String,
                       city As String,
                       state As String,
                       url As String)

            Me.ID = id
            Me.Name = name
            Me.Street = street
            Me.City = city
            Me.State = state
            Me.Url = url
        End Sub

        ''' <summary>
        ''' Location-oriented form that sets the address with ZipCode and the coordinates, but
        ''' leaves State, Url, Phone and Email Nothing.
        ''' </summary>
        Public Sub New(id As Integer,
                       name As String,
                       street As String,
                       city As String,
                       zipCode As String,
                       latitude As Double,
                       longitude As Double)

            Me.ID = id
            Me.Name = name
            Me.Street = street
            Me.City = city
            Me.ZipCode = zipCode
            Me.Latitude = latitude
            Me.Longitude = longitude
        End Sub


        ''' <summary>
        ''' Same as the seven-argument constructor plus Phone and Email. Phone comes before email in
        ''' the argument order.
        ''' </summary>
        Public Sub New(id As Integer,
                       name As String,
                       street As String,
                       city As String,
                       zipCode As String,
                       latitude As Double,
                       longitude As Double,
                       phone As String,
                       email As String)

            Me.ID = id
            Me.Name = name
            Me.Street = street
            Me.City = city
            Me.ZipCode = zipCode
            Me.Latitude = latitude
            Me.Longitude = longitude
            Me.Phone = phone
            Me.Email = email
        End Sub

        ''' <summary>
        ''' Only constructor that sets AdditionalName and OpeningHoursHtmlText. Because
        ''' additionalName sits right after name, positional arguments do not line up with the other
        ''' overloads.
        ''' </summary>
        Public Sub New(id As Integer,
                       name As String,
                       additionalName As String,
                       street As String,
                       city As String,
                       zipCode As String,
                       latitude As Double,
                       longitude As Double,
                       openingHoursHtmlText As String)

            Me.ID = id
            Me.Name = name
            Me.AdditionalName = additionalName
            Me.Street = street
            Me.City = city
            Me.ZipCode = zipCode
            Me.Latitude = latitude
            Me.Longitude = longitude
            Me.OpeningHoursHtmlText = openingHoursHtmlText
        End Sub

#End Region

    End Class

End Namespace
