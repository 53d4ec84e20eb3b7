' Holds the checks applied when validating payment orders, plus an identifier issued by the bank.
' Each property reads and writes one value under a fixed numeric key through the typed
' GetValue/SetValue pair, and all of them share one property-grid category.
Imports Ixleza.ERP.Config
Imports Ixleza.ElvaLia.Config
Imports System.ComponentModel
Imports System.Drawing.Design

Namespace Config.Global.Banking
    Public Class BankReceipts
        Inherits Configuration(Of BankReceipts)
        Public Sub New()
            MyBase.New()
        End Sub

#Region "Bank.Receipts"

        <DisplayName("Ověřený účet")>
        <Description("Kontrolovat ověřený účet partnera na který lze posílat finanční prostředky")>
        <Category("Ověřování příkazu")>
        Public Property ValidateVerifiedBankAccount As Boolean
            Get
                ' All four validation flags read as False when nothing else is returned, so no
                ' check is switched on by default.
                Return Me.GetValueBoolean(70070101, False)
            End Get
            Set(ByVal value As Boolean)
                Me.SetValueBoolean(70070101, value)
            End Set
        End Property

        <DisplayName("Schválení úhrady")>
        <Description("Kontrolovat schválení dokladu k úhradě (týká se pouze přijatých dokladů)")>
        <Category("Ověřování příkazu")>
        Public Property ValidateDocumentPaymentApproval As Boolean
            Get
                ' Only the flag is stored here. The limits described for this check and the next
                ' two, which concern only received or only issued documents, are not enforced by
                ' this class.
                Return Me.GetValueBoolean(70070102, False)
            End Get
            Set(ByVal value As Boolean)
                Me.SetValueBoolean(70070102, value)
            End Set
        End Property

        <DisplayName("Potvrzený dobropis")>
        <Description("Kontrolovat zda je dobropis potvrzený odběratelem (týká se pouze vydaných dokladů)")>
        <Category("Ověřování příkazu")>
        Public Property ValidateCreditNoteConfirmation As Boolean
            Get
                Return Me.GetValueBoolean(70070103, False)
            End Get
            Set(ByVal value As Boolean)
                Me.SetValueBoolean(70070103, value)
            End Set
        End Property

        <DisplayName("Úhradu dokladů dobropisu")>
        <Description("Kontrolovat zda jsou původní doklady v dobropisu uhrazené odběratelem (týká se pouze vydaných dokladů)")>
        <Category("Ověřování příkazu")>
        Public Property ValidateCreditNoteOriginPayment As Boolean
            Get
                Return Me.GetValueBoolean(70070104, False)
            End Get
            Set(ByVal value As Boolean)
                Me.SetValueBoolean(70070104, value)
            End Set
        End Property

        <DisplayName("Identifikace osoby")>
        <Description("Jedinečná identifikace osoby, přiřazená bankovní institucí (použito pro SEPA)")>
        <Category("Ověřování příkazu")>
        Public Property UniquePersonIdentification As String
            Get
                ' Key 70070111 lies past the 70070101–70070104 run used by the flags. The
                ' identifier is kept as free text with no format check.
                Return Me.GetValueString(70070111, "")
            End Get
            Set(ByVal value As String)
                Me.SetValueString(70070111, value)
            End Set
        End Property

#End Region


    End Class
End Namespace
