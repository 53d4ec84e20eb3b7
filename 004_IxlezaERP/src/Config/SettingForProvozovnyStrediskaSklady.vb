' Builds Adresa values from three tables: the headquarters row with ID 1 in GLOBAL_SidloFirmy,
' branch rows in PROVOZOVNY_CIS_Strediska, and PROVOZOVNY rows. AdresaSidla picks between the
' first two from the session's IDStredisko. AdresaStrediska reads a branch row by an explicit ID.
' OldAdresaProvozovny starts from the AdresaSidla result and lays a PROVOZOVNY row's address over
' it. Each getter fills its implicit return value through a With block and trims every text column
' it reads. When no row matches, the getters write empty strings and set AdrIDStat to -1. All
' three log any exception with the current method and rethrow it.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ERP.Orders
Imports Ixleza.ERP.Partners
Imports Ixleza.ERP.Generic

Namespace Config
Public Class SettingForProvozovnyStrediskaSklady


    ''' <summary>
    ''' Returns the registered address for the session's branch. This is the company headquarters,
    ''' unless the branch is a separate company, in which case it is the branch's own row.
    ''' Exceptions are logged and then rethrown to the caller.
    ''' </summary>
    Public Shared ReadOnly Property AdresaSidla(CSI As Session) As Adresa
        Get
            ' With on the property name fills the getter's implicit return value in place. Using
            ' disposes the SQLCommand even when the Catch rethrows.
            With AdresaSidla
                Using sqlCmd As New SQLCommand()
                    Try

                        ' The SamostatnaFirma test picks both the table and the column set.
                        ' Headquarters reads ICO, DIC, PlatceDPH and SpisovaZnacka1 to 4. A
                        ' separate-company branch reads ADR_ICO and ADR_DIC, fixes PlatceDPH at
                        ' True and reads a single ADR_SpisovaZnacka column.
                        If Not Company.Branch.SamostatnaFirma(CSI.IDStredisko) Then

                            ' Headquarters is always the row with ID 1; if that row is missing,
                            ' control goes to the Else branch instead of raising.
                            sqlCmd.CommandText = "SELECT * FROM GLOBAL_SidloFirmy with (nolock) WHERE ID=1 "
                            If sqlCmd.Read Then
                                .Nazev = sqlCmd.Reader("ADR_Nazev").ToString.Trim
                                .AdrUlice = sqlCmd.Reader("ADR_Ulice").ToString.Trim
                                .AdrMesto = sqlCmd.Reader("ADR_Mesto").ToString.Trim
                                .AdrPSC = sqlCmd.Reader("ADR_PSC").ToString.Trim
                                .AdrOkres = sqlCmd.Reader("ADR_Okres").ToString.Trim
                                .AdrKraj = sqlCmd.Reader("ADR_Kraj").ToString.Trim
                                .AdrStat = sqlCmd.Reader("ADR_Stat").ToString.Trim
                                ' The country abbreviation comes from List.GetItem with the
                                ' numeric ADR_IDStat and argument 3. ADR_IDStat is converted with
                                ' -1 as the argument of ToInt32, the same value the not-found
                                ' branch stores in AdrIDStat.
                                .AdrStatZkratka = List.GetItem(sqlCmd.Reader("ADR_IDStat").ToString.ToInt32(-1), 3)
                                .AdrTelefon = sqlCmd.Reader("ADR_Telefon").ToString.Trim
                                .AdrFax = sqlCmd.Reader("ADR_Fax").ToString.Trim
                                .AdrMobil = sqlCmd.Reader("ADR_Mobil").ToString.Trim
                                .AdrEmail = sqlCmd.Reader("ADR_Email").ToString.Trim
                                .AdrWww = sqlCmd.Reader("ADR_Www").ToString.Trim
                                .AdrIDStat = sqlCmd.Reader("ADR_IDStat").ToString.ToInt32(-1)
                                .ICO = sqlCmd.Reader("ICO").ToString.Trim
                                .DIC = sqlCmd.Reader("DIC").ToString.Trim
                                .DIC2 = sqlCmd.Reader("ICDPH").ToString.Trim
                                ' PlatceDPH here comes from the column text through ToBoolean,
                                ' while the branch path below sets it to True for any row found.
                                .PlatceDPH = sqlCmd.Reader("PlatceDPH").ToString.ToBoolean
                                .SpisZnacka1 = sqlCmd.Reader("SpisovaZnacka1").ToString.Trim
                                .SpisZnacka2 = sqlCmd.Reader("SpisovaZnacka2").ToString.Trim
                                .SpisZnacka3 = sqlCmd.Reader("SpisovaZnacka3").ToString.Trim
                                .SpisZnacka4 = sqlCmd.Reader("SpisovaZnacka4").ToString.Trim
                                ' The four parts are joined with single spaces and the result is
                                ' not trimmed. For example, parts 'C', '123', '' and '' give 'C
                                ' 123  ' with two trailing spaces.
                                .SpisZnacka = .SpisZnacka1 & " " & .SpisZnacka2 & " " & .SpisZnacka3 & " " & .SpisZnacka4
                            Else
                                .Nazev = ""
                                .AdrUlice = ""
                                .AdrMesto = ""
                                .AdrPSC = ""
                                .AdrOkres = ""
                                .AdrKraj = ""
                                .AdrStat = ""
                                .AdrTelefon = ""
                                .AdrFax = ""
                                .AdrMobil = ""
                                .AdrEmail = ""
                                .AdrWww = ""
                                .AdrIDStat = -1
                                .ICO = ""
                                .DIC = ""
                                .DIC2 = ""
                                .PlatceDPH = False
                                .SpisZnacka1 = ""
                                .SpisZnacka2 = ""
                                .SpisZnacka3 = ""
                                .SpisZnacka4 = ""
                            End If
                        Else


                            ' A separate-company branch reads its own row with the same column
                            ' mapping as AdresaStrediska, so a column change made there belongs
                            ' here too.
                            sqlCmd.CommandText = "SELECT * FROM PROVOZOVNY_CIS_Strediska with (nolock) WHERE ID= " & CSI.IDStredisko
                            If sqlCmd.Read Then
                                .Nazev = sqlCmd.Reader("ADR_Nazev").ToString.Trim
                                .AdrUlice = sqlCmd.Reader("ADR_Ulice").ToString.Trim
                                .AdrMesto = sqlCmd.Reader("ADR_Mesto").ToString.Trim
                                .AdrPSC = sqlCmd.Reader("ADR_PSC").ToString.Trim
                                .AdrOkres = sqlCmd.Reader("ADR_Okres").ToString.Trim
                                .AdrKraj = sqlCmd.Reader("ADR_Kraj").ToString.Trim
                                .AdrStat = sqlCmd.Reader("ADR_Stat").ToString.Trim
                                .AdrStatZkratka = List.GetItem(sqlCmd.Reader("ADR_IDStat").ToString.ToInt32(-1), 3)
                                .AdrTelefon = sqlCmd.Reader("ADR_Telefon").ToString.Trim
                                .AdrFax = sqlCmd.Reader("ADR_Fax").ToString.Trim
                                .AdrMobil = sqlCmd.Reader("ADR_Mobil").ToString.Trim
                                .AdrEmail = sqlCmd.Reader("ADR_Email").ToString.Trim
                                .AdrWww = sqlCmd.Reader("ADR_Www").ToString.Trim
                                .AdrIDStat = sqlCmd.Reader("ADR_IDStat").ToString.ToInt32(-1)
                                .ICO = sqlCmd.Reader("ADR_ICO").ToString.Trim
                                .DIC = sqlCmd.Reader("ADR_DIC").ToString.Trim
                                .DIC2 = sqlCmd.Reader("ICDPH").ToString.Trim
                                ' No column is read for PlatceDPH on this path; every branch row
                                ' found counts as True. The single ADR_SpisovaZnacka value goes
                                ' straight into SpisZnacka while its four parts are set empty.
                                .PlatceDPH = True
                                .SpisZnacka1 = ""
                                .SpisZnacka2 = ""
                                .SpisZnacka3 = ""
                                .SpisZnacka4 = ""
                                .SpisZnacka = sqlCmd.Reader("ADR_SpisovaZnacka").ToString.Trim
                            Else
                                .Nazev = ""
                                .AdrUlice = ""
                                .AdrMesto = ""
                                .AdrPSC = ""
                                .AdrOkres = ""
                                .AdrKraj = ""
                                .AdrStat = ""
                                .AdrTelefon = ""
                                .AdrFax = ""
                                .AdrMobil = ""
                                .AdrEmail = ""
                                .AdrWww = ""
                                .AdrIDStat = -1
                                .ICO = ""
                                .DIC = ""
                                .DIC2 = ""
                                .PlatceDPH = False
                                .SpisZnacka1 = ""
                                .SpisZnacka2 = ""
                                .SpisZnacka3 = ""
                                .SpisZnacka4 = ""
                            End If

                        End If
                    Catch ex As Exception
                        ' GetCurrentMethod tags the log entry with this getter. The bare Throw
                        ' then passes the same exception on with its stack trace intact.
                        Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                        Throw
                    End Try
                End Using
            End With
        End Get
    End Property

    ''' <summary>
    ''' Reads any branch by explicit ID, with no Session and no SamostatnaFirma test. For a given ID
    ''' it fills the same fields, from the same columns, as the separate-company path of
    ''' AdresaSidla.
    ''' </summary>
    Public Shared ReadOnly Property AdresaStrediska(IDStredisko As Integer) As Adresa
        Get
            With AdresaStrediska
                Using sqlCmd As New SQLCommand()
                    Try
                        sqlCmd.CommandText = "SELECT * FROM PROVOZOVNY_CIS_Strediska with (nolock) WHERE ID=" & IDStredisko
                        ' An unknown IDStredisko gives empty fields, -1 and PlatceDPH False.
                        ' Errors are logged and rethrown.
                        If sqlCmd.Read Then
                            .Nazev = sqlCmd.Reader("ADR_Nazev").ToString.Trim
                            .AdrUlice = sqlCmd.Reader("ADR_Ulice").ToString.Trim
                            .AdrMesto = sqlCmd.Reader("ADR_Mesto").ToString.Trim
                            .AdrPSC = sqlCmd.Reader("ADR_PSC").ToString.Trim
                            .AdrOkres = sqlCmd.Reader("ADR_Okres").ToString.Trim
                            .AdrKraj = sqlCmd.Reader("ADR_Kraj").ToString.Trim
                            .AdrStat = sqlCmd.Reader("ADR_Stat").ToString.Trim
                            .AdrStatZkratka = List.GetItem(sqlCmd.Reader("ADR_IDStat").ToString.ToInt32(-1), 3)
                            .AdrTelefon = sqlCmd.Reader("ADR_Telefon").ToString.Trim
                            .AdrFax = sqlCmd.Reader("ADR_Fax").ToString.Trim
                            .AdrMobil = sqlCmd.Reader("ADR_Mobil").ToString.Trim
                            .AdrEmail = sqlCmd.Reader("ADR_Email").ToString.Trim
                            .AdrWww = sqlCmd.Reader("ADR_Www").ToString.Trim
                            .AdrIDStat = sqlCmd.Reader("ADR_IDStat").ToString.ToInt32(-1)
                            .ICO = sqlCmd.Reader("ADR_ICO").ToString.Trim
                            .DIC = sqlCmd.Reader("ADR_DIC").ToString.Trim
                            .DIC2 = sqlCmd.Reader("ICDPH").ToString.Trim
                            ' PlatceDPH is True for every found row and is False only when the ID
                            ' matches no row.
                            .PlatceDPH = True
                            .SpisZnacka1 = ""
                            .SpisZnacka2 = ""
                            .SpisZnacka3 = ""
                            .SpisZnacka4 = ""
                            .SpisZnacka = sqlCmd.Reader("ADR_SpisovaZnacka").ToString.Trim
                        Else
                            .Nazev = ""
                            .AdrUlice = ""
                            .AdrMesto = ""
                            .AdrPSC = ""
                            .AdrOkres = ""
                            .AdrKraj = ""
                            .AdrStat = ""
                            .AdrTelefon = ""
                            .AdrFax = ""
                            .AdrMobil = ""
                            .AdrEmail = ""
                            .AdrWww = ""
                            .AdrIDStat = -1
                            .ICO = ""
                            .DIC = ""
                            .DIC2 = ""
                            .PlatceDPH = False
                            .SpisZnacka1 = ""
                            .SpisZnacka2 = ""
                            .SpisZnacka3 = ""
                            .SpisZnacka4 = ""
                        End If
                    Catch ex As Exception
                        Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                        Throw
                    End Try
                End Using
            End With
        End Get
    End Property


    ''' <summary>
    ''' Name, ICO, DIC, PlatceDPH and SpisZnacka are never assigned after the AdresaSidla call, so
    ''' they always come from the session's registered address. Only the address and contact fields
    ''' can come from the PROVOZOVNY row.
    ''' </summary>
    Public Shared ReadOnly Property OldAdresaProvozovny(CSI As Session, ID As Integer) As Adresa
        Get
            With OldAdresaProvozovny
                Try
                    ' An ID below 1, such as 0 or -5, skips the lookup, and Exit Property returns
                    ' the AdresaSidla result unchanged.
                    If ID < 1 Then
                        OldAdresaProvozovny = AdresaSidla(CSI)
                        Exit Property
                    End If

                    ' The session's registered address is the base; the branches below overwrite
                    ' only selected fields of it.
                    OldAdresaProvozovny = AdresaSidla(CSI)

                    Using sqlCmd As New SQLCommand()
                        sqlCmd.CommandText = "SELECT * FROM PROVOZOVNY with (nolock) WHERE ID=" & ID
                        If sqlCmd.Read Then
                            ' A nonzero ADR_JakoSidlo keeps the AdresaSidla address. For example,
                            ' a row with 1 returns AdresaSidla field for field, while 0 replaces
                            ' street through website and AdrIDStat with the row's own values.
                            If sqlCmd.Reader("ADR_JakoSidlo").ToString.ToInt32() = 0 Then
                                .AdrUlice = sqlCmd.Reader("ADR_Ulice").ToString.Trim
                                .AdrMesto = sqlCmd.Reader("ADR_Mesto").ToString.Trim
                                .AdrPSC = sqlCmd.Reader("ADR_PSC").ToString.Trim
                                .AdrOkres = sqlCmd.Reader("ADR_Okres").ToString.Trim
                                .AdrKraj = sqlCmd.Reader("ADR_Kraj").ToString.Trim
                                .AdrStat = sqlCmd.Reader("ADR_Stat").ToString.Trim
                                .AdrStatZkratka = List.GetItem(sqlCmd.Reader("ADR_IDStat").ToString.ToInt32(-1), 3)
                                .AdrTelefon = sqlCmd.Reader("ADR_Telefon").ToString.Trim
                                .AdrFax = sqlCmd.Reader("ADR_Fax").ToString.Trim
                                .AdrMobil = sqlCmd.Reader("ADR_Mobil").ToString.Trim
                                .AdrEmail = sqlCmd.Reader("ADR_Email").ToString.Trim
                                .AdrWww = sqlCmd.Reader("ADR_Www").ToString.Trim
                                .AdrIDStat = sqlCmd.Reader("ADR_IDStat").ToString.ToInt32(-1)
                            End If
                        Else
                            ' A missing PROVOZOVNY row blanks the address and contact fields,
                            ' AdrStatZkratka included, and sets AdrIDStat to -1. The name and tax
                            ' fields taken from AdresaSidla stay in place.
                            .AdrUlice = ""
                            .AdrMesto = ""
                            .AdrPSC = ""
                            .AdrOkres = ""
                            .AdrKraj = ""
                            .AdrStatZkratka = ""
                            .AdrStat = ""
                            .AdrTelefon = ""
                            .AdrFax = ""
                            .AdrMobil = ""
                            .AdrEmail = ""
                            .AdrWww = ""
                            .AdrIDStat = -1
                        End If
                    End Using
                Catch ex As Exception
                    ' The AdresaSidla calls sit inside this Try, so a failure there is logged
                    ' twice, once inside AdresaSidla and once here, before it reaches the caller.
                    Errors.Logger.LogEx(ex, System.Reflection.MethodInfo.GetCurrentMethod)
                    Throw
                End Try
            End With
        End Get
    End Property

End Class
End Namespace
