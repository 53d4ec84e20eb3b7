' Looks up GLS route data by country and postcode, and turns an 11-digit parcel number into a
' barcode by appending a check digit. GetGLSBarcode validates the trimmed length, asks
' GetGLSBarcodeControlChar for the digit and reports the outcome through a GLSBarcode status
' instead of throwing. GetGLSRouteDetail reads the table that DeliveryRoutes fills and returns
' empty strings when nothing matches or the query fails.
Imports Ixleza.ERP.Errors
Imports Ixleza.ElvaLia
Imports Ixleza.ElvaLia.SQLClient

Namespace Transportation.GLS
Public Class GLS

    Enum GLSBarcodeParseStatus
        OK = 1
        InvalidParcelNumberLenght = 2
        AppError = 3
    End Enum
    ''' <summary>
    ''' ParcelNumber holds the trimmed input on success and the input as given otherwise; Barcode is
    ''' empty unless Status is OK.
    ''' </summary>
    Structure GLSBarcode
        Public ParcelNumber As String
        Public ControlDigit As Integer
        Public Barcode As String
        Public Status As GLS.GLSBarcodeParseStatus
    End Structure

    Structure GLSRouteDetail
        Public Depo As String
        Public Driver As String
    End Structure

    ''' <summary>
    ''' The country code is upper-cased and trimmed, and every space is removed from the postcode
    ''' before comparison, so "123 45" matches a stored "12345".
    ''' </summary>
    Public Shared Function GetGLSRouteDetail(ByVal KodZeme As String, ByVal PSCPrijemce As String) As GLSRouteDetail

        Using DB As New SQLCommand

            Try


                DB.CommandText = "SELECT TOP 1 DRIVER,DEPO FROM DOPRAVA_Routen_Trasy_GLS WITH (NOLOCK) WHERE COUNTRY Like'" & SQLClient.Utils.Strings.CorrectSQLString(KodZeme.ToUpper.Trim) & "' AND ZIPCODE='" & SQLClient.Utils.Strings.CorrectSQLString(PSCPrijemce.Replace(" ", "")) & "' "

                If DB.Read Then
                    Return New GLSRouteDetail With {.Driver = DB.Reader("DRIVER").ToString.Trim(), .Depo = DB.Reader("DEPO").ToString.Trim}
                Else
                    ' A missing match and a query error both give empty Driver and Depo, so
                    ' callers cannot tell them apart.
                    Return New GLSRouteDetail With {.Driver = "", .Depo = ""}
                End If

            Catch ex As Exception
                Logger.LogEx(ex, System.Reflection.MethodBase.GetCurrentMethod)
                Return New GLSRouteDetail With {.Driver = "", .Depo = ""}
            End Try

        End Using


    End Function

    Public Shared Function GetGLSBarcode(ByVal ParcelNumber As String) As GLSBarcode


        ' A Nothing argument, or any exception from the digit calculation, ends in the Catch with
        ' AppError.
        Try

            ' Only the trimmed length is checked; the trimmed string is what gets stored and
            ' used for the check digit.
            If ParcelNumber.Trim.Length = 11 Then


                Dim Barcode As New GLS.GLSBarcode
                Barcode.ParcelNumber = ParcelNumber.Trim
                Barcode.ControlDigit = Ixleza.ERP.Transportation.GLS.GLS.GetGLSBarcodeControlChar(Barcode.ParcelNumber)
                Barcode.Barcode = Barcode.ParcelNumber & Barcode.ControlDigit.ToString
                Barcode.Status = GLS.GLSBarcodeParseStatus.OK
                Return Barcode
            Else
                Dim Barcode As New GLS.GLSBarcode
                Barcode.ParcelNumber = ParcelNumber
                Barcode.ControlDigit = 0
                Barcode.Barcode = ""
                Barcode.Status = GLSBarcodeParseStatus.InvalidParcelNumberLenght
                Return Barcode

            End If

        Catch ex As Exception
            Dim Barcode As New GLS.GLSBarcode
            Barcode.ParcelNumber = ParcelNumber
            Barcode.ControlDigit = 0
            Barcode.Barcode = ""
            Barcode.Status = GLSBarcodeParseStatus.AppError
            Return Barcode
        End Try


    End Function

    ''' <summary>
    ''' Weights positions 1, 3, 5, 7, 9 and 11 by 3 and the even positions by 1, adds 1, and returns
    ''' the digit that brings the total to a multiple of 10. Only the first 11 characters are read.
    ''' For 12345678901 the odd sum 26 times 3 is 78, plus the even sum 20 plus 1 gives 99; 10 minus
    ''' 9 is 1, so the barcode is 123456789011.
    ''' </summary>
    Public Shared Function GetGLSBarcodeControlChar(ByVal ParcelNumber As String) As Integer

        Dim a1 As Integer = ParcelNumber.Substring(0, 1).ToInt32
        Dim a2 As Integer = ParcelNumber.Substring(1, 1).ToInt32
        Dim a3 As Integer = ParcelNumber.Substring(2, 1).ToInt32
        Dim a4 As Integer = ParcelNumber.Substring(3, 1).ToInt32
        Dim a5 As Integer = ParcelNumber.Substring(4, 1).ToInt32
        Dim a6 As Integer = ParcelNumber.Substring(5, 1).ToInt32
        Dim a7 As Integer = ParcelNumber.Substring(6, 1).ToInt32
        Dim a8 As Integer = ParcelNumber.Substring(7, 1).ToInt32
        Dim a9 As Integer = ParcelNumber.Substring(8, 1).ToInt32
        Dim a10 As Integer = ParcelNumber.Substring(9, 1).ToInt32
        Dim a11 As Integer = ParcelNumber.Substring(10, 1).ToInt32

        Dim arg As Integer = 10 - (((((((a1 + a3) + a5) + a7) + a9) + a11) * 3 + a2 + a4 + a6 + a8 + a10 + 1) Mod 10)
        ' A total already ending in 0 gives 10 here, which is mapped to 0 so the check digit stays
        ' one character.
        If (arg = 10) Then
            Return 0
        End If
        Return arg
    End Function

End Class
End Namespace
