' Stand-in for the Infragistics library (not the vendor's code): a Windows Forms Label that takes
' its back colour and image from an Appearance.
Namespace Infragistics.Win.Misc
    Public Class UltraLabel
        Inherits Label

        Private iAppearance As Appearance

        Public Property Appearance As Appearance
            Get
                Return iAppearance
            End Get
            Set(value As Appearance)
                iAppearance = value
                If value Is Nothing Then Exit Property
                If Not value.BackColor.IsEmpty Then Me.BackColor = value.BackColor
                If value.Image IsNot Nothing Then
                    Me.Image = CType(value.Image, Image)
                    Me.ImageAlign = ContentAlignment.TopLeft
                    Me.Padding = New Padding(CType(value.Image, Image).Width + 2, 0, 0, 0)
                End If
            End Set
        End Property

        Public Property BorderStyleOuter As UIElementBorderStyle
        Public Property TextRenderingMode As TextRenderingMode
        Public Property UseFlatMode As DefaultableBoolean
        Public Property UseOsThemes As DefaultableBoolean
    End Class
End Namespace
