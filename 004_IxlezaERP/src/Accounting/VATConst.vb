' Reads VAT rate definitions for a country model from the database function fn_GetVATRates and
' wraps them as VATRateInfo items inside a VATRateListInfo. The shared members of VATRate take the
' model from a branch's VAT configuration, using the session's branch by default. Each access runs
' the query again, and the result is then searched by ID or by value. SQLVat returns the same
' function call as SQL text, for embedding in other queries.
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Errors
Imports System.Reflection
Imports System
Imports Ixleza.ElvaLia.Culture

Namespace Accounting
Public Class VATRate
    Public Property IDSazba As Integer = -1
    Public Property Sazba As Double = 0

    Public Shared ReadOnly Property SupportedVATRates As VATRateListInfo
        Get
            ' Resolves the country model from the VAT configuration of the current session's
            ' branch, then delegates to the overload below.
            Return SupportedVATRates(Config.Configuration(Of Config.Global.Accounting.VAT).O(Session.Info.IDStredisko).CountryModelV2)
        End Get
    End Property

    ''' <summary>
    ''' Vrací nastavení typů sazeb DPH pro zadaný model země.
    ''' </summary>
    Public Shared ReadOnly Property SupportedVATRates(ByVal CountryModel As Ixleza.ElvaLia.Culture.CountryModels) As VATRateListInfo
        Get
            Try
                ' Keyed by SortIndex, so Values comes out in sort order. A duplicate SortIndex
                ' makes Add throw, which ends in the Catch and yields an empty list.
                Dim _list As New SortedList(Of Integer, VATRateInfo)
                Using cmd As New NSCore.SQLClient.SQLCommand
                    Dim rdr As Microsoft.Data.SqlClient.SqlDataReader = Nothing
                    ' The country model is embedded in the SQL as its integer value.
                    cmd.CommandText = " SELECT ID, Name, Value, SortIndex FROM dbo.fn_GetVATRates (" & CInt(CountryModel) & ") "
                    rdr = cmd.ExecuteReader
                    While rdr.Read
                        ' Each column is read through ToString and then converted; Name is trimmed
                        ' before it is stored.
                        _list.Add(rdr.Item("SortIndex").ToString.ToInt32, New VATRateInfo(rdr.Item("ID").ToString.ToInt32, rdr.Item("Name").ToString.Trim, rdr.Item("Value").ToString.ToDouble))
                    End While
                End Using
                Return New VATRateListInfo(CountryModel, _list.Values.ToList)
            Catch ex As Exception
                Logger.LogEx(ex, MethodBase.GetCurrentMethod)
            End Try
            ' On any error an empty list for the model is returned, so callers get not-found
            ' results instead of exceptions.
            Return New VATRateListInfo(CountryModel, New List(Of VATRateInfo))
        End Get
    End Property

    Public Shared Function GetDPHValue(ByVal IDSazba As Integer, ByVal SystemBranchID As Integer) As Double
        Try
            ' If no rate has this ID, FirstOrDefault yields Nothing and reading .Value throws. The
            ' Catch logs the error and the function returns 0.
            Return SupportedVATRates(Config.Configuration(Of Config.Global.Accounting.VAT).O(SystemBranchID).CountryModelV2).Rates.FirstOrDefault(Function(x) x.ID = IDSazba).Value
        Catch ex As Exception
            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Vrací ID typu sazby DPH podle zadané hodnoty. Dle modelu zadané provozovny.
    ''' </summary>
    ''' <param name="Value">value sazby DPH (16.00, 20.00, ...)</param>
    Public Shared Function GetDPHIDByValue(ByVal Value As Double, ByVal SystemBranchID As Integer) As Integer
        Return GetDPHIDByValue(Value, Config.Configuration(Of Config.Global.Accounting.VAT).O(SystemBranchID).CountryModelV2)
    End Function

    ''' <summary>
    ''' Vrací ID typu sazby DPH podle zadané hodnoty
    ''' </summary>
    ''' <param name="Value">value sazby DPH (16.00, 20.00, ...)</param>
    ''' <param name="CountryModel">model země</param>
    Public Shared Function GetDPHIDByValue(ByVal Value As Double, ByVal CountryModel As NSCore.Culture.CountryModels) As Integer
        Try
            With SupportedVATRates(CountryModel)
                ' Returns the first rate in SortIndex order whose value equals Value exactly and
                ' whose ID isn't _notset. For example, 21 matches a stored 21.00 but not 20.999.
                For Each item As VATRateInfo In .Rates.Where(Function(w) w.Value = Value And w.ID <> VATRateTypes._notset)
                    Return item.ID
                Next
            End With
            Return -1 ' sazba nenalezena
        Catch ex As Exception
            Logger.LogEx(ex, MethodBase.GetCurrentMethod)
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Vrací výchozí sazbu DPH (standard)
    ''' </summary>
    Public Shared ReadOnly Property DPHSazbaZakladni() As Double
        Get
            ' Goes through the Rates(ID) lookup, so a model without a Standard rate gives the
            ' placeholder's 0 rather than an error.
            Return SupportedVATRates.Rates(CInt(VATRateTypes.Standard)).Value
        End Get
    End Property

    ''' <summary>
    ''' Vrací sníženou sazbu DPH (reduced)
    ''' </summary>
    Public Shared ReadOnly Property DPHSazbaSnizena() As Double
        Get
            Return SupportedVATRates.Rates(CInt(VATRateTypes.Reduced)).Value
        End Get
    End Property

    ''' <summary>
    ''' Vrací název sazby DPH dle ID
    ''' </summary>
    ''' <param name="ID">ID sazby DPH (viz VATRateTypes)</param>
    ''' <param name="IncludeValue">Vrátí název včetně hodnoty sazby</param>
    Public Shared ReadOnly Property VATRateName(ByVal ID As Integer, ByVal IncludeValue As Boolean) As String
        Get
            With SupportedVATRates
                ' An unknown ID yields the placeholder's translated name from the lookup rather
                ' than failing.
                If Not IncludeValue Then Return .Rates(ID).Name
                Return .Rates(ID).NameWithValue
            End With
        End Get
    End Property

End Class

Public Class SQLVat

    Public Shared Function VATRateVirtualTable(Optional ByVal CountryModel As NSCore.Culture.CountryModels? = Nothing) As String
        If CountryModel Is Nothing Then CountryModel = Config.Configuration(Of Config.Global.Accounting.VAT).O(Session.Info.IDStredisko).CountryModelV2
        ' If no model is passed, the one from the session branch's VAT configuration fills it in
        ' before the text is built. The model is embedded as its integer.
        Return " SELECT ID, Name, Value, Active, SortIndex FROM dbo.fn_GetVATRates (" & If(CountryModel.HasValue, CInt(CountryModel), Nothing) & ") "
    End Function

End Class

''' <summary>
''' Struktura pro definování ID typu a hodnoty a názvu sazby DPH
''' </summary>
Public Class VATRateInfo
    Public ReadOnly Property ID As VATRateTypes = VATRateTypes._notset
    Public ReadOnly Property Type As String
        Get
            Return Me.ID.ToString
        End Get
    End Property
    Public ReadOnly Property Name As String = ""
    Public ReadOnly Property NameWithValue As String = ""
    Public ReadOnly Property Value As Decimal = 0

#Region " Constructor  ******************************************** "

    Public Sub New(ByVal ID As VATRateTypes, ByVal Name As String, ByVal Value As Decimal)
        Me.ID = ID
        Me.Name = Name
        ' NameWithValue is fixed at construction with one decimal place: a value of 21 gives
        ' "21.0% ... " followed by the name, and 5 gives "5.0% ... ".
        Me.NameWithValue = Value.ToString("#0.0") & "% ... " & Name
        Me.Value = Value
    End Sub

#End Region

End Class

''' <summary>
''' Seznam sazeb DPH
''' </summary>
Public Class VATRateListInfo
    ''' <summary>
    ''' Defaults to -1, but the only constructor always sets it.
    ''' </summary>
    Public ReadOnly CountryModel As Ixleza.ElvaLia.Culture.CountryModels = -1
    Public ReadOnly Property Rates As New List(Of VATRateInfo)

    ''' <summary>
    ''' Vrací sazbu podle ID
    ''' </summary>
    Public ReadOnly Property Rates(ByVal RateID As Integer) As VATRateInfo
        Get
            For Each item In Me.Rates
                If CInt(item.ID) = RateID Then Return item
            Next
            Return New VATRateInfo(VATRateTypes._notset, Culture.Translation.Translator.TranslateObject("(nenastaveno)"), 0)
        End Get
    End Property

    Public Sub New(ByVal CountryModel As Ixleza.ElvaLia.Culture.CountryModels, ByVal Rates As List(Of VATRateInfo))
        Me.CountryModel = CountryModel
        ' Stores the passed list itself, not a copy, so later changes to that list show up here.
        Me.Rates = Rates
    End Sub

End Class
End Namespace
