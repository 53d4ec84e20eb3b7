' Carries the settings for an accounting processing run: configuration and branch IDs (default
' -1), the year and month period (default 0), and six rebuild flags that are all on by default.
' ActiveSections derives a count from those flags.
Namespace Accounting

    Public Class ProcessorParams

        Public Property IDConfiguration As Int32 = -1
        Public Property PeriodYear As Int32 = 0
        Public Property PeriodMonth As Int32 = 0
        Public Property PeriodMonthdEnabled As Int32 = 0
        Public Property IDBranch As Int32 = -1

        Public Property RebuildDeliveryNotesReceived As Boolean = True
        Public Property RebuildDeliveryNotesIssued As Boolean = True
        Public Property RebuildDocumentsReceived As Boolean = True
        Public Property RebuildDocumentsIssued As Boolean = True
        Public Property RebuildDocumentsOther As Boolean = True
        Public Property RebuildPayments As Boolean = True

        ''' <summary>
        ''' Counts the enabled rebuild flags, giving a value from 0 to 6. A new instance gives 6;
        ''' turning off RebuildPayments and RebuildDocumentsOther gives 4.
        ''' </summary>
        Public ReadOnly Property ActiveSections As Integer
            Get
                Dim tmpRes As Integer = 0

                If RebuildDeliveryNotesReceived Then tmpRes += 1
                If RebuildDeliveryNotesIssued Then tmpRes += 1
                If RebuildDocumentsReceived Then tmpRes += 1
                If RebuildDocumentsIssued Then tmpRes += 1
                If RebuildDocumentsOther Then tmpRes += 1
                If RebuildPayments Then tmpRes += 1

                Return tmpRes
            End Get
        End Property

    End Class

End Namespace
