Imports Ixleza.ERP.Notifier.Designer

Public Class SubjectTests

    <Fact>
    Public Sub CompleteTextFillsPatternsThenConstants()
        ' With no database the subject loads no stored variables or patterns; the failure is only
        ' logged, and the test host has no entry assembly to name the log after.
        Ixleza.ElvaLia.Logs.Logger.ThrowExeptions = False
        Using Subject As New SubjectSystemBranch()
            ' The only constant value supplied is the company name "ACME"; the -1 IDs refer to no
            ' stored records.
            Subject.ReInit(-1, -1, New SortedList(Of MarkerIDs, String) From {{MarkerIDs.SystemBranchCompanyName, "ACME"}})
            ' MakeKey builds "{SubjectType.MarkerType.MarkerID}", which is the text CompleteText
            ' looks for.
            Dim Company As String = MarkerBase.MakeKey(SubjectTypes.SystemBranch, MarkerTypes.Constant, MarkerIDs.SystemBranchCompanyName)
            ' A pattern with id 900 whose text refers to the company constant, so completion must
            ' expand the pattern and then the constant inside it.
            Dim Signature As New MarkerPattern(SubjectTypes.SystemBranch, MarkerInputTypes.Text, CType(900, MarkerIDs), "Podpis", "S pozdravem " & Company)
            Subject.Patterns.Add(Signature.Key, Signature)

            Assert.Equal("{SystemBranch.Constant.SystemBranchCompanyName}", Company)
            ' The unknown {X} marker is left as it is.
            Assert.Equal("Dobrý den. S pozdravem ACME {X}", Subject.CompleteText("Dobrý den. " & Signature.Key & " {X}"))
        End Using
    End Sub

    <Fact>
    Public Sub PatternHoldingItsOwnKeyStopsExpanding()
        Ixleza.ElvaLia.Logs.Logger.ThrowExeptions = False
        Using Subject As New SubjectSystemBranch()
            Dim Greeting As New MarkerPattern(SubjectTypes.SystemBranch, MarkerInputTypes.Text, CType(901, MarkerIDs), "Pozdrav", "")
            ' The pattern's text contains its own key, so naive expansion would never end.
            Greeting.Text = "Ahoj " & Greeting.Key
            Subject.Patterns.Add(Greeting.Key, Greeting)

            ' Runs on a task with a 10-second wait, so endless expansion fails the test instead of
            ' hanging it.
            Dim Completing = Threading.Tasks.Task.Run(Function() Subject.CompleteText(Greeting.Key))
            Assert.True(Completing.Wait(10000))
            ' The key is expanded twice and then left in place.
            Assert.Equal("Ahoj Ahoj " & Greeting.Key, Completing.Result)
        End Using
    End Sub

End Class
