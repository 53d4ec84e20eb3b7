' Customer pricing mode: Rabat_z_MOC is 0, Marze_k_NC is 1.
Namespace Partners
Public Enum CenovyRezimZakaznika
    Rabat_z_MOC = 0

    Marze_k_NC = 1
End Enum
End Namespace
