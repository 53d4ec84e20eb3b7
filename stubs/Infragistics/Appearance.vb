' Stand-in for the Infragistics library (not the vendor's code): the appearance object that the
' designer hands to a label. The label applies its back colour and image.
Namespace Infragistics.Win
    Public Class Appearance
        Public Property BackColor As Color = Color.Empty
        Public Property BackColor2 As Color = Color.Empty
        Public Property BackGradientStyle As GradientStyle = GradientStyle.None
        Public Property Image As Object
    End Class
End Namespace
