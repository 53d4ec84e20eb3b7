' Three Boolean flags, one for each document kind named by a field.
Namespace Logistics
Public Structure AllowedDocTypes

    Dim DeliveryNote As Boolean
    Dim ReturnList As Boolean
    Dim DocWithoutGoods As Boolean


End Structure
End Namespace
