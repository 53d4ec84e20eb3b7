Imports System.Runtime.InteropServices

Namespace Core
''' <summary>
''' Sends text to a printer as raw data, past its driver, through the Windows print spooler
''' (winspool.drv). The text goes in the system's ANSI code page as one document of one page.
''' </summary>
Public Class RawPrinter
    ''' <summary>
    ''' Status values of PrintResponse; Error is set for any failure caught in SendStringToPrinter.
    ''' </summary>
    Public Enum StatusEnum
        OK = 0
        [Error] = 1
    End Enum

    ''' <summary>
    ''' SendStringToPrinter reports failures through this object instead of throwing. A new instance
    ''' means success with an empty ErrorText.
    ''' </summary>
    Public Class PrintResponse
        Public Property Status As StatusEnum = StatusEnum.OK
        Public Property ErrorText As String = ""
    End Class

    ''' <summary>
    ''' Sequential Unicode layout matching the spooler's DOC_INFO_1, passed as a class so the three
    ''' strings go by reference. OutputFile is never set, so the job goes to the printer's own port.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Private Class DOCINFO
        Public DocName As String
        Public OutputFile As String
        Public DataType As String
    End Class

    <DllImport("winspool.drv", EntryPoint:="OpenPrinterW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function OpenPrinter(ByVal PrinterName As String, ByRef hPrinter As IntPtr, ByVal pDefault As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function ClosePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", EntryPoint:="StartDocPrinterW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function StartDocPrinter(ByVal hPrinter As IntPtr, ByVal Level As Integer, <[In]> ByVal DocInfo As DOCINFO) As Integer
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function EndDocPrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function StartPagePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function EndPagePrinter(ByVal hPrinter As IntPtr) As Boolean
    End Function
    <DllImport("winspool.drv", SetLastError:=True)>
    Private Shared Function WritePrinter(ByVal hPrinter As IntPtr, ByVal Bytes As Byte(), ByVal Count As Integer, ByRef Written As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Every failure, from encoding through writing, is turned into an Error response with the
    ''' exception's message. The printer handle is released in Finally whenever it was opened.
    ''' </summary>
    Public Shared Function SendStringToPrinter(ByVal PrinterName As String, ByVal Text As String) As PrintResponse
        Dim response As New PrintResponse
        Dim hPrinter As IntPtr = IntPtr.Zero
        Try
            Dim bytes As Byte() = System.Text.Encoding.Default.GetBytes(Text)
            Dim written As Integer = 0
            If Not OpenPrinter(PrinterName, hPrinter, IntPtr.Zero) Then Throw New ComponentModel.Win32Exception(Marshal.GetLastWin32Error)
            ' Level 1 selects the DOC_INFO_1 layout. StartDocPrinter returns the job id, and 0
            ' means failure. DataType "RAW" makes the spooler pass the bytes on unchanged.
            If StartDocPrinter(hPrinter, 1, New DOCINFO With {.DocName = "IXLEZA RAW", .DataType = "RAW"}) = 0 Then Throw New ComponentModel.Win32Exception(Marshal.GetLastWin32Error)
            StartPagePrinter(hPrinter)
            Dim ok As Boolean = WritePrinter(hPrinter, bytes, bytes.Length, written)
            ' The error code must be read straight after WritePrinter, before EndPagePrinter and
            ' EndDocPrinter can overwrite it.
            Dim lastError As Integer = Marshal.GetLastWin32Error
            ' The page and document are ended even after a failed write, so the job is closed
            ' before the exception is thrown. A short write also counts as a failure: 100 bytes
            ' with written = 60 throws.
            EndPagePrinter(hPrinter)
            EndDocPrinter(hPrinter)
            If Not ok OrElse written <> bytes.Length Then Throw New ComponentModel.Win32Exception(lastError)
        Catch ex As Exception
            response.Status = StatusEnum.Error
            response.ErrorText = "RAW print to " & PrinterName & " failed : " & ex.Message
        Finally
            ' hPrinter stays IntPtr.Zero when OpenPrinter failed or was never reached, so only an
            ' opened handle is closed.
            If hPrinter <> IntPtr.Zero Then ClosePrinter(hPrinter)
        End Try
        Return response
    End Function
End Class
End Namespace
