' Defines PPL carrier options and stores them in the database. It has country, weekday and
' product-code enums, a display name for each product, and a settings object kept as XML for each
' transport record. XMLSettings reads and writes that XML in DOPRAVA_CIS_SeznamDoprav, keyed by
' transport ID, through the XML property the settings object inherits from TaskInfoConfiguration.
' AddPPLSettingsToPackingLabel records the chosen product and three flags for one packing label in
' a separate table. Every database method logs and swallows its exceptions, so callers see
' defaults, a silently skipped write, or False.
#Region "Imports"
Imports System.Reflection
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia.SQLClient

#End Region

Namespace Transportation.PPL

    Public Class PPL_MyAPI

#Region "CountryCodes"
        ''' <summary>
        ''' Each country has an explicit value from 1 to 29, so the number, not the declaration
        ''' order, identifies it.
        ''' </summary>
        Public Enum PPLCountryCodes
            CZ = 1
            DE = 2
            GB = 3
            SK = 4
            AT = 5
            PL = 6
            CH = 7
            FI = 8
            HU = 9
            SI = 10
            LV = 11
            EE = 12
            LT = 13
            BE = 14
            DK = 15
            ES = 16
            FR = 17
            EI = 18
            IT = 19
            NL = 20
            NO = 21
            PT = 22
            SE = 23
            RO = 24
            BG = 25
            GR = 26
            HR = 27
            TR = 28
            LU = 29
        End Enum
#End Region


#Region "PPL Days"
        ''' <summary>
        ''' Numbering starts at Sunday = 1, one above the .NET DayOfWeek values, so converting a
        ''' DayOfWeek needs +1; DayOfWeek.Monday (1) becomes PPLDay.Monday (2).
        ''' </summary>
        Public Enum PPLDay
            Sunday = 1
            Monday = 2
            Tuesday = 3
            Wednesday = 4
            Thursday = 5
            Friday = 6
            Saturday = 7
        End Enum


#End Region

        ''' <summary>
        ''' Settings object for one transport record; XMLSettings loads it and saves it through the
        ''' inherited XML property.
        ''' </summary>
        Public Class PPLMyAPIServices
            Inherits Ixleza.ERP.Config.TaskInfoConfiguration

#Region "Properties"

            ''' <summary>
            ''' XMLSettings hands back these defaults (all flags False, product code 1) if reading
            ''' fails before the XML is assigned.
            ''' </summary>
            Public Sub New()
                SobotniDoruceni = False
                Pripojisteni = False
                VecerniDoruceni = False
                PPLSluzba = PPLProductCodes.PPLParcelCZBussiness
            End Sub

            ''' <summary>
            ''' The values are not contiguous: 3 to 6, 12, 17, 18 and 21 to 35 are unused.
            ''' AddPPLSettingsToPackingLabel stores them as integers, so existing numbers must not
            ''' change.
            ''' </summary>
            Public Enum PPLProductCodes As Integer

                PPLParcelCZBussiness = 1
                PPLParcelCZBussinessDobirka = 2
                PPLParcelCZDopoledniBalik = 7
                PPLParcelCZDopoledniBalikDobirka = 8
                ExportniBalik = 9
                ExportniBalikDobirka = 10
                PPLParcelImport = 11
                PPLParcelCZPrivate = 13
                PPLParcelCZPrivateDobirka = 14
                FiremniPaleta = 15
                FiremniPaletaDobirka = 16
                SoukromaPaleta = 19
                SoukromaPaletaDobirka = 20
                PPLParcelConnect = 36
                PPLParcelConnectDobirka = 37
                PPLParcelInternational = 38

            End Enum

            Public Property SobotniDoruceni As Boolean

            Public Property Pripojisteni As Boolean

            Public Property VecerniDoruceni As Boolean

            Public Property PPLSluzba As PPLProductCodes

#End Region

        End Class

#Region "GetProductNames"
        ''' <summary>
        ''' Maps each defined product code to its display label; any other integer cast to the enum,
        ''' such as 3, falls to Case Else and returns an empty string.
        ''' </summary>
        Public Shared Function GetProductName(ByVal Product As PPLMyAPIServices.PPLProductCodes) As String

            Select Case (Product)
                Case PPLMyAPIServices.PPLProductCodes.PPLParcelCZBussiness
                    Return "PPL Parcel CZ Bussiness"
                Case PPLMyAPIServices.PPLProductCodes.PPLParcelCZBussinessDobirka
                    Return "PPL Parcel CZ Bussiness + Dobírka"
                Case PPLMyAPIServices.PPLProductCodes.PPLParcelCZDopoledniBalik
                    Return "PPL Parcel CZ Dopolední Balík"
                Case PPLMyAPIServices.PPLProductCodes.PPLParcelCZDopoledniBalikDobirka
                    Return "PPL Parcel CZ Dopolední Balík + Dobírka"
                Case PPLMyAPIServices.PPLProductCodes.ExportniBalik
                    Return "Exportní Balík"
                Case PPLMyAPIServices.PPLProductCodes.ExportniBalikDobirka
                    Return "Exportní Balík + Dobírka"
                Case PPLMyAPIServices.PPLProductCodes.PPLParcelImport
                    Return "PPL Parcel Import"
                Case PPLMyAPIServices.PPLProductCodes.PPLParcelCZPrivate
                    Return "PPL Parcel CZ Private"
                Case PPLMyAPIServices.PPLProductCodes.PPLParcelCZPrivateDobirka
                    Return "PPL Parcel CZ Private + Dobírka"
                Case PPLMyAPIServices.PPLProductCodes.FiremniPaleta
                    Return "Firemní Paleta"
                Case PPLMyAPIServices.PPLProductCodes.FiremniPaletaDobirka
                    Return "Firemní Paleta + Dobírka"
                Case PPLMyAPIServices.PPLProductCodes.SoukromaPaleta
                    Return "Soukromá Paleta"
                Case PPLMyAPIServices.PPLProductCodes.SoukromaPaletaDobirka
                    Return "Soukromá Paleta + Dobírka"
                Case PPLMyAPIServices.PPLProductCodes.PPLParcelConnect
                    Return "PPL Parcel Connect"
                Case PPLMyAPIServices.PPLProductCodes.PPLParcelConnectDobirka
                    Return "PPL Parcel Connect + Dobírka"
                Case PPLMyAPIServices.PPLProductCodes.PPLParcelInternational
                    Return "PPL Parcel International"
                Case Else : Return ""
            End Select

        End Function

#End Region


#Region "Properties"

        ''' <summary>
        ''' Indexed by transport ID: reading builds a fresh settings object and loads the stored XML
        ''' into it, while assigning writes the object's XML back to the same row.
        ''' </summary>
        Public Shared Property XMLSettings(IDDoprava As Integer) As PPLMyAPIServices
            Get

                Using cmd As New SQLCommand

                    ' This is created before the Try block so the Catch branch can still return a
                    ' defaulted object instead of Nothing.
                    Dim services As New PPLMyAPIServices

                    Try

                        ' Získání XML Stringu
                        cmd.CommandText = "SELECT XMLSettings FROM DOPRAVA_CIS_SeznamDoprav WHERE ID=@ID"
                        cmd.AddParameter("ID", Data.SqlDbType.Int, IDDoprava)
                        ' Whatever ScalarString returns goes unparsed to the inherited XML
                        ' property.
                        services.XML = cmd.ScalarString

                        Return services

                    Catch ex As Exception

                        ' On failure the getter logs the error and returns the constructor defaults.
                        Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                        Return services


                    End Try
                End Using
            End Get

            Set(value As PPLMyAPIServices)

                ' Write failures are only logged, including a Nothing value whose XML access
                ' throws. An ID that matches no row updates nothing and is not reported either.
                Using cmd As New SQLCommand

                    Try

                        ' Update Daty
                        cmd.CommandText = "UPDATE DOPRAVA_CIS_SeznamDoprav SET XMLSettings=@XML WHERE ID=@ID "
                        cmd.AddParameter("XML", Data.SqlDbType.NVarChar, value.XML)
                        cmd.AddParameter("ID", Data.SqlDbType.Int, IDDoprava)
                        cmd.ExecuteNonQuery()

                    Catch ex As Exception

                        Logger.LogEx(ex, MethodBase.GetCurrentMethod)

                    End Try
                End Using

            End Set
        End Property

#End Region

        ''' <summary>
        ''' Inserts one row per call with no duplicate check, so a second call for the same label
        ''' adds another row unless a table constraint rejects it. Returns True on success and False
        ''' after logging any error.
        ''' </summary>
        Public Shared Function AddPPLSettingsToPackingLabel(_IDNakladovyList As Integer, _IDDoprava As Integer, _PPLProduct As PPLMyAPIServices.PPLProductCodes, _SD As Boolean, _ED As Boolean, _INSR As Boolean) As Boolean

            Using cmd As New SQLCommand

                Try
                    cmd.CommandText = "INSERT INTO DOPRAVA_NakladoveListy_PPL (ID_NakladovyList,ID_Doprava,PPLProduct,SD,ED,INSR) VALUES (@IDNL, @IDDOPRAVA,@PPLPRODUCT,@SD,@ED,@INSR) "
                    cmd.AddParameter("IDNL", Data.SqlDbType.Int, _IDNakladovyList)
                    cmd.AddParameter("IDDOPRAVA", Data.SqlDbType.Int, _IDDoprava)
                    ' The enum is stored as its integer value; PPLParcelConnect is saved as 36.
                    cmd.AddParameter("PPLPRODUCT", Data.SqlDbType.Int, _PPLProduct)
                    ' Flags are stored as integers 1 or 0 rather than bit values.
                    cmd.AddParameter("SD", Data.SqlDbType.Int, If(_SD, 1, 0))
                    cmd.AddParameter("ED", Data.SqlDbType.Int, If(_ED, 1, 0))
                    cmd.AddParameter("INSR", Data.SqlDbType.Int, If(_INSR, 1, 0))
                    cmd.ExecuteNonQuery()
                    Return True
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod)
                    Return False
                End Try
            End Using
        End Function

    End Class

End Namespace
