' Checks that CodeToCodePair removes dots, dashes, underscores, slashes, spaces and apostrophes
' and keeps letters and digits.
Imports Ixleza.ERP.Catalogs

Public Class ConnectorTests

    <Fact>
    Public Sub CodeToCodePairDropsPunctuation()
        Assert.Equal("AB123X", Connector.CodeToCodePair("A.B-1_2/3 'X"))
    End Sub

End Class
