' Obsolete base for special tasks whose subclass supplies RunTask. RunTask always runs between
' Register and Unregister. The name is translated under the "TASK_NAME" key, the base key is fixed
' at -1, and the real ID and type go to IDTask and IDTaskType. These tasks report parameter-style
' configuration, return no Config object and use the independent licence level.
Namespace Processing.Scheduller
    <Obsolete>
    Public MustInherit Class TaskSpecial
        Inherits TaskBase

        Public Sub New(ID As Integer, Type As TaskTypes, Name As String)
            MyBase.New(-1, Culture.Translation.Translator.LoadObject(New Culture.Translation.ObjectLocator("IXLEZA_SCHEDULE_MANAGER", "SCHEDULED_TASK_SPECIAL", "IXLEZA"), "TASK_NAME", Name))
            IDTask = ID
            IDTaskType = Type
        End Sub

        Public Overrides ReadOnly Property ConfigType As ConfigTypes
            Get
                Return ConfigTypes.Params
            End Get
        End Property
        Public Overrides ReadOnly Property Config As ERP.Config.TaskInfoConfiguration
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property LicenceLevel As ERP.Licencing.LicenceLevels
            Get
                Return ERP.Licencing.LicenceLevels._independent
            End Get
        End Property

        Protected MustOverride Sub RunTask()

        ''' <summary>
        ''' Unregister sits in Finally, so it runs even when Register or RunTask throws. Exceptions
        ''' are logged and not passed to the caller.
        ''' </summary>
        Public Overrides Sub Run(ByVal Total As Integer, ByVal Current As Integer)
            Try
                Me.Register(Total, Current)
                Me.RunTask()
            Catch ex As System.Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            Finally
                Me.Unregister()
            End Try
        End Sub

        ''' <summary>
        ''' Works the same way as the overload above, using the parameterless Register.
        ''' </summary>
        Public Overrides Sub Run()
            Try
                Me.Register()
                Me.RunTask()
            Catch ex As System.Exception
                Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
            Finally
                Me.Unregister()
            End Try
        End Sub

    End Class
End Namespace
