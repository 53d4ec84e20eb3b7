' Defines enumerations for confirmations: the object being confirmed, the state it has reached and
' how a method call ended. The extra names repeat existing values, so an extra name and its
' original compare equal.
Imports System.ComponentModel

Namespace General.Confirmation

    Public Enum ConfirmationType
        ''' <summary>
        ''' The extra names map onto the four logistics levels; for example, DeliveryNote and
        ''' TransportRouteItem are both 3.
        ''' </summary>
        <Description("_N/A")> _NA = -1
        <Description("Logistika - příkaz k jízdě")> LogisticDriveOrder = 1
        <Description("Logistika - zákazník")> LogisticTarget = 2
        <Description("Logistika - dokument")> LogisticDocument = 3
        <Description("Logistika - položka dokumentu")> LogisticDocumentItem = 4
        TransportOrder = LogisticDriveOrder
        TransportOrderTarget = LogisticTarget
        TransportRouteItem = LogisticDocument
        DocumentItem_CustomInfo = LogisticDocumentItem
        DriveOrder = LogisticDriveOrder
        DeliveryNote = LogisticDocument
    End Enum

    Public Enum ConfirmationState
        <Description("_N/A")> _NA = -1
        <Description("Připraveno")> Ready = 0
        <Description("Aktivní")> Active = 1
        <Description("Dokončeno")> Finished = 2
        <Description("Smazáno")> Deleted = 3
        ''' <summary>
        ''' Finished (2) and Completed (4) share the same display text but are distinct values.
        ''' NoConfirmation is another name for Ready at 0, the default.
        ''' </summary>
        <Description("Dokončeno")> Completed = 4
        <Description("Nedokončeno")> Uncompleted = 5
        <Description("Potvrzeno")> Confirmed = 6
        <Description("Potvrzeno s výhradou")> ConfirmedWithIssue = 7
        <Description("Odmítnuto s výhradou")> DeclinedWithIssue = 8
        <Description("Přesunuto k dalšímu rozvozu")> PostponedForNextDelivery = 9
        <Description("Předáno kompletně")> HandedComplete = 10
        <Description("Nepředáno kompletně")> HandedIncomplete = 11
        NoConfirmation = Ready
        Ordered = Active
    End Enum

    Public Enum MethodResponseStatus
        ''' <summary>
        ''' The codes from -1 to 4 match Logistics.MethodResponseStatus, but here 5 is
        ''' InputNotCorrect, whereas there it is IllegalOperation.
        ''' </summary>
        _NA = -1
        OK = 0
        ExceptionThrowed = 1
        SelectCommandNotExecuted = 2
        UpdateCommandNotExecuted = 3
        InsertCommandNotExecuted = 4
        InputNotCorrect = 5
    End Enum

End Namespace
