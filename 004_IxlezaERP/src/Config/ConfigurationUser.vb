' Shared factories build a T, which must derive from ConfigurationRepositoryUser or the cast
' throws, and stamp it with a user ID and, for Inherit, an edit mode. Callers use these functions
' rather than New.
Namespace Config

    Public MustInherit Class ConfigurationUser(Of T)
        Inherits ConfigurationRepositoryUser

        ''' <summary>
        ''' Takes the user ID from the current session; EditMode keeps whatever value the new
        ''' instance starts with.
        ''' </summary>
        Public Shared Function O() As T

            Dim I As Object = Activator.CreateInstance(Of T)()
            CType(I, ConfigurationRepositoryUser).IDUser = Session.Info.User.ID
            Return CType(I, T)

        End Function

        Public Shared Function O(ByVal IDUser As Int32) As T

            Dim I As Object = Activator.CreateInstance(Of T)()
            CType(I, ConfigurationRepositoryUser).IDUser = IDUser
            Return CType(I, T)

        End Function

        ''' <summary>
        ''' Same as O(IDUser) but also forces EditMode to True.
        ''' </summary>
        Public Shared Function Inherit(ByVal IDUser As Int32) As T

            Dim I As Object = Activator.CreateInstance(Of T)()
            CType(I, ConfigurationRepositoryUser).IDUser = IDUser
            CType(I, ConfigurationRepositoryUser).EditMode = True
            Return CType(I, T)

        End Function

        ''' <summary>
        ''' Copies the owner's user ID and edit mode; with no owner, the result gets IDUser -1 and
        ''' EditMode True.
        ''' </summary>
        Public Shared Function Inherit(ByVal Owner As ConfigurationRepositoryUser) As T

            Dim I As Object = Activator.CreateInstance(Of T)()
            If Owner IsNot Nothing Then
                CType(I, ConfigurationRepositoryUser).IDUser = Owner.IDUser
                CType(I, ConfigurationRepositoryUser).EditMode = Owner.EditMode
            Else
                CType(I, ConfigurationRepositoryUser).IDUser = -1
                CType(I, ConfigurationRepositoryUser).EditMode = True
            End If
            Return CType(I, T)

        End Function

        Protected Sub New()

            MyBase.New()

        End Sub

        Private Sub ConfigurationUser_ConfigurationLoaded() Handles Me.ConfigurationLoaded

        End Sub

        Private Sub ConfigurationUser_ConfigurationSaved() Handles Me.ConfigurationSaved

        End Sub

    End Class

End Namespace
