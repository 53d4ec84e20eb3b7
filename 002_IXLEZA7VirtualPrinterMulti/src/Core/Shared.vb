Imports System.Globalization

Namespace Core
''' <summary>
''' Helpers shared by the printing and the forms.
''' </summary>
Public Class [Shared]
    ''' <summary>
    ''' The default print parameters of the PDF printing tool, the example that the connection
    ''' editor shows: %FILE% becomes the file's path and %copies% the number of copies.
    ''' </summary>
    Public Const DefaultPDFToPrinterSettings As String = "PDFTOPRINTER %FILE% copies=%copies%"

    ''' <summary>
    ''' The text without diacritics ("Náhled" gives "Nahled"): each character is decomposed and its
    ''' combining marks are dropped. Letters that have no decomposition, such as ł, stay.
    ''' </summary>
    Public Shared Function STRING_OdstranDiakritiku(ByVal Text As String) As String
        Dim result As New System.Text.StringBuilder
        For Each c As Char In Text.Normalize(System.Text.NormalizationForm.FormD)
            If CharUnicodeInfo.GetUnicodeCategory(c) <> UnicodeCategory.NonSpacingMark Then result.Append(c)
        Next
        Return result.ToString.Normalize(System.Text.NormalizationForm.FormC)
    End Function
End Class
End Namespace
