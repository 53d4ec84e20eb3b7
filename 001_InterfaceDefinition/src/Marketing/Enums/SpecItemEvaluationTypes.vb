Namespace Marketing.Enums
    ''' <summary>
    ''' Enum in Marketing.Enums whose one member, _NA, equals -1.
    ''' </summary>
    Public Enum SpecItemEvaluationTypes
        _NA = -1
    End Enum
End Namespace
