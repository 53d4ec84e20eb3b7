Namespace Database
''' <summary>
''' Reads and writes one column of one row in a fixed set of tables, chosen by a TablesForValues
''' member and a row ID. The typed Boolean, Integer, Double, Date and String properties format
''' values on the way in and convert text on the way out. All of them go through the private DBValue
''' property, which picks the table and its key column and builds the SQL text. Reads are SELECTs
''' with (nolock) that return trimmed text, and writes are UPDATEs, or update-or-insert statements
''' for the custom-info and settings tables. DBValue logs and rethrows failures: every typed getter
''' catches them and returns its default, while the setters let them propagate.
''' </summary>
Public Class Values

#Region "Boolean Helper"
    ''' <summary>
    ''' This overload takes the column as a number, which becomes its decimal text when passed to
    ''' DBValue and is not wrapped in ISNULL. That matters for PROVOZOVNY_CIS_Strediska_Settings,
    ''' where DBValue uses Column as the SET_ID filter value rather than a column name.
    ''' </summary>
    Public Shared Property DBValue_Boolean(
        ByVal ID As Integer,
        ByVal Table As TablesForValues,
        Column As Integer,
        Optional DefaultValue As Boolean = False
    ) As Boolean
        Get
            ' An error rethrown by DBValue and a failed conversion both land in the Catch, so the
            ' getter yields DefaultValue instead of throwing.
            Try
                Dim value As Integer = NSCore.TypeExtensions.ToInt32(DBValue(ID, Table, Column, DefaultValue))
                ' Only a stored 1 gives True, so 0, 2 or -1 all read as False.
                Return (value = 1)
            Catch ex As Exception
                Return DefaultValue
            End Try
        End Get
        Set(ByVal value As Boolean)
            ' Writes the bare text 1 or 0, which DBValue splices unquoted into the statement;
            ' DefaultValue plays no part in a write.
            DBValue(ID, Table, Column, DefaultValue) = If(value, 1, 0) & ""
        End Set
    End Property

    ''' <summary>
    ''' The column text goes straight into the SQL select list, so it may be a column name or any
    ''' expression valid there.
    ''' </summary>
    Public Shared Property DBValue_Boolean(
        ByVal ID As Integer,
        ByVal Table As TablesForValues,
        Column As String,
        Optional DefaultValue As Boolean = False
    ) As Boolean
        Get
            Try
                ' ISNULL(Column,0) maps NULL to 0 on the server, so a NULL in an existing row
                ' reads as False even when DefaultValue is True; e.g. Column "Flag" yields SELECT
                ' ISNULL(Flag,0) FROM the mapped table.
                Dim value As Integer = NSCore.TypeExtensions.ToInt32(DBValue(ID, Table, "ISNULL(" & Column & ",0)", DefaultValue))
                Return (value = 1)
            Catch ex As Exception
                Return DefaultValue
            End Try
        End Get
        Set(ByVal value As Boolean)
            ' The setter uses the bare Column, not the ISNULL form, because here it is the target
            ' of SET.
            DBValue(ID, Table, Column, DefaultValue) = If(value, 1, 0) & ""
        End Set
    End Property
#End Region

#Region "Integer Helper"
    Public Shared Property DBValue_Integer(
        ByVal ID As Integer,
        ByVal Table As TablesForValues,
        Column As Integer,
        Optional DefaultValue As Integer = 0,
        Optional ReplaceZeroForADefaultValue As Boolean = False
    ) As Integer
        Get
            Try
                Dim value As Integer = NSCore.SQLClient.Utils.Numeric.ToDouble((DBValue(ID, Table, Column, DefaultValue)))

                ' Zero replacement happens here on the client: with DefaultValue -1, a stored 0
                ' returns -1 and a stored 7 returns 7.
                If ReplaceZeroForADefaultValue Then
                    Return If(value = 0, DefaultValue, value)
                Else
                    Return value
                End If
            Catch ex As Exception
                Return DefaultValue
            End Try
        End Get
        Set(ByVal value As Integer)
            ' ToSQLFormat renders the number as the literal text that DBValue splices into the
            ' statement.
            DBValue(ID, Table, Column, DefaultValue) = NSCore.SQLClient.Utils.Numeric.ToSQLFormat(value)
        End Set
    End Property

    Public Shared Property DBValue_Integer(
        ByVal ID As Integer,
        ByVal Table As TablesForValues,
        Column As String,
        Optional DefaultValue As Integer = 0,
        Optional ReplaceZeroForADefaultValue As Boolean = False
    ) As Integer
        Get
            Try
                ' This overload replaces zero on the server instead: with Column "ID_Sklad" and
                ' DefaultValue -1 the expression becomes CASE WHEN ID_Sklad = 0 THEN -1 ELSE
                ' ID_Sklad END.
                Dim strColumn As String = If(ReplaceZeroForADefaultValue,
                                             "CASE WHEN " & Column & " = 0 THEN " & DefaultValue & " ELSE " & Column & " END",
                                             Column)
                ' The ISNULL wrapper also maps NULL to the default, giving ISNULL(CASE WHEN
                ' ID_Sklad = 0 THEN -1 ELSE ID_Sklad END,-1) in the example. Without the flag only
                ' NULL is replaced, and a stored 0 comes back as 0.
                Dim value As Integer = NSCore.SQLClient.Utils.Numeric.ToDouble((DBValue(ID, Table, "ISNULL(" & strColumn & "," & DefaultValue & ")", DefaultValue)))
                Return value
            Catch ex As Exception
                Return DefaultValue
            End Try
        End Get
        Set(ByVal value As Integer)
            ' The write targets the bare column; the CASE and ISNULL wrappers apply only to reads.
            DBValue(ID, Table, Column, DefaultValue) = NSCore.SQLClient.Utils.Numeric.ToSQLFormat(value)
        End Set
    End Property
#End Region

#Region "Double Helper"
    Public Shared Property DBValue_Double(
        ByVal ID As Integer,
        ByVal Table As TablesForValues,
        Column As Integer,
        Optional DefaultValue As Double = 0
    ) As Double
        Get
            Try
                Return NSCore.SQLClient.Utils.Numeric.ToDouble((DBValue(ID, Table, Column, DefaultValue)))
            Catch ex As Exception
                Return DefaultValue
            End Try
        End Get
        Set(ByVal value As Double)
            DBValue(ID, Table, Column, DefaultValue) = NSCore.SQLClient.Utils.Numeric.ToSQLFormat(value)
        End Set
    End Property
    Public Shared Property DBValue_Double(
        ByVal ID As Integer,
        ByVal Table As TablesForValues,
        Column As String,
        Optional DefaultValue As Double = 0
    ) As Double
        Get
            Try
                ' The default is formatted with ToSQLFormat, the same routine the setter uses,
                ' before being placed inside ISNULL, so a NULL column comes back as DefaultValue
                ' from the server.
                Return NSCore.SQLClient.Utils.Numeric.ToDouble((DBValue(ID, Table, "ISNULL(" & Column & "," & NSCore.SQLClient.Utils.Numeric.ToSQLFormat(DefaultValue) & ")", DefaultValue)))
            Catch ex As Exception
                Return DefaultValue
            End Try
        End Get
        Set(ByVal value As Double)
            DBValue(ID, Table, Column, DefaultValue) = NSCore.SQLClient.Utils.Numeric.ToSQLFormat(value)
        End Set
    End Property
#End Region

#Region "Date Helper"
    Public Shared Property DBValue_Date(
        ByVal ID As Integer,
        ByVal Table As TablesForValues,
        Column As String
    ) As Date
        Get
            Try
                ' DefaultVal Nothing makes DBValue fall back to an empty string. Empty or
                ' unparsable text fails the implicit String-to-Date conversion, so the Catch
                ' returns Nothing, which for Date is its default value and not a null.
                Return DBValue(ID, Table, Column, Nothing)
            Catch ex As Exception
                Return Nothing
            End Try
        End Get
        Set(ByVal value As Date)
            ' ToSQLDate produces the date literal text that DBValue splices into the statement
            ' unchanged.
            DBValue(ID, Table, Column, Nothing) = NSCore.SQLClient.Utils.DateTime.ToSQLDate(value)
        End Set
    End Property

    ''' <summary>
    ''' Returns the column's date as text in Format, or NullText when it cannot be read or parsed.
    ''' NullText is also the fallback passed to DBValue.
    ''' </summary>
    Public Shared Property DBValue_DateString(
        ByVal ID As Integer,
        ByVal Table As TablesForValues,
        Column As String,
        Optional Format As String = "",
        Optional NullText As String = ""
    ) As String
        Get
            Try
                ' Format is ByVal, so replacing an empty one here does not change the caller's
                ' string.
                If Format.Length = 0 Then Format = NSCore.Culture.DateTime.LongDateTime
                ' CDate throws on text that is not a date, for instance an empty NullText coming
                ' back as the fallback, and the Catch turns that into NullText.
                Return NSCore.SQLClient.Utils.DateTime.ToStringDate(CDate(DBValue(ID, Table, Column, NullText)), Format, NullText)
            Catch ex As Exception
                Return NullText
            End Try
        End Get
        Set(ByVal value As String)
            ' The string is passed to ToSQLDate as is, so that routine's parsing decides which
            ' texts are accepted.
            DBValue(ID, Table, Column, NullText) = NSCore.SQLClient.Utils.DateTime.ToSQLDate(value)
        End Set
    End Property
#End Region

#Region "String Helper"
    Public Shared Property DBValue_String(
        ByVal ID As Integer,
        ByVal Table As TablesForValues,
        Column As Integer,
        Optional DefaultValue As String = ""
    ) As String
        Get
            Try
                Return DBValue(ID, Table, Column, DefaultValue).Trim
            Catch ex As Exception
                Return DefaultValue
            End Try
        End Get
        Set(ByVal value As String)
            ' Doubling single quotes keeps the value inside one SQL string literal; e.g. it's
            ' becomes 'it''s'.
            DBValue(ID, Table, Column, DefaultValue) = "'" & Replace(value, "'", "''") & "'"
        End Set
    End Property

    Public Shared Property DBValue_String(
        ByVal ID As Integer,
        ByVal Table As TablesForValues,
        Column As String,
        Optional DefaultValue As String = ""
    ) As String
        Get
            Try
                ' ISNULL(Column,'') turns a NULL column into an empty string on the server.
                Return DBValue(ID, Table, "ISNULL(" & Column & ",'')", DefaultValue).Trim
            Catch ex As Exception
                Return DefaultValue
            End Try
        End Get
        Set(ByVal value As String)
            DBValue(ID, Table, Column, DefaultValue) = "'" & Replace(value, "'", "''") & "'"
        End Set
    End Property

    ''' <summary>
    ''' Write-only: value is a SQL expression wrapped in parentheses, so the server evaluates it
    ''' during the UPDATE or INSERT instead of storing it as text; e.g. SELECT MAX(x) FROM t becomes
    ''' (SELECT MAX(x) FROM t).
    ''' </summary>
    Public Shared WriteOnly Property DBValue_SubQuery(
        ByVal ID As Integer,
        ByVal Table As TablesForValues,
        Column As String
    ) As String
        Set(ByVal value As String)
            DBValue(ID, Table, Column, "") = "(" & value & ")"
        End Set
    End Property
#End Region

#Region "Base Functions For Get and Set"
    ''' <summary>
    ''' All typed helpers share this core. Column and value are raw SQL text spliced in unchanged,
    ''' so callers must pass a column name or expression and an already formatted literal.
    ''' </summary>
    Private Shared Property DBValue(
        ByVal ID As Integer,
        ByVal Table As TablesForValues,
        Column As String,
        DefaultVal As Object
    ) As String
        Get
            Try
                Using oSQL = New NSCore.SQLClient.SQLCommand
                    ' Most tables are keyed by their own ID, while the custom-info and
                    ' DOKLADY_Settings tables are keyed by the parent row's column (ID_Doklad,
                    ' ID_Polozka, ID_Vydejka, ID_SkladProdukty).
                    Select Case Table
                        Case TablesForValues.DOKLADY
                            oSQL.CommandText = "SELECT " & Column & " FROM DOKLADY with (nolock) where ID=" & ID
                        Case TablesForValues.DOKLADY_CustomInfo
                            oSQL.CommandText = "SELECT " & Column & " FROM DOKLADY_CustomInfo with (nolock) where ID_Doklad=" & ID
                        Case TablesForValues.DOKLADY_Polozky
                            oSQL.CommandText = "SELECT " & Column & " FROM DOKLADY_Polozky with (nolock) where ID=" & ID
                        Case TablesForValues.DOKLADY_Polozky_CustomInfo
                            oSQL.CommandText = "SELECT " & Column & " FROM DOKLADY_Polozky_CustomInfo with (nolock) where ID_Polozka=" & ID
                        Case TablesForValues.DOKLADY_Settings
                            oSQL.CommandText = "SELECT " & Column & " FROM DOKLADY_Settings with (nolock) where ID_Doklad=" & ID

                        Case TablesForValues.SMLOUVY
                            oSQL.CommandText = "SELECT " & Column & " FROM SMLOUVY with (nolock) where ID=" & ID

                        Case TablesForValues.DOKLADY_Prevody
                            oSQL.CommandText = "SELECT " & Column & " FROM DOKLADY_Prevody with (nolock) where ID=" & ID
                        Case TablesForValues.DOKLADY_Prevody_Polozky
                            oSQL.CommandText = "SELECT " & Column & " FROM DOKLADY_Prevody_Polozky with (nolock) where ID=" & ID
                        Case TablesForValues.DOKLADY_Prijemky
                            oSQL.CommandText = "SELECT " & Column & " FROM DOKLADY_Prijemky with (nolock) where ID=" & ID
                        Case TablesForValues.DOKLADY_Prijemky_CustomInfo
                            oSQL.CommandText = "SELECT " & Column & " FROM DOKLADY_Prijemky_CustomInfo with (nolock) where ID_Vydejka=" & ID

                        Case TablesForValues.PROVOZOVNY_CIS_Sklady
                            oSQL.CommandText = "SELECT " & Column & " FROM PROVOZOVNY_CIS_Sklady with (nolock) where ID=" & ID
                        Case TablesForValues.PROVOZOVNY_CIS_Strediska
                            oSQL.CommandText = "SELECT " & Column & " FROM PROVOZOVNY_CIS_Strediska with (nolock) where ID=" & ID
                        Case TablesForValues.PROVOZOVNY_CIS_Strediska_Settings
                            ' Here Column is not a column name but the SET_ID value, and the
                            ' select list is always SET_VALUE. This is why the number-column
                            ' overloads pass it through without an ISNULL wrapper.
                            oSQL.CommandText = "SELECT SET_VALUE FROM PROVOZOVNY_CIS_Strediska_Settings with (nolock) where SET_ID=" & Column & " AND SET_IDStredisko=" & ID

                        Case TablesForValues.SYSTEM_Kontakty
                            oSQL.CommandText = "SELECT " & Column & " FROM SYSTEM_Kontakty with (nolock) where ID=" & ID

                        Case TablesForValues.SKLAD_Produkty
                            oSQL.CommandText = "SELECT " & Column & " FROM SKLAD_Produkty with (nolock) where ID=" & ID
                        Case TablesForValues.SKLAD_Produkty_CustomInfo
                            oSQL.CommandText = "SELECT " & Column & " FROM SKLAD_Produkty_CustomInfo with (nolock) where ID_SkladProdukty=" & ID

                        Case Else
                            ' An unmapped table returns an empty string without querying, and the
                            ' typed getters then convert that text.
                            Return ""
                    End Select

                    ' A Nothing default, as the Date getter passes, is replaced by an empty
                    ' string, so ScalarString always gets a non-null fallback.
                    If DefaultVal IsNot Nothing Then
                        Return oSQL.ScalarString(DefaultVal).Trim
                    Else
                        Return oSQL.ScalarString("").Trim 'obslužení DBNull = string.Empty
                    End If
                End Using
            Catch ex As Exception
                ' The error is logged with the current method and rethrown, so each typed getter's
                ' Catch decides the fallback value.
                Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Throw ex
            End Try
        End Get
        Set(ByVal value As String)
            ' The value arrives as SQL literal text formatted by the typed setters; an unmapped
            ' table writes nothing.
            Using oSQL = New NSCore.SQLClient.SQLCommand
                Try
                    Select Case Table
                        Case TablesForValues.DOKLADY
                            ' Plain tables are only updated, so if no row has this ID nothing
                            ' changes and no row is created.
                            oSQL.CommandText = " UPDATE DOKLADY SET " & Column & " = " & value & " WHERE ID = " & ID & " "
                        Case TablesForValues.DOKLADY_CustomInfo
                            ' A custom-info row may not exist yet, so this runs an
                            ' update-or-insert in one transaction. The tablockx, holdlock hint
                            ' holds an exclusive table lock until COMMIT, so no other writer can
                            ' insert between the EXISTS check and the MAX(ID)+1 insert; e.g. with
                            ' MAX(ID) 41 the new row gets ID 42, and an empty table gives ID 1.
                            ' XACT_ABORT ON rolls the transaction back if a statement fails.
                            oSQL.CommandText = "
 SET XACT_ABORT ON
 BEGIN TRAN
 IF EXISTS(select ID from DOKLADY_CustomInfo with(tablockx, holdlock) where ID_Doklad = " & ID & ") 
     BEGIN 
         UPDATE DOKLADY_CustomInfo SET " & Column & " = " & value & " WHERE ID_Doklad = " & ID & " 
     END 
 ELSE 
     BEGIN 
         INSERT INTO DOKLADY_CustomInfo(ID, ID_Doklad, " & Column & ") VALUES ((SELECT ISNULL(MAX(ID), 0) FROM DOKLADY_CustomInfo)+1, " & ID & ", " & value & ") 
     END 
 COMMIT TRAN "
                        Case TablesForValues.DOKLADY_Polozky
                            oSQL.CommandText = " UPDATE DOKLADY_Polozky SET " & Column & " = " & value & " WHERE ID = " & ID & " "
                        Case TablesForValues.DOKLADY_Polozky_CustomInfo
                            ' Same locked update-or-insert as DOKLADY_CustomInfo, keyed by
                            ' ID_Polozka.
                            oSQL.CommandText = "
 SET XACT_ABORT ON
 BEGIN TRAN
 IF EXISTS(select ID from DOKLADY_Polozky_CustomInfo with(tablockx, holdlock) where ID_Polozka = " & ID & ") 
     BEGIN 
         UPDATE DOKLADY_Polozky_CustomInfo SET " & Column & " = " & value & " WHERE ID_Polozka = " & ID & " 
     END 
 ELSE 
     BEGIN 
         INSERT INTO DOKLADY_Polozky_CustomInfo(ID, ID_Polozka, " & Column & ") VALUES ((SELECT ISNULL(MAX(ID), 0) FROM DOKLADY_Polozky_CustomInfo)+1, " & ID & ", " & value & ") 
     END 
 COMMIT TRAN "
                        Case TablesForValues.DOKLADY_Settings
                            ' This update-or-insert is keyed by ID_Doklad. It runs without a
                            ' transaction or table lock, checks existence with nolock, and inserts
                            ' no separate ID column.
                            oSQL.CommandText = "
 IF EXISTS(select ID_Doklad from DOKLADY_Settings with(nolock) where ID_Doklad = " & ID & ") 
     BEGIN 
         UPDATE DOKLADY_Settings SET " & Column & " = " & value & " WHERE ID_Doklad = " & ID & " 
     END 
 ELSE 
     BEGIN 
         INSERT INTO DOKLADY_Settings(ID_Doklad, " & Column & ") VALUES (" & ID & ", " & value & ") 
     END "

                        Case TablesForValues.SMLOUVY
                            oSQL.CommandText = " UPDATE SMLOUVY SET " & Column & " = " & value & " WHERE ID = " & ID & " "

                        Case TablesForValues.DOKLADY_Prevody
                            oSQL.CommandText = " UPDATE DOKLADY_Prevody SET " & Column & " = " & value & " WHERE ID = " & ID & " "
                        Case TablesForValues.DOKLADY_Prevody_Polozky
                            oSQL.CommandText = " UPDATE DOKLADY_Prevody_Polozky SET " & Column & " = " & value & " WHERE ID = " & ID & " "
                        Case TablesForValues.DOKLADY_Prijemky
                            oSQL.CommandText = " UPDATE DOKLADY_Prijemky SET " & Column & " = " & value & " WHERE ID = " & ID & " "
                        Case TablesForValues.DOKLADY_Prijemky_CustomInfo
                            ' Same locked update-or-insert pattern, keyed by ID_Vydejka.
                            oSQL.CommandText = "
 SET XACT_ABORT ON
 BEGIN TRAN
 IF EXISTS(select ID from DOKLADY_Prijemky_CustomInfo with(tablockx, holdlock) where ID_Vydejka = " & ID & ") 
     BEGIN 
         UPDATE DOKLADY_Prijemky_CustomInfo SET " & Column & " = " & value & " WHERE ID_Vydejka = " & ID & " 
     END 
 ELSE 
     BEGIN 
         INSERT INTO DOKLADY_Prijemky_CustomInfo(ID, ID_Vydejka, " & Column & ") VALUES ((SELECT ISNULL(MAX(ID), 0) FROM DOKLADY_Prijemky_CustomInfo)+1, " & ID & ", " & value & ") 
     END 
 COMMIT TRAN "

                        Case TablesForValues.PROVOZOVNY_CIS_Sklady
                            oSQL.CommandText = " UPDATE PROVOZOVNY_CIS_Sklady SET " & Column & " = " & value & " WHERE ID = " & ID & " "
                        Case TablesForValues.PROVOZOVNY_CIS_Strediska
                            oSQL.CommandText = " UPDATE PROVOZOVNY_CIS_Strediska SET " & Column & " = " & value & " WHERE ID = " & ID & " "
                        Case TablesForValues.PROVOZOVNY_CIS_Strediska_Settings
                            ' Column is again the SET_ID value. A row matching SET_ID and
                            ' SET_IDStredisko has its SET_VALUE updated; otherwise a row with both
                            ' keys and the value is inserted.
                            oSQL.CommandText = "
 IF EXISTS(select SET_VALUE from PROVOZOVNY_CIS_Strediska_Settings with(nolock) where SET_ID = " & Column & " AND SET_IDStredisko = " & ID & ") 
     BEGIN 
         UPDATE PROVOZOVNY_CIS_Strediska_Settings SET SET_VALUE = " & value & " WHERE SET_ID = " & Column & " AND SET_IDStredisko = " & ID & " 
     END 
 ELSE 
     BEGIN 
         INSERT INTO PROVOZOVNY_CIS_Strediska_Settings(SET_ID, SET_IDStredisko, SET_VALUE) VALUES (" & Column & ", " & ID & ", " & value & ") 
     END "

                        Case TablesForValues.SYSTEM_Kontakty
                            oSQL.CommandText = " UPDATE SYSTEM_Kontakty SET " & Column & " = " & value & " WHERE ID = " & ID & " "

                        Case TablesForValues.SKLAD_Produkty
                            oSQL.CommandText = " UPDATE SKLAD_Produkty SET " & Column & " = " & value & " WHERE ID = " & ID & " "
                        Case TablesForValues.SKLAD_Produkty_CustomInfo
                            ' Same locked update-or-insert pattern, keyed by ID_SkladProdukty.
                            oSQL.CommandText = "
 SET XACT_ABORT ON
 BEGIN TRAN
 IF EXISTS(select ID from SKLAD_Produkty_CustomInfo with(tablockx, holdlock) where ID_SkladProdukty = " & ID & ") 
     BEGIN 
         UPDATE SKLAD_Produkty_CustomInfo SET " & Column & " = " & value & " WHERE ID_SkladProdukty = " & ID & " 
     END 
 ELSE 
     BEGIN 
         INSERT INTO SKLAD_Produkty_CustomInfo(ID, ID_SkladProdukty, " & Column & ") VALUES ((SELECT ISNULL(MAX(ID), 0) FROM SKLAD_Produkty_CustomInfo)+1, " & ID & ", " & value & ") 
     END 
 COMMIT TRAN "

                        Case Else
                            ' Leaves before any SQL runs; the Using block still disposes the
                            ' command.
                            Exit Property
                    End Select

                    oSQL.ExecuteNonQuery(5)
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                    ' A bare Throw rethrows the caught exception after logging, so the typed
                    ' setters pass the error on to their callers.
                    Throw
                End Try
            End Using
        End Set
    End Property
#End Region


End Class

End Namespace
