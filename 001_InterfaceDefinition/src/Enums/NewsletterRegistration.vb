Namespace Enums
    ''' <summary>
    ''' Enum with one member, _NA, whose underlying value is -1.
    ''' </summary>
    Public Enum NewsletterRegistration
        _NA = -1
    End Enum
End Namespace
