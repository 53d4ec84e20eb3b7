' Gathers several per-user configuration sections under one object so they can be shown as
' expandable groups. Each read-only property returns the matching ConfigurationUser section by
' calling Inherit with this instance. Nothing is cached here, so every read of a property makes a
' new Inherit call.
Namespace Config.User
	Public Class AllConfiguration
		Inherits ConfigurationUser(Of AllConfiguration)

		''' <summary>
		''' Browsable, DisplayName and Category decide whether and where a property grid lists this
		''' section. CustomConverter names the converter declared for expanding it.
		''' </summary>
		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.DisplayName("Kontaktní centrum")>
		<System.ComponentModel.Category("Kontaktní centrum")>
		<System.ComponentModel.Description("")>
		<CustomConverter(CustomConverters.ExpandableClassConverter)>
		ReadOnly Property ContactCenter() As ContactCenter
			Get
				Return ConfigurationUser(Of ContactCenter).Inherit(Me)
			End Get
		End Property

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.DisplayName("UI (výkon)")>
		<System.ComponentModel.Category("Uživatelské rozhraní")>
		<System.ComponentModel.Description("")>
		<CustomConverter(CustomConverters.ExpandableClassConverter)>
		ReadOnly Property UserInterface() As UI
			Get
				' The property is named UserInterface, but it returns the UI section type.
				Return ConfigurationUser(Of UI).Inherit(Me)
			End Get
		End Property

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.DisplayName("Katalogy (TecDOC)")>
		<System.ComponentModel.Category("Katalogy")>
		<System.ComponentModel.Description("")>
		<CustomConverter(CustomConverters.ExpandableClassConverter)>
		ReadOnly Property TecDOC() As User.Catalogues.TecDOC
			Get
				Return ConfigurationUser(Of User.Catalogues.TecDOC).Inherit(Me)
			End Get
		End Property

		<System.ComponentModel.Browsable(True)>
		<System.ComponentModel.DisplayName("Úkoly")>
		<System.ComponentModel.Category("Řízení projektů")>
		<System.ComponentModel.Description("")>
		<CustomConverter(CustomConverters.ExpandableClassConverter)>
		ReadOnly Property Project As Project
			Get
				' Works the same way for the Project section declared in Settings.vb.
				Return ConfigurationUser(Of Project).Inherit(Me)
			End Get
		End Property


	End Class
End Namespace
