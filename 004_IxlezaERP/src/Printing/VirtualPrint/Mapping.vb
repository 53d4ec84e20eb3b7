Namespace Printing.VirtualPrint
''' <summary>
''' Output settings for one print report: printer, text output, external app, direct port, copies
''' and duplex. Only LocalPrinter can change after construction.
''' </summary>
Public Class Mapping
    Private iIDReport As Integer = -1
    Private iReportName As String = ""
    ''' <summary>
    ''' String fields can end up holding Nothing when a caller passes it, because the constructor
    ''' copies each argument without substituting an empty string.
    ''' </summary>
    Private iLocalPrinter As String = ""
    Private iGenerateTextOutput As Boolean = False
    Private iUseExternalAppForPrint As Boolean = False
    Private iUseDirectPortTransfer As Boolean = False
    Private iPrintCopyType As PrintCopyTypes = PrintCopyTypes.UseGlobalSettings
    Private iDuplexType As DuplexType = DuplexType.Simplex
    Private iDirectPortName As String = ""

    Private iExternalAppCommand As String = ""
    ''' <summary>
    ''' The two line-feed counts are plain Integers with no range check, so zero or negative values
    ''' passed by the caller are stored and returned unchanged.
    ''' </summary>
    Private iTextFileLF As Integer = 1
    Private iTextFileLFHeader As Integer = 1
    Private iCutPaperSequence As String = ""
    Private iMappingLocked As Boolean = False
    ReadOnly Property DuplexType As DuplexType
        Get
            Return iDuplexType
        End Get
    End Property
    ReadOnly Property PrintCopyType As PrintCopyTypes
        Get
            Return iPrintCopyType
        End Get
    End Property
    ''' <summary>
    ''' Only reports the lock flag; no member of this class reads it, so the flag alone does not
    ''' stop LocalPrinter from being reassigned.
    ''' </summary>
    ReadOnly Property MappingLocked As Boolean
        Get
            Return iMappingLocked
        End Get
    End Property
    ReadOnly Property IDReport As Integer
        Get
            Return iIDReport
        End Get
    End Property
    ReadOnly Property ReportName As String
        Get
            Return iReportName
        End Get
    End Property
    ''' <summary>
    ''' The setter does not consult iMappingLocked, so a mapping constructed as locked still accepts
    ''' a new printer name.
    ''' </summary>
    Property LocalPrinter As String
        Get
            Return iLocalPrinter
        End Get
        Set(value As String)
            ' The printer can be reassigned at run time, while the other options stay as loaded.
            iLocalPrinter = value
        End Set
    End Property
    ReadOnly Property GenerateTextOutput As Boolean
        Get
            Return iGenerateTextOutput
        End Get
    End Property
    ReadOnly Property UseExternalAppForPrint As Boolean
        Get
            Return iUseExternalAppForPrint
        End Get
    End Property
    ReadOnly Property ExternalAppCommand As String
        Get
            Return iExternalAppCommand
        End Get
    End Property
    ReadOnly Property UseDirectPortTransfer As Boolean
        Get
            Return iUseDirectPortTransfer
        End Get
    End Property
    ReadOnly Property DirectPortName As String
        Get
            Return iDirectPortName
        End Get
    End Property
    ReadOnly Property TextFileLF As Integer
        Get
            Return iTextFileLF
        End Get
    End Property
    ReadOnly Property TextFileLFHeader As Integer
        Get
            Return iTextFileLFHeader
        End Get
    End Property
    ReadOnly Property CutPaperSequence As String
        Get
            Return iCutPaperSequence
        End Get
    End Property
    ''' <summary>
    ''' Mapování tiskových sestav na zařízení
    ''' </summary>
    Sub New(ByVal _IDReport As Integer, ByVal _ReportName As String, ByVal _LocalPrinter As String, _
            ByVal _GenerateTextOutput As Boolean, ByVal _UseExternalAppForPrint As Boolean, _
            ByVal _ExternalAppCommand As String, ByVal _TextFileLF As Integer, _
            ByVal _TextFileLFHeader As Integer, ByVal _CutPaperSequence As String, _
            ByVal _MappingLocked As Boolean, _
            ByVal _UseDirectPortTransfer As Boolean, ByVal _DirectPortName As String, _
            ByVal _PrintCopyType As PrintCopyTypes, ByVal _DuplexType As DuplexType)
        ' Every field is taken from the arguments as given, without checks, so the field
        ' initializers above are always overwritten.
        iIDReport = _IDReport
        iReportName = _ReportName
        iLocalPrinter = _LocalPrinter
        iGenerateTextOutput = _GenerateTextOutput
        ' The external-app flag and its command are stored independently, so a command string is
        ' kept even when the flag is False, and the reverse.
        iUseExternalAppForPrint = _UseExternalAppForPrint
        iExternalAppCommand = _ExternalAppCommand
        ' The plain line-feed count comes seventh and the header count eighth; both are Integers
        ' side by side, so swapping them at a call site compiles without error.
        iTextFileLF = _TextFileLF
        iTextFileLFHeader = _TextFileLFHeader
        iCutPaperSequence = _CutPaperSequence
        ' Argument order differs from field order: MappingLocked comes tenth, after the cut-paper
        ' sequence and before UseDirectPortTransfer, and since those last two are adjacent
        ' Booleans a swapped positional call still compiles, so callers must follow the
        ' constructor signature.
        iMappingLocked = _MappingLocked
        iUseDirectPortTransfer = _UseDirectPortTransfer
        iDirectPortName = _DirectPortName
        ' Both enums are stored as given; an undefined numeric value cast to PrintCopyTypes or
        ' DuplexType is kept as is, since nothing here checks it against the defined members.
        iPrintCopyType = _PrintCopyType
        iDuplexType = _DuplexType
    End Sub
End Class
End Namespace
