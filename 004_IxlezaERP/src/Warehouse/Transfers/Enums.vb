' Nests the transfer status enum in an Enums class, where each value carries a Description display
' label and Closed is 4, not 3.
Imports System.ComponentModel

Namespace Warehouse.Transfers
	Public Class Enums


		Public Enum TransferStatus
			<Description("Koncept")> Concept = 0
			<Description("Vyskladněno (na cestě)")> Issued = 1
			<Description("Přijato - neuzavřeno")> Received = 2
			<Description("Uzavřeno")> Closed = 4
		End Enum


	End Class
End Namespace
