' Lists the product compare bar positions, each tagged with a Czech Description label.
Imports System.ComponentModel

Namespace Entities
<Serializable>
Public Class UISetting

#Region "Nested Classes"

#End Region

#Region "Enumerations"

    ''' <summary>
    ''' Values start at 1, so an unset field (0) matches no position.
    ''' </summary>
    Public Enum ProductCompareBarPosition As Integer

#Region "Values"

        <Description("Vpravo dole")>
        BottomRight = 1

        <Description("Vlevo dole")>
        BottomLeft = 2

        <Description("Na straně vlevo")>
        SideLeft = 3

#End Region

    End Enum

#End Region

End Class
End Namespace
