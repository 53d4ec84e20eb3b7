' Defines the integer codes that each name one shop setting, grouped loosely by feature area, and
' declares a one-method contract for code that configures a user interface from a
' ConfigurationBase object. The enum and the interface share the Config namespace, but neither
' refers to the other. The enum holds codes only and has no behaviour. Values mostly rise in
' declaration order, but several numbers have no member and two members are declared out of
' numeric order. So declaration order, member count and numeric order cannot stand in for one
' another.
Namespace Config

    ''' <summary>
    ''' Each member's value is the numeric code of one shop setting, not a position. Members can be
    ''' reordered or renamed without changing which setting they name, but editing a value makes the
    ''' member name a different setting. The underlying type is Integer, and every code here lies
    ''' between 8110500 and 8110978, well within its range. Codes are not contiguous, so find a code
    ''' by its member name, never by counting members or adding offsets, unless a comment below
    ''' states that a pattern holds.
    ''' </summary>
    Public Enum EshopV9SettingCodes
        ''' <summary>
        ''' The lowest code, 8110500, starts a run in which each member is exactly one above the
        ''' previous one, up to SeoPageOrderSendTitle (8110652). Within that run a value equals
        ''' 8110500 plus the member's zero-based position. For example, DefaultProductSorting is the
        ''' eighth member, at position 7, so its value is 8110500 + 7 = 8110507.
        ''' </summary>
        ShowOverdueInvoicesWarning = 8110500
        AreOutOfStockProductsInsertableToBasket = 8110501
        ShowLastBoughtProductsInBasket = 8110502
        ForceCustomerRegistration = 8110503
        ForceOrderConfirmationEmail = 8110504
        SortingDashboardChart = 8110505
        ShowOnStockOnly = 8110506
        DefaultProductSorting = 8110507
        ICMandatory = 8110508
        DICMandatory = 8110509
        DefaultCheckedCustomerRegistrationState = 8110510
        ShowNotFoundForm = 8110511
        EnabledMultilanguageRegistrationResponse = 8110512
        IsQualityLevelFilterApplied = 8110513
        IsPurchasePriceVisibleOnly = 8110514
        ViewNewsletter = 8110515
        IsCreditDisplayed = 8110516
        IsCustomEmailTextOnTop = 8110517
        NumberFulltextResults = 8110518
        IsShareButtonEnabled = 8110519
        BonusProgramInformationText = 8110520
        ShowProductsWithoutActiveSuppliers = 8110521
        ShowProductsLongNamesInList = 8110522
        IsPriceWithVatPreffered = 8110523
        DefaultPaymentMethod = 8110524
        OrderNotePlaceholderText = 8110525
        IsOrderProductsNotOnStockShow = 8110526
        IsPreferredOrderProductsNotOnStock = 8110527
        NoReplyEmailAddress = 8110528
        IsDeliveryNotePaymentEnabled = 8110529
        ''' <summary>
        ''' The six B2B search switches (8110530 to 8110535) and the six B2C search switches
        ''' (8110537 to 8110542) list their members in the same order. ShowProductsInLastNodeOnly
        ''' takes 8110536 between them. Each B2C code is therefore its B2B counterpart plus 7; for
        ''' example, SearchVINB2BEnabled 8110531 + 7 = SearchVINB2CEnabled 8110538.
        ''' </summary>
        SearchNumberB2BEnabled = 8110530
        SearchVINB2BEnabled = 8110531
        SearchKBAB2BEnabled = 8110532
        SearchVehicleB2BEnabled = 8110533
        SearchDorvoniaB2BEnabled = 8110534
        SearchFulltextB2BEnabled = 8110535
        ShowProductsInLastNodeOnly = 8110536
        SearchNumberB2CEnabled = 8110537
        SearchVINB2CEnabled = 8110538
        SearchKBAB2CEnabled = 8110539
        SearchVehicleB2CEnabled = 8110540
        SearchDorvoniaB2CEnabled = 8110541
        SearchFulltextB2CEnabled = 8110542
        GeneralTermsFiles = 8110543
        GeneralTermsFilesSendByEmail = 8110544
        ReturnedGoodsFilesSendByEmail = 8110545
        ReturnedGoodsFiles = 8110546
        ''' <summary>
        ''' The availability switches repeat the search pattern. Seven B2B codes (8110547 to
        ''' 8110553) are followed by seven B2C codes (8110554 to 8110560) in matching member order,
        ''' so the B2C code is the B2B code plus 7. For example, SaleAvailabilityB2B 8110550 pairs
        ''' with SaleAvailabilityB2C 8110557.
        ''' </summary>
        TecDocAvailabilityB2B = 8110547
        LaximoAvailabilityB2B = 8110548
        UniversalPartsAvailabilityB2B = 8110549
        SaleAvailabilityB2B = 8110550
        TruckAvailabilityB2B = 8110551
        AciAvailabilityB2B = 8110552
        AciRemoteAvailabilityB2B = 8110553
        TecDocAvailabilityB2C = 8110554
        LaximoAvailabilityB2C = 8110555
        UniversalPartsAvailabilityB2C = 8110556
        SaleAvailabilityB2C = 8110557
        TruckAvailabilityB2C = 8110558
        AciAvailabilityB2C = 8110559
        AciRemoteAvailabilityB2C = 8110560
        GoogleWebMasterTools = 8110561
        BingWebMasterTools = 8110562
        YandexWebMasterTools = 8110563
        SeznamWebMasterTools = 8110564
        TecDocDocumentsUrl = 8110565
        TecDocConnectorType = 8110566
        ''' <summary>
        ''' This member and several later ones (logins, passwords, secrets, keys) only name the
        ''' setting under which such a value is kept. The enum stores the numeric code and never the
        ''' value itself.
        ''' </summary>
        LaximoCertificateFileName = 8110567
        LaximoCertificatePassword = 8110568
        LaximoLanguageCode = 8110569
        LaximoLogin = 8110570
        LaximoPassword = 8110571
        LaximoAuthMode = 8110572
        AciWSLogin = 8110573
        AciWSPassword = 8110574
        AciRemoteControlPassword = 8110575
        LaximoDefaultViewMode = 8110576
        SeoTagEshop = 8110577
        SeoTagCompany = 8110578
        SeoTagSep = 8110579
        SeoTagSep2 = 8110580
        SeoTagEmail = 8110581
        SeoTagEmail2 = 8110582
        SeoTagPhone = 8110583
        SeoTagPhone2 = 8110584
        SeoTagAddress = 8110585
        SeoTagAddress2 = 8110586
        SeoTagCity = 8110587
        SeoTagCity2 = 8110588
        ''' <summary>
        ''' From here to SeoPageBasketContentTitle (8110627), each page's SEO texts form a triple on
        ''' three consecutive codes, in the order Title, Description, ContentTitle. So Description
        ''' is Title plus 1 and ContentTitle is Title plus 2. For example, SeoPageBasketTitle
        ''' 8110625 gives Description 8110626 and ContentTitle 8110627.
        ''' </summary>
        SeoPageHomeTitle = 8110589
        SeoPageHomeDescription = 8110590
        SeoPageHomeContentTitle = 8110591
        SeoPageArticleTitle = 8110592
        SeoPageArticleDescription = 8110593
        SeoPageArticleContentTitle = 8110594
        SeoSearchProductsTitle = 8110595
        SeoSearchProductsDescription = 8110596
        SeoSearchProductsContentTitle = 8110597
        SeoSearchProductDetailTitle = 8110598
        SeoSearchProductDetailDescription = 8110599
        SeoSearchProductDetailContentTitle = 8110600
        SeoTecDocManufacturerTitle = 8110601
        SeoTecDocManufacturerDescription = 8110602
        SeoTecDocManufacturerContentTitle = 8110603
        SeoTecDocModelTitle = 8110604
        SeoTecDocModelDescription = 8110605
        SeoTecDocModelContentTitle = 8110606
        SeoTecDocEngineTitle = 8110607
        SeoTecDocEngineDescription = 8110608
        SeoTecDocEngineContentTitle = 8110609
        SeoTecDocConstructionGroupTitle = 8110610
        SeoTecDocConstructionGroupDescription = 8110611
        SeoTecDocConstructionGroupContentTitle = 8110612
        SeoTecDocProductsTitle = 8110613
        SeoTecDocProductsDescription = 8110614
        SeoTecDocProductsContentTitle = 8110615
        SeoTecDocProductDetailTitle = 8110616
        SeoTecDocProductDetailDescription = 8110617
        SeoTecDocProductDetailContentTitle = 8110618
        SeoPageRegistrationTitle = 8110619
        SeoPageRegistrationDescription = 8110620
        SeoPageRegistrationContentTitle = 8110621
        SeoPageContactTitle = 8110622
        SeoPageContactDescription = 8110623
        SeoPageContactContentTitle = 8110624
        SeoPageBasketTitle = 8110625
        SeoPageBasketDescription = 8110626
        SeoPageBasketContentTitle = 8110627
        SendOrderEmailCopyTo = 8110628
        UniversalPartsMaxDirectlyShownProductsInFolderLimit = 8110629
        ShowCustomOrderNumber = 8110630
        HeurekaConversionKey = 8110631
        HeurekaIDOverenoZakazniky = 8110632
        HeurekaType = 8110633
        ''' <summary>
        ''' The Login (8110634 to 8110636) and Error (8110637 to 8110639) triples keep the Title,
        ''' Description, ContentTitle order on consecutive codes.
        ''' </summary>
        SeoPageLoginTitle = 8110634
        SeoPageLoginDescription = 8110635
        SeoPageLoginContentTitle = 8110636
        SeoPageErrorTitle = 8110637
        SeoPageErrorDescription = 8110638
        SeoPageErrorContentTitle = 8110639
        ''' <summary>
        ''' The Dashboard, Information, Order and OrderRecapitulation triples (8110640 to 8110651)
        ''' swap the last two places to Title, ContentTitle, Description. Here ContentTitle is Title
        ''' plus 1 and Description is Title plus 2. For example, SeoPageDashboardTitle 8110640 is
        ''' followed by ContentTitle 8110641 and Description 8110642.
        ''' </summary>
        SeoPageDashboardTitle = 8110640
        SeoPageDashboardContentTitle = 8110641
        SeoPageDashboardDescription = 8110642
        SeoPageInformationTitle = 8110643
        SeoPageInformationContentTitle = 8110644
        SeoPageInformationDescription = 8110645
        SeoPageOrderTitle = 8110646
        SeoPageOrderContentTitle = 8110647
        SeoPageOrderDescription = 8110648
        SeoPageOrderRecapitulationTitle = 8110649
        SeoPageOrderRecapitulationContentTitle = 8110650
        SeoPageOrderRecapitulationDescription = 8110651
        SeoPageOrderSendTitle = 8110652
        ''' <summary>
        ''' No member holds 8110653, so this triple keeps the Title, ContentTitle, Description order
        ''' but not the offsets. ContentTitle is Title plus 2 (8110652 to 8110654) and Description
        ''' is 8110655. This is also where the one-code-per-position run that began at 8110500 ends.
        ''' </summary>
        SeoPageOrderSendContentTitle = 8110654
        SeoPageOrderSendDescription = 8110655
        GoogleTagManagerID = 8110656
        ''' <summary>
        ''' No member holds 8110657. Code 8110662 through 8110664 also have no member: the
        ''' universal-parts construction group triple ends at 8110661 and the product detail triple
        ''' starts at 8110665. Counting positions across this area gives wrong codes.
        ''' </summary>
        GoogleAnalyticsID = 8110658
        SeoUniversalPartsConstructionGroupTitle = 8110659
        SeoUniversalPartsConstructionGroupDescription = 8110660
        SeoUniversalPartsConstructionGroupContentTitle = 8110661
        SeoUniversalPartsProductDetailTitle = 8110665
        SeoUniversalPartsProductDetailDescription = 8110666
        SeoUniversalPartsProductDetailContentTitle = 8110667
        GoogleAnalyticsConversionStoreName = 8110668
        SeoTagVariable1 = 8110669
        SeoTagVariable2 = 8110670
        SeoTagVariable3 = 8110671
        SeoTagVariable4 = 8110672
        SeoTagVariable5 = 8110673
        AciEmbeddedAvailabilityB2B = 8110674
        AciEmbeddedAvailabilityB2C = 8110675
        IsPublicWSEnabled = 8110676
        PublicWSPassword = 8110677
        SeoUniversalPartsHomeTitle = 8110678
        SeoUniversalPartsHomeDescription = 8110679
        SeoUniversalPartsHomeContentTitle = 8110680
        ServiceDataAvailibilityB2B = 8110681
        ServiceDataAvailibilityB2C = 8110682
        ''' <summary>
        ''' No member holds 8110683, so this value is two above ServiceDataAvailibilityB2C
        ''' (8110682).
        ''' </summary>
        DefaultLanguage = 8110684
        SaveCustomerPrefferdLanguage = 8110685
        DeliveryNotesViewEnabled = 8110686
        DownloadsViewEnabled = 8110687
        AreProductCrossImagesPreffered = 8110688
        AreProductCrossInformationsPreffered = 8110689
        AreProductCrossAttributesPreffered = 8110690
        AreOtherTecDocNumbersUsed = 8110691
        DefaultProductViewMode = 8110692
        IsPurchasePricePriorizedToDisplay = 8110693
        SystemReplacementsMaxLevel = 8110694
        SMTPServer = 8110695
        SMTPPort = 8110696
        SMTPLogin = 8110697
        SMTPPassword = 8110698
        B2CEnabled = 8110699
        SetPriceViewTypeForRegisteringChildren = 8110700
        EditableLoginOnRegistration = 8110701
        AutoConfirmRegistration = 8110702
        ReclamationsViewEnabled = 8110703
        ProductReturnsViewEnabled = 8110704
        NewRegistrationEnabled = 8110705
        DefaultStockID = 8110706
        HeaderScripts = 8110707
        BodyScripts = 8110708
        ConversionScripts = 8110709
        CacheEnabled = 8110710
        GoPayApiUrl = 8110711
        GoPayClientID = 8110712
        GoPayClientSecret = 8110713
        GoPayGoID = 8110714
        GoPayAvailability = 8110715
        MaxLastOrderProductsCount = 8110716
        ''' <summary>
        ''' No member holds 8110717, so this value is two above MaxLastOrderProductsCount (8110716).
        ''' </summary>
        FacebookID = 8110718
        SeznamRetargetingID = 8110719
        IsProductFlagsShow = 8110720
        IsOrderOnlyWithLoginEnabled = 8110721
        ShowSelectVehicleWizardB2C = 8110722
        ShowSelectVehicleWizardB2B = 8110723
        ACIContactID = 8110724
        IsPurchasePriceVisibleOnlyB2C = 8110725
        IsRedirectUrlEnabled = 8110726
        DefaultSearchMethodB2C = 8110727
        DefaultSearchMethodB2B = 8110728
        ToastNotificationTimeout = 8110729
        AutoLoginAfterRegistration = 8110730
        SeznamConversionID = 8110731

        ''' <summary>
        ''' The blank-line-separated groups below return to the Title, Description, ContentTitle
        ''' order on consecutive codes. They cover product detail (8110732 to 8110734), three blog
        ''' pages (8110735 to 8110743) and two action pages (8110744 to 8110749). For example,
        ''' SeoBlogCategoryTitle 8110738 gives ContentTitle 8110738 + 2 = 8110740.
        ''' </summary>
        SeoPageProductDetailTitle = 8110732
        SeoPageProductDetailDescription = 8110733
        SeoPageProductDetailContentTitle = 8110734

        SeoBlogHomeTitle = 8110735
        SeoBlogHomeDescription = 8110736
        SeoBlogHomeContentTitle = 8110737
        SeoBlogCategoryTitle = 8110738
        SeoBlogCategoryDescription = 8110739
        SeoBlogCategoryContentTitle = 8110740
        SeoBlogPostTitle = 8110741
        SeoBlogPostDescription = 8110742
        SeoBlogPostContentTitle = 8110743

        SeoActionDetailTitle = 8110744
        SeoActionDetailDescription = 8110745
        SeoActionDetailContentTitle = 8110746
        SeoActionProductDetailTitle = 8110747
        SeoActionProductDetailDescription = 8110748
        SeoActionProductDetailContentTitle = 8110749

        InsertDeliveryPaymentServiceProductsToOrder = 8110750
        IsDiscountFlagDisplayed = 8110751
        IsSitemapLinkDisplayed = 8110752
        MinimumPriceForProductReturn = 8110753
        AreStockStatesInBasketDisplayed = 8110754
        OrderEmailReplyTo = 8110755
        IsRedirect404ToHomeEnabled = 8110756
        TimeShift = 8110757
        SurchargesInformationsUrlAddress = 8110758
        ShowProductDetailOnStockOnlyReplacements = 8110759
        OrderConfirmationPageXSLT = 8110760
        OrderConfirmationEmailXSLT = 8110761
        IsSettingShowDeliveryTimesDisplayed = 8110762
        PostDateFormat = 8110763
        PostsPerPageBlogMainPage = 8110764
        PostsPerPageBlogCategory = 8110765
        StyleBlogMainPage = 8110766
        StyleBlogCategory = 8110767
        CopyTransportTypeToOrderNote = 8110768
        LevamApiKey = 8110769
        LevamAvailabilityB2C = 8110770
        LevamAvailabilityB2B = 8110771
        IsEmailInOrderMandatoryB2B = 8110772
        IsPhoneInOrderMandatoryB2B = 8110773
        IsEmailInOrderMandatoryB2C = 8110774
        IsPhoneInOrderMandatoryB2C = 8110775
        ''' <summary>
        ''' No member holds 8110776 or 8110777, so this value is three above
        ''' IsPhoneInOrderMandatoryB2C (8110775).
        ''' </summary>
        IsFilterManufacturersDisplayed = 8110778
        IsFilterParametersDisplayed = 8110779
        ''' <summary>
        ''' This pair lists Description (8110780) before Title (8110781), the reverse of the SEO
        ''' triples above, and has no ContentTitle member. Any Title-plus-offset rule from the
        ''' triples does not apply here.
        ''' </summary>
        SeoACIEmbeddedDescription = 8110780
        SeoACIEmbeddedTitle = 8110781
        IsTextInformationAboutProductReturnDisplayed = 8110782
        OlderEshopVersionUrl = 8110783
        ZboziConversionID = 8110784
        ZboziHiddenKeyID = 8110785
        LaximoProductsCrossMethod = 8110786
        B2CDisabledTextInformation = 8110787
        GoogleAdsConversionID = 8110788
        GoogleAdsThankYouPageConversionLabel = 8110789
        FavouriteManufacturersInSelectVehicleWizardB2C = 8110790
        FavouriteManufacturersInSelectVehicleWizardB2B = 8110791
        GAEnhancedEcommerce = 8110792
        IsSmartSearchB2BEnabled = 8110793
        IsSmartSearchB2CEnabled = 8110794
        LevamDefaultViewMode = 8110795
        ShowBasketSelectorB2C = 8110796
        ShowBasketSelectorB2B = 8110797
        ShowPriceTooltipOnHoverB2C = 8110798
        ShowPriceTooltipOnHoverB2B = 8110799
        AutoCollapseUnusedTreeNodes = 8110800
        GoogleAdsFeedProductName = 8110801
        GoogleAdsFeedProductDescription = 8110802
        HeurekaFeedProductName = 8110803
        HeurekaFeedProductDescription = 8110804
        ZboziFeedProductName = 8110805
        ZboziFeedProductDescription = 8110806
        FacebookFeedProductName = 8110807
        FacebookFeedProductDescription = 8110808
        DefaultVINSearchSource = 8110809
        OrderEmailSubject = 8110810
        CeneoID = 8110811
        CeneoDaysToSend = 8110812
        IsAllOnStockGoodsCategoryVisible = 8110813
        AreOtherTecDocNumbersUsedWhenThereIsNoProduct = 8110814
        SmartSearchInformationsUrlAddress = 8110815
        ContactFormEmail = 8110816
        ShowStocksWithZeroAmount = 8110817
        ShowProductsOnOtherStocksAsAvailableForDeliveryInBasket = 8110818
        ShowVehicleImagesInTecDocEngineSelector = 8110819
        IsDataLayerEnabled = 8110820
        SeoTagZipCode = 8110821
        SeoTagRegion = 8110822
        SeoTagRegion2 = 8110823
        PreferProductsWithCodeStartingAtSearchedPhrase = 8110824
        IsProductVolumeFromIdentifierAEnabled = 8110825
        PaymentGatewayConfirmationEmailXSLT = 8110826
        SeoTagStreet = 8110827
        SeoTagStreet2 = 8110828
        ''' <summary>
        ''' These two members are declared here, yet they hold the two largest codes in the enum,
        ''' and the next member drops back to 8110829. Declaration order and numeric order therefore
        ''' differ from this point on. Enum.GetValues orders members by value, so it returns these
        ''' two after StickyMainMenuEnabled (8110976).
        ''' </summary>
        GroupPriorityTakePrecedenceOverDistributionStockStateInSorting = 8110977
        IsNumberTypeInSearchResultVisible = 8110978
        ''' <summary>
        ''' From 8110829 here through IsSetNoFollowOnLinkReadMore (8110975), and on to
        ''' StickyMainMenuEnabled (8110976), each member is one above the member declared before it.
        ''' The blank lines between groups do not skip codes.
        ''' </summary>
        RememberCustomersProductSortMethod = 8110829
        ShowCustomMenuB2C = 8110830
        ShowCustomMenuB2B = 8110831
        ShowSlideshowB2C = 8110832
        ShowSlideshowB2B = 8110833
        ShowBasketB2C = 8110834
        ShowBasketB2B = 8110835
        ShowButtonForDisplayReplacementsInProductList = 8110836
        ForgottenPasswordEmailXSLT = 8110837
        RegistrationEmailXSLT = 8110838
        GTMDefaultAffiliation = 8110839
        AreProductsOnlyOnStockIndexable = 8110840
        MotorcyclesAvailabilityB2C = 8110841
        MotorcyclesAvailabilityB2B = 8110842
        NavigationTreeWebCommercialVehicles = 8110843
        NavigationTreeWebMotorcycles = 8110844

        ''' <summary>
        ''' The commercial vehicle block (8110845 to 8110862) and the motorcycle block (8110863 to
        ''' 8110880) repeat the six car page triples (8110601 to 8110618) in the same order, each as
        ''' Title, Description, ContentTitle. A commercial vehicle code is its car counterpart plus
        ''' 244, and a motorcycle code is its commercial vehicle counterpart plus 18. For example,
        ''' SeoTecDocModelTitle 8110604 maps to 8110848, which maps to 8110866.
        ''' </summary>
        SeoTecDocCommercialVehicleManufacturerTitle = 8110845
        SeoTecDocCommercialVehicleManufacturerDescription = 8110846
        SeoTecDocCommercialVehicleManufacturerContentTitle = 8110847
        SeoTecDocCommercialVehicleModelTitle = 8110848
        SeoTecDocCommercialVehicleModelDescription = 8110849
        SeoTecDocCommercialVehicleModelContentTitle = 8110850
        SeoTecDocCommercialVehicleEngineTitle = 8110851
        SeoTecDocCommercialVehicleEngineDescription = 8110852
        SeoTecDocCommercialVehicleEngineContentTitle = 8110853
        SeoTecDocCommercialVehicleConstructionGroupTitle = 8110854
        SeoTecDocCommercialVehicleConstructionGroupDescription = 8110855
        SeoTecDocCommercialVehicleConstructionGroupContentTitle = 8110856
        SeoTecDocCommercialVehicleProductsTitle = 8110857
        SeoTecDocCommercialVehicleProductsDescription = 8110858
        SeoTecDocCommercialVehicleProductsContentTitle = 8110859
        SeoTecDocCommercialVehicleProductDetailTitle = 8110860
        SeoTecDocCommercialVehicleProductDetailDescription = 8110861
        SeoTecDocCommercialVehicleProductDetailContentTitle = 8110862

        SeoTecDocMotorcycleManufacturerTitle = 8110863
        SeoTecDocMotorcycleManufacturerDescription = 8110864
        SeoTecDocMotorcycleManufacturerContentTitle = 8110865
        SeoTecDocMotorcycleModelTitle = 8110866
        SeoTecDocMotorcycleModelDescription = 8110867
        SeoTecDocMotorcycleModelContentTitle = 8110868
        SeoTecDocMotorcycleEngineTitle = 8110869
        SeoTecDocMotorcycleEngineDescription = 8110870
        SeoTecDocMotorcycleEngineContentTitle = 8110871
        SeoTecDocMotorcycleConstructionGroupTitle = 8110872
        SeoTecDocMotorcycleConstructionGroupDescription = 8110873
        SeoTecDocMotorcycleConstructionGroupContentTitle = 8110874
        SeoTecDocMotorcycleProductsTitle = 8110875
        SeoTecDocMotorcycleProductsDescription = 8110876
        SeoTecDocMotorcycleProductsContentTitle = 8110877
        SeoTecDocMotorcycleProductDetailTitle = 8110878
        SeoTecDocMotorcycleProductDetailDescription = 8110879
        SeoTecDocMotorcycleProductDetailContentTitle = 8110880
        ShowSystemReplacements = 8110881
        ShowTecDocReplacements = 8110882
        ShowSystemTecDocReplacements = 8110883
        EmbeddedKey = 8110884
        LevamEmbeddedAvailabilityB2C = 8110885
        LevamEmbeddedAvailabilityB2B = 8110886
        ''' <summary>
        ''' The two pairs above list B2C before B2B, while this pair and the next visible-type pair
        ''' list B2B first. No single B2B/B2C order or offset holds across this part, so pick each
        ''' code by its member name.
        ''' </summary>
        IsOrderTypeVisibleB2B = 8110887
        IsOrderTypeVisibleB2C = 8110888
        RememberCustomersOnStockOnlyFilter = 8110889
        GoPayDefaultPaymentMethod = 8110890
        ShowPriceOffer = 8110891
        ShowBlogModuleOnHomePageB2B = 8110892
        ShowBlogModuleOnHomePageB2C = 8110893
        PostsPerPageBlogHomePage = 8110894
        StyleBlogHomePage = 8110895
        ExcerptBlogHomePage = 8110896
        UseEmbeddedMode = 8110897
        DirectlyVisibleDeliveryTimes = 8110898
        AlwaysShowDayNamesInDeliveryTimes = 8110899
        IsFinalDocumentTypeVisibleB2B = 8110900
        IsFinalDocumentTypeVisibleB2C = 8110901
        ShowLoginFormOnHomePage = 8110902
        ShowSelectEBCUniversalCarsTreeWizardB2C = 8110903
        ShowSelectEBCUniversalCarsTreeWizardB2B = 8110904
        InvoicesExternalUrlAddress = 8110905
        InvoicesExternalUrlPassword = 8110906
        RemoveProductsWithGroupArchivation = 8110907
        RemoveProductsWithProductArchivation = 8110908
        RemoveSuppliersHiddenOnEshop = 8110909
        RemoveArchivedSuppliers = 8110910
        ShowReverseTecDocTree = 8110911
        ShowExportInvoiceToCSVforApsi = 8110912
        ExcerptBlogCategory = 8110913
        ExcerptBlogMainPage = 8110914
        AreTecDocPagesByManufacturerIndexable = 8110915
        ReverseApproachTreeClient = 8110916
        DeliveryNotesConfirmationIgnoredDaysCount = 8110917
        PayoutApiUrl = 8110918
        PayoutKey = 8110919
        PayoutSecret = 8110920
        ShowPromoCodes = 8110921
        IsSurchargeLikeItemInBasket = 8110922
        ''' <summary>
        ''' These four titles take one code each and have no Description or ContentTitle partner.
        ''' </summary>
        SeoPageProductDetailInformationTitle = 8110923
        SeoPageProductDetailInformationParamtersTitle = 8110924
        SeoPageProductDetailInformationOENumbersTitle = 8110925
        SeoPageProductDetailInformationApplicationTitle = 8110926
        IsRedirect404ToNotFoundPageEnabled = 8110927
        ''' <summary>
        ''' The reverse tree SEO texts form five Title, Description, ContentTitle triples on 8110928
        ''' to 8110942, in the order Manufacturer, Model, Engine, ConstructionGroup, Products. They
        ''' have no ProductDetail triple, so they do not line up with the six-triple blocks above.
        ''' </summary>
        SeoReverseTecDocManufacturerTitle = 8110928
        SeoReverseTecDocManufacturerDescription = 8110929
        SeoReverseTecDocManufacturerContentTitle = 8110930
        SeoReverseTecDocModelTitle = 8110931
        SeoReverseTecDocModelDescription = 8110932
        SeoReverseTecDocModelContentTitle = 8110933
        SeoReverseTecDocEngineTitle = 8110934
        SeoReverseTecDocEngineDescription = 8110935
        SeoReverseTecDocEngineContentTitle = 8110936
        SeoReverseTecDocConstructionGroupTitle = 8110937
        SeoReverseTecDocConstructionGroupDescription = 8110938
        SeoReverseTecDocConstructionGroupContentTitle = 8110939
        SeoReverseTecDocProductsTitle = 8110940
        SeoReverseTecDocProductsDescription = 8110941
        SeoReverseTecDocProductsContentTitle = 8110942
        ShowUniversalTreeRootCategoriesStatic = 8110943
        ShowTreeInUniversalPartsProducts = 8110944
        AreFlaggedProductsOnTop = 8110945
        ProductComparePosition = 8110946
        ShowOnlyOneAddToBasketButtonWithDeliveryTimes = 8110947
        EshopBasket_ShowImportExport = 8110948
        IsPasswordChangeEnabled = 8110949
        SearchForOEWithStartsWith = 8110950
        IsOrderExpeditionStartDisplayedB2C = 8110951
        IsOrderExpeditionStartDisplayedB2B = 8110952
        ShowLicensePlatesIncludeHeadquaters = 8110953
        DirectoryForTranslations = 8110954
        PayoutDirectPaymentMethod = 8110955
        ProductImagesWatermarkText = 8110956
        UseUniversalPartsTreeNodesDynamicLoad = 8110957
        ShowSelectUniversalPartsCategoryWizardB2C = 8110958
        ShowSelectUniversalPartsCategoryWizardB2B = 8110959
        LaximoRedirectURLIfNotFoundMatch = 8110960
        LaximoRedirectIfNotFoundMatch = 8110961
        ProductPointEnabled = 8110962
        ProductPointShowInPoints = 8110963
        MaxPromoCodesInOrderCount = 8110964
        CountryListOptions = 8110965
        OrderFormShowDeliveryTimeSetting = 8110966
        AllowSignInWithGoogle = 8110967
        GoogleAuthApiClientID = 8110968
        LimitAmountOfGoodsThanCanBeAddedToBasketToOnStockAmountInPriceAction = 8110969
        ShowCountdownBranchToUserRouteDeadline = 8110970
        CountdownBranchToUserRouteDeadlineTitle = 8110971
        CountdownBranchToUserRouteDeadlineTooltip = 8110972
        ShowOrderPriorityInBasket = 8110973
        ShowToogleToRetailPricesInBasket = 8110974
        IsSetNoFollowOnLinkReadMore = 8110975
        ''' <summary>
        ''' This member holds 8110976. Only GroupPriorityTakePrecedenceOverDistributionStockStateInSorting
        ''' (8110977) and IsNumberTypeInSearchResultVisible (8110978) use larger values.
        ''' </summary>
        StickyMainMenuEnabled = 8110976

    End Enum
End Namespace

Namespace Config

    ''' <summary>
    ''' A single-method contract. An implementer receives a ConfigurationBase object and returns a
    ''' Boolean whose meaning the interface leaves to implementers and their callers.
    ''' </summary>
    Public Interface IConfigurationBase

        Function ConfigureUI(o As ConfigurationBase) As Boolean

    End Interface

End Namespace
