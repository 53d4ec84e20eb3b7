' Reads and writes a product's selling price, retail margin, per-level price and per-level
' discount, each keyed by product, price level, area and currency. Getters run a single-value
' SELECT against SKLAD_Produkty_Ceny for currency -1, or against SKLAD_Produkty_Ceny_Cizi filtered
' by ID_Mena for any other currency. Setters build an EXEC statement for a stored procedure and
' run it. The level setters read the current level-0 retail price through RetailPrice and derive
' the other two of discount percent, discount amount and price from it, so they use whatever
' retail price is stored at the moment of the call. The overloads without a currency argument pass
' -1.
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Prices.Product
''' <summary>
''' All members are Shared and hold no state between calls; each get or set opens its own
''' SQLCommand, and the Using block disposes it even when Return or Exit Property leaves from inside
''' the Try.
''' </summary>
Public Class ProductPrices

    ''' <summary>
    ''' Prodejní cena
    ''' </summary>
    Public Shared Property RetailPrice(IDProdukt As Integer, IDArea As Integer) As Double
        Get
            ' Passing -1 as the currency makes the getter read the base-currency table instead of
            ' the foreign-currency one.
            Return RetailPrice(IDProdukt, IDArea, -1)
        End Get
        Set(value As Double)
            ' The -1 currency goes unchanged into the stored procedure's currency argument, since
            ' the setter does not branch on it.
            RetailPrice(IDProdukt, IDArea, -1) = value
        End Set
    End Property

    ''' <summary>
    ''' Prodejní cena
    ''' </summary>
    Public Shared Property RetailPrice(IDProdukt As Integer, IDArea As Integer, IDMena As Integer) As Double
        Get

            Using SQLC As New NSCore.SQLClient.SQLCommand

                Try

                    ' Level 0 is the retail price; the LevelPrice getter with IDHladina 0 sends
                    ' the same queries.
                    If IDMena = -1 Then
                        ' isnull(ID_Area,-1) lets IDArea -1 match rows whose area is null; the
                        ' integer IDs concatenate as plain digits.
                        SQLC.CommandText = "SELECT Cena_Prodejni FROM SKLAD_Produkty_Ceny with (nolock) WHERE ID_Hladina=0 AND ID_Produkt=" & IDProdukt & " AND isnull(ID_Area,-1)=" & IDArea
                        Return SQLC.ScalarDouble
                    Else
                        SQLC.CommandText = "SELECT Cena_Prodejni FROM SKLAD_Produkty_Ceny_Cizi with (nolock) WHERE ID_Mena=" & IDMena & " AND ID_Hladina=0 AND ID_Produkt=" & IDProdukt & " AND isnull(ID_Area,-1)=" & IDArea
                        Return SQLC.ScalarDouble
                    End If


                Catch ex As Exception
                    ' The exception is logged with the current method and 0 is returned, so a
                    ' caller cannot tell a failed read from a stored price of 0.
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0
                End Try

            End Using

        End Get
        Set(value As Double)

            Using SQLC As New NSCore.SQLClient.SQLCommand

                Try

                    ' Argument order is currency, product, level, area, user ID, the constant 1,
                    ' discount percent, discount amount, price; the LevelPrice, LevelDiscount and
                    ' LevelDiscountAmount setters call the same procedure with the same order.
                    SQLC.CommandText &= vbCrLf & "EXEC   PRICES_UpdateProductPriceInLevel "

                    SQLC.CommandText &= vbCrLf & "       " & IDMena & ", "
                    SQLC.CommandText &= vbCrLf & "       " & IDProdukt & ", "
                    ' Level is fixed at 0, and both discount arguments below are written as 0.
                    SQLC.CommandText &= vbCrLf & "       " & 0 & ", "
                    SQLC.CommandText &= vbCrLf & "       " & IDArea & ", "

                    SQLC.CommandText &= vbCrLf & "       " & Session.Info.User.ID & ", "
                    SQLC.CommandText &= vbCrLf & "       " & 1 & ", "
                    SQLC.CommandText &= vbCrLf & "       " & 0.00 & ", "
                    SQLC.CommandText &= vbCrLf & "       " & 0.00 & ", "
                    ' Only the Double price goes through Utils.Numeric.ToSQLFormat; the integer
                    ' arguments are concatenated directly.
                    SQLC.CommandText &= vbCrLf & "       " & Utils.Numeric.ToSQLFormat(value) & " "

                    ' Any exception from building or running the statement is logged and
                    ' swallowed, so the setter returns normally and the caller gets no sign that
                    ' nothing was stored.
                    SQLC.ExecuteNonQuery(3)

                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try

            End Using


        End Set
    End Property

    ''' <summary>
    ''' Marže v první hladině
    ''' </summary>
    Public Shared Property RetailPriceMargin(IDProdukt As Integer, IDArea As Integer) As Double
        Get
            Return RetailPriceMargin(IDProdukt, IDArea, -1)
        End Get
        Set(value As Double)
            RetailPriceMargin(IDProdukt, IDArea, -1) = value
        End Set
    End Property

    ''' <summary>
    ''' Marže v první hladině
    ''' </summary>
    Public Shared Property RetailPriceMargin(IDProdukt As Integer, IDArea As Integer, IDMena As Integer) As Double
        Get

            Using SQLC As New NSCore.SQLClient.SQLCommand

                Try

                    ' Same table choice as RetailPrice, reading Marze_Procenta at level 0.
                    If IDMena = -1 Then
                        SQLC.CommandText = "SELECT Marze_Procenta FROM SKLAD_Produkty_Ceny with (nolock) WHERE ID_Hladina=0 AND ID_Produkt=" & IDProdukt & " AND isnull(ID_Area,-1)=" & IDArea
                        Return SQLC.ScalarDouble
                    Else
                        SQLC.CommandText = "SELECT Marze_Procenta FROM SKLAD_Produkty_Ceny_Cizi with (nolock) WHERE ID_Mena=" & IDMena & " AND ID_Hladina=0 AND ID_Produkt=" & IDProdukt & " AND isnull(ID_Area,-1)=" & IDArea
                        Return SQLC.ScalarDouble
                    End If

                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0
                End Try

            End Using

        End Get
        Set(value As Double)

            Using SQLC As New NSCore.SQLClient.SQLCommand

                Try

                    ' This procedure takes no level argument: currency, product, area, user ID,
                    ' the constant 1, then the margin value.
                    SQLC.CommandText &= vbCrLf & "EXEC   PRICES_UpdateProductRetailMargin "

                    SQLC.CommandText &= vbCrLf & "       " & IDMena & ", "
                    SQLC.CommandText &= vbCrLf & "       " & IDProdukt & ", "
                    SQLC.CommandText &= vbCrLf & "       " & IDArea & ", "

                    SQLC.CommandText &= vbCrLf & "       " & Session.Info.User.ID & ", "
                    SQLC.CommandText &= vbCrLf & "       " & 1 & ", "
                    SQLC.CommandText &= vbCrLf & "       " & Utils.Numeric.ToSQLFormat(value) & " "

                    SQLC.ExecuteNonQuery(3)

                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try

            End Using


        End Set
    End Property


    '####################################################################################

    ''' <summary>
    ''' Cena v hladine
    ''' </summary>
    Public Shared Property LevelPrice(IDProdukt As Integer, IDHladina As Integer, IDArea As Integer) As Double
        Get
            Return LevelPrice(IDProdukt, IDHladina, IDArea, -1)
        End Get
        Set(value As Double)
            LevelPrice(IDProdukt, IDHladina, IDArea, -1) = value
        End Set
    End Property

    ''' <summary>
    ''' Cena v hladine
    ''' </summary>
    Public Shared Property LevelPrice(IDProdukt As Integer, IDHladina As Integer, IDArea As Integer, IDMena As Integer) As Double
        Get

            Using SQLC As New NSCore.SQLClient.SQLCommand

                Try

                    If IDMena = -1 Then
                        ' At IDHladina 0 this is the same query that RetailPrice sends.
                        SQLC.CommandText = "SELECT Cena_Prodejni FROM SKLAD_Produkty_Ceny with (nolock) WHERE ID_Hladina=" & IDHladina & " AND ID_Produkt=" & IDProdukt & " AND isnull(ID_Area,-1)=" & IDArea
                        Return SQLC.ScalarDouble
                    Else
                        SQLC.CommandText = "SELECT Cena_Prodejni FROM SKLAD_Produkty_Ceny_Cizi with (nolock) WHERE ID_Mena=" & IDMena & " AND ID_Hladina=" & IDHladina & " AND ID_Produkt=" & IDProdukt & " AND isnull(ID_Area,-1)=" & IDArea
                        Return SQLC.ScalarDouble
                    End If


                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0
                End Try

            End Using

        End Get
        Set(value As Double)

            Using SQLC As New NSCore.SQLClient.SQLCommand

                Try

                    ' A zero price at level 0 is skipped without writing anything; at any other
                    ' level 0 is still written, e.g. with retail 80 it stores discount 100 % and
                    ' amount 80.
                    If value = 0 And IDHladina = 0 Then Exit Property

                    Dim Retail As Double = 0.00
                    Dim Discount As Double = 0.00
                    Dim DiscountAmount As Double = 0.00

                    ' At level 0 the new value is itself the retail price, so no discount is
                    ' computed; other levels read the stored retail for the same product, area and
                    ' currency.
                    If IDHladina = 0 Then
                        Retail = value
                    Else
                        Retail = RetailPrice(IDProdukt, IDArea, IDMena)
                    End If

                    ' Example: retail 200 and value 150 give Discount = 100 / 200 * 50 = 25 and
                    ' DiscountAmount = 50; a value above retail, such as 120 against 100, gives
                    ' -20 and -20. When retail is 0 or the level is not above 0, both stay 0.
                    If Retail > 0 And IDHladina > 0 Then

                        Discount = 100 / Retail * (Retail - value)
                        DiscountAmount = Retail - value

                    End If

                    ' At level 0 the arguments match the RetailPrice setter's exactly, so the two
                    ' setters differ only in the zero-value skip above.
                    SQLC.CommandText &= vbCrLf & "EXEC   PRICES_UpdateProductPriceInLevel "

                    SQLC.CommandText &= vbCrLf & "       " & IDMena & ", "
                    SQLC.CommandText &= vbCrLf & "       " & IDProdukt & ", "
                    SQLC.CommandText &= vbCrLf & "       " & IDHladina & ", "
                    SQLC.CommandText &= vbCrLf & "       " & IDArea & ", "

                    SQLC.CommandText &= vbCrLf & "       " & Session.Info.User.ID & ", "
                    SQLC.CommandText &= vbCrLf & "       " & 1 & ", "
                    SQLC.CommandText &= vbCrLf & "       " & Utils.Numeric.ToSQLFormat(Discount) & ", "
                    SQLC.CommandText &= vbCrLf & "       " & Utils.Numeric.ToSQLFormat(DiscountAmount) & ", "
                    SQLC.CommandText &= vbCrLf & "       " & Utils.Numeric.ToSQLFormat(value) & " "



                    SQLC.ExecuteNonQuery(3)

                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try

            End Using


        End Set
    End Property


    ''' <summary>
    ''' Rabat v hladine v %
    ''' </summary>
    Public Shared Property LevelDiscount(IDProdukt As Integer, IDHladina As Integer, IDArea As Integer) As Double
        Get
            Return LevelDiscount(IDProdukt, IDHladina, IDArea, -1)
        End Get
        Set(value As Double)
            LevelDiscount(IDProdukt, IDHladina, IDArea, -1) = value
        End Set
    End Property

    ''' <summary>
    ''' Rabat v hladine v %
    ''' </summary>
    Public Shared Property LevelDiscount(IDProdukt As Integer, IDHladina As Integer, IDArea As Integer, IDMena As Integer) As Double
        Get

            Using SQLC As New NSCore.SQLClient.SQLCommand

                Try

                    If IDMena = -1 Then
                        ' Reads Rabat_Procenta, the percent discount of the given level.
                        SQLC.CommandText = "SELECT Rabat_Procenta FROM SKLAD_Produkty_Ceny with (nolock) WHERE ID_Hladina=" & IDHladina & " AND ID_Produkt=" & IDProdukt & " AND isnull(ID_Area,-1)=" & IDArea
                        Return SQLC.ScalarDouble
                    Else
                        SQLC.CommandText = "SELECT Rabat_Procenta FROM SKLAD_Produkty_Ceny_Cizi with (nolock) WHERE ID_Mena=" & IDMena & " AND ID_Hladina=" & IDHladina & " AND ID_Produkt=" & IDProdukt & " AND isnull(ID_Area,-1)=" & IDArea
                        Return SQLC.ScalarDouble
                    End If


                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0
                End Try

            End Using

        End Get
        Set(value As Double)

            Using SQLC As New NSCore.SQLClient.SQLCommand

                Try

                    ' The RetailPrice getter logs and returns 0 on its own failure, so a failed
                    ' read arrives here as a retail price of 0.
                    Dim Retail As Double = RetailPrice(IDProdukt, IDArea, IDMena)

                    SQLC.CommandText &= vbCrLf & "EXEC   PRICES_UpdateProductPriceInLevel "

                    SQLC.CommandText &= vbCrLf & "       " & IDMena & ", "
                    SQLC.CommandText &= vbCrLf & "       " & IDProdukt & ", "
                    SQLC.CommandText &= vbCrLf & "       " & IDHladina & ", "
                    SQLC.CommandText &= vbCrLf & "       " & IDArea & ", "

                    SQLC.CommandText &= vbCrLf & "       " & Session.Info.User.ID & ", "
                    SQLC.CommandText &= vbCrLf & "       " & 1 & ", "
                    ' The value is a percent; the amount and the resulting price are both derived
                    ' from it and the retail price.
                    SQLC.CommandText &= vbCrLf & "       " & Utils.Numeric.ToSQLFormat(value) & ", "
                    ' Example: retail 200 and value 10 give an amount of 200 / 100 * 10 = 20 and a
                    ' price of 180; with retail 0 both amount and price are 0.
                    SQLC.CommandText &= vbCrLf & "       " & Utils.Numeric.ToSQLFormat(Retail / 100 * value) & ", "
                    SQLC.CommandText &= vbCrLf & "       " & Utils.Numeric.ToSQLFormat(Retail - (Retail / 100 * value)) & " "

                    SQLC.ExecuteNonQuery(3)

                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try

            End Using


        End Set
    End Property


    '####################################

    ''' <summary>
    ''' Rabat v hladine v hodnote
    ''' </summary>
    Public Shared Property LevelDiscountAmount(IDProdukt As Integer, IDHladina As Integer, IDArea As Integer) As Double
        Get
            Return LevelDiscountAmount(IDProdukt, IDHladina, IDArea, -1)
        End Get
        Set(value As Double)
            LevelDiscountAmount(IDProdukt, IDHladina, IDArea, -1) = value
        End Set
    End Property

    ''' <summary>
    ''' Rabat v hladine v hodnote
    ''' </summary>
    Public Shared Property LevelDiscountAmount(IDProdukt As Integer, IDHladina As Integer, IDArea As Integer, IDMena As Integer) As Double
        Get

            Using SQLC As New NSCore.SQLClient.SQLCommand

                Try

                    If IDMena = -1 Then
                        ' Reads Rabat_Castka, the discount of the given level as an amount.
                        SQLC.CommandText = "SELECT Rabat_Castka FROM SKLAD_Produkty_Ceny with (nolock) WHERE ID_Hladina=" & IDHladina & " AND ID_Produkt=" & IDProdukt & " AND isnull(ID_Area,-1)=" & IDArea
                        Return SQLC.ScalarDouble
                    Else
                        SQLC.CommandText = "SELECT Rabat_Castka FROM SKLAD_Produkty_Ceny_Cizi with (nolock) WHERE ID_Mena=" & IDMena & " AND ID_Hladina=" & IDHladina & " AND ID_Produkt=" & IDProdukt & " AND isnull(ID_Area,-1)=" & IDArea
                        Return SQLC.ScalarDouble
                    End If


                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    Return 0
                End Try

            End Using

        End Get
        Set(value As Double)

            ' Zero or negative amounts return without writing anything.
            If value <= 0 Then Exit Property

            Dim Retail As Double = RetailPrice(IDProdukt, IDArea, IDMena)

            ' With no stored retail price the amount itself becomes the retail, which keeps 100 /
            ' Retail below from dividing by zero and gives 100 % and a price of 0.
            If Retail = 0 Then
                Retail = value
            End If

            Using SQLC As New NSCore.SQLClient.SQLCommand

                Try

                    SQLC.CommandText &= vbCrLf & "EXEC   PRICES_UpdateProductPriceInLevel "

                    SQLC.CommandText &= vbCrLf & "       " & IDMena & ", "
                    SQLC.CommandText &= vbCrLf & "       " & IDProdukt & ", "
                    SQLC.CommandText &= vbCrLf & "       " & IDHladina & ", "
                    SQLC.CommandText &= vbCrLf & "       " & IDArea & ", "

                    SQLC.CommandText &= vbCrLf & "       " & Session.Info.User.ID & ", "
                    SQLC.CommandText &= vbCrLf & "       " & 1 & ", "
                    ' Example: retail 250 and an amount of 50 give 100 / 250 * 50 = 20 %, and the
                    ' price argument below becomes 200.
                    SQLC.CommandText &= vbCrLf & "       " & Utils.Numeric.ToSQLFormat(100 / Retail * value) & ", "
                    SQLC.CommandText &= vbCrLf & "       " & Utils.Numeric.ToSQLFormat(value) & ", "
                    SQLC.CommandText &= vbCrLf & "       " & Utils.Numeric.ToSQLFormat(Retail - value) & " "

                    SQLC.ExecuteNonQuery(3)

                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                End Try

            End Using


        End Set
    End Property

End Class

Public Class RCPrice

End Class
End Namespace
