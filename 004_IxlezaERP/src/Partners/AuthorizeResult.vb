Imports System.Security.Cryptography
Imports Ixleza.ElvaLia.Security
Namespace Partners
Public Class AuthorizeResult
    Inherits NSCore.Security.AuthorizeResult

    ''' <summary>
    ''' Each ID defaults to -1, and the status-only constructor leaves it so, which marks an ID that
    ''' was never set.
    ''' </summary>
    Public ReadOnly Property IDPartner As Integer = -1
    Public ReadOnly Property IDPartnerBranch As Integer = -1
    Public ReadOnly Property IDPartnerUser As Integer = -1
    Public ReadOnly Property IDPartnerMainWarehouse As Integer = -1
    Public ReadOnly Property IDPartnerOtherWarehouses As New List(Of Integer)

    Public ReadOnly Property Token As String = ""
    Public ReadOnly Property TokenEnabled As Boolean = False
    ''' <summary>
    ''' 19 * 60 = 1140 minutes, that is 19 hours.
    ''' </summary>
    Public ReadOnly Property TokenLifespanMinutes As Long = 19 * 60

    ''' <summary>
    ''' Used for failed outcomes: all IDs stay -1 and Token stays empty.
    ''' </summary>
    Public Sub New(ByVal Status As AuthorizeStatuses)
        MyBase.New(Status)
    End Sub

    Public Sub New(ByVal Status As AuthorizeStatuses, ByVal IDPartner As Integer, ByVal IDPartnerBranch As Integer, ByVal IDPartnerUser As Integer, ByVal IDPartnerMainWarehouse As Integer)
        MyBase.New(Status)
        Me.IDPartner = IDPartner
        Me.IDPartnerBranch = IDPartnerBranch
        Me.IDPartnerUser = IDPartnerUser
        Me.IDPartnerMainWarehouse = IDPartnerMainWarehouse
        ' Assigns the read-only property's backing field. A GUID string minus its four hyphens is
        ' 32 hex characters, upper-cased here, so each successful result gets a fresh token.
        Me._Token = System.Guid.NewGuid().ToString().Replace("-", "").ToUpper()
    End Sub


End Class
End Namespace
