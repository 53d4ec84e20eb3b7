Namespace Config
''' <summary>
''' Order type members have consecutive explicit values, 920000100 through 920000104, in declaration
''' order.
''' </summary>
Public Enum SettingsCodesLang
  'ORDERS
  Order_OrderType_Normal = 920000100
  Order_OrderType_Stock = 920000101
  Order_OrderType_StockProducer = 920000102
  Order_OrderType_Personal = 920000103
  Order_OrderType_Intra = 920000104
  'ORDERS
End Enum
End Namespace
