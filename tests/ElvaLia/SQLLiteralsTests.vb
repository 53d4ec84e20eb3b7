Imports Ixleza.ElvaLia.SQLClient

Public Class SQLLiteralsTests

    <Fact>
    Public Sub CorrectSQLStringCutsThenDoublesQuotes()
        Assert.Equal("it''s", Utils.Strings.CorrectSQLString("it's a test", 4))
        Assert.Equal("", Utils.Strings.CorrectSQLStringRaw(Nothing, 10))
    End Sub

    <Fact>
    Public Sub RemoveCommentsKeepsLiterals()
        Assert.Equal("SELECT '--x' " & vbLf & "FROM T", Utils.Strings.RemoveComments("SELECT '--x' -- note" & vbLf & "FROM/* a */T"))
    End Sub

End Class
