' Sort direction codes: Order_Asc is 1, order_Desc is 2.
Namespace Generic
Public Enum ListSortOrder
    Order_Asc = 1
    order_Desc = 2
End Enum
End Namespace
