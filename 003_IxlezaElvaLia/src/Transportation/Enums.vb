' Defines the shipping enumerations: the document-numbering mode, carrier data and export formats,
' and the packing mode. The two carrier enums share names but not numbers; for example, PPL_MyAPI
' is 7 in one and 10004 in the other, so converting between them must go by name.
Imports System.ComponentModel

Namespace Transportation
    ''' <summary>
    ''' Nastavení jakým způsobem generovat číslo dokladu
    ''' </summary>
    Public Enum TypPouzitiCiselneRady
        NepouzivatCiselneRady = 0
        JednotnaCiselnaRada = 1
        RadaDleCiloveDestinace = 2
        SpolecnaPouzitiProVsechnyTeritoria = JednotnaCiselnaRada
        RuznePouzitiProVsechnyTeritoria = RadaDleCiloveDestinace
    End Enum

    Public Enum DopravciDataFormat
        ''' <summary>
        ''' neni is -1 for no carrier. The extra names give CzechPost_DR 3, GEIS 5, SimpleRoutenEAN
        ''' 6 and PPL 7.
        ''' </summary>
        neni = -1
        DPD = 1
        GLS = 2
        CzechPost_ObchodniBalik = 3
        CzechPost_EMS = 4
        GEIS_Parcel = 5
        OPTIMNET_NocniExpres = 6
        PPL_MyAPI = 7
        DPD_GeoAPI = 8
        CzechPost_DR = CzechPost_ObchodniBalik
        GEIS = GEIS_Parcel
        SimpleRoutenEAN = OPTIMNET_NocniExpres
        PPL = PPL_MyAPI
    End Enum

    Public Enum DopravciExportFormat
        ''' <summary>
        ''' The codes are grouped with gaps: 1 to 10 with 3 and 5 unused, then 66, then 2001 and
        ''' 2002, then 3001 and 3003, and finally 10001 to 10004.
        ''' </summary>
        PPL = 1
        DPD_Ver1 = 2
        CD_Kuryr = 4

        DPD_Ver2_CR = 6 'na základě XMLInterface_Export_v2-CZ-14_04_2011.pdf
        DPD_Ver2_SK = 7 'na základě XMLInterface_Export_v2-SK02_09_2011.pdf
        TNT_InNight_CR = 8
        TNT_InNight_SK = 9
        PPL_XML = 10

        CzechPost_EMS = 66

        GLS_Baliky = 2001
        GLS_Dobirky = 2002

        GEIS_Parcel = 3001

        OPTIMNET_NocniExpres = 3003


        CzechPost_ObchodniBalik = 10001
        DPD_GeoAPI = 10002
        PPL_MyAPI = 10004

    End Enum

    '' Způsob balení zboží do zásilek.
    Public Enum OrderPackingType
        ''' <summary>
        ''' DoNotUse is 0, the default.
        ''' </summary>
        <Description("Nepoužívat")> DoNotUse = 0
        <Description("Nakládat položky do vozidla")> LoadingItemsToTruck = 1
        <Description("Balit položky do balíků a nakládat balíky")> LoadingPackingLabelsToTruck = 2
    End Enum
End Namespace
