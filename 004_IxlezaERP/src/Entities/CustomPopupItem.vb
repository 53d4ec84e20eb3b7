' Describes a named block of HTML text with a flag for whether it shows on mobile. The only
' constructor requires all three values.
Namespace Entities

    Public Class CustomPopupItem

#Region "Properties"

        Public Property Name As String

        Public Property HtmlText As String

        Public Property IsVisibleOnMobile As Boolean

#End Region

#Region "Constructors"

        Public Sub New(name As String, htmlText As String, isVisibleOnMobile As Boolean)

            Me.Name = name
            Me.HtmlText = htmlText
            Me.IsVisibleOnMobile = isVisibleOnMobile

        End Sub

#End Region

    End Class

End Namespace
