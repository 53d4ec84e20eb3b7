Namespace Culture
<ComponentModel.Browsable(True)>
<AttributeUsage(AttributeTargets.Field)>
Public Class CountryInfoAttribute : Inherits Attribute
    ''' <summary>
    ''' Defaults act as markers such as NotSet, _notset, _NA, an empty string and -1, and each stays
    ''' in place for any value a constructor does not assign.
    ''' </summary>
    Public ReadOnly Property Group As CountryGroups = CountryGroups.NotSet
    Public ReadOnly Property Currency As Currencies = Currencies._notset
    Public ReadOnly Property Lang As Languages = Languages._NA
    Public ReadOnly Property ISOAlpha2 As String = ""
    Public ReadOnly Property ISOAlpha3 As String = ""
    Public ReadOnly Property ISONumeric As Integer = -1
    Public ReadOnly Property PhonePrefix As String = ""
    ''' <summary>
    ''' Copy constructor that lets CountryInfo take over the values of the attribute found on a
    ''' field.
    ''' </summary>
    Public Sub New(Info As CountryInfoAttribute)
        ' Assignments go through the backing fields because a ReadOnly auto-property can only be
        ' set inside a constructor; a Nothing Info throws on this first read.
        Me._Group = Info.Group
        Me._Currency = Info.Currency
        Me._Lang = Info.Lang
        Me._ISOAlpha2 = Info.ISOAlpha2
        Me._PhonePrefix = Info.PhonePrefix
    End Sub
    ''' <summary>
    ''' Positional form for placing the attribute on a field, with the alpha-2 code first.
    ''' </summary>
    Public Sub New(ISOAlpha2 As String, Group As CountryGroups, Currency As Currencies, Lang As Languages, PhonePrefix As String)
        Me._ISOAlpha2 = ISOAlpha2
        Me._Group = Group
        Me._Currency = Currency
        Me._Lang = Lang
        Me._PhonePrefix = PhonePrefix
    End Sub
End Class
End Namespace
