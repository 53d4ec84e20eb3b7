Imports Ixleza.ERP.Errors

Public Class ErrorsTests

    ''' <summary>
    ''' Stands in for the UI: each exception the logger passes on is stored in order, so the test
    ''' can read the messages shown.
    ''' </summary>
    Private Class ShownErrors
        Inherits List(Of Exception)
        Implements ILogger

        Public Sub ExceptionRaised(ex As Exception, method As Reflection.MethodBase) Implements ILogger.ExceptionRaised
            Add(ex)
        End Sub
    End Class

    <Fact>
    Public Sub TriggerMessagesBecomeReadableText()
        Dim Shown As New ShownErrors
        ' The injected receiver is reset to Nothing in Finally so later tests do not feed this
        ' list.
        Logger.InjectUI(Shown)
        Try
            Dim Method As Reflection.MethodBase = Reflection.MethodBase.GetCurrentMethod
            ' A trigger marker inside a longer message turns the exception into
            ' SQLTriggerException with readable Czech text.
            Logger.LogEx(New Exception("Msg 50000 ##TR_2001## raised"), Method)
            Logger.LogEx(New Exception("##ACCTR_101##"), Method, "ID 5", False)

            Assert.IsType(Of SQLTriggerException)(Shown(0))
            Assert.StartsWith("Pro vyskladnění není dostatečná zásoba.", Shown(0).Message)
            ' The extra "ID 5" text is appended after an "Info:" line, each part separated by
            ' CRLF.
            Assert.Equal("Pokoušíte se o úpravu záznamu v uzamčeném období." & vbCrLf & "Info:" & vbCrLf & "ID 5", Shown(1).Message)
        Finally
            Logger.InjectUI(Nothing)
        End Try
    End Sub

End Class
