' Numbers the custom type converters used by configuration properties, from 0 to 53 with no gaps
' or repeats. Every value is explicit, so adding a member does not shift the others. This
' numbering is independent of CustomEditors, and the same concept often has different numbers in
' the two enums: ValueStringListConverter is 1 while ValueStringListEditor is 0. A value of one
' enum therefore must not be cast to the other; pair them by member name.
Imports Ixleza.ERP.Config
Namespace Config
    Public Enum CustomConverters
        ''' <summary>
        ''' ValueDateTimeConverter has no editor of the same name. That is why the following members
        ''' up to UsersConverter = 6 sit one number above their editor partners.
        ''' </summary>
        ValueDateTimeConverter = 0
        ValueStringListConverter = 1
        ValueSQLStringListConverter = 2
        ValueLongStringListConverter = 3
        ValueGUIDConverter = 4
        QualityLevelConverter = 5
        UsersConverter = 6
        BaseLinkerTransportPairingConverter = 7
        ''' <summary>
        ''' The two BaseLinker status converters come in the opposite order from CustomEditors: here
        ''' MultiStatus is 8 and Status is 9, while the editors are 8 and 7.
        ''' </summary>
        BaseLinkerMultiStatusPropertyConverter = 8
        BaseLinkerStatusPropertyConverter = 9
        LanguagePropertyConverter = 10
        LanguagePropertyConverterWithDefault = 11
        MultiLanguagePropertyConverter = 12
        MultiCurrencyPropertyConverter = 13
        LogisticDeviceConverter = 14
        EmailAddressByBranchConverter = 15
        ServiceSelectorConverter = 16
        SMTPTesterConverter = 17
        XMLFeedEshopSelectorConverter = 18
        XMLFeedTypeSelectorConverter = 19
        TransportSelectorConverter = 20
        BranchSelectorConverter = 21
        VATSelectorConverter = 22
        MeasureUnitsSelectorConverter = 23
        MultiWarehouseSelectorConverter = 24
        WarehouseSelectorConverter = 25
        ProjectCategorySelectorConverter = 26
        SupplierSelectorConverter = 27
        ProductGroupSelectorConverter = 28
        PriceLevelSelectorConverter = 29
        PriceAreasSelectorConverter = 30
        IPBlackListSelectorConverter = 31
        IPWhiteListSelectorConverter = 32
        SecondaryDatabasesConverter = 33
        TecdocNavigationTreeSelectorConverter = 34
        CountrySelectorConverter = 35
        CountryMultiSelectorConverter = 36
        LocalizedStringConverter = 37
        ''' <summary>
        ''' ExpandableClassConverter and EnumDescConverter have no editor of matching name, and
        ''' PrintReportSelectorConverter pairs by name only loosely with
        ''' PrintReportBaseSelectorEditor.
        ''' </summary>
        ExpandableClassConverter = 38
        EnumDescConverter = 39
        PrintReportSelectorConverter = 40
        FileSystemConverter = 41
        VATRatesConverter = 42
        SCONTOProfilesConverter = 43
        AlternativeCurrencyPropertyConverter = 44
        HTMLConverterLocalizable = 45
        RoundingOtherCurrenciesConverter = 46
        XMLConverterLocalizable = 47
        GroupsTypeConfigurationConverter = 48
        SitemapTypeConfigurationConverter = 49
        XMLFeedExportTypeConfigurationConverter = 50
        XMLFeedEshopConfigurationConverter = 51
        PrefferedPaymentAutoCompleteConverter = 52
        CatalogItemGroupSelectorConverter = 53
    End Enum
End Namespace
