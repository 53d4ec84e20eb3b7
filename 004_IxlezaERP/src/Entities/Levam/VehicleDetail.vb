' Holds ViewModes, where _NA is -1, so Pictures, Tree and Informations take 0, 1 and 2.
Namespace Entities.Levam

    Public Class VehicleDetail

#Region "Constructors"

#End Region

#Region "Enums"

        Public Enum ViewModes

            _NA = -1
            Pictures
            Tree
            Informations

        End Enum

#End Region

    End Class

End Namespace
