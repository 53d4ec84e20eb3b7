' Stand-in for the Infragistics library (not the vendor's code): a plain Windows Forms Button.
Namespace Infragistics.Win.Misc
    Public Class UltraButton
        Inherits Button
    End Class
End Namespace
