' Shared licence helpers that read and write usage figures straight from the database and decide
' which main-menu entries the session's client licence unlocks. Online-user counts query
' _Sysevents_Users filtered by application type. When the licence's support-user list is
' non-blank, the IDs in it are left out. Used totals live in the GLOBAL_SidloFirmy row with ID 1,
' and the setters overwrite that row directly. Most getters catch any exception and fall back to
' False or 0, so a failed query looks like no usage; IsUserLoggedIn and both setters let errors
' reach the caller.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.[Enum]
Imports Ixleza.ElvaLia.SQLClient
Imports System.Runtime.CompilerServices

Namespace Licencing
    ''' <summary>
    ''' Licencing UI helper
    ''' </summary>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)>
    Public Class UI
        Public Shared ReadOnly Property IsOwnerDorvoniaTrading As Boolean
            Get
                Try
                    ' Reads setting 55 from the global settings table, and any error while
                    ' querying or converting the value ends as False through the Catch.
                    Using cmd As New SQLCommand("SELECT SET_Value FROM Z_SYSTEM_GLOBAL_SETTING WHERE SET_ID=55")
                        Return cmd.ScalarBoolean
                    End Using
                Catch
                    Return False
                End Try
            End Get
        End Property

        Public Shared ReadOnly Property GetUniqueUserOnline(ByVal AppType As AppType) As Integer
            Get
                Try
                    Using cmd As New SQLCommand
                        ' The derived table holds distinct user IDs, so a user with several
                        ' sessions counts once. The support list is spliced in as SQL list syntax,
                        ' so "5,7" gives NOT IN (5,7). AppType is concatenated as its integer, so
                        ' Client yields apptype=1.
                        cmd.CommandText = "select COUNT(ID_Uzivatel) as Pocet From ( select DISTINCT(ID_Uzivatel) as ID_Uzivatel from _Sysevents_Users  with (nolock) where apptype=" & AppType & " " & If(Session.Info.Licence.SupportUserIDsList.Trim.Length > 0, " AND ID_Uzivatel NOT IN (" & Session.Info.Licence.SupportUserIDsList & ") ", "") & " ) DTBL"
                        Return cmd.ScalarInt32
                    End Using
                Catch
                    Return 0
                End Try
            End Get
        End Property

        Public Shared ReadOnly Property GetTotalUserOnline(ByVal appType As AppType) As Integer
            Get
                Try
                    Using cmd As New SQLCommand
                        ' Unlike the unique count, every row is counted, so one user with two
                        ' sessions of the same app type adds 2.
                        cmd.CommandText = "select COUNT(ID_uzivatel) as Pocet from _Sysevents_Users  with (nolock) WHERE AppType = " & appType & " " & If(Session.Info.Licence.SupportUserIDsList.Trim.Length > 0, " AND ID_Uzivatel NOT IN (" & Session.Info.Licence.SupportUserIDsList & ") ", "")
                        Return cmd.ScalarInt32
                    End Using
                Catch
                    Return 0
                End Try
            End Get
        End Property

        Public Shared Property UsedTotalCount As Integer
            Get
                Try
                    Using cmd As New SQLCommand
                        ' ISNULL turns a NULL UsedTotal into 0, so an unset column and a failed
                        ' query both read as 0.
                        cmd.CommandText = "SELECT ISNULL(UsedTotal,0) as Used FROM GLOBAL_SidloFirmy WITH (NOLOCK) WHERE ID=1 "
                        Return cmd.ScalarInt32
                    End Using
                Catch
                    Return 0
                End Try
            End Get
            Set(value As Integer)
                Using cmd As New SQLCommand
                    ' Overwrites the stored value rather than adding to it, so callers must pass
                    ' the new absolute total.
                    cmd.CommandText = "UPDATE GLOBAL_SidloFirmy SET UsedTotal=" & value & " WHERE ID=1"
                    cmd.ExecuteNonQuery()
                End Using
            End Set
        End Property

        Public Shared Property UsedUniqueCount As Integer
            Get
                Try
                    Using cmd As New SQLCommand
                        cmd.CommandText = "SELECT ISNULL(UsedUnique,0) as Used FROM GLOBAL_SidloFirmy WITH (NOLOCK) WHERE ID=1 "
                        Return cmd.ScalarInt32
                    End Using
                Catch
                    Return 0
                End Try
            End Get
            Set(value As Integer)
                ' Same absolute overwrite as UsedTotalCount, applied to the UsedUnique column of
                ' the same row.
                Using cmd As New SQLCommand("UPDATE GLOBAL_SidloFirmy SET UsedUnique=" & value & " WHERE ID=1")
                    cmd.ExecuteNonQuery()
                End Using
            End Set
        End Property

        Public Shared ReadOnly Property IsUserLoggedIn(ByVal IDUser As Integer, ByVal appType As AppType) As Boolean
            Get
                ' True when the user has at least one session row for that app type; two rows give
                ' a count of 2 and still True.
                Using cmd As New SQLCommand("select COUNT(ID_uzivatel) as Pocet from _Sysevents_Users  with (nolock) WHERE AppType = " & appType & " AND ID_Uzivatel=" & IDUser)
                    Return cmd.ScalarInt32 > 0
                End Using
            End Get
        End Property

        ''' <summary>
        ''' Gets the item availability.
        ''' </summary>
        Public Shared Function GetMainMenuItemAvailability(ByVal ItemKey As String) As Boolean
            ' Starting at True leaves every key not listed below available, so only the listed
            ' keys depend on a licence module.
            Dim Availability As Boolean = True
            Select Case ItemKey
                Case "TACDOC_SEARCH"
                    Availability = Session.Info.Licence.ClientLicence.TecDoc.AccessAllowed
                Case "ADVCOMP"
                    Availability = Session.Info.Licence.ClientLicence.AdvancedComparator.AccessAllowed
                ' Several menu keys share one licence module, so all keys in a Case are enabled or
                ' hidden together.
                Case "ADVANCED_REP_PARTNERS", "GRAFY_OBRATY"
                    Availability = Session.Info.Licence.ClientLicence.AdvancedReporting.AccessAllowed
                Case "CROSS_FIND", "CROSS_HLEDANIVLS", "CROSS_IMPORT"
                    Availability = Session.Info.Licence.ClientLicence.Cross.AccessAllowed
                Case "DOCHAZKA_LABEL", "DOCHAZKA_PREHLED", "DOCHAZKA_PREHLEDHROMADNY"
                    Availability = Session.Info.Licence.ClientLicence.Dochazka.AccessAllowed
                Case "MZDY_HODNOCENI_LABEL", "MZDY_NAVRH", "MZDY_ODMENYPOKUTY", "MZDY_PRIPLATKYSRAZKY", "MZDY_HODNOTY"
                    Availability = Session.Info.Licence.ClientLicence.Personalistika.AccessAllowed
                Case "SKLAD_UMISTENI"
                    Availability = Session.Info.Licence.ClientLicence.SpravceSkladu.AccessAllowed
                Case "EVIDENCE_MAJETEK", "LIKVIDACE_MAJETEK", "UCTO_HLAVNIKNIHA", "UCTO_DENIK", "UCTO_DENIK_SUMY", "UCTO_INVENTARIZACE", "UCTO_VYKAZY",
                        "UCTO_ZAVERKA", "UCTO_KONTROLADOKLADU", "POCATECNI_STAVY", "UCTO_NASTROJE", "DPH_PREHLED_PLNENI", "UCTO_OSNOVA", "KURZ_LISTEK",
                        "PRIRUSTKY_SKLAD", "UBYTKY_SKLAD", "ZAVAZKY_SEZNAM_UCETNI", "POHLEDAVKY_SEZNAM_UCETNI"
                    Availability = Session.Info.Licence.ClientLicence.Ucetnictvi_Majetek.AccessAllowed
            End Select
            Return Availability
        End Function

        ''' <summary>
        ''' Specifies the type of user's app
        ''' </summary>
        Public Enum AppType As Integer
            ''' <summary>
            ''' These integer values are what the online-user queries embed as the AppType filter.
            ''' </summary>
            Client = 1
            Server = 2
        End Enum
    End Class
End Namespace
