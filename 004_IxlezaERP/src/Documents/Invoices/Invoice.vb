' Reads invoice header values from the DOKLADY row with the given ID and works out how much of the
' invoice has been paid. Castka is the main path: it loads the stored amounts, currencies and
' exchange rates, then calls UhrazenaCastka and UhrazenaCastka_Cizi to sum the matching
' DOKLADY_Uhrady payment rows, and from those sums derives the remaining balance and payment
' state. DocumentText builds a label from CisloDokladu, CisloInterni and the partner name. Every
' member is Shared and opens its own command, so no state is kept between calls.
Imports System.Reflection
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Partners
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Documents.Invoices
Public Class Invoice
    Inherits DocumentBase

    Public Shared ReadOnly Property CisloDokladu(ID As Integer) As String
        Get
            Return Database.Values.DBValue_String(ID, Database.TablesForValues.DOKLADY, "Cislo_Dokladu", "")
        End Get
    End Property

    Public Shared ReadOnly Property CisloInterni(ID As Integer) As String
        Get
            Return Database.Values.DBValue_String(ID, Database.TablesForValues.DOKLADY, "Cislo_Interni", "")
        End Get
    End Property

    Public Shared ReadOnly Property IDDodavatel(ID As Integer) As Integer
        Get
            ' Reads the ID_Kontakt column; DocumentText passes this value to Partner.Name to get
            ' the name for the label.
            Return Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY, "ID_Kontakt", -1, True)
        End Get
    End Property

    ''' <summary>
    ''' The getter casts the stored integer to DocumentPosition, and the setter writes the enum's
    ''' integer value back to ID_TypDokladu.
    ''' </summary>
    Public Shared Property Typ(ID As Integer) As DocumentPosition
        Get
            Return CType(Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY, "ID_TypDokladu", -1, True), DocumentPosition)
        End Get
        Set(value As DocumentPosition)
            Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY, "ID_TypDokladu", 0, False) = value
        End Set
    End Property

    ''' <summary>
    ''' Same as the two-argument overload with IncludeTemporary = True, so temporary payment rows
    ''' count as paid.
    ''' </summary>
    Public Shared ReadOnly Property Castka(ID As Integer) As CastkaDokladu
        Get
            Return Castka(ID, True)
        End Get
    End Property

    ''' <summary>
    ''' Builds the full amount summary in one pass: stored totals from DOKLADY, paid sums from the
    ''' payment table, then derived remaining amounts, payment state and exchange rate. The domestic
    ''' and foreign figures are worked out separately, so each has its own remaining balance.
    ''' </summary>
    Public Shared ReadOnly Property Castka(ID As Integer, IncludeTemporary As Boolean) As CastkaDokladu
        Get
            Dim ret As CastkaDokladu
            Using CommandSQL As New SQLCommand
                Try
                    CommandSQL.CommandText = "SELECT " &
                                             "    Je_Zahranicni, Castka, Castka_Cizi, ID_Mena, ID_Mena_Cizi, " &
                                             "Kurz2, Kurz, ID_TypDokladu, Castka_Zaloha, Castka_Zaloha_Cizi, Castka_Zaklad, Castka_DPH " &
                                             "FROM " &
                                             "      DOKLADY with (nolock) WHERE     " &
                                             " ID=" & ID
                    If CommandSQL.Read = True Then
                        With ret
                            .Castka = CommandSQL.Reader("Castka").ToString.ToDouble
                            .Castka_Cizi = CommandSQL.Reader("Castka_Cizi").ToString.ToDouble
                            .Castka_Zaloha = CommandSQL.Reader("Castka_Zaloha").ToString.ToDouble
                            .Castka_Zaloha_Cizi = CommandSQL.Reader("Castka_Zaloha_Cizi").ToString.ToDouble
                            .Castka_Zaklad = CommandSQL.Reader("Castka_Zaklad").ToString.ToDouble
                            .Castka_DPH = CommandSQL.Reader("Castka_DPH").ToString.ToDouble
                            .IDMena = CommandSQL.Reader("ID_Mena").ToString.ToInt32(-1)
                            .IDMenaCizi = CommandSQL.Reader("ID_Mena_Cizi").ToString.ToInt32(-1)

                            ' The invoice counts as foreign-currency only when the two currency
                            ' IDs differ; equal IDs, including two unreadable ones, mean a
                            ' single-currency invoice.
                            If .IDMena <> .IDMenaCizi Then
                                .DokladVCiziMene = True
                            Else
                                .DokladVCiziMene = False
                            End If

                            ' When no foreign amount is stored, the domestic total stands in, so
                            ' the foreign remaining balance is still computed against a real
                            ' total.
                            If .Castka_Cizi = 0 Then
                                .Castka_Cizi = .Castka
                            End If

                            ' Each call runs its own SUM query over DOKLADY_Uhrady and receives
                            ' the same IncludeTemporary flag, so both sums cover the same set of
                            ' payment rows.
                            .Castka_Uhrazeno = UhrazenaCastka(ID, IncludeTemporary)
                            .Castka_Uhrazeno_Cizi = UhrazenaCastka_Cizi(ID, IncludeTemporary)
                            .Castka_ZbyvaUhradit = .Castka - .Castka_Uhrazeno
                            .Castka_ZbyvaUhradit_Cizi = .Castka_Cizi - .Castka_Uhrazeno_Cizi

                            ' The fully-paid test runs before the partial test, so a tiny
                            ' remainder counts as paid even though something was paid. Example:
                            ' total 1000 and paid 999.996 leaves 0.004, which is under 0.005, so
                            ' the state is Uhrazeno. With total 100 and paid 150, the remainder is
                            ' -50; its absolute value fails the first test, so the state is
                            ' CastecneUhrazeno.
                            If Math.Abs(.Castka_ZbyvaUhradit) < 0.005 Then
                                .Uhrada = StavDokladu.Uhrazeno
                            ElseIf Math.Abs(.Castka_Uhrazeno) > 0.0 Then
                                .Uhrada = StavDokladu.CastecneUhrazeno
                            Else
                                .Uhrada = StavDokladu.Neuhrazeno
                            End If

                            ' Kurz2 is preferred, and the older Kurz column is used only when
                            ' Kurz2 reads as zero.
                            .Kurz = CommandSQL.Reader("Kurz2").ToString.ToDouble
                            If .Kurz = 0.0 Then
                                .Kurz = CommandSQL.Reader("Kurz").ToString.ToDouble
                            End If

                            ' This runs after the state has been chosen and uses a smaller 0.001
                            ' threshold. In the 0.004 example above, the state is Uhrazeno but the
                            ' remaining amount stays 0.004.
                            If Math.Abs(.Castka_ZbyvaUhradit) < 0.001 Then .Castka_ZbyvaUhradit = 0
                            If Math.Abs(.Castka_ZbyvaUhradit_Cizi) < 0.001 Then .Castka_ZbyvaUhradit_Cizi = 0
                        End With
                    Else
                        ' When no row matches, the result is all zeros with state Uhrazeno and
                        ' rate 1.0, so a missing invoice reads as settled.
                        ret.Castka = 0
                        ret.Castka_Cizi = 0
                        ret.Castka_Zaklad = 0
                        ret.Castka_DPH = 0
                        ret.IDMena = 0
                        ret.IDMenaCizi = 0
                        ret.DokladVCiziMene = False
                        ret.Castka_Zaloha = 0
                        ret.Castka_Zaloha_Cizi = 0
                        ret.Castka_Uhrazeno = 0
                        ret.Castka_Uhrazeno_Cizi = 0
                        ret.Castka_ZbyvaUhradit = 0
                        ret.Castka_ZbyvaUhradit_Cizi = 0
                        ret.Uhrada = StavDokladu.Uhrazeno
                        ret.Kurz = 1.0
                    End If
                Catch ex As Exception
                    ' Any failure is logged, the result is cleared and the exception is passed
                    ' on to the caller.
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod())

                    ret.Castka = 0
                    ret.Castka_Cizi = 0
                    ret.Castka_Zaklad = 0
                    ret.Castka_DPH = 0
                    ret.IDMena = 0
                    ret.IDMenaCizi = 0
                    ret.DokladVCiziMene = False
                    ret.Castka_Zaloha = 0
                    ret.Castka_Zaloha_Cizi = 0
                    ret.Castka_Uhrazeno = 0
                    ret.Castka_Uhrazeno_Cizi = 0
                    ret.Castka_ZbyvaUhradit = 0
                    ret.Castka_ZbyvaUhradit_Cizi = 0
                    ret.Uhrada = StavDokladu.Uhrazeno
                    ret.Kurz = 1.0
                    Throw
                End Try
            End Using

            Return ret
        End Get
    End Property

    ''' <summary>
    ''' Sums Castka over the document's payment rows. When IncludeTemporary is False, rows flagged
    ''' IsTemporary = 1 are left out, and isnull makes a NULL flag count as non-temporary. On
    ''' failure the error is logged and 0.0 is returned, so Castka then treats the invoice as unpaid
    ''' rather than failing.
    ''' </summary>
    Public Shared ReadOnly Property UhrazenaCastka(ID As Integer, IncludeTemporary As Boolean) As Double
        Get
            Using CmdSQL As New SQLCommand
                Try
                    CmdSQL.CommandText = " SELECT" &
                                         "     SUM(Castka) AS Sum_Castka " &
                                         " FROM " &
                                         "      DOKLADY_Uhrady with (nolock) " &
                                         " WHERE " &
                                         "     ID_Doklad = " & ID &
                                         " " & vbTab & vbTab & vbTab & If(IncludeTemporary = False, " AND isnull(IsTemporary,0)=0 ", "") & " "
                    Return CmdSQL.ScalarDouble
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod())
                    Return 0.0
                End Try
            End Using
        End Get
    End Property

    ''' <summary>
    ''' Same query as UhrazenaCastka but over Castka_Cizi, giving the paid amount in the foreign
    ''' currency.
    ''' </summary>
    Public Shared ReadOnly Property UhrazenaCastka_Cizi(ID As Integer, IncludeTemporary As Boolean) As Double
        Get
            Using CmdSQL As New SQLCommand
                Try
                    CmdSQL.CommandText = " SELECT" &
                                         "     SUM(Castka_Cizi) AS Sum_Castka " &
                                         " FROM " &
                                         "      DOKLADY_Uhrady with (nolock) " &
                                         " WHERE " &
                                         "     ID_Doklad = " & ID &
                                         " " & vbTab & vbTab & vbTab & If(IncludeTemporary = False, " AND isnull(IsTemporary,0)=0 ", "") & " "
                    Return CmdSQL.ScalarDouble
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod())
                    Return 0.0
                End Try
            End Using
        End Get
    End Property

    ''' <summary>
    ''' First checks that the DOKLADY row exists, then makes three more lookups, for example "Číslo:
    ''' 123, Interní číslo: 45 Partner Name". A missing row or any error gives an empty string.
    ''' </summary>
    Public Shared ReadOnly Property DocumentText(ID As Integer) As String
        Get
            Using Command As New SQLCommand
                Try
                    Command.CommandText = "SELECT * FROM DOKLADY with (nolock) WHERE ID=" & ID
                    If Command.Read = True Then
                        Dim ret As String = "Číslo: " & CisloDokladu(ID) & ", Interní číslo: " & CisloInterni(ID)
                        Dim dod As String = Partner.Name(IDDodavatel(ID))

                        Return ret & " " & dod
                    Else
                        Return ""
                    End If
                Catch ex As Exception
                    Logger.LogEx(ex, MethodBase.GetCurrentMethod())
                    Return ""
                End Try
            End Using
        End Get
    End Property

End Class
End Namespace
