Imports System
Imports System.Collections.Generic
Namespace Beacon
''' <summary>
''' Shared facade over Service. Start, Pause, LogInUser and LogOutUser throw unless Init has run,
''' while the nested UI classes skip silently when their handler is Nothing.
''' </summary>
Public Class Controler

    ''' <summary>
    ''' The constructor does nothing, and every member that touches Service is shared except the two
    ''' nested State properties.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Shared Sub Init()
        ' Init only delegates to Service.InitWatcher, and the later checks read
        ' Service.IsInitialized rather than any flag kept here.
        Service.InitWatcher()
    End Sub

    Public Shared Sub Start()
        ' Equivalent to testing Service.IsInitialized alone.
        If ((Service.IsInitialized = True) _
                    = True) Then
            ' The watcher starts only on the initialized branch; the other branch throws a plain
            ' Exception, so callers can catch only the base type.
            Service.StartWatcher()
        Else
            Throw New Exception("Beacon watcher not initialized. Call ---Init--- first!")
        End If
    End Sub

    Public Shared Sub Pause()
        If ((Service.IsInitialized = True) _
                    = True) Then
            ' Pause maps to Service.StopWatcher, so a Start that follows goes back through
            ' StartWatcher under the same check.
            Service.StopWatcher()
        Else
            Throw New Exception("Beacon not initialized. Call ---Init--- first!")
        End If
    End Sub

    Public Shared Sub LogInUser(ByVal UserType As UserTypes)
        If ((Service.IsInitialized = True) _
                    = True) Then
            ' Only IsInitialized is checked here, not whether EventsGlobalUser is Nothing, unlike
            ' UIUser, which tests the handler itself.
            Service.EventsGlobalUser.LogIn(UserType)
        Else
            Throw New Exception("Beacon not initialized. Call ---Init--- first!")
        End If
    End Sub

    Public Shared Sub LogOutUser()
        If ((Service.IsInitialized = True) _
                    = True) Then
            ' Logging out takes no user type, and it uses the same guard as LogInUser.
            Service.EventsGlobalUser.LogOut()
        Else
            Throw New Exception("Beacon not initialized. Call ---InitWatch--- first!")
        End If
    End Sub

    ''' <summary>
    ''' Wraps Service.EventsGlobal; every member checks for Nothing first, so a call made before the
    ''' handler exists is dropped without error or result.
    ''' </summary>
    Public Class UIPublic

        ''' <summary>
        ''' State is an instance member while AddEvent is shared, so reading State needs a UIPublic
        ''' instance. It reports NotInitialized while EventsGlobal is Nothing.
        ''' </summary>
        Public ReadOnly Property State As SyseventsHandlerState
            Get
                If (Service.EventsGlobal IsNot Nothing) Then
                    Return Service.EventsGlobal.iState
                Else
                    Return SyseventsHandlerState.NotInitialized
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same as the two-argument overload with Async set to True.
        ''' </summary>
        Public Shared Sub AddEvent(ByVal EventID As Events)
            If (Service.EventsGlobal IsNot Nothing) Then
                Service.EventsGlobal.AddEvent(EventID, True)
            End If
        End Sub

        Public Shared Sub AddEvent(ByVal EventID As Events, ByVal Async As Boolean)
            If (Service.EventsGlobal IsNot Nothing) Then
                ' The caller's Async flag is passed through as given, in contrast to the
                ' one-argument overload.
                Service.EventsGlobal.AddEvent(EventID, Async)
            End If
        End Sub

        Public Shared Sub AddEvent(ByVal EventID As Events, ByVal Users As List(Of Integer),
                                   Optional ByVal AsyncSave As Boolean = True)
            If (Service.EventsGlobal IsNot Nothing) Then
                ' The user list and AsyncSave go to the handler unchanged; the default of True
                ' matches the one-argument overload.
                Service.EventsGlobal.AddEvent(EventID, Users, AsyncSave)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Mirrors UIPublic over Service.EventsPrivate, with the same pattern of silently skipping when
    ''' the handler is Nothing.
    ''' </summary>
    Public Class UIPrivate

        Public ReadOnly Property State As SyseventsHandlerState
            Get
                If (Service.EventsPrivate IsNot Nothing) Then
                    ' Reads the private handler's state, so it can differ from UIPublic.State when
                    ' only one handler exists.
                    Return Service.EventsPrivate.iState
                Else
                    Return SyseventsHandlerState.NotInitialized
                End If
            End Get
        End Property

        ''' <summary>
        ''' Raises the private event with empty text.
        ''' </summary>
        Public Shared Sub AddEvent(ByVal IDEvent As EventsPrivate)
            If (Service.EventsPrivate IsNot Nothing) Then
                Service.EventsPrivate.GenerateEvent_NewPrivateEvent(IDEvent, "")
            End If
        End Sub

        Public Shared Sub AddEvent(ByVal IDEvent As EventsPrivate, ByVal EventText As String)
            If (Service.EventsPrivate IsNot Nothing) Then
                ' EventText is forwarded as given, so Nothing and empty text both reach the
                ' handler.
                Service.EventsPrivate.GenerateEvent_NewPrivateEvent(IDEvent, EventText)
            End If
        End Sub

        Public Shared Sub AddGlobalSettingChangeEvent()
            If (Service.EventsPrivate IsNot Nothing) Then
                ' Takes no arguments; the handler builds the setting-change event itself.
                Service.EventsPrivate.GenerateEvent_NewGlobalSettingChangeEvent()
            End If
        End Sub

        Public Shared Sub AddEventListChange(ByVal ListHandle As String)
            If (Service.EventsPrivate IsNot Nothing) Then
                ' ListHandle is forwarded unchanged to the private handler.
                Service.EventsPrivate.GenerateEvent_AddEventListChange(ListHandle)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Exposes the connected user's state through a shared property.
    ''' </summary>
    Public Class UIUser

        ''' <summary>
        ''' Reads _NA and drops assignments while EventsGlobalUser is Nothing.
        ''' </summary>
        Public Shared Property UserState As ConnectedUserState
            Get
                If (Service.EventsGlobalUser IsNot Nothing) Then
                    Return Service.EventsGlobalUser.UserState
                Else
                    Return ConnectedUserState._NA
                End If
            End Get

            Set(ByVal value As ConnectedUserState)
                If (Service.EventsGlobalUser IsNot Nothing) Then
                    ' An assignment made while EventsGlobalUser is Nothing is lost, and it is not
                    ' replayed once the handler appears.
                    Service.EventsGlobalUser.UserState = value
                End If
            End Set
        End Property
    End Class
End Class
End Namespace
