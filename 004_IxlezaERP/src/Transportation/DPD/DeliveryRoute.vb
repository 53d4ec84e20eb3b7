' Hold DPD and GEIS route rows as plain fields (PSC_OD and PSC_DO bounds, depot, route and an
' IsValid flag); RouteData keeps only CisloDepa and DorucovaciTrasa. Being structures, they are
' copied on assignment, and a new one starts with Nothing strings and IsValid False.
Namespace Transportation.DPD

    Public Structure DPDDeliveryRoute
        Public ID_Doprava As Integer
        Public Kod_Zeme As String
        Public PSC_OD As String
        Public PSC_DO As String
        Public Servisni_Kod As String
        Public Depo As String
        Public Trasa As String
        Public IsValid As Boolean
    End Structure

End Namespace

Namespace Transportation.GEIS

    Public Structure GEISDeliveryRoute
        Public CisloDepa As String
        Public KodZeme As String
        Public PSC_OD As String
        Public PSC_DO As String
        Public DorucovaciTrasa As String
        Public IsValid As Boolean
    End Structure

    Public Structure RouteData
        Public CisloDepa As String
        Public DorucovaciTrasa As String
    End Structure

End Namespace
