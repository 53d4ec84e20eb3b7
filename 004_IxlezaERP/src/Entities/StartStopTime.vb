' Pairs a start and a stop Date; the parameterless constructor leaves both at Date.MinValue.
Namespace Entities
Public Class StartStopTime

   Public Property StartTime As Date
   Public Property StopTime As Date

   Public Sub New()

   End Sub

   Public Sub New(startTime As Date, stopTime As Date)
      Me.StartTime = startTime
      Me.StopTime = stopTime
   End Sub

End Class
End Namespace
