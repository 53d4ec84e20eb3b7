Imports Ixleza.ElvaLia.SQLClient

Public Class SQLLiteralsTests

    <Fact>
    Public Sub LiteralsForDatesNumbersIdListsAndText()
        ' The expected numbers assume a dot as the decimal separator, so the culture is pinned to
        ' invariant.
        Globalization.CultureInfo.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Assert.Equal("'31.12.2024 10:20:30'", Utils.DateTime.ToSQLDate(New Date(2024, 12, 31, 10, 20, 30)))
        ' Traced formats: 1.23456 is rounded to four decimals, while 5 is written with two.
        Assert.Equal("1.2346", Utils.Numeric.ToSQLFormat(1.23456))
        Assert.Equal("5.00", Utils.Numeric.ToSQLFormat(5))
        ' The list becomes a temp table #IdTable with a clustered index, followed by one multi-row
        ' INSERT. The header lines end with vbCrLf; the INSERT line ends with Environment.NewLine.
        Assert.Equal("CREATE TABLE #IdTable (ID int NOT NULL)" & vbCrLf & "CREATE CLUSTERED INDEX idxIdTable ON #IdTable (ID)" & vbCrLf &
                     "INSERT INTO #IdTable (ID) VALUES (4),(7)" & Environment.NewLine, Utils.SQLArray.Serialize(New List(Of Integer) From {4, 7}))
        Assert.Equal("O''Brien", Utils.Strings.CorrectSQLString("O'Brien"))
    End Sub

    <Fact>
    Public Sub NullDatesDayBoundsAndRounding()
        Assert.Equal("Null", Utils.DateTime.ToSQLDate(Nothing))
        ' Any date in year 1 counts as empty, even with a time of day.
        Assert.Equal("Null", Utils.DateTime.ToSQLDate(New Date(1, 1, 1, 8, 0, 0)))
        Assert.Equal("Null", Utils.DateTime.ToSQLDate("no date"))
        ' True moves the date to the start of its day, and False moves it to 23:59:59.
        Assert.Equal("'02.03.2024 00:00:00'", Utils.DateTime.ToSQLDate(New Date(2024, 3, 2, 15, 0, 0), True))
        Assert.Equal("'02.03.2024 23:59:59'", Utils.DateTime.ToSQLDate(New Date(2024, 3, 2, 15, 0, 0), False))
        ' The third argument replaces "Null" as the text written for an empty date.
        Assert.Equal("0", Utils.DateTime.ToSQLDate(New Date(1, 5, 5), True, "0"))
        ' With 0 decimals, -2.5 rounds away from zero to -3, yet it is still printed with two
        ' decimals.
        Assert.Equal("-3.00", Utils.Numeric.ToSQLFormat(-2.5, 0))
        Assert.Equal("0", Utils.Numeric.ToSQLFormat(Double.NaN))
        ' Spaces and the currency text are dropped and the comma is read as the decimal separator,
        ' giving 1250.5. The dotted-thousands form below is not understood and yields 0.
        Assert.Equal(1250.5, Utils.Numeric.ToDouble("1 250,50 Kč"))
        Assert.Equal(0.0, Utils.Numeric.ToDouble("1.250,50"))
    End Sub

    <Fact>
    Public Sub IdListsSplitIntoInsertsOfAThousand()
        Dim SQL = Utils.SQLArray.Serialize(Enumerable.Range(1, 2500).ToList())
        ' Splitting on "INSERT INTO" gives one more piece than there are statements. For 2500 ids
        ' that means three statements, for 1–1000, 1001–2000 and 2001–2500.
        Assert.Equal(3, SQL.Split(New String() {"INSERT INTO"}, StringSplitOptions.None).Length - 1)
        Assert.Contains("(1000)" & Environment.NewLine & "INSERT INTO #IdTable (ID) VALUES (1001),", SQL)
        Assert.EndsWith("(2500)" & Environment.NewLine, SQL)
        ' An empty list produces no INSERT statement.
        Assert.DoesNotContain("INSERT", Utils.SQLArray.Serialize(New List(Of Integer)))
    End Sub

    <Fact>
    Public Sub CorrectSQLStringCutsThenDoublesQuotes()
        ' The text is first cut to 4 characters, "it's", and only then is the quote doubled, so
        ' the result is 5 characters long.
        Assert.Equal("it''s", Utils.Strings.CorrectSQLString("it's a test", 4))
        Assert.Equal("", Utils.Strings.CorrectSQLStringRaw(Nothing, 10))
    End Sub

    <Fact>
    Public Sub RemoveCommentsKeepsLiterals()
        ' The line comment is removed but the space before it stays, and the block comment gives
        ' way to one space. "--x" survives because it sits inside a string literal.
        Assert.Equal("SELECT '--x' " & vbLf & "FROM T", Utils.Strings.RemoveComments("SELECT '--x' -- note" & vbLf & "FROM/* a */T"))
    End Sub

End Class
