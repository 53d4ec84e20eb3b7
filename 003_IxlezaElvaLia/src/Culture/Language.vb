Namespace Culture
    ''' <summary>
    ''' One language of the Languages enum: its character set, and the lookups by code.
    ''' </summary>
    Public Class Language

        Private ReadOnly iLanguage As Languages

        Public Sub New(ByVal Lang As Languages)
            iLanguage = Lang
        End Sub

        ''' <summary>
        ''' Russian, Bulgarian, Serbian and Ukrainian are written in Cyrillic, the rest in Latin.
        ''' </summary>
        Public ReadOnly Property Charset As Charsets
            Get
                Select Case iLanguage
                    Case Languages.ru, Languages.bg, Languages.sr, Languages.ua
                        Return Charsets.Cyrillic
                    Case Else
                        Return Charsets.Latin
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Every real language of the enum, without _NA and the neutral key.
        ''' </summary>
        Public Shared ReadOnly Property SupportedLanguages As List(Of Languages)
            Get
                Return [Enum].GetValues(GetType(Languages)).Cast(Of Languages).Where(Function(l) l >= 0).Distinct.ToList
            End Get
        End Property

        ''' <summary>
        ''' The language whose two-letter code (the member name, e.g. "cs") matches, in any case;
        ''' _NA for an unknown code.
        ''' </summary>
        Public Shared Function FromISO(ByVal Code As String) As Languages
            For Each Lang As Languages In SupportedLanguages
                If String.Equals(Lang.ToString, Code, StringComparison.OrdinalIgnoreCase) Then Return Lang
            Next
            Return Languages._NA
        End Function

    End Class
End Namespace
