' Describes one country by combining the CountryInfoAttribute attached to its Countries enum
' member with per-instance state. The constructor finds that attribute by reflection through the
' shared Info property and hands it to the base class, so inherited values such as ISOAlpha2 come
' from it. Neighbours is built lazily from the private Neighbors enum, whose member names encode
' border pairs. Each partner code is turned back into a Countries value by GetCountryFromISO,
' which constructs a CountryInfo for each candidate. Name and Flag start as empty and other, and
' callers such as a country list fill them in.
Option Strict On
Option Explicit On
Option Infer Off
Imports System.Reflection
Imports Ixleza.ElvaLia.Culture
Namespace Culture
Public NotInheritable Class CountryInfo : Inherits CountryInfoAttribute
    ''' <summary>
    ''' Only the member names matter: each reads as OWNCODE_PARTNERCODE with two-letter codes, and
    ''' Neighbours matches on the part before the underscore. A border is therefore listed once from
    ''' each side (for example AT_DE and DE_AT) so both countries see it. Numeric values are never
    ''' used, so members can be added or reordered as long as the two-letter, underscore-separated
    ''' layout is kept.
    ''' </summary>
    Private Enum Neighbors
        AD_FR
        AD_ES
        AE_OM
        AE_SA
        AF_CN
        AF_IR
        AF_PK
        AF_TJ
        AF_TM
        AF_UZ
        AL_GR
        AL_ME
        AL_MK
        AL_RS
        AM_AZ
        AM_GE
        AM_IR
        AM_TR
        AO_CG
        AO_CD
        AO_NA
        AO_ZM
        AR_BO
        AR_BR
        AR_CL
        AR_PY
        AR_UY
        AT_CZ
        AT_DE
        AT_HU
        AT_IT
        AT_LI
        AT_SK
        AT_SI
        AT_CH
        AZ_AM
        AZ_GE
        AZ_IR
        AZ_RU
        AZ_TR
        BA_HR
        BA_ME
        BA_RS
        BD_IN
        BD_MM
        BE_FR
        BE_DE
        BE_LU
        BE_NL
        BF_BJ
        BF_CI
        BF_GH
        BF_ML
        BF_NE
        BF_TG
        BG_GR
        BG_MK
        BG_RO
        BG_RS
        BG_TR
        BI_CD
        BI_RW
        BI_TZ
        BJ_BF
        BJ_NE
        BJ_NG
        BJ_TG
        BN_MY
        BO_AR
        BO_BR
        BO_CL
        BO_PY
        BO_PE
        BR_AR
        BR_BO
        BR_CO
        BR_GF
        BR_GY
        BR_PY
        BR_PE
        BR_SR
        BR_UY
        BR_VE
        BT_CN
        BT_IN
        BW_NA
        BW_ZA
        BW_ZM
        BW_ZW
        BY_LV
        BY_LT
        BY_PL
        BY_RU
        BY_UA
        BZ_GT
        BZ_MX
        CA_US
        CD_AO
        CD_BI
        CD_CF
        CD_CG
        CD_RW
        CD_SS
        CD_TZ
        CD_UG
        CD_ZM
        CF_CM
        CF_TD
        CF_CG
        CF_CD
        CF_SS
        CF_SD
        CG_AO
        CG_CM
        CG_CF
        CG_CD
        CG_GA
        CH_AT
        CH_FR
        CH_DE
        CH_IT
        CH_LI
        CI_BF
        CI_GH
        CI_GN
        CI_LR
        CI_ML
        CL_AR
        CL_BO
        CL_PE
        CM_CF
        CM_TD
        CM_CG
        CM_GQ
        CM_GA
        CM_NG
        CN_AF
        CN_BT
        CN_HK
        CN_IN
        CN_KZ
        CN_KP
        CN_KG
        CN_LA
        CN_MO
        CN_MN
        CN_MM
        CN_NP
        CN_PK
        CN_RU
        CN_TJ
        CN_VN
        CO_BR
        CO_EC
        CO_PA
        CO_PE
        CO_VE
        CR_NI
        CR_PA
        CZ_AT
        CZ_DE
        CZ_PL
        CZ_SK
        DE_AT
        DE_BE
        DE_CZ
        DE_DK
        DE_FR
        DE_LU
        DE_NL
        DE_PL
        DE_CH
        DJ_ER
        DJ_ET
        DJ_SO
        DK_DE
        DO_HT
        DZ_LY
        DZ_ML
        DZ_MR
        DZ_MA
        DZ_NE
        DZ_TN
        DZ_EH
        EC_CO
        EC_PE
        EE_LV
        EE_RU
        EG_IL
        EG_LY
        EG_PS
        EG_SD
        EH_DZ
        EH_MR
        EH_MA
        ER_DJ
        ER_ET
        ER_SD
        ES_AD
        ES_FR
        ES_GI
        ES_MA
        ES_PT
        ET_DJ
        ET_ER
        ET_KE
        ET_SO
        ET_SS
        ET_SD
        FI_NO
        FI_RU
        FI_SE
        FR_AD
        FR_BE
        FR_DE
        FR_IT
        FR_LU
        FR_MC
        FR_ES
        FR_CH
        GA_CM
        GA_CG
        GA_GQ
        GB_IE
        GE_AM
        GE_AZ
        GE_RU
        GE_TR
        GF_BR
        GF_SR
        GH_BF
        GH_CI
        GH_TG
        GI_ES
        GM_SN
        GN_CI
        GN_GW
        GN_LR
        GN_ML
        GN_SN
        GN_SL
        GQ_CM
        GQ_GA
        GR_AL
        GR_BG
        GR_MK
        GR_TR
        GT_BZ
        GT_SV
        GT_HN
        GT_MX
        GW_GN
        GW_SN
        GY_BR
        GY_SR
        GY_VE
        HK_CN
        HN_SV
        HN_GT
        HN_NI
        HR_BA
        HR_HU
        HR_ME
        HR_RS
        HR_SI
        HT_DO
        HU_AT
        HU_HR
        HU_RO
        HU_RS
        HU_SK
        HU_SI
        HU_UA
        ID_MY
        ID_PG
        ID_TL
        IE_GB
        IL_EG
        IL_JO
        IL_LB
        IL_PS
        IL_SY
        IN_BD
        IN_BT
        IN_CN
        IN_MM
        IN_NP
        IN_PK
        IQ_IR
        IQ_JO
        IQ_KW
        IQ_SA
        IQ_SY
        IQ_TR
        IR_AF
        IR_AM
        IR_AZ
        IR_IQ
        IR_PK
        IR_TR
        IR_TM
        IT_AT
        IT_FR
        IT_SM
        IT_SI
        IT_CH
        IT_VA
        JO_IQ
        JO_IL
        JO_PS
        JO_SA
        JO_SY
        KE_ET
        KE_SO
        KE_SS
        KE_TZ
        KE_UG
        KG_CN
        KG_KZ
        KG_TJ
        KG_UZ
        KH_LA
        KH_TH
        KH_VN
        KP_CN
        KP_KR
        KP_RU
        KR_KP
        KW_IQ
        KW_SA
        KZ_CN
        KZ_KG
        KZ_RU
        KZ_TM
        KZ_UZ
        LA_CN
        LA_KH
        LA_MM
        LA_TH
        LA_VN
        LB_IL
        LB_SY
        LI_AT
        LI_CH
        LR_CI
        LR_GN
        LR_SL
        LS_ZA
        LT_BY
        LT_LV
        LT_PL
        LT_RU
        LU_BE
        LU_DE
        LU_FR
        LV_BY
        LV_EE
        LV_LT
        LV_RU
        LY_DZ
        LY_TD
        LY_EG
        LY_NE
        LY_SD
        LY_TN
        MA_DZ
        MA_ES
        MA_EH
        MC_FR
        MD_RO
        MD_UA
        ME_AL
        ME_BA
        ME_HR
        ME_RS
        MF_SX
        MK_AL
        MK_BG
        MK_GR
        MK_RS
        ML_DZ
        ML_BF
        ML_CI
        ML_GN
        ML_MR
        ML_NE
        ML_SN
        MM_BD
        MM_CN
        MM_IN
        MM_LA
        MM_TH
        MN_CN
        MN_RU
        MO_CN
        MR_DZ
        MR_ML
        MR_SN
        MR_EH
        MW_MZ
        MW_TZ
        MW_ZM
        MX_BZ
        MX_GT
        MX_US
        MY_BN
        MY_ID
        MY_TH
        MZ_MW
        MZ_SZ
        MZ_ZA
        MZ_TZ
        MZ_ZM
        MZ_ZW
        NA_AO
        NA_BW
        NA_ZA
        NA_ZM
        NE_DZ
        NE_BJ
        NE_BF
        NE_TD
        NE_LY
        NE_ML
        NE_NG
        NG_BJ
        NG_CM
        NG_TD
        NG_NE
        NI_CR
        NI_HN
        NL_BE
        NL_DE
        NO_FI
        NO_RU
        NO_SE
        NP_CN
        NP_IN
        OM_AE
        OM_SA
        OM_YE
        PA_CO
        PA_CR
        PE_BO
        PE_BR
        PE_CL
        PE_CO
        PE_EC
        PG_ID
        PK_AF
        PK_CN
        PK_IN
        PK_IR
        PL_BY
        PL_CZ
        PL_DE
        PL_LT
        PL_RU
        PL_SK
        PL_UA
        PS_EG
        PS_IL
        PS_JO
        PT_ES
        PY_AR
        PY_BO
        PY_BR
        QA_SA
        RO_BG
        RO_HU
        RO_MD
        RO_RS
        RO_UA
        RS_AL
        RS_BA
        RS_BG
        RS_HR
        RS_HU
        RS_ME
        RS_MK
        RS_RO
        RU_AZ
        RU_BY
        RU_CN
        RU_EE
        RU_FI
        RU_GE
        RU_KZ
        RU_KP
        RU_LV
        RU_LT
        RU_MN
        RU_NO
        RU_PL
        RU_UA
        RW_BI
        RW_CD
        RW_TZ
        RW_UG
        SA_IQ
        SA_JO
        SA_KW
        SA_OM
        SA_QA
        SA_AE
        SA_YE
        SD_CF
        SD_TD
        SD_EG
        SD_ET
        SD_ER
        SD_LY
        SD_SS
        SE_FI
        SE_NO
        SI_AT
        SI_HR
        SI_HU
        SI_IT
        SK_AT
        SK_CZ
        SK_HU
        SK_PL
        SK_UA
        SL_GN
        SL_LR
        SM_IT
        SN_GM
        SN_GN
        SN_GW
        SN_ML
        SN_MR
        SO_DJ
        SO_ET
        SO_KE
        SR_BR
        SR_GF
        SR_GY
        SS_CF
        SS_CD
        SS_ET
        SS_KE
        SS_SD
        SS_UG
        SV_GT
        SV_HN
        SX_MF
        SY_IQ
        SY_IL
        SY_JO
        SY_LB
        SY_TR
        SZ_MZ
        SZ_ZA
        TD_CM
        TD_CF
        TD_LY
        TD_NE
        TD_NG
        TD_SD
        TG_BJ
        TG_BF
        TG_GH
        TH_KH
        TH_LA
        TH_MY
        TH_MM
        TJ_AF
        TJ_CN
        TJ_KG
        TJ_UZ
        TL_ID
        TM_AF
        TM_IR
        TM_KZ
        TM_UZ
        TN_DZ
        TN_LY
        TR_AM
        TR_AZ
        TR_BG
        TR_GE
        TR_GR
        TR_IR
        TR_IQ
        TR_SY
        TZ_BI
        TZ_CD
        TZ_KE
        TZ_MW
        TZ_MZ
        TZ_RW
        TZ_UG
        TZ_ZM
        UA_BY
        UA_HU
        UA_MD
        UA_PL
        UA_RO
        UA_RU
        UA_SK
        UG_CD
        UG_KE
        UG_RW
        UG_SS
        UG_TZ
        US_CA
        US_MX
        UY_AR
        UY_BR
        UZ_AF
        UZ_KZ
        UZ_KG
        UZ_TJ
        UZ_TM
        VA_IT
        VE_BR
        VE_CO
        VE_GY
        VN_KH
        VN_CN
        VN_LA
        YE_OM
        YE_SA
        ZA_BW
        ZA_LS
        ZA_MZ
        ZA_NA
        ZA_SZ
        ZA_ZW
        ZM_AO
        ZM_BW
        ZM_CD
        ZM_MW
        ZM_MZ
        ZM_NA
        ZM_TZ
        ZM_ZW
        ZW_BW
        ZW_MZ
        ZW_ZA
        ZW_ZM
    End Enum
    ''' <summary>
    ''' Set only by the constructor, after the base class has received this member's attribute.
    ''' </summary>
    Public ReadOnly Property Country As Countries
    ''' <summary>
    ''' Writable and empty until a caller sets it; nothing in this class assigns it.
    ''' </summary>
    Public Property Name As String = ""
    ''' <summary>
    ''' Writable classification that CountryList resets and reassigns while building a list, so on a
    ''' shared instance it reflects the last list that touched it.
    ''' </summary>
    Public Property Flag As CountryInfoFlags = CountryInfoFlags.other
    ''' <summary>
    ''' Cache for Neighbours; Nothing means not built yet, so the enum scan runs at most once per
    ''' instance.
    ''' </summary>
    Private iNeighbours As List(Of Countries) = Nothing
    Public ReadOnly Property Neighbours As List(Of Countries)
        Get
            ' The first read builds the list, and later reads return this same List object, so a
            ' caller that adds or removes items changes what every later read sees.
            If (iNeighbours Is Nothing) Then
                iNeighbours = New List(Of Countries)
                For Each ID As CountryInfo.Neighbors In GetType(CountryInfo.Neighbors).GetEnumValues()
                    ' This is a case-sensitive prefix test against the inherited ISOAlpha2, so a
                    ' lower-case code would match no member. Because every name has exactly two
                    ' letters before the underscore, a two-letter code matches only the members
                    ' that start with that pair.
                    If (ID.ToString().StartsWith(ISOAlpha2)) Then
                        ' Element 1 of the split is the partner code. For a country whose
                        ' ISOAlpha2 is AT, member AT_DE yields DE, which is then resolved to a
                        ' Countries value.
                        Dim Test As String = ID.ToString().NxSplit("_")(1)
                        Dim TestCountry As Countries = GetCountryFromISO(Test)
                        ' Partner codes that no Countries member carries come back as _notset and
                        ' are dropped.
                        If (TestCountry <> Countries._notset) Then
                            iNeighbours.Add(TestCountry)
                        End If
                    End If
                Next

            End If
            Return iNeighbours
        End Get
    End Property
    ''' <summary>
    ''' Linear search that builds a CountryInfo for each Countries value and compares ISO codes
    ''' ignoring case, returning the first match. Each construction runs the reflection lookup in
    ''' Info, so building one Neighbours list costs one full scan per matching pair.
    ''' </summary>
    Private Function GetCountryFromISO(Code As String) As Countries
        For Each Country As Countries In GetType(Countries).GetEnumValues()
            Dim Test As New CountryInfo(Country)
            If (Test.ISOAlpha2.ToLower().Equals(Code.ToLower())) Then
                Return Test.Country
            End If
        Next
        Return Countries._notset
    End Function
    ''' <summary>
    ''' Shared so that the constructor can call it inside the MyBase.New argument, before the
    ''' instance exists.
    ''' </summary>
    Private Shared ReadOnly Property Info(ID As Countries) As CountryInfoAttribute
        Get
            ' The attribute is read from the enum field named by ID.ToString(), so ID must be a
            ' named Countries member. GetCustomAttribute returns Nothing when that field has no
            ' CountryInfoAttribute.
            Dim Finfo As CountryInfoAttribute = DirectCast(GetType(Countries).GetField(ID.ToString()).GetCustomAttribute(GetType(CountryInfoAttribute)), CountryInfoAttribute)
            If Not (Finfo Is Nothing) Then Return Finfo
            ' Members without the attribute get a placeholder with empty strings, NotSet group,
            ' _unknown currency and _NA language. Construction still succeeds, and the inherited
            ' values are blank.
            Return New CountryInfoAttribute("", CountryGroups.NotSet, Currencies._unknown, Languages._NA, "")
        End Get
    End Property
    Public Sub New(Country As Countries)
        ' The base constructor call must be the first statement, which is why the shared lookup
        ' sits inline here. Country is assigned only after the base class is set up.
        MyBase.New(CountryInfo.Info(Country))
        Me._Country = Country
    End Sub
End Class
End Namespace
