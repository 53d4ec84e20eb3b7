' Sort key codes: each OrderBy_Column_n has value n, and OrderBy_SortIndex is -1.
Namespace Generic
Public Enum ListSortType As Integer
    OrderBy_SortIndex = -1
    OrderBy_Column_1 = 1
    OrderBy_Column_2 = 2
    OrderBy_Column_3 = 3
    OrderBy_Column_4 = 4
    OrderBy_Column_5 = 5
    OrderBy_Column_6 = 6
    OrderBy_Column_7 = 7
    OrderBy_Column_8 = 8
End Enum
End Namespace
