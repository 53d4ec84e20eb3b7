' Builds an ordered, filtered list of CountryInfo objects around one primary country and leaves
' localisation to a derived class through InitializeCountry. A shared SortedList, created once for
' the type, holds one CountryInfo per distinct Countries value. The constructor reuses those
' objects, resets and recomputes their Flag, and re-runs InitializeCountry with this list's
' language. Each kept country gets a key of 0/1 segments plus its name, and adding them in key
' order puts the primary first, then accessible countries, then neighbours, then the rest.
' FromISOCode and FromInt32 return fresh, unshared instances instead.
Option Strict On
Option Explicit On
Option Infer Off
Namespace Culture
Public MustInherit Class CountryList : Inherits List(Of CountryInfo)
    Private Class CountryListInternal : Inherits SortedList(Of Countries, CountryInfo)
        Public Sub New()
            For Each CrKey As Countries In GetType(Countries).GetEnumValues()
                ' An alias member (NotDefined = _notset) gives its value a second time.
                If ContainsKey(CrKey) Then Continue For
                Dim CrInfo As New CountryInfo(CrKey)
                Add(CrKey, CrInfo)
            Next
        End Sub
    End Class
    ''' <summary>
    ''' Because these instances are shared, Flag and InitializeCountry changes made by a new list
    ''' also show through lists built earlier.
    ''' </summary>
    Private Shared InternalList As New CountryListInternal()
    ''' <summary>
    ''' InitializeCountry overrides run from here, before the derived constructor body. Primary must
    ''' be a defined Countries value, or the InternalList lookup throws KeyNotFoundException.
    ''' </summary>
    Public Sub New(Primary As Countries, Accessible As List(Of Integer), Filter As CountryListOptions, Lang As Languages)
        Me.Lang = Lang
        _PrimaryCountry = InternalList(Primary)
        InitializeCountryInternal(PrimaryCountry)
        ' With Empty the list stays empty, but PrimaryCountry is still set and initialised.
        If (Filter <> CountryListOptions.Empty) Then
            Dim RTL As New SortedList(Of String, CountryInfo)
            For Each Country As Countries In GetType(Countries).GetEnumValues()
                If (Country <> Countries._notset) Then
                    Select Case Filter
                        Case CountryListOptions.Primary
                            If Not (Country = Primary) Then Continue For
                        Case CountryListOptions.Primary_Accessible
                            ' And evaluates every operand, so Accessible must not be Nothing with
                            ' this filter or the next, even though rule 3 below tolerates Nothing.
                            If Not (Country = Primary) And Not (Accessible.Contains(CInt(Country))) Then Continue For
                        Case CountryListOptions.Primary_Accessible_Neighbours
                            If Not (Country = Primary) And Not (Accessible.Contains(CInt(Country))) And Not (PrimaryCountry.Neighbours.Contains(Country)) Then Continue For
                    End Select
                    Dim [Global] As Integer = 0
                    Dim CrInfo As CountryInfo = InternalList(Country)
                    ' The flag is reset because the shared instance may still carry one from a
                    ' previous list. Each rule below only upgrades a flag that is still other, so
                    ' primary beats preffered, which beats neighbour.
                    CrInfo.Flag = CountryInfoFlags.other
                    InitializeCountryInternal(CrInfo)

                    If ([Global] = 0) Then
                        Dim PriorityID As String = ""
                        ' RULE 1 : Country Not Set = 0, else = 1
                        If (CrInfo.Country = Countries._notset) Then
                            PriorityID = PriorityID + "0_"
                        Else
                            PriorityID = PriorityID + "1_"
                        End If

                        ' RULE 2 : Primary Country = 0, else = 1
                        If (CrInfo.Country = Primary) Then
                            PriorityID = PriorityID + "0_"
                            ' UI Country
                            If (CrInfo.Flag = CountryInfoFlags.other) Then CrInfo.Flag = CountryInfoFlags.primary
                        Else
                            PriorityID = PriorityID + "1_"
                        End If

                        ' RULE 3 : Accessible Countries = 0, Whole World = 1
                        If Accessible IsNot Nothing Then
                            If (Accessible.Contains(CInt(Country))) Then
                                PriorityID = PriorityID + "0_"
                                ' Accessible Country
                                If (CrInfo.Flag = CountryInfoFlags.other) Then CrInfo.Flag = CountryInfoFlags.preffered
                            Else
                                PriorityID = PriorityID + "1_"
                            End If
                        End If

                        ' RULE 4 : Neighbour Of Primary Country = 0, else = 1
                        If PrimaryCountry IsNot Nothing Then
                            If (PrimaryCountry.Neighbours.Contains(Country)) Then
                                PriorityID = PriorityID + "0_"
                                ' Neighbour
                                If (CrInfo.Flag = CountryInfoFlags.other) Then CrInfo.Flag = CountryInfoFlags.neighbour
                            Else
                                PriorityID = PriorityID + "1_"
                            End If
                        End If

                        ' RULE 5 : Name Alphabetically
                        PriorityID = PriorityID + CrInfo.Name
                        ' For example, with Accessible given, a non-primary neighbour that is not
                        ' in Accessible gets 1_1_1_0_ plus its name. That sorts after accessible
                        ' countries (1_1_0_) and before non-neighbours (1_1_1_1_). Equal flags and
                        ' Name give equal keys, and Add then throws ArgumentException.
                        RTL.Add(PriorityID, CrInfo)
                    End If
                End If
            Next

            ' Values come out in key order, which becomes the list order.
            For Each C As CountryInfo In RTL.Values
                Add(C)
            Next
        End If
    End Sub
    Private Sub InitializeCountryInternal(ByRef Info As CountryInfo)
        InitializeCountry(Info, Lang)
    End Sub
    ''' <summary>
    ''' Called for every kept country, for the primary and for each FromISOCode or FromInt32 match;
    ''' the Name set here ends the sort key.
    ''' </summary>
    Public MustOverride Sub InitializeCountry(ByRef Info As CountryInfo, Lang As Languages)
    Private Lang As Languages = Languages._NA
    Public ReadOnly Property PrimaryCountry As CountryInfo = Nothing
    Protected Function FromISOCode(Code As String) As CountryInfo
        For Each Country As Countries In GetType(Countries).GetEnumValues()
            Dim Test As New CountryInfo(Country)
            If (Test.ISOAlpha2.ToLower().Equals(Code.ToLower())) Then
                InitializeCountryInternal(Test)
                Return Test
            End If
        Next
        ' This fallback skips InitializeCountry, so unlike a match it is not localised.
        Return New CountryInfo(Countries._notset)
    End Function
    Protected Function FromInt32(ID As Integer) As CountryInfo
        For Each Country As Countries In GetType(Countries).GetEnumValues()
            ' Compares the enum's numeric value with ID; an ID that matches no member falls
            ' through to the _notset fallback.
            If (Country = ID) Then
                Dim Result As New CountryInfo(Country)
                InitializeCountryInternal(Result)
                Return Result
            End If
        Next
        Return New CountryInfo(Countries._notset)
    End Function
End Class
End Namespace
