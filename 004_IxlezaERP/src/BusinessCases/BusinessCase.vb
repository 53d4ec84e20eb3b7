' Finds the business case (ID_Pripad) that a document or record belongs to, or picks a case of a
' contact by its state. Each query returns a single integer through ScalarInt32 with -1 as its
' argument. Neither function changes any data.
Imports Ixleza.ElvaLia

Namespace BusinessCases

    Public Class BusinessCase
        ''' <summary>
        ''' The link type selects the table whose ID_Pripad column is read for the given row ID.
        ''' Several types share one table: both demand types read POPTAVKY, and receipt items,
        ''' received delivery note items and issued invoice items all read DOKLADY_Polozky. Both
        ''' complaint types read REKLAMACE, and both return types read VRACENKY_Polozky.
        ''' </summary>
        Public Shared Function GetIDPripadu(ByVal ID As Integer, ByVal Typ As TypVazby) As Integer
            Using SQLClient As New SQLClient.SQLCommand
                Select Case Typ
                    Case TypVazby.PoptavkaOdberatele
                        SQLClient.CommandText = "SELECT ID_Pripad FROM POPTAVKY with (nolock) WHERE ID=" & ID
                    Case TypVazby.PoptavkaOdberatelePolozka
                        SQLClient.CommandText = "SELECT ID_Pripad FROM POPTAVKY_Polozky with (nolock) WHERE ID=" & ID
                    Case TypVazby.PoptavkaDodavateli
                        SQLClient.CommandText = "SELECT ID_Pripad FROM POPTAVKY with (nolock) WHERE ID=" & ID
                    Case TypVazby.NabidkaDodavatele
                        SQLClient.CommandText = "SELECT ID_Pripad FROM NABIDKY with (nolock) WHERE ID=" & ID
                    Case TypVazby.NabidkaDodavatelePolozka
                        SQLClient.CommandText = "SELECT ID_Pripad FROM NABIDKY_Polozky with (nolock) WHERE ID=" & ID
                    Case TypVazby.ObjednavkaOdberatele
                        SQLClient.CommandText = "SELECT ID_Pripad FROM OBJEDNAVKY with (nolock) WHERE ID=" & ID
                    Case TypVazby.ObjednavkaOdberatelePolozka

                        SQLClient.CommandText = "SELECT ID_Pripad FROM OBJEDNAVKY_Polozky with (nolock) WHERE ID=" & ID
                    Case TypVazby.ObjednavkaDodavateliPolozkaNeprima
                        SQLClient.CommandText = "SELECT ID_Pripad FROM OBJEDNAVKY_Polozky with (nolock) WHERE ID=" & ID
                    Case TypVazby.Prijemka
                        SQLClient.CommandText = "SELECT ID_Pripad FROM DOKLADY_Prijemky with (nolock) WHERE ID=" & ID
                    Case TypVazby.PrijemkaPolozka
                        SQLClient.CommandText = "SELECT ID_Pripad FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID
                    Case TypVazby.PrijatyDodaciListPolozka
                        SQLClient.CommandText = "SELECT ID_Pripad FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID
                    Case TypVazby.VydanaFaktura
                        SQLClient.CommandText = "SELECT ID_Pripad FROM DOKLADY with (nolock) WHERE ID=" & ID
                    Case TypVazby.VydanaFakturaPolozka
                        SQLClient.CommandText = "SELECT ID_Pripad FROM DOKLADY_Polozky with (nolock) WHERE ID=" & ID
                    Case TypVazby.NakladovyList
                        SQLClient.CommandText = "SELECT ID_Pripad FROM DOPRAVA_NakladoveListy with (nolock) WHERE ID=" & ID
                    Case TypVazby.Smlouva
                        SQLClient.CommandText = "SELECT ID_Pripad FROM SMLOUVY with (nolock) WHERE ID=" & ID
                    Case TypVazby.ReklamaceOdberatele
                        SQLClient.CommandText = "SELECT ID_Pripad FROM REKLAMACE with (nolock) WHERE ID=" & ID
                    Case TypVazby.ReklamaceDodavateli
                        SQLClient.CommandText = "SELECT ID_Pripad FROM REKLAMACE with (nolock) WHERE ID=" & ID
                    Case TypVazby.VraceniOdberatelem
                        SQLClient.CommandText = "SELECT ID_Pripad FROM VRACENKY_Polozky with (nolock) WHERE ID=" & ID
                    Case TypVazby.VraceniDodavateli
                        SQLClient.CommandText = "SELECT ID_Pripad FROM VRACENKY_Polozky with (nolock) WHERE ID=" & ID
                    ' Link types without a case here return -1 at once, without running a query.
                    ' The Using block still disposes the command on this early Return.
                    Case Else

                        Return -1
                End Select
                Return SQLClient.ScalarInt32(-1)
            End Using
        End Function


        ''' <summary>
        ''' Cases are filtered by contact and compared on the numeric value of the state enum.
        ''' "First" and "last" mean the lowest and highest case ID among the matches, not the lowest
        ''' or highest state. Example: a contact has case 10 in state 2, case 15 in state 4 and case
        ''' 20 in state 6. With state 4, PrvniPred gives 10, PosledniPred gives 15, PrvniPo gives 15
        ''' and PosledniPo gives 20.
        ''' </summary>
        Public Shared Function GetIDPripadu(ByVal IDKontakt As Integer, ByVal IDStav As StavPripadu, ByVal Vyber As TypVyberuStavu) As Integer
            Using SQLClient As New SQLClient.SQLCommand
                Select Case Vyber
                    Case TypVyberuStavu.PouzePresnyStav
                        ' The exact-state query has no MIN or MAX, so when several cases share the
                        ' state, the scalar comes from whichever row the query yields first.
                        SQLClient.CommandText = "SELECT ID FROM PRIPADY with (nolock) WHERE ID_Stav=" & CInt(IDStav) & " AND IDKontakt=" & IDKontakt & " "
                    Case TypVyberuStavu.PrvniPred
                        SQLClient.CommandText = "SELECT min(ID) as ID FROM PRIPADY with (nolock) WHERE ID_Stav<=" & CInt(IDStav) & " AND IDKontakt=" & IDKontakt & " "
                    Case TypVyberuStavu.PosledniPred
                        SQLClient.CommandText = "SELECT max(ID) as ID FROM PRIPADY with (nolock) WHERE ID_Stav<=" & CInt(IDStav) & " AND IDKontakt=" & IDKontakt & " "
                    Case TypVyberuStavu.PrvniPo
                        SQLClient.CommandText = "SELECT min(ID) as ID FROM PRIPADY with (nolock) WHERE ID_Stav>=" & CInt(IDStav) & " AND IDKontakt=" & IDKontakt & " "
                    Case TypVyberuStavu.PosledniPo
                        SQLClient.CommandText = "SELECT max(ID) as ID FROM PRIPADY with (nolock) WHERE ID_Stav>=" & CInt(IDStav) & " AND IDKontakt=" & IDKontakt & " "
                End Select
                Return SQLClient.ScalarInt32(-1)
            End Using
        End Function

    End Class

End Namespace
