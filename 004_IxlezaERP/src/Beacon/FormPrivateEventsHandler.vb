' Forwards notifications from the private and global event watchers in Service to a form, but only
' while EventsEnabled is true. The constructor chosen sets the mode: Immediate passes global
' events straight on, while LatencyBuffer stores distinct event IDs and a background worker wakes
' every Latency seconds to flush them. The worker requests a flush through ReportProgress, and the
' buffered events are raised from the ProgressChanged handler. Private, start, stop and state
' events are never buffered. Disposing ends the worker loop and detaches both watchers.
Imports System.ComponentModel
Imports Ixleza.ERP.Errors
Imports Ixleza.ERP.Beacon.Service

Namespace Beacon
    Public Class FormPrivateEventsHandler
        Implements IDisposable

        ''' <summary>
        ''' Checked on every incoming event, so it can be switched at runtime to mute the form
        ''' without detaching from the watchers.
        ''' </summary>
        Property EventsEnabled As Boolean = False
        Private WithEvents PrivateHandler As EventsWatcherPrivate = Nothing
        Private WithEvents PublicHandler As EventsWatcherGlobal = Nothing
        Private _Mode As EventHandlerMode = EventHandlerMode.Immediate
        ReadOnly Property Mode() As EventHandlerMode
            Get
                Return _Mode
            End Get
        End Property
        Private _Latency As Integer = 30
        ReadOnly Property Latency() As Integer
            Get
                Return _Latency
            End Get
        End Property
        ''' <summary>
        ''' BackgroundWorker raises ProgressChanged on the synchronization context captured by
        ''' RunWorkerAsync. If the handler is built on a form's thread, buffered events therefore
        ''' reach the form on that thread.
        ''' </summary>
        Private WithEvents BGLatencyBuffer As New BackgroundWorker

        Public Event PrivateEventHandled(ByVal IDEvent As EventsPrivate, ByVal EventText As String)
        Public Event PrivateSettingChanged()
        ''' <summary>
        ''' Keyed by event ID, so it holds one entry per ID and flushes them in ascending ID order.
        ''' </summary>
        Private LatencyBuffer As New SortedList(Of Integer, EventReceiveType)

        Sub New(ByVal EventsEnabled As Boolean)
            _Mode = EventHandlerMode.Immediate
            PrivateHandler = Service.EventsPrivate
            PublicHandler = EventsGlobal
            Me.EventsEnabled = EventsEnabled
        End Sub

        Sub New(ByVal EventsEnabled As Boolean, ByVal Latency As Integer)
            _Mode = EventHandlerMode.LatencyBuffer
            _Latency = Latency
            BGLatencyBuffer.WorkerReportsProgress = True
            BGLatencyBuffer.WorkerSupportsCancellation = True
            ' The polling loop starts here and only ends once disposedValue becomes true.
            BGLatencyBuffer.RunWorkerAsync()
            PrivateHandler = Service.EventsPrivate
            PublicHandler = EventsGlobal
            Me.EventsEnabled = EventsEnabled
        End Sub

        Private Sub PrivateHandler_NewGlobalSettingChangeEvent() Handles PrivateHandler.NewGlobalSettingChangeEvent
            If EventsEnabled Then
                RaiseEvent PrivateSettingChanged()
            End If
        End Sub

        Private Sub PrivateHandler_NewPrivateEvent(IDEvent As EventsPrivate, EventText As String) Handles PrivateHandler.NewPrivateEvent
            If EventsEnabled Then
                RaiseEvent PrivateEventHandled(IDEvent, EventText)
            End If
        End Sub

        Public Event GlobalEventHandled(ByVal IDEvent As Events, ByVal ReceiveType As EventReceiveType)
        Public Event GlobalStartHandling()
        Public Event GlobalStopHandling()
        Public Event GlobalStateChanged(ByVal State As SyseventsHandlerState)

        Friend Sub GenerateEvent_GlobalEventHandled(ByVal IDEvent As Integer, ReceiveType As EventReceiveType) Handles PublicHandler.eEventHandled
            If EventsEnabled Then
                Select Case Mode
                    Case EventHandlerMode.Immediate
                        RaiseEvent GlobalEventHandled(CType(IDEvent, Events), ReceiveType)
                    Case EventHandlerMode.LatencyBuffer
                        ' Later duplicates are dropped until the next flush. For example, arrivals
                        ' 5, 3, 5 give the buffer {3, 5}, and ID 5 keeps the ReceiveType of its
                        ' first arrival.
                        If Not LatencyBuffer.ContainsKey(IDEvent) Then
                            LatencyBuffer.Add(IDEvent, ReceiveType)
                        End If
                End Select
            End If
        End Sub
        Friend Sub GenerateEvent_GlobalStartHandling() Handles PublicHandler.eStartHandling
            If EventsEnabled Then
                RaiseEvent GlobalStartHandling()
            End If
        End Sub
        Friend Sub GenerateEvent_GlobalStopHandling() Handles PublicHandler.eStopHandling
            If EventsEnabled Then
                RaiseEvent GlobalStopHandling()
            End If
        End Sub
        Friend Sub GenerateEvent_GlobalStateChanged(ByVal State As SyseventsHandlerState) Handles PublicHandler.eStateChanged
            If EventsEnabled Then
                RaiseEvent GlobalStateChanged(State)
            End If
        End Sub

        Private Sub BGLatencyBuffer_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BGLatencyBuffer.DoWork
            While Not disposedValue
                ' With the default Latency of 30 this sleeps 30000 ms. Dispose is only noticed
                ' after the current sleep, so the loop can run up to one more interval.
                Threading.Thread.Sleep(Latency * 1000) 'Time in milliseconds
                If LatencyBuffer.Count > 0 And Not IsLatencyBufferRaisingEvents Then
                    Try
                        ' Any exception from ReportProgress is swallowed, and the loop just waits
                        ' for the next interval.
                        BGLatencyBuffer.ReportProgress(0)
                    Catch
                    End Try
                End If
            End While
        End Sub

        ''' <summary>
        ''' Set while a flush is raising events, so the loop does not request another flush during
        ''' one.
        ''' </summary>
        Dim IsLatencyBufferRaisingEvents As Boolean = False
        Private Sub BGLatencyBuffer_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BGLatencyBuffer.ProgressChanged
            IsLatencyBufferRaisingEvents = True
            Try
                For Each IDEvent In LatencyBuffer.Keys
                    RaiseEvent GlobalEventHandled(CType(IDEvent, Events), LatencyBuffer(IDEvent))
                Next
                ' Runs only after every key has been raised. If a handler throws, the exception is
                ' logged and the buffer keeps all its entries, so they are raised again on the
                ' next flush.
                LatencyBuffer.Clear()
            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod())
            Finally
                IsLatencyBufferRaisingEvents = False
            End Try
        End Sub

#Region "IDisposable Support"
        Private disposedValue As Boolean = False ' Pour détecter les appels redondants

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' The disposing argument is not consulted, and a second call does nothing. Clearing
            ' the WithEvents fields removes their Handles subscriptions.
            If Not Me.disposedValue Then
                BGLatencyBuffer.Dispose()
                PrivateHandler = Nothing
                PublicHandler = Nothing
            End If
            ' This also makes the DoWork loop exit after its current sleep.
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Ne changez pas ce code. Insérez le code de nettoyage dans Dispose(ByVal disposing As Boolean).
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class

End Namespace
