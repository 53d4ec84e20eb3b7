''' <summary>
''' Texts that the background processes show in their progress reports, by ID, in Czech and in
''' English. Placeholders {0}, {1} take the arguments passed to Language.GetValue.
''' </summary>
Public NotInheritable Class StringLibrary

    ''' <summary>
    ''' Each member is a key of Values. A member with no entry there makes GetValue throw
    ''' KeyNotFoundException, so a new ID needs its pair of texts added at the same time.
    ''' </summary>
    Public Enum ID
        ''' <summary>
        ''' The two GENERIC texts take two arguments: with 3 and 10, a language other than cs gets
        ''' "Item 3 of 10" and cs gets "Položka 3 z 10".
        ''' </summary>
        GENERIC__ITEM_0_OUT_OF_1
        GENERIC__POSITION_0_OUT_OF_1
        ''' <summary>
        ''' From here on the texts have no placeholders, so String.Format returns them unchanged and
        ''' ignores any arguments passed.
        ''' </summary>
        GENERATEPOSITIONORDERSPROCESSPROCESSING__INIT
        GENERATEPOSITIONORDERSPROCESSPROCESSING_
        ''' <summary>
        ''' Enum order only sets the numeric values. Values is looked up by key, so putting a member
        ''' in here shifts later numbers but not which text each one gets.
        ''' </summary>
        PROCESSING__CHANGINGLOCATIONSYSTEM__READING_DATA
        PROCESSING__CHANGINGLOCATIONSYSTEM__RESET_EXPLICIT_DYNAMIC_POSITIONS
        PROCESSING__CHANGINGLOCATIONSYSTEM__CREATING_ACTIVATING_DYNAMIC_LOCATIONS
        PROCESSING__CHANGINGLOCATIONSYSTEM__RESET_EXTENDED_POSITIONS
        PROCESSING__CHANGINGLOCATIONSYSTEM__CREATING_ACTIVATING_EXTENDED_LOCATIONS
    End Enum

    ''' <summary>
    ''' Czech text first, English second.
    ''' </summary>
    Friend Shared ReadOnly Values As New Dictionary(Of ID, String()) From {
        {ID.GENERIC__ITEM_0_OUT_OF_1, {"Položka {0} z {1}", "Item {0} of {1}"}},
        {ID.GENERIC__POSITION_0_OUT_OF_1, {"Pozice {0} z {1}", "Position {0} of {1}"}},
        {ID.GENERATEPOSITIONORDERSPROCESSPROCESSING__INIT, {"Příprava inventurních příkazů...", "Preparing inventory orders..."}},
        {ID.GENERATEPOSITIONORDERSPROCESSPROCESSING_, {"Vytváření inventurních příkazů...", "Creating inventory orders..."}},
        {ID.PROCESSING__CHANGINGLOCATIONSYSTEM__READING_DATA, {"Načítání dat...", "Reading data..."}},
        {ID.PROCESSING__CHANGINGLOCATIONSYSTEM__RESET_EXPLICIT_DYNAMIC_POSITIONS, {"Rušení dynamických pozic...", "Resetting dynamic positions..."}},
        {ID.PROCESSING__CHANGINGLOCATIONSYSTEM__CREATING_ACTIVATING_DYNAMIC_LOCATIONS, {"Vytváření a aktivace dynamických umístění...", "Creating and activating dynamic locations..."}},
        {ID.PROCESSING__CHANGINGLOCATIONSYSTEM__RESET_EXTENDED_POSITIONS, {"Rušení rozšířených pozic...", "Resetting extended positions..."}},
        {ID.PROCESSING__CHANGINGLOCATIONSYSTEM__CREATING_ACTIVATING_EXTENDED_LOCATIONS, {"Vytváření a aktivace rozšířených umístění...", "Creating and activating extended locations..."}}
    }

End Class
