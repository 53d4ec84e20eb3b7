Imports System.ComponentModel

Namespace Notifier
''' <summary>
''' Dokument, který je předmětem notifikace
''' </summary>
Public Enum NotifiedDocument
    ''' <summary>
    ''' The values 1 and 2 are the ones NotificationEvents refers to through its Status attribute.
    ''' </summary>
    _NA = -1
    <Description("Objednávka odběratele")>
    CustomerOrder = 1

    <Description("VystavVydaný doklad")>
    IssuedInvoice = 2
End Enum
End Namespace
