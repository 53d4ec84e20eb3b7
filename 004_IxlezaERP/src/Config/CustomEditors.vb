' Numbers the custom UI type editors for configuration properties, from 0 to 49 with no gaps or
' repeats. These values are independent of CustomConverters, so matching an editor to its
' converter needs the member name, not the number. For example, LocalizedStringEditor is 35 while
' LocalizedStringConverter is 37. Inserting a member here does not renumber the others, because
' every value is explicit.
Imports Ixleza.ERP.Config
Namespace Config
    Public Enum CustomEditors
        ''' <summary>
        ''' Unlike CustomConverters, no date-time member comes first. Entries from here through
        ''' UsersEditor = 5 are therefore one lower than their converter partners.
        ''' </summary>
        ValueStringListEditor = 0
        ValueSQLStringListEditor = 1
        ValueLongStringListEditor = 2
        ValueGUIDEditor = 3
        QualityLevelEditor = 4
        UsersEditor = 5
        BaseLinkerTransportPairingEditor = 6
        ''' <summary>
        ''' Status comes before MultiStatus here, the reverse of the converter order.
        ''' </summary>
        BaseLinkerStatusPropertyEditor = 7
        BaseLinkerMultiStatusPropertyEditor = 8
        LanguagePropertyEditor = 9
        LanguagePropertyEditorWithDefault = 10
        MultiLanguagePropertyEditor = 11
        MultiCurrencyPropertyEditor = 12
        LogisticDeviceEditor = 13
        EmailAddressByBranchEditor = 14
        ServiceSelectorEditor = 15
        TransportSelectorEditor = 16
        SMTPTesterEditor = 17
        BranchSelectorEditor = 18
        VATSelectorEditor = 19
        MeasureUnitsSelectorEditor = 20
        MultiWarehouseSelectorEditor = 21
        WarehouseSelectorEditor = 22
        SupplierSelectorEditor = 23
        ''' <summary>
        ''' SupplierWithoutGPCSelectorEditor, and WarehouseCardProductLabelSelectorEditor below,
        ''' have no converter of matching name.
        ''' </summary>
        SupplierWithoutGPCSelectorEditor = 24
        ProjectCategorySelectorEditor = 25
        ProductGroupSelectorEditor = 26
        PriceLevelSelectorEditor = 27
        PriceAreasSelectorEditor = 28
        IPBlackListSelectorEditor = 29
        IPWhiteListSelectorEditor = 30
        SecondaryDatabasesEditor = 31
        TecdocNavigationTreeSelectorEditor = 32
        CountrySelectorEditor = 33
        CountryMultiSelectorEditor = 34
        LocalizedStringEditor = 35
        WarehouseCardProductLabelSelectorEditor = 36
        PrintReportBaseSelectorEditor = 37
        FileSystemEditor = 38
        XMLEditorLocalizable = 39
        HTMLEditorLocalizable = 40
        VATRatesEditor = 41
        SCONTOProfilesEditor = 42
        AlternativeCurrencyPropertyEditor = 43
        RoundingOtherCurrenciesEditor = 44
        GroupsTypeConfigurationEditor = 45
        XMLFeedEshopConfigurationEditor = 46
        XMLFeedExportTypeConfigurationEditor = 47
        SitemapTypeConfigurationEditor = 48
        CatalogItemGroupSelectorEditor = 49
    End Enum
End Namespace
