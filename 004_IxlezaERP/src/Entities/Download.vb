Namespace Entities
''' <summary>
''' A downloadable file made of a name, a MIME type and bytes, all stored as passed with no null
''' check.
''' </summary>
Public Class Download
    ''' <summary>
    ''' Values are explicit integers. Add new kinds at the end, because renumbering one makes stored
    ''' values map to a different kind.
    ''' </summary>
    Public Enum DownloadTypes As Integer
        ProductDownloads = 1
        GeneralDownloads = 2
        InvoiceCSV = 3 'invoice from service / postmana
        InvoiceXML = 4 'invoice from service / postmana
        DeliveryNoteCSV = 5 'delivery note from service / postmana
        DeliveryNoteXML = 6 'delivery note from service / postmana
        OrderXML = 7 'order from service / postmana
        InvoicePDF = 8 ' invoice, created from service / postmana
        DeliveryNotePDF = 9 ' delivery note, created from service / postmana
        ReclamationPDF = 10
        OrderSubordinatedCustomerXML = 11
        OrderCSV = 12
        OrderSubordinatedCustomerCSV = 13
        ProductReturnPDF = 14 'product return document, created from service / postmana
        InvoiceCSVApsi = 15 'invoice from service / postmana
        BasketCSVCodeAmount = 16 'basket export (code + amount)
        BasketCSVCodeManuAmount = 17 'basket export (code + manu + amount)
    End Enum

    Public Property FileName As String
    Public Property ContentType As String
    Public Property Content As Byte()

    Public Sub New(fileName As String, contentType As String, content As Byte())
        Me.FileName = fileName
        Me.ContentType = contentType
        Me.Content = content
    End Sub
End Class
End Namespace
