' Builds pattern markers with a caller-given name and text; Text is assigned after the base
' constructor, which takes no text argument.
Namespace Notifier.Designer
    Public Class MarkerPattern
        Inherits MarkerBase

        Public Sub New(
                ByVal SubjectType As SubjectTypes,
                ByVal MarkerInputType As MarkerInputTypes,
                ByVal MarkerID As MarkerIDs,
                ByVal Name As String,
                ByVal Text As String
            )

            MyBase.New(SubjectType, MarkerTypes.Pattern, MarkerInputType, MarkerID, Name)
            Me.Text = Text
        End Sub
    End Class
End Namespace
