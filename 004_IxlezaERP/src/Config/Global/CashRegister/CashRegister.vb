' Holds cash-desk settings: how a credit note paid in cash is booked, and two cash payment limits,
' one for receipts and one for invoices. Each setting is stored under its own numeric key.
Imports Ixleza.ERP.Config
Imports Ixleza.ElvaLia.Config
Imports System.ComponentModel
Imports System.Drawing.Design

Namespace Config.Global.CashRegister
    Public Class CashRegister
        Inherits Configuration(Of CashRegister)
        Public Sub New()
            MyBase.New()
        End Sub

#Region "Registry Pokladna"

        <DisplayName("Hotovostní úhrada dobropisu")>
        <Category("Nastavení")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property CorrectionPaymentConfimationType As ERP.CashDesk.TypPohybu
            Get
                ' Reads the stored integer with 2 as the fallback and then accepts only
                ' Prijmovydoklad or Vydajovydoklad. Any other value, including one written through
                ' the unchecked setter below, comes back as Vydajovydoklad, so callers only ever
                ' see one of those two.
                Dim val As CashDesk.TypPohybu = Me.GetValueInteger(100771, 2)

                If val = Ixleza.ERP.CashDesk.TypPohybu.Prijmovydoklad Or val = CashDesk.TypPohybu.Vydajovydoklad Then
                    Return val
                Else
                    Return CashDesk.TypPohybu.Vydajovydoklad
                End If
            End Get
            Set(value As ERP.CashDesk.TypPohybu)
                Me.SetValueInteger(100771, value)
            End Set
        End Property

        <DisplayName("Hotovostní limit pro úhradu paragonu")>
        <Category("Hotovostní limity")>
        Public Property CashDocLimitParagon As Double
            Get
                ' Both cash limits are Doubles that fall back to 0, and neither is checked for a
                ' negative value here.
                Return Me.GetValueDouble(1009700, 0)
            End Get
            Set(value As Double)
                Me.SetValueDouble(1009700, value)
            End Set
        End Property

        <DisplayName("Hotovostní limit pro úhradu faktury")>
        <Category("Hotovostní limity")>
        Public Property CashDocLimitIvoice As Double
            Get
                Return Me.GetValueDouble(1009701, 0)
            End Get
            Set(value As Double)
                Me.SetValueDouble(1009701, value)
            End Set
        End Property

#End Region

    End Class
End Namespace
