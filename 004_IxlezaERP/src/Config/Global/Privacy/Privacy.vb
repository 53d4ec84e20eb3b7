' Exposes privacy settings that can differ per branch. Three GDPR HTML documents are each read
' from and written to ConfigurationRepository under a fixed numeric key together with the current
' IDBranch. A getter and its setter share the same key, so a value saved for a branch is read back
' for that branch. The nested privacy settings are obtained through Configuration(Of
' EshopV9Privacy).Inherit on every read.
Imports System.ComponentModel
Imports Ixleza.ERP.Config.Global.Internet

Namespace Config.Global.Privacy

	<ConfigurableByBranch()>
	Public Class Privacy
		Inherits Configuration(Of Privacy)

		<Browsable(True), ConfigurableByBranch()>
		<DisplayName("Používání cookies (HTML)")>
		<Category("GDPR")>
		<Description("Dokument, vysvětlující způsob využívání cookies.")>
		<CustomEditor(CustomEditors.HTMLEditorLocalizable)>
		<CustomConverter(CustomConverters.HTMLConverterLocalizable)>
		Public Property GDPRCookies As HTMLPage
			Get
				Return ConfigurationRepository.GetValueHTML(108110088, IDBranch)
			End Get
			Set(value As HTMLPage)
				' The key must match the one in the getter above, otherwise a saved document would
				' never be read back.
				ConfigurationRepository.SetValueHTML(108110088, value, IDBranch)
			End Set
		End Property

		<Browsable(True), ConfigurableByBranch()>
		<DisplayName("Zásady ochrany osobních údajů (HTML)")>
		<Category("GDPR")>
		<Description("Celé znění informačního memoranda o ochraně osobních údajů dle nařízení GDPR.")>
		<CustomEditor(CustomEditors.HTMLEditorLocalizable)>
		<CustomConverter(CustomConverters.HTMLConverterLocalizable)>
		Public Property GDPRPrivacyPolicy As HTMLPage
			Get
				Return ConfigurationRepository.GetValueHTML(108110089, IDBranch)
			End Get
			Set(value As HTMLPage)
				ConfigurationRepository.SetValueHTML(108110089, value, IDBranch)
			End Set
		End Property


		<Browsable(True), ConfigurableByBranch()>
		<DisplayName("Marketingový souhlas (HTML)")>
		<Category("GDPR")>
		<Description("Celé znění souhlasu se zpracováním údajů pro marketingové účely dle nařízení GDPR.")>
		<CustomEditor(CustomEditors.HTMLEditorLocalizable)>
		<CustomConverter(CustomConverters.HTMLConverterLocalizable)>
		Public Property GDPRMarketingConsent As HTMLPage
			Get
				Return ConfigurationRepository.GetValueHTML(108110090, IDBranch)
			End Get
			Set(value As HTMLPage)
				ConfigurationRepository.SetValueHTML(108110090, value, IDBranch)
			End Set
		End Property

		<Browsable(True), ConfigurableByBranch()>
		<DisplayName("Nastavení ochrany soukromí")>
		<Category("Eshop V9")>
		<Description("")>
		<CustomConverter(CustomConverters.ExpandableClassConverter)>
		Public ReadOnly Property PrivacyConfiguration As EshopV9Privacy
			Get
				' Inherit is called with this instance on each read; with no setter, the property
				' itself can never be assigned.
				Return Configuration(Of EshopV9Privacy).Inherit(Me)
			End Get
		End Property


	End Class

End Namespace
