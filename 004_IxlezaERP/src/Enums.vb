''' <summary>
''' Declares interface kinds with fixed numeric codes, four agenda kinds for locking, and three
''' session states numbered from one.
''' </summary>
Public Enum InterfaceTypes
	Standard = 1
	Server = 3
	StandardV9 = 102
	MobileApplication = 500
	MobileWarehouseSystem = 501
	Other = 1000
End Enum


Public Enum LockingAgendaType
	Uhrada
	PrijmovyDoklad
	DokladyPolozky
	Prijemky
End Enum


Public Enum SessionStates
	online = 1
	locked = 2
	offline = 3
End Enum
