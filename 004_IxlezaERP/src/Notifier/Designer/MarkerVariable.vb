' Builds variable markers with a caller-given name, leaving Text empty until it is assigned.
Namespace Notifier.Designer
    Public Class MarkerVariable
        Inherits MarkerBase

        Public Sub New(
                ByVal SubjectType As SubjectTypes,
                ByVal MarkerInputType As MarkerInputTypes,
                ByVal MarkerID As MarkerIDs,
                ByVal Name As String
            )
            MyBase.New(SubjectType, MarkerTypes.Variable, MarkerInputType, MarkerID, Name)
        End Sub
    End Class
End Namespace
