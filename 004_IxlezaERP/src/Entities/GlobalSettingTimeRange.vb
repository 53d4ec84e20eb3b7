' Holds one time window, stored as separate hour and minute fields for its start and end, plus
' seven independent boolean flags named Valid_PO through Valid_NE. It can be built empty, or
' filled in one call by the constructor that sets every property.
Namespace Entities

Public Class GlobalSettingTimeRange

    Public Property SET_ID As Integer

    Public Property TimeFromHour As Integer
    Public Property TimeFromMinute As Integer

    Public Property TimeToHour As Integer
    Public Property TimeToMinute As Integer

    Public Property Valid_PO As Boolean
    Public Property Valid_UT As Boolean
    Public Property Valid_ST As Boolean
    Public Property Valid_CT As Boolean
    Public Property Valid_PA As Boolean
    Public Property Valid_SO As Boolean
    Public Property Valid_NE As Boolean
    ''' <summary>
    ''' Leaves every hour and minute at 0 and every flag at False until the caller assigns them.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' The arguments are positional, and the seven flags must come in declared order from Valid_PO
    ''' to Valid_NE. Hours and minutes are stored exactly as given, with no range check and no check
    ''' that the start comes before the end.
    ''' </summary>
    Public Sub New(sET_ID As Integer, timeFromHour As Integer, timeFromMinute As Integer, timeToHour As Integer, timeToMinute As Integer, valid_PO As Boolean, valid_UT As Boolean, valid_ST As Boolean, valid_CT As Boolean, valid_PA As Boolean, valid_SO As Boolean, valid_NE As Boolean)
        Me.SET_ID = sET_ID
        Me.TimeFromHour = timeFromHour
        Me.TimeFromMinute = timeFromMinute
        Me.TimeToHour = timeToHour
        Me.TimeToMinute = timeToMinute
        Me.Valid_PO = valid_PO
        Me.Valid_UT = valid_UT
        Me.Valid_ST = valid_ST
        Me.Valid_CT = valid_CT
        Me.Valid_PA = valid_PA
        Me.Valid_SO = valid_SO
        Me.Valid_NE = valid_NE
    End Sub

End Class

End Namespace
