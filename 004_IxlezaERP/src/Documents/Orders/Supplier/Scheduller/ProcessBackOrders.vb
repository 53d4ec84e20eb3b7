' Registers the back-order cancellation as a scheduled task at Enterprise licence level. The host
' exposes a BackOrdersConfiguration for editing, and GetProcess builds a BackOrders worker from
' it.
Option Explicit On
Option Strict On

Imports Ixleza.ERP.Company
Imports Ixleza.ERP.Culture
Imports Ixleza.ERP.Config
Imports Ixleza.ERP.Processing
Imports Ixleza.ERP.Processing.Scheduller
Imports Ixleza.ERP.Documents.Orders.Supplier
Imports Ixleza.ERP.Licencing

Namespace Documents.Orders.Supplier.Scheduller

    Public Class ProcessBackOrders

        Inherits TaskHost


        Sub New()
            MyBase.New(90002001, "Rušení objednávek k dodavateli (back-order)", "Objednávky")
        End Sub


        Public Overrides ReadOnly Property Config As TaskInfoConfiguration
            Get
                Return MyBase.GetConfig(Of BackOrdersConfiguration)()
            End Get
        End Property

        Public Overrides ReadOnly Property LicenceLevel As LicenceLevels
            Get
                Return LicenceLevels.Enterprise
            End Get
        End Property

        Public Overrides Function GetProcess() As NSCore.Process.IProcess
            ' Each call creates a new worker bound to the configuration that GetConfig returns at
            ' that moment.
            Return New BackOrders(MyBase.GetConfig(Of BackOrdersConfiguration))
        End Function

    End Class


End Namespace
