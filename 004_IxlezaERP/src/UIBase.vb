Public Class UIBase(Of T)


    Private Shared _UI As T = Nothing

    ''' <summary>
    ''' Určuje třídu popředního rozhraní
    ''' </summary>
    ''' <param name="UIClass"></param>
    ''' <remarks></remarks>
    Public Shared Sub InjectUI(ByVal UIClass As T)

        _UI = UIClass

    End Sub

    ''' <summary>
    ''' Získá nebo nastaví rozhraní od ID třídy.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Shared Property UI As T
        Get
            Return _UI
        End Get
        Set(UIClass As T)
            _UI = UIClass
        End Set
    End Property

End Class
