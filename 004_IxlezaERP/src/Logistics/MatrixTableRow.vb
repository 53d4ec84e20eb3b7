' Serializable matrix row that holds its cells as a list of MatrixTableElement.
Imports Ixleza.ElvaLia

Namespace Logistics
<Serializable()>
Public Structure MatrixTableRow

    Dim Colls As List(Of NSCore.Logistics.MatrixTableElement)

End Structure
End Namespace
