Namespace Notifier.Data
    ''' <summary>
    ''' How the notifier runs its commands; the value is the attempt count that
    ''' SQLCommand.ExecuteNonQuery takes. Auto keeps the three attempts of its plain form.
    ''' </summary>
    Public Enum CommandTypes
        Auto = 3
    End Enum
End Namespace
