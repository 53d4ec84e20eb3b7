' Holds the settings for a back-order cancellation run, shown to users in a property grid through
' the display-name, category, editor and converter attributes. BackOrders reads every value when
' its Process runs. BackOrderType decides whether IDSupplier or InternalOrderSourceBranch is
' editable, and the same choice decides which filter the worker applies.
Option Explicit On
Option Strict On

Imports Ixleza.ERP.Config
Imports Ixleza.ElvaLia
Imports Ixleza.ERP.Culture

Namespace Documents.Orders.Supplier

    Public Class BackOrdersConfiguration
        Inherits TaskInfoConfiguration

        ''' <summary>
        ''' The Description texts are what EnumDescConverter shows in the grid; the numeric values 1
        ''' and 2 are what gets stored.
        ''' </summary>
        Enum BackOrderTypes
            <System.ComponentModel.Description("Dodavatel")> common = 1
            <System.ComponentModel.Description("Interní")> internal = 2
        End Enum

        ''' <summary>
        ''' Defaults to common, but SetReadOnlyProperty runs only when the setter is called, so
        ''' until BackOrderType is assigned both selector properties keep their ReadOnly(False)
        ''' attribute.
        ''' </summary>
        Private iBackOrderType As BackOrderTypes = BackOrderTypes.common

        <System.ComponentModel.ReadOnly(False)>
        <System.ComponentModel.DisplayName("Typ dodavatele")>
        <System.ComponentModel.Category("Dodavatel")>
        <CustomConverter(CustomConverters.EnumDescConverter)>
        Public Property BackOrderType As BackOrderTypes
            Get
                Return iBackOrderType
            End Get
            Set(value As BackOrderTypes)
                ' The property names are passed as strings, so renaming IDSupplier or
                ' InternalOrderSourceBranch requires changing these literals too.
                iBackOrderType = value
                Select Case value
                    Case BackOrderTypes.common
                        Me.SetReadOnlyProperty("IDSupplier", False)
                        Me.SetReadOnlyProperty("InternalOrderSourceBranch", True)
                    Case BackOrderTypes.internal
                        Me.SetReadOnlyProperty("IDSupplier", True)
                        Me.SetReadOnlyProperty("InternalOrderSourceBranch", False)
                End Select
            End Set
        End Property

        ''' <summary>
        ''' If left at -1, a common run compares Orders.ID_Kontakt with -1 in BackOrders.
        ''' </summary>
        Private _IDSupplier As Integer = -1

        <System.ComponentModel.ReadOnly(False)>
        <System.ComponentModel.DisplayName("Dodavatel (jiná společnost)")>
        <System.ComponentModel.Category("Dodavatel")>
        <CustomConverter(CustomConverters.SupplierSelectorConverter)>
        <CustomEditor(CustomEditors.SupplierSelectorEditor)>
        Public Property IDSupplier As Integer
            Get
                Return _IDSupplier
            End Get
            Set(value As Integer)
                _IDSupplier = value
            End Set
        End Property

        ''' <summary>
        ''' If left at -1, an internal run compares Orders.ID_StrediskoZdroj with -1 in BackOrders.
        ''' </summary>
        Private _InternalOrderSourceBranch As Integer = -1

        <System.ComponentModel.ReadOnly(False)>
        <System.ComponentModel.DisplayName("Dodavatel (středisko)")>
        <System.ComponentModel.Category("Dodavatel")>
        <CustomEditor(CustomEditors.BranchSelectorEditor)>
        <CustomConverter(CustomConverters.BranchSelectorConverter)>
        Public Property InternalOrderSourceBranch As Integer
            Get
                Return _InternalOrderSourceBranch
            End Get
            Set(value As Integer)
                _InternalOrderSourceBranch = value
            End Set
        End Property

        ''' <summary>
        ''' Days subtracted from the current time when the cutoff is computed, both here in
        ''' OffsetInfo and in BackOrders.Process.
        ''' </summary>
        Private _OffsetDays As Integer = 0

        <System.ComponentModel.ReadOnly(False)>
        <System.ComponentModel.DisplayName("Stáří (dny)")>
        <System.ComponentModel.Category("Objednávky")>
        Public Property OffsetDays As Integer
            Get
                Return _OffsetDays
            End Get
            Set(value As Integer)
                _OffsetDays = value
            End Set
        End Property

        ''' <summary>
        ''' Hours subtracted in addition to OffsetDays, so both offsets add together.
        ''' </summary>
        Private _OffsetHours As Integer = 0

        <System.ComponentModel.ReadOnly(False)>
        <System.ComponentModel.DisplayName("Stáří (hodiny)")>
        <System.ComponentModel.Category("Objednávky")>
        Public Property OffsetHours As Integer
            Get
                Return _OffsetHours
            End Get
            Set(value As Integer)
                _OffsetHours = value
            End Set
        End Property

        <System.ComponentModel.ReadOnly(False)>
        <System.ComponentModel.DisplayName("Objednávky starší něž:")>
        <System.ComponentModel.Category("Objednávky")>
        Public ReadOnly Property OffsetInfo As String
            Get
                ' The value is recomputed from Date.Now on every read, so the preview drifts. It
                ' matches the real cutoff only if the task runs at the moment of reading, and
                ' BackOrders also re-parses the formatted value.
                Dim dt As Date = Date.Now
                dt = dt.AddDays(OffsetDays * -1)
                Return dt.AddHours(OffsetHours * -1).FormatDate()
            End Get
        End Property

        ''' <summary>
        ''' Any value of 0 or below, including the -1 default, leaves the run unrestricted by
        ''' branch, because BackOrders filters only when the value is greater than 0.
        ''' </summary>
        Private _IDBranch As Integer = -1

        <System.ComponentModel.ReadOnly(False)>
        <System.ComponentModel.DisplayName("Objednávky na středisku")>
        <System.ComponentModel.Category("Objednávky")>
        <CustomEditor(CustomEditors.BranchSelectorEditor)>
        <CustomConverter(CustomConverters.BranchSelectorConverter)>
        Public Property IDBranch As Integer
            Get
                Return _IDBranch
            End Get
            Set(value As Integer)
                _IDBranch = value
            End Set
        End Property


    End Class

End Namespace
