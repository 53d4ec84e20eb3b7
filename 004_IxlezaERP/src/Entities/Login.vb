' Wraps the FormViewModes enum, whose values start at 1 rather than 0.
Namespace Entities

    Public Class Login

#Region "Enums"

        Public Enum FormViewModes

            Popup = 1

            HomePage = 2

            Mobile = 3

        End Enum

#End Region

    End Class

End Namespace
