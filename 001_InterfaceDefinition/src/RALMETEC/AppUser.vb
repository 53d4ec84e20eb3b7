' Plain data holders: a user record, a PDF file name, and a serializable catalog result paired
' with a flag.
Namespace RALMETEC
    Public Class AppUser
        Public Property Id As Integer
        Public Property Email As String
        Public Property Id_materska As Integer
        ''' <summary>
        ''' True only when Id_materska is exactly -1; a new AppUser holds 0 there, so it reports
        ''' False.
        ''' </summary>
        Public ReadOnly Property IsChild As Boolean
            Get
                Return Id_materska = -1
            End Get
        End Property
        Public Property IdOddzial As String
        Public Property ApplId As String
    End Class

    Public Class PdfResult
        Public Property PdfName As String
    End Class

    <Serializable>
    Public Class WebCatalogResultIncShowOtherMarks
        ''' <summary>
        ''' Starts as a new instance, so reading it before any assignment does not give Nothing.
        ''' </summary>
        Public Property WebCatalogResult As New WebCatalogResult
        Public Property ShowOtherMarks As Boolean = False
    End Class

End Namespace
