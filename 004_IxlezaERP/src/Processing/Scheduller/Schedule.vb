' Defines the base classes for scheduled tasks run as processes. TaskBase holds the task's key,
' name, category, parameters, XML and SQL timeout, and sets its type to the standard task set.
' Task loads a translated name and wraps the subclass's RunTask between Register and Unregister
' calls, so Unregister runs even when the task fails.
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Culture.Translation
Imports Ixleza.ERP.Licencing

Namespace Processing.Scheduller

Public MustInherit Class Task : Inherits TaskBase

    ''' <summary>
    ''' The display name is loaded through the translator under TI_ITEM_ plus the key, for example
    ''' key 12 gives TI_ITEM_12, with Name passed alongside.
    ''' </summary>
    Public Sub New(Key As Integer, Name As String)
        MyBase.New(Key, Culture.Translation.Translator.LoadObject(New Culture.Translation.ObjectLocator("IXLEZA_SCHEDULE_MANAGER", "SCHEDULED_TASK", "IXLEZA"), "TI_ITEM_" & Key, Name))
    End Sub

    Public Sub New(Key As Integer, Name As String, Impact As PerformanceImpact)
        MyBase.New(Key, Culture.Translation.Translator.LoadObject(New Culture.Translation.ObjectLocator("IXLEZA_SCHEDULE_MANAGER", "SCHEDULED_TASK", "IXLEZA"), "TI_ITEM_" & Key, Name))
        Me.Impact = Impact
    End Sub

    ''' <summary>
    ''' Unregister runs in Finally, after both success and a logged exception. Exceptions from
    ''' Register or RunTask are never passed on to the caller.
    ''' </summary>
    Overrides Sub Run(Total As Integer, Current As Integer)
        Try
            Me.Register(Total, Current)
            Me.RunTask()
        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        Finally
            Me.Unregister()
        End Try
    End Sub

    Overrides Sub Run()
        Try
            Me.Register()
            Me.RunTask()
        Catch ex As Exception
            Errors.Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
        Finally
            Me.Unregister()
        End Try
    End Sub

    Protected MustOverride Sub RunTask()

End Class

Public MustInherit Class TaskBase : Inherits ProcessBase

    Public Enum ConfigTypes
        Params
        XML
    End Enum

    Public MustOverride Sub Run(ByVal Total As Integer, ByVal Current As Integer)

    Public MustOverride Sub Run()


    Public MustOverride ReadOnly Property ConfigType As ConfigTypes
    Public MustOverride ReadOnly Property Config As TaskInfoConfiguration
    Public MustOverride ReadOnly Property LicenceLevel As LicenceLevels

    Public Property Key As Integer = -1

    Private _Category As String = ""
    Public ReadOnly Property Category As String
        Get
            Return _Category
        End Get
    End Property

    Public Sub New(Key As Integer, Name As String)
        MyBase.New(True)
        Me.Key = Key
        Me.Name = Name
        Me.IDTaskType = TaskTypes.StandardTaskSet
    End Sub

    Public Sub New(Key As Integer, Name As String, Category As String)
        MyBase.New(True)
        Me.Key = Key
        Me.Name = Name
        _Category = Category
        Me.IDTaskType = TaskTypes.StandardTaskSet
    End Sub

    Public Property Valid As Boolean = False

    ''' <summary>
    ''' Binds the task to a stored task ID and its parameter and XML configuration, and resets its
    ''' type to StandardTaskSet.
    ''' </summary>
    Public Sub InitTask(TaskID As Integer, Params As String, XML As String)
        Me.IDTask = TaskID
        Me.IDTaskType = TaskTypes.StandardTaskSet
        Me.Params = Params
        Me.XML = XML
    End Sub

    Public Property Params As String = ""
    Public Property XML As String = ""

    Public Property Hidden As Boolean = False

    Private iSQLTimeout As Integer = 0
    ''' <summary>
    ''' Setting 0 stores 30, while any other value, negatives included, is kept as given. Before the
    ''' first set, the getter returns 0.
    ''' </summary>
    Public Property SQLTimeout As Integer
        Get
            Return iSQLTimeout
        End Get
        Set(value As Integer)
            If value = 0 Then value = 30
            iSQLTimeout = value
        End Set
    End Property

End Class

End Namespace
