Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Config.User
Imports Ixleza.ERP.Errors

Namespace Partners

    ''' <summary>
    ''' Holds a partner and user pair for record-level access. Enabled starts as False and changes
    ''' only through its setter.
    ''' </summary>
    Public Class RecordLevelAccess

        Private _Enabled As Boolean = False
        Public Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
            Set(value As Boolean)
                _Enabled = value
            End Set
        End Property

        ''' <summary>
        ''' -1 marks an unset ID; both constructors overwrite it.
        ''' </summary>
        Private _IDUser As Int32 = -1
        Public ReadOnly Property IDUser As Int32
            Get
                Return _IDUser
            End Get
        End Property

        Private _IDPartner As Integer = -1
        Public ReadOnly Property IDPartner As Int32
            Get
                Return _IDPartner
            End Get
        End Property

        ''' <summary>
        ''' Constructor for retrieval of RecordLevelAccess instance i.e. purchase prices
        ''' </summary>
        ''' <param name="IDPartner"></param>
        ''' <remarks>Current user ID used as default parameter for access control</remarks>
        Sub New(ByVal IDPartner As Integer)
            ' Uses the current session's user when no user is given.
            Me.New(IDPartner, Session.Info.User.ID) 'Default to current user
        End Sub

        ''' <summary>
        ''' Constructor for retrieval of RecordLevelAccess instance tied to a specific user i.e. purchase prices
        ''' </summary>
        ''' <param name="IDPartner">The partner in question.</param>
        ''' <param name="IDUser">The user in question, retrieve purchase privileges for this user.</param>
        ''' <remarks></remarks>
        Sub New(ByVal IDPartner As Integer, ByVal IDUser As Int32)
            _IDPartner = IDPartner
            _IDUser = IDUser
            ' Loading runs only after both IDs are set.
            LoadAccessData()
        End Sub

        ''' <summary>
        ''' Loads access data from database
        ''' </summary>
        Private Sub LoadAccessData()
            Try
                Using SQL As New NSCore.SQLClient.SQLCommand("SELECT * FROM ")


                End Using
            Catch ex As Exception
                ' Load errors are logged, not thrown, so construction always completes.
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            End Try
        End Sub


    End Class
End Namespace
