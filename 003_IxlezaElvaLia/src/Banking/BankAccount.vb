Namespace Banking
''' <summary>
''' Základní třída popisující bankovní účet dané firmy
''' </summary>
''' <remarks></remarks>
Public MustInherit Class BankAccount
  ''' <summary>
  ''' Only ID and Valid come from here; every other field keeps its initializer until a derived
  ''' class or caller sets it, so IDMena stays -1 and the texts stay empty.
  ''' </summary>
  Public Sub New(ID As Integer, Valid As Boolean)
    ' Valid says whether the record can be worked with at all. It is separate from JePlatny, which
    ' stays False unless set explicitly.
    Me.Valid = Valid
    ' The -1 default of ID is always replaced, since this is the only constructor.
    Me.ID = ID
  End Sub
  ''' <summary>
  ''' ID bankovního účtu vedeného pro danou firmu
  ''' </summary>
  ''' <remarks></remarks>
  Public Property ID As Integer = -1

  ''' <summary>
  ''' Název banky, v které je účet veden
  ''' </summary>
  ''' <remarks></remarks>
  Public Property NazevBanky As String = ""

  ''' <summary>
  ''' Kód banky
  ''' </summary>
  ''' <remarks></remarks>
  Public Property KodBanky As String = ""


  ''' <summary>
  ''' ID Měny dle číselníku
  ''' </summary>
  Public Property IDMena As Integer = -1
  ''' <summary>
  ''' Název měny účtu
  ''' </summary>
  ''' <remarks></remarks>
  Public Property Mena As String = ""

  ''' <summary>
  ''' Předčíslí bankovního účtu
  ''' </summary>
  ''' <remarks></remarks>
  Public Property Ucet_Predcisli As String = ""

  ''' <summary>
  ''' Číslo bankovního účtu
  ''' </summary>
  ''' <remarks></remarks>
  Public Property Ucet_Cislo As String = ""

  ''' <summary>
  ''' T = Účet je třeba tisknout do potvrzení o spolupráci
  ''' </summary>
  ''' <remarks></remarks>
  Public Property VolbyTisku As BankAccountPrintingOptions = BankAccountPrintingOptions.TisknoutUcet

  ''' <summary>
  ''' Kompletní, hezky formátovaný číselný účet
  ''' </summary>
  ''' <remarks></remarks>
  Public Property Ucet_Kompletni As String = ""

  ''' <summary>
  ''' SWIFT (BIC) kód banky
  ''' </summary>
  ''' <remarks></remarks>
  Public Property num_Swift As String = ""

  ''' <summary>
  ''' International Bank Account number
  ''' </summary>
  ''' <remarks></remarks>
  Public Property num_IBAN As String = ""

  ''' <summary>
  ''' Bankleitzahl číslo banky
  ''' </summary>
  ''' <remarks></remarks>
  Public Property num_BLZ As String = ""

  ''' <summary>
  ''' Bankovní účet může být zneplatněn, ale nemusí jej smazat a musel nahradit jiným
  ''' </summary>
  ''' <remarks></remarks>
  Public Property JePlatny As Boolean = False

  ''' <summary>
  ''' Hlavní bankovní účet
  ''' </summary>
  ''' <remarks></remarks>
  Public Property JeHlavni As Boolean = False

  ''' <summary>
  ''' Libovolný textový popis k bankovnímu účtu
  ''' </summary>
  ''' <remarks></remarks>
  Public Property Popis As String = ""

  ''' <summary>
  ''' Textový výpis systémového čísla účtu. Např. pro ověření transparentního účtu
  ''' </summary>
  ''' <remarks></remarks>
  Public Property SystemoveCisloUctu As String = ""

  ''' <summary>
  ''' Systémové textové číslo účtu, ale naformátovaný pro tisk
  ''' </summary>
  ''' <remarks></remarks>
  Public Property CisloUctuProTisk As String = ""

  ''' <summary>
  ''' Pokud došlo k chybě či nedostatku informací nelze pracovat
  ''' </summary>
  ''' <remarks></remarks>
  Public Property Valid As Boolean = False
End Class
End Namespace
