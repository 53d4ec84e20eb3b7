Namespace Ecommerce
    Partial Public Class Utils
        ''' <summary>
        ''' Decodes %-escapes of a URL value; a malformed escape stays as it is. A plus sign becomes
        ''' a space only when plusIsSpace is True, so a brand such as "A+B" survives.
        ''' </summary>
        Public Shared Function SafeUrlDecode(ByVal value As String, ByVal plusIsSpace As Boolean) As String
            If String.IsNullOrEmpty(value) Then Return value
            If plusIsSpace Then value = value.Replace("+", " ")
            Return Uri.UnescapeDataString(value)
        End Function
    End Class
End Namespace
