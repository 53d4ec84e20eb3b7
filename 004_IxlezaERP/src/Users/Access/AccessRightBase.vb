Namespace Users.Access

    Public Class AccessRightBase : Inherits SortedList(Of String, AccessRightBase)

#Region "Properties"

        Private _Parent As AccessRightBase

        Private _ID As String = ""

        Private _Name As String = ""

        Private _AllowRead As Boolean = False

        Private _Read As Boolean = False

        Private _AllowEdit As Boolean = False

        Private _Edit As Boolean = False

        Private _AllowDelete As Boolean = False

        Private _Delete As Boolean = False

        Private _AllowExport As Boolean = False


#End Region

#Region "Methods"

        Public Overloads Function Add(ByVal r As AccessRightBase) As AccessRightBase

            r.Parent = Me

            MyBase.Add(r.ID, r)

            Return r

        End Function

        Public Sub New(ByVal ID As String, ByVal Name As String)
            MyBase.new()

            Me._ID = ID
            Me._Name = Name


        End Sub


#End Region


#Region "Properties"

        ''' <summary>
        ''' Nadřazená vrstva přístupových práv
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Parent As AccessRightBase
            Get
                Return _Parent
            End Get
            Set(ByVal value As AccessRightBase)
                _Parent = value
            End Set
        End Property


        ''' <summary>
        ''' Identifikátor (ID) přístupového práva
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property ID As String
            Get
                Return _ID
            End Get
        End Property


        ''' <summary>
        ''' Název přístupu
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Name As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property


        ''' <summary>
        ''' Určuje, zda je možné přístupové právo prohlížet
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property AllowRead As Boolean
            Get
                Return _AllowRead
            End Get
            Set(ByVal value As Boolean)
                _AllowRead = value
            End Set
        End Property


        ''' <summary>
        ''' Určuje, zda je možné přístupové právo prohlížet
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Read As Boolean
            Get
                Return _Read
            End Get
            Set(ByVal value As Boolean)
                _Read = value
            End Set
        End Property


        ''' <summary>
        ''' Určuje, zda je možné přístupové právo editovat
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property AllowEdit As Boolean
            Get
                Return _AllowEdit
            End Get
            Set(ByVal value As Boolean)
                _AllowEdit = value
            End Set
        End Property


        ''' <summary>
        ''' Určuje, zda je možné přístupové právo editovat
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Edit As Boolean
            Get
                Return _Edit
            End Get
            Set(ByVal value As Boolean)
                _Edit = value
            End Set
        End Property


        ''' <summary>
        ''' Určuje, zda je možné přístupové právo mazat
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property AllowDelete As Boolean
            Get
                Return _AllowDelete
            End Get
            Set(ByVal value As Boolean)
                _AllowDelete = value
            End Set
        End Property



        ''' <summary>
        ''' Určuje, zda je možné přístupové právo mazat
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property [Delete] As Boolean
            Get
                Return _Delete
            End Get
            Set(ByVal value As Boolean)
                _Delete = value
            End Set
        End Property


        ''' <summary>
        ''' Určuje, zda je možné do přístupové právo exportovat
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property AllowExport As Boolean
            Get
                Return _AllowExport
            End Get
            Set(ByVal value As Boolean)
                _AllowExport = value
            End Set
        End Property
#End Region

    End Class

End Namespace
