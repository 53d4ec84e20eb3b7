' Tree import variants numbered 1 to 4, with _NA as -1.
Namespace Partners.Suppliers.Data
Public Enum TreeImportType
    _NA = -1
    TorriaCars = 1
    ACI1 = 2
    ACI2 = 3
    TreeOfCars = 4
End Enum
End Namespace
