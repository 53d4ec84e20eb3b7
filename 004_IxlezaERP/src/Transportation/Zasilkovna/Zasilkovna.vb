Namespace Transportation.Zasilkovna

    ''' <summary>
    ''' Helper for the Zásilkovna carrier that turns a sub-carrier ID into the text used as a branch
    ''' ID.
    ''' </summary>
    Public Class Zasilkovna


#Region "Statické - ID pobočky"

    Public Shared ReadOnly Property GetBranchID(ByVal IDPoddoprava As Integer) As String
        Get
            ' The ID comes back as its plain decimal text, for example 1234 gives "1234", with no
            ' lookup or mapping.
            Return IDPoddoprava.ToString
        End Get
    End Property

#End Region

    End Class

End Namespace
