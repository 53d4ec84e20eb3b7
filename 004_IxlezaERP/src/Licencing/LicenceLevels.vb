Namespace Licencing
''' <summary>
''' Druhy licencí
''' </summary>
Public Enum LicenceLevels

    ''' <summary>
    ''' není přiřazena žádná licence, data nejsou v systému závislá na licenci (kroměs webového rozhraní)
    ''' </summary>
    _independent = -1

    ''' <summary>
    ''' Lite
    ''' </summary>
    Lite = 1

    ''' <summary>
    ''' Evoin
    ''' </summary>
    Evoin = 2

    ''' <summary>
    ''' Enterprise
    ''' </summary>
    Enterprise = 5

    ''' <summary>
    ''' WebManager (pro privátní účely a školy)
    ''' </summary>
    WebManager = 101

    ''' <summary>
    ''' Interní použití, nejvyšší licence umožňující všechny funkce
    ''' </summary>
    InternalUse = 5000

End Enum
End Namespace
