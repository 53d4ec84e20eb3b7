' A contract for components that load and save configuration, exposing change and save state.
Namespace Config
    Public Interface IConfigurationControl
        Sub LoadConfig()
        Sub Saveconfig()
        ReadOnly Property ConfigurationChanged As Boolean

        ReadOnly Property AllowSave() As Object
    End Interface

End Namespace
