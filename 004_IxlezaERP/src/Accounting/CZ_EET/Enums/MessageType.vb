Namespace Accounting.CZ_EET.Enums
    ''' <summary>
    ''' No member is 0, so a default MessageType is neither INFO nor ERR.
    ''' </summary>
    Public Enum MessageType
        ''' <summary>
        ''' Informacni zprava ve stavovem radku
        ''' </summary>
        INFO = 1

        ''' <summary>
        ''' Chybova hlaska s UserInputem
        ''' </summary>
        [ERR] = 2

    End Enum

End Namespace
