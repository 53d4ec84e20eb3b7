' Declares numbered option sets for bank account printing and for an EET cash-register module.
' Description attributes hold the Czech display text for most members, and System.ComponentModel
' is imported for those attributes.
Imports System.ComponentModel

Namespace Banking

    ''' <summary>
    ''' Values start at 1, so the default value 0 of a variable of this type matches no member.
    ''' </summary>
    Public Enum BankAccountPrintingOptions

        TisknoutUcet = 1

        TisknoutIBAN = 2

    End Enum

End Namespace

Namespace CashRegister.CZ_EET

    Public Enum EET_Mode
        <Description("Bežný")> _
        Standard = 0
        ''' <summary>
        ''' Simple takes the implicit value 1, right after Standard.
        ''' </summary>
        <Description("Zjednodušený")> _
        Simple
    End Enum

    Public Enum EET_DOC_Type
        <Description("Faktura, Dobropis, Paragon")> _
        DOKLAD_DANOVY = 0
        <Description("Pokladní doklad")> _
        DOKLAD_NEDANOVY
    End Enum

    Public Enum EET_ErrCode

        ''' <summary>
        ''' The 0 member has no Description, unlike every other error code.
        ''' </summary>
        [_NA] = 0

        <Description("Problém s certifikátem!")> _
        CERT_FILE_ERR = 1

        ''' <summary>
        ''' The codes from here up to WEBSERVICE_RESPONSE_ERR are implicit and run from 2 to 10.
        ''' Inserting a member between them renumbers every later one, while SYS_ERR stays fixed at
        ''' 99.
        ''' </summary>
        <Description("Nesprávné heslo certifikátu!")> _
        CERT_PASS_ERR

        <Description("Chyba při generování PKP a BKP!")> _
        BKP_PKP_CODE_ERR

        <Description("Rozdílné UUID v požadavku a odpovědi!")> _
        DIFF_UUID_REQ_RES_ERR

        <Description("Rozdílné BKP v požadavku a odpovědi!")> _
        DIFF_BKP_REQ_RES_ERR

        <Description("Chyba při podepisování datové zprávy!")> _
        SIGN_RES_ERR

        <Description("Chyba v kódu PKP!")> _
        PKP_CODE_ERR

        <Description("Chybné informace o provozovně!")> _
        BRANCH_INFO_ERR

        <Description("Chyba v připojení k webové službě EET!")> _
        WEBSERVICE_CONN_ERR

        <Description("Chyba v odpovědi z webové služby EET!")> _
        WEBSERVICE_RESPONSE_ERR

        <Description("Systémová chyba služby EET!")> _
        SYS_ERR = 99

    End Enum

End Namespace
