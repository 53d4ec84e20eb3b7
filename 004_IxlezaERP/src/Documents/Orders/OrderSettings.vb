' Three choice sets sharing one shape: a hidden _NA (-1) and _DefaultSystemOption (0), then
' choices with Description texts for display.
Imports System.ComponentModel

Namespace Documents.Orders
Public Enum CorrectionItemsBehavior
    <Browsable(False)> _NA = -1
    <Browsable(False)> _DefaultSystemOption = 0

    <Description("Vložit do dokladu")> ImportToDocument = 1
    ''' <summary>
    ''' ExcludeFromFinisher is 2 here but 1 in the other two enums, and CreateCashInvoice is 2 like
    ''' CreateWireTransferInvoice, so never cast a value from one of these enums to another.
    ''' </summary>
    <Description("Vynechat z fakturace")> ExcludeFromFinisher = 2
    <Description("Vytvořit dobropis")> CreateCorrectionDocument = 3

End Enum

Public Enum CashPaymentLimitOverloadBehavior
    <Browsable(False)> _NA = -1
    <Browsable(False)> _DefaultSystemOption = 0

    <Description("Vynechat z fakturace")> ExcludeFromFinisher = 1
    <Description("Vytvořit fakturu převodem")> CreateWireTransferInvoice = 2

End Enum

Public Enum CreditOverloadBehavior
    <Browsable(False)> _NA = -1
    <Browsable(False)> _DefaultSystemOption = 0

    <Description("Vynechat z fakturace")> ExcludeFromFinisher = 1
    <Description("Vytvořit fakturu za hotové")> CreateCashInvoice = 2
    <Description("Pokračovat beze změny")> ContinueWithoutChange = 5
End Enum
End Namespace
