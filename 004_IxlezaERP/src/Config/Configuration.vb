' Base class for typed configuration objects. Its shared factories build an instance of T by
' reflection and set its branch ID, plus edit mode when inheriting. Saving any configuration
' resets the cached e-shop configurations and restarts them. T must derive from
' ConfigurationRepository and have a parameterless constructor, or the casts or creation fail at
' runtime.
Namespace Config
Public MustInherit Class Configuration(Of T)
    Inherits ConfigurationRepository

    ''' <summary>
    ''' Runs after the base raises ConfigurationSaved and clears all three e-shop cache entries.
    ''' </summary>
    Private Sub Configuration_ConfigurationSaved() Handles MyBase.ConfigurationSaved
        Global.Ixleza.ERP.Config.[Global].ConfigurationUtils.ResetConfigurationCache(
            Global.Ixleza.ERP.Config.[Global].ConfigurationUtils.ConfigurationID.EshopV8)
        Global.Ixleza.ERP.Config.[Global].ConfigurationUtils.ResetConfigurationCache(
            Global.Ixleza.ERP.Config.[Global].ConfigurationUtils.ConfigurationID.EshopV9B2B)
        Global.Ixleza.ERP.Config.[Global].ConfigurationUtils.ResetConfigurationCache(
            Global.Ixleza.ERP.Config.[Global].ConfigurationUtils.ConfigurationID.EshopV9B2C)

        Global.Ixleza.ERP.Config.[Global].Internet.Utils.RestartEshopConfigurations()
    End Sub

    ''' <summary>
    ''' Without an argument the branch ID is -1, the same value Inherit uses when no owner is given.
    ''' </summary>
    Shared Function O() As T
        Dim c As Object = Activator.CreateInstance(Of T)
        CType(c, ConfigurationRepository).IDBranch = -1

        Return CType(c, T)
    End Function
    Shared Function O(ByVal IDBranch As Integer) As T
        Dim c As Object = Activator.CreateInstance(Of T)
        CType(c, ConfigurationRepository).IDBranch = IDBranch

        Return CType(c, T)
    End Function

    ''' <summary>
    ''' The new object copies the owner's branch and edit mode; a Nothing owner gives branch -1 with
    ''' editing on.
    ''' </summary>
    Shared Function Inherit(ByVal Owner As ConfigurationRepository) As T
        Dim c As Object = Activator.CreateInstance(Of T)
        If Owner IsNot Nothing Then
            CType(c, ConfigurationRepository).IDBranch = Owner.IDBranch
            CType(c, ConfigurationRepository).EditMode = Owner.EditMode
        Else
            CType(c, ConfigurationRepository).IDBranch = -1
            CType(c, ConfigurationRepository).EditMode = True
        End If

        Return CType(c, T)
    End Function
End Class
End Namespace
