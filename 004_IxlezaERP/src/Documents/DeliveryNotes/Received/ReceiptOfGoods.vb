Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia.Database

Namespace Documents.DeliveryNotes.Received
    ''' <summary>
    ''' Třída, která obsahuje vlastnosti hlavy příjemky.
    ''' </summary>
    Public Class ReceiptOfGoods
        Inherits DeliveryNoteBase

#Region "Vlastnosti"

        ''' <summary>
        ''' Vrací nebo nastavuje ID dodavatele.
        ''' </summary>
        Public Shared Property IDDodavatel(ID As Integer) As Integer
            Get
                ' Shared and keyed by receipt ID, so no instance is needed; reads ID_Dodavatel
                ' from that DOKLADY_Prijemky row.
                Return Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Prijemky, "ID_Dodavatel")
            End Get
            Set(value As Integer)
                ' Writes the same row and column that the getter reads.
                Database.Values.DBValue_Integer(ID, Database.TablesForValues.DOKLADY_Prijemky, "ID_Dodavatel") = value
            End Set
        End Property

#End Region

#Region "Metody"

        ''' <summary>
        ''' Vytvoří příjemku.
        ''' </summary>
        ''' <param name="CSI">Uživatelská session.</param>
        ''' <param name="IDDodavatel">ID Partnera.</param>
        ''' <param name="IDDoklad">ID dokladu, ze kterého se načítá zboží.</param>
        ''' <param name="IDDruhPrijmu">Druh příjmu.</param>
        ''' <param name="Datum">Datum</param>
        Public Shared Function Create(ByVal CSI As Session, ByVal IDDodavatel As Integer, ByVal IDDoklad As Integer, ByVal IDDruhPrijmu As DruhPrijmu, ByVal Datum As Date) As Integer
            ' Passes -1 for both warehouse and cost centre.
            Return Create(CSI, IDDodavatel, IDDoklad, IDDruhPrijmu, Datum, -1, -1)
        End Function

        ''' <summary>
        ''' Vytvoří příjemku.
        ''' </summary>
        ''' <param name="CSI">Uživatelská session.</param>
        ''' <param name="IDDodavatel">ID Partnera.</param>
        ''' <param name="IDDruhPrijmu">Druh příjmu.</param>
        ''' <param name="IDSklad">ID Skladu.</param>
        ''' <param name="IDStredisko">ID Střediska.</param>
        Public Shared Function Create(ByVal CSI As Session, ByVal IDDodavatel As Integer, ByVal IDDoklad As Integer, ByVal IDDruhPrijmu As DruhPrijmu, ByVal Datum As Date, ByVal IDSklad As Integer, ByVal IDStredisko As Integer) As Integer
            ' The final series for receipts supplies the document number; with no valid series no
            ' row is added and -1 is returned.
            Dim PS As Serie = Series.GetFinal(CSI, SeriesDocuments.SD_Prijemka)
            If PS.Valid = False Then
                Return -1
            Else

                Using CMD As New SQLCommand

                    Try

                        ' An empty row is added first and filled by the UPDATE below, so the new
                        ' ID is known before any values are written.
                        Dim PID As Integer = Database.Table.AddRow("DOKLADY_Prijemky")
                        ' ID_Typ is 1 and ID_DruhVydeje -1; warehouse and cost centre are taken
                        ' from the arguments, or from the session when -1, and the user from Session.Info.
                        CMD.CommandText = "
	UPDATE		DOKLADY_Prijemky 
	SET			ID_Typ=" & 1 & ", 
				Cislo='" & PS.Number & "', 
				ID_Doklad=" & IDDoklad & ", 
				ID_DruhPrijmu=" & CInt(IDDruhPrijmu) & ", 
				ID_DruhVydeje=" & -1 & ", 
				ID_Sklad=" & If(IDSklad = -1, CSI.IDSklad, IDSklad) & ", 
				ID_Stredisko=" & If(IDStredisko = -1, CSI.IDStredisko, IDStredisko) & ", 
				ID_Dodavatel=" & IDDodavatel & ",
				Datum=" & Utils.DateTime.ToSQLDate(Datum) & " , 
				ID_Uzivatel=" & Session.Info.User.ID & " 
	WHERE		ID=" & PID
                        CMD.ExecuteNonQuery()

                        Return PID

                    Catch ex As Exception
                        ' Failures are logged and reported as -1, so callers must test for -1;
                        ' this method does not remove the row already added.
                        Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                        Return -1
                    End Try

                End Using

            End If

        End Function

        ''' <summary>
        ''' Vytvoří položku příjemky.
        ''' </summary>
        ''' <param name="IDPrijemka">ID příjemky.</param>
        Public Shared Function CreateItem(ByVal IDPrijemka As Integer, ByVal IDProdukt As Integer, ByVal IDSkladKarta As Integer,
                               ByVal IDMJednotka As Integer, ByVal Mnozstvi As Double, ByVal Poznamka As String,
                               ByVal CenaMJ As Double, ByVal CenaMJ_Pult As Double, ByVal Sleva As Double) As Integer
            Using CMD As New SQLCommand
                Dim PID As Integer = -1

                Try

                    ' Same add-then-update pattern as the receipt header.
                    PID = Database.Table.AddRow("DOKLADY_Polozky")
                    ' Totals are unit price times quantity, e.g. CenaMJ_Pult 12.5 and Mnozstvi 4
                    ' give Cena_Celkem 50. Sleva is stored as the discount percentage; the discount
                    ' amounts, VAT and costs are written as 0, and the item is marked as received
                    ' into stock.
                    CMD.CommandText = "UPDATE     DOKLADY_Polozky " & _
"SET        ID_Typ=" & Orders.DocumentItemType.Zbozi & "," & _
"            ID_Prijemka=" & IDPrijemka & "," & _
"            ID_Doklad=" & -1 & "," & _
"            ID_DodaciList=" & -1 & "," & _
"            ID_Produkt=" & IDProdukt & "," & _
"            ID_SkladKarta=" & IDSkladKarta & "," & _
"            ID_DruhPohybu=" & DruhPohybu.Prijem & "," & _
"            ID_MJednotka=" & IDMJednotka & "," & _
"            Mnozstvi_Prijem=" & Utils.Numeric.ToSQLFormat(Mnozstvi) & "," & _
"            Cizi_Nazev=''," & _
"            Cizi_Kod='', " & _
"            Poznamka=" & CMD.AddParameter("@Poznamka", SqlDbType.NVarChar, Poznamka) & ", " & _
"Cena_MJ_Pult=" & Utils.Numeric.ToSQLFormat(CenaMJ_Pult) & ", " & _
"Cena_MJ=" & Utils.Numeric.ToSQLFormat(CenaMJ_Pult) & ", " & _
"Cena_MJ_Cizi=" & Utils.Numeric.ToSQLFormat(CenaMJ_Pult) & ", " & _
"Cena_Celkem=" & Utils.Numeric.ToSQLFormat(CenaMJ_Pult * Mnozstvi) & ", " & _
"Cena_Celkem_Cizi=" & Utils.Numeric.ToSQLFormat(CenaMJ_Pult * Mnozstvi) & ", " & _
"Sleva_Procenta=" & CMD.AddParameter("@Sleva", SqlDbType.Float, Sleva) & ", " & _
"Sleva_Castka=" & Utils.Numeric.ToSQLFormat(0) & ", " & _
"Sleva_Castka_Cizi=" & Utils.Numeric.ToSQLFormat(0) & ", " & _
"Cena_MJ_PoSleve=" & Utils.Numeric.ToSQLFormat(CenaMJ) & ", " & _
"Cena_MJ_PoSleve_Cizi=" & Utils.Numeric.ToSQLFormat(CenaMJ) & ", " & _
"Cena_Celkem_PoSleve=" & Utils.Numeric.ToSQLFormat(CenaMJ * Mnozstvi) & ", " & _
"Cena_Celkem_PoSleve_Cizi=" & Utils.Numeric.ToSQLFormat(CenaMJ * Mnozstvi) & ", " & _
"Cena_MJ_Nakupni=" & Utils.Numeric.ToSQLFormat(CenaMJ) & ", " & _
"Cena_MJ_DPH=" & Utils.Numeric.ToSQLFormat(0) & ", " & _
"Cena_Celkem_DPH=" & Utils.Numeric.ToSQLFormat(0) & ", " & _
"Cena_Celkem_DPH_Cizi=" & Utils.Numeric.ToSQLFormat(0) & ", " & _
"Cena_Naklady=" & Utils.Numeric.ToSQLFormat(0) & ", " & _
"Cena_Naklady_Cizi=" & Utils.Numeric.ToSQLFormat(0) & ", " & _
"           PrijmoutNaSklad=" & 1 & "," & _
"            PrijmutoNaSklad=" & 1 & "," & _
"            Je_Zaokrouhleni=" & 0 & " " & _
"WHERE      ID=" & PID
                    ' Limits the UPDATE to 10 seconds.
                    CMD.CommandTimeout = 10
                    CMD.ExecuteNonQuery(10)

                    Return PID

                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    ' -1 marks failure, as in Create. The row added for it is removed again.
                    If PID > 0 Then Issued.DeliveryNoteItem.RemoveEmptyRow(PID)
                    Return -1
                End Try

            End Using

        End Function

#End Region

    End Class

    ''' <summary>
    ''' Adds no members to the delivery note item base.
    ''' </summary>
    Public Class ReceiptOfGoodsItem
        Inherits DeliveryNoteItemBase

    End Class

End Namespace
