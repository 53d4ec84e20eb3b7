' Serializable value type, copied whole on assignment. It holds a name, postal fields including
' AdrIDStat next to the country text and its abbreviation, phone, fax, mobile, email and web
' contacts, ICO, DIC, DIC2, the PlatceDPH flag and five SpisZnacka strings.
Namespace Partners
<Serializable>
Public Structure Adresa
    Dim Nazev As String

    Dim AdrUlice As String
    Dim AdrMesto As String
    Dim AdrPSC As String
    Dim AdrOkres As String
    Dim AdrKraj As String
    Dim AdrStat As String
    Dim AdrStatZkratka As String
    Dim AdrIDStat As Integer

    Dim AdrTelefon As String
    Dim AdrFax As String
    Dim AdrMobil As String
    Dim AdrEmail As String
    Dim AdrWww As String

    Dim ICO As String
    Dim DIC As String
    Dim DIC2 As String

    Dim PlatceDPH As Boolean

    Dim SpisZnacka As String
    Dim SpisZnacka1 As String
    Dim SpisZnacka2 As String
    Dim SpisZnacka3 As String
    Dim SpisZnacka4 As String
End Structure
End Namespace
