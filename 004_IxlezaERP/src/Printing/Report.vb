' Reads the Nazev column of the PRINT_Report row with the given ID and returns it trimmed, or logs
' the exception and returns an empty string if the lookup fails.
Imports Ixleza.ElvaLia.SQLClient
Imports Ixleza.ElvaLia


Namespace Printing

    Public Class Report
        Public Shared ReadOnly Property Name(ByVal ID As Integer) As String
            Get
                Try
                    Using Com As New SQLCommand(" SELECT Nazev FROM PRINT_Report WHERE ID = " & ID)
                        Return Com.ScalarString.Trim
                    End Using
                Catch ex As Exception
                    Errors.Logger.LogEx(ex, Reflection.MethodBase.GetCurrentMethod)
                    Return ""
                End Try
            End Get
        End Property
    End Class

End Namespace
