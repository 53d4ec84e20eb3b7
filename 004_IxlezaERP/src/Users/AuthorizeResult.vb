Imports Ixleza.ElvaLia.Security


Namespace Users

    ''' <summary>
    ''' Adds the signed-in SessionUser to the base authorization result, so a successful login hands
    ''' back both the status and the loaded profile.
    ''' </summary>
    Public Class AuthorizeResult : Inherits NSCore.Security.AuthorizeResult

#Region "Properties"

        Private _User As SessionUser = Nothing

#End Region

#Region "Properties"

        Public ReadOnly Property User As SessionUser
            Get
                Return _User
            End Get
        End Property

#End Region

#Region "Constructor"

        ''' <summary>
        ''' Holds only a status, so User stays Nothing and callers must check the status before
        ''' reading User.
        ''' </summary>
        Public Sub New(ByVal Status As AuthorizeStatuses)
            MyBase.New(Status)

        End Sub

        ''' <summary>
        ''' The status is always Success here, so a result carrying a user is never marked as
        ''' failed.
        ''' </summary>
        Public Sub New(ByVal User As SessionUser)
            MyBase.New(AuthorizeStatuses.Success)

            Me._User = User

        End Sub

#End Region

    End Class

End Namespace
