' Builds constant-type markers whose display name is the translated text of their id, so callers
' supply no name and Text stays empty.
Imports Ixleza.ERP.Culture

Namespace Notifier.Designer
    Public Class MarkerConstant
        Inherits MarkerBase

        Public Sub New(
                ByVal SubjectType As SubjectTypes,
                ByVal MarkerInputType As MarkerInputTypes,
                ByVal MarkerID As MarkerIDs
            )
            MyBase.New(SubjectType, MarkerTypes.Constant, MarkerInputType, MarkerID, Translation.Translator.EnumItem(MarkerID))
        End Sub
    End Class
End Namespace
