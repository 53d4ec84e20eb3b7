Namespace Attributes
    ''' <summary>
    ''' User interface kinds compared with a session user's InterfaceTypes; the value stays clear of
    ''' the InterfaceTypes members.
    ''' </summary>
    Public Enum eUserInterfaceType
        reSellerMobile = 502
    End Enum
End Namespace
