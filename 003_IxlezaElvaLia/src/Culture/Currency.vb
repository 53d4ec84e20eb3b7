Namespace Culture
    ''' <summary>
    ''' Currency information taken from the Currencies member and its ACurrency attribute.
    ''' </summary>
    Public Class Currency

        ''' <summary>
        ''' The name is the member name (e.g. CZK). A member without ACurrency gets an empty format,
        ''' and CurrencyInfo then uses the member name as its symbol.
        ''' </summary>
        Public Shared ReadOnly Property Info(ByVal SelectedCurrency As Currencies) As CurrencyInfo
            Get
                Dim Field As Reflection.FieldInfo = GetType(Currencies).GetField(SelectedCurrency.ToString)
                Dim Attr As ACurrency = Nothing
                If Field IsNot Nothing Then Attr = CType(Attribute.GetCustomAttribute(Field, GetType(ACurrency)), ACurrency)
                If Attr Is Nothing Then Return New CurrencyInfo(SelectedCurrency, SelectedCurrency.ToString, "", "")
                Return New CurrencyInfo(SelectedCurrency, SelectedCurrency.ToString, Attr.Format, Attr.Symbol)
            End Get
        End Property

        ''' <summary>
        ''' The currency whose three-letter code is ISO, in any letter case ("czk" gives CZK). An
        ''' unknown code gives _unknown.
        ''' </summary>
        Public Shared Function GetCurrencyByISO(ByVal ISO As String) As CurrencyInfo
            For Each C As Currencies In [Enum].GetValues(GetType(Currencies))
                If C > 0 AndAlso String.Equals(C.ToString, If(ISO, "").Trim, StringComparison.OrdinalIgnoreCase) Then Return Info(C)
            Next
            Return Info(Currencies._unknown)
        End Function

    End Class
End Namespace
