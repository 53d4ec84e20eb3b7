' Holds the bonus-point scheme: an on/off switch and three Double values, all in base currency.
' The values set the amount that earns one point on a sale, the amount that removes one point on a
' return, and what one point is worth when redeemed. Each property reads and writes its own small
' numeric key, from 60 to 63, through the typed GetValue/SetValue pair.
Imports Ixleza.ERP.Config
Imports Ixleza.ElvaLia.Config
Imports System.ComponentModel
Imports System.Drawing.Design

Namespace Config.Global.BonusPoints
    Public Class BonusPoints
        Inherits Configuration(Of BonusPoints)
        Public Sub New()
            MyBase.New()
        End Sub

#Region "Bonusové Body 60-62"

        <DisplayName("Bonusový systém aktivní")>
        <Description("Systém výpočtu bonusových bodů je/není zapnutý")>
        <Category("Bonusový systém")>
        Public Property BonusSystemEnabled As Boolean
            Get
                Return Me.GetValueBoolean(60, 0)
            End Get
            Set(ByVal value As Boolean)
                Me.SetValueBoolean(60, value)
            End Set
        End Property

        <DisplayName("Hodnota na bod (při prodeji)")>
        <Description("Hodnota, vyjádřená v základní měně za kterou se zákazníkovi připočte jeden bod")>
        <Category("Bonusový systém")>
        Public Property PointValueForSell As Double
            Get
                ' All three values fall back to 0 when read. Nothing here rejects zero or negative
                ' amounts.
                Return Me.GetValueDouble(61, 0)
            End Get
            Set(ByVal value As Double)
                Me.SetValueDouble(61, value)
            End Set
        End Property

        <DisplayName("Hodnota na bod (při vrácení)")>
        <Description("Hodnota, vyjádřená v základní měně za kterou se zákazníkovi odečte jeden bod (například při vrácení koupeného zboží)")>
        <Category("Bonusový systém")>
        Public Property PointValueForTakeBack As Double
            Get
                Return Me.GetValueDouble(62, 0)
            End Get
            Set(ByVal value As Double)
                Me.SetValueDouble(62, value)
            End Set
        End Property

        <DisplayName("Hodnota na bod (pro zákazníka)")>
        <Description("Hodnota, kterou má jeden získaný bod vyjádřená v základní měně v okamžiku kdy zákazník chce body uplatnit výměnou například za zboží")>
        <Category("Bonusový systém")>
        Public Property PointValueForCustomer As Double
            Get
                ' The redemption value is stored apart from the two earning values, so the rate
                ' for earning points and the rate for spending them can differ.
                Return Me.GetValueDouble(63, 0)
            End Get
            Set(ByVal value As Double)
                Me.SetValueDouble(63, value)
            End Set
        End Property

#End Region


    End Class
End Namespace
