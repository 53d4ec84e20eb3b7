' Holds one row of Document's status query: the event, its evaluation date, the notification
' result and the notified date. Values are set once in the constructor and are only readable
' afterwards, so an instance never changes.
Namespace Notifier
	Public Class DocumentStatus
		Private _EventID As NotificationEvents
		Private _EvaluationDate As DateTime
		Private _Notified As NotificationResults
		Private _NotifiedDate As DateTime

		Public ReadOnly Property EventID As NotificationEvents
			Get
				Return _EventID
			End Get
		End Property
		Public ReadOnly Property EvaluationDate As DateTime
			Get
				Return _EvaluationDate
			End Get
		End Property
		Public ReadOnly Property Notified As NotificationResults
			Get
				Return _Notified
			End Get
		End Property
		Public ReadOnly Property NotifiedDate As DateTime
			Get
				Return _NotifiedDate
			End Get
		End Property

		Public Sub New(EventID As NotificationEvents, EvaluationDate As DateTime, Notified As NotificationResults, NotifiedDate As DateTime)
			_EventID = EventID
			_EvaluationDate = EvaluationDate
			_Notified = Notified
			_NotifiedDate = NotifiedDate
		End Sub
	End Class
End Namespace
