''' <summary>
''' Every user-facing message in the system, one enum member each. The Czech text shown to users
''' sits in the member's DescriptionAttribute. An attribute is metadata, so the text can only be got
''' by reflecting over the member. Calling ToString on a Texts value gives the identifier, such as
''' "Delete_SelectedItem", not the Czech text. No member sets an explicit value, so the underlying
''' type is Integer and the numbers follow declaration order. Converting an Integer that no member
''' declares, such as -1, still gives a valid Texts value. That value has no field behind it and so
''' no text.
''' </summary>
Public Enum Texts
    ''' <summary>
    ''' cmd_Open is 0 and each later member is one higher: cmd_Delete 1, InvalidItem 2,
    ''' ResetConfiguration 6, A_Trust_0001 7. Inserting, removing or reordering a member shifts the
    ''' number of every member after it. Enum constants are copied into other assemblies when they
    ''' compile, so those assemblies keep the old numbers until rebuilt. Any value kept as an
    ''' integer also changes meaning. To keep existing numbers, add new members only at the end.
    ''' </summary>
    <ComponentModel.Description("Otevřít")> cmd_Open
    ''' <summary>
    ''' cmd_Delete is 1. GetType(Texts).GetField("cmd_Delete") finds the public shared field behind
    ''' this member, and its DescriptionAttribute yields "Odstranit". A value with no member, such
    ''' as (Texts)5000, has the ToString "5000", so GetField finds nothing and there is no text to
    ''' read.
    ''' </summary>
    <ComponentModel.Description("Odstranit")> cmd_Delete
    ''' <summary>
    ''' InvalidItem is 2. InvalidItems, much further down at 786, is a separate member with its own
    ''' text ("Chybné položky."), so a lookup for one never returns the other.
    ''' </summary>
    <ComponentModel.Description("Neplatná položka.")> InvalidItem
    ''' <summary>
    ''' Same text as Info_MaximumLengthExceeded. The two are separate members with different
    ''' numbers, so looking up a member by its text does not give a single answer.
    ''' </summary>
    <ComponentModel.Description("Byl překročen maximální možný počet znaků.")> CharacterLimitExceeded
    ''' <summary>
    ''' Value 4. The refusal here covers a whole document type.
    ''' Document_CanNotMakeCorrectionForCorrection (1332) covers the narrower case where the source
    ''' document is itself a credit note.
    ''' </summary>
    <ComponentModel.Description("Pro tento druh dokladu nelze vytvořit dobropis.")> Document_ForGivenTypeCanNotCreateCorrection
    ''' <summary>
    ''' Value 5, the copy counterpart of the member above. Document_CanNotMakeCopyForCorrection
    ''' (1333) is the credit-note-specific text for copies.
    ''' </summary>
    <ComponentModel.Description("Pro tento druh dokladu nelze vytvořit kopii.")> Document_ForGivenTypeCanNotCreateCopy
    ''' <summary>
    ''' ResetConfiguration is 6. Overwrite_ForCurrentNodeToDefault (447) and
    ''' Restore_SavedConfiguration (701) ask similar reset questions under their own numbers and
    ''' texts.
    ''' </summary>
    <ComponentModel.Description("Resetovat toto nastavení?")> ResetConfiguration
    ''' <summary>
    ''' The 0001 in the name is only part of the identifier. The member's value, 7, comes from its
    ''' position.
    ''' </summary>
    <ComponentModel.Description("A-TRUST:")> A_Trust_0001       'A-trust  text 0001
    ''' <summary>
    ''' The trailing space is inside the literal and is part of the text the attribute returns. The
    ''' same holds for every other text here that ends in a space.
    ''' </summary>
    <ComponentModel.Description("Povolit přístup pro vybrané IP adresy? ")> Access_AccessForSpecifiedIPAddresses       'confirm
    ''' <summary>
    ''' Value 9. The warning is for an IP entry that is already listed.
    ''' Block_AccessForGivenIPAddresses (38) is the blocking question that pairs with the allow
    ''' question at 8.
    ''' </summary>
    <ComponentModel.Description("IP adresa již existuje. ")> Access_IPAddressAlreadyExists       'warning
    ''' <summary>
    ''' Access_Denied is 10 and is the general refusal. The next three members narrow it to edit
    ''' (11), delete (12) and create (13). Access_Denied_ (875) and Access_Denied_ID_81003 (988) are
    ''' distinct members with a different text.
    ''' </summary>
    <ComponentModel.Description("Pro tuto operaci nemáte potřebné oprávnění.")> Access_Denied       'warning
    <ComponentModel.Description("Pro editaci nemáte potřebné oprávnění.")> Access_ForEdit_Denied       'warning
    <ComponentModel.Description("Pro odstranění nemáte potřebné oprávnění.")> Access_ForDelete_Denied       'warning
    <ComponentModel.Description("Pro založení nemáte potřebné oprávnění.")> Access_ForCreate_Denied       'warning
    ''' <summary>
    ''' Value 14. The text refers to security clearance ("prověření"), not to a right.
    ''' Delete_InsufficientSecurityLevel (127) is the delete-only form.
    ''' Access_YouCanNotSetHigherSecurityLevelThanYours (1349) covers assigning clearance.
    ''' </summary>
    <ComponentModel.Description("Pro tuto operaci nemáte potřebné prověření.")> Access_InsufficientSecurityLevel       'warning
    ''' <summary>
    ''' Value 15. Delete_LimitedToSupervisor (134) states the same administrator requirement for
    ''' deletion only.
    ''' </summary>
    <ComponentModel.Description("Operaci může provést pouze člen skupiny správců.")> Access_SupervisorAccessRequired       'warning
    ''' <summary>
    ''' Value 16. Worked example: moving from account A to account A meets this text, while A to B
    ''' does not. Product_OriginalAndTargetedAreSame (466) is the same check worded for product
    ''' cards.
    ''' </summary>
    <ComponentModel.Description("Původní a nový účet jsou shodné.")> Account_OriginalAndTargetedAreSame     'warning
    ''' <summary>
    ''' Value 17. The text asks the user to mark a control report, so it belongs to the
    ''' empty-selection case.
    ''' </summary>
    <ComponentModel.Description("Označte kontrolní hlášení.")> Accounting_ControlListSelectionIsEmpty     'warning
    ''' <summary>
    ''' AllItemsChecked is 18. Check_AllLocationsWithinSelectionAndAlsoChecked (302) is the question
    ''' for re-checking positions that were already checked.
    ''' </summary>
    <ComponentModel.Description("Všechny položky jsou již zkontrolovány.")> AllItemsChecked
    ''' <summary>
    ''' Value 19. Deny_SelectedItemsForOrder (175) asks the opposite question, to forbid ordering of
    ''' the marked items.
    ''' </summary>
    <ComponentModel.Description("Povolit označené položky pro objednání?")> Allow_SelectedItemsForOrder
    ''' <summary>
    ''' Value 20. Provide_Amount (870) is a separate prompt with different wording for a missing
    ''' amount.
    ''' </summary>
    <ComponentModel.Description("Částka je povinná.")> Amount_IsObligatory     'warning
    ''' <summary>
    ''' Value 21. Update_AllSupplierIems (740) asks the reverse question, to activate every card of
    ''' the same supplier.
    ''' </summary>
    <ComponentModel.Description("Archivovat všechny karty tohoto dodavatele?")> Archive_AllSupplierItems
    ''' <summary>
    ''' Value 22. This is the question that precedes opening a full log.
    ''' </summary>
    <ComponentModel.Description("Zobrazit kompletní protokol?")> Ask_ViewCompleteLog     'info
    ''' <summary>
    ''' Attribute arguments must be compile-time constants, which is why the text is built from
    ''' literals joined with +. The + adds nothing between the pieces. Any space or sentence break
    ''' has to be written inside the literals.
    ''' </summary>
    <ComponentModel.Description("Bude potvrzeno množství vyexpedované pomocí skladových terminálů." +
                                 "Pokud nepoužíváte takové vychystání, přepíše se veškeré množství" +
                                 " na vybraných položkách na 0!Opravdu chcete potvrdit vychystání vybraných expedičních listů?")> Ask_WMS_0001 'info
    ''' <summary>
    ''' Counterpart of Ask_WMS_0001. This text confirms the quantity as sent to dispatch and ignores
    ''' terminal picking. The other takes the terminal-picked quantity and sets the rest of the
    ''' selected items to 0.
    ''' </summary>
    <ComponentModel.Description("Bude potvrzeno stejné množství, jako šlo do expedice. Pokud proběhlo vychystání pomocí skladových terminálů, pak toto nebude bráno v potaz.Opravdu chcete potvrdit vychystání vybraných expedičních listů?")> Ask_WMS_0002 'info
    ''' <summary>
    ''' Value 25, the success message for writing E-Tresor metadata. Error_WritingMetadataInETresor
    ''' (252) is the failure text for the same step.
    ''' </summary>
    <ComponentModel.Description("Zápis metadat pro E-Tresor byl úspěšný.")> ATrus_MetadataWiriteSucceed     'info
    ''' <summary>
    ''' Value 26. When A-Trust is inactive, printing goes on without a QR code. In the next member,
    ''' where A-Trust is not set up for the branch, printing is refused outright.
    ''' </summary>
    <ComponentModel.Description("Systém A-Trust není aktivní. Bude vytištěn doklad bez QR kódu.")> ATrustDisabled_DocumentPrintWithoutQRCode
    ''' <summary>
    ''' Value 27. Unlike the member above, this text states that the print does not happen at all.
    ''' </summary>
    <ComponentModel.Description("Systém A-Trust není nastaven pro vybranou pobočku. Nelze provést tisk dokladu.")> ATrustNotConfiguredForSelectedBranch_DocumentCanNotBePronted
    ''' <summary>
    ''' Value 28. The text asks whether a receipt may still be booked onto an archived card.
    ''' </summary>
    <ComponentModel.Description("Pokoušíte se udělat příjem na archivovanou položku. Pokračovat?")> Attempt_MakeIncomeToArchivedItem_Continue
    ''' <summary>
    ''' Value 29. Credentials_IncorrectLoginOrPassword (79) and
    ''' Given_CredentialsInvalid_CheckConfiguration (289) are other texts for rejected credentials,
    ''' each with its own wording.
    ''' </summary>
    <ComponentModel.Description("Neplatné přihlašovací údaje.")> Authentication_InvalidCredentials
    <ComponentModel.Description("Vyhodnotit refakturaci automaticky dle přednastavených parametrů?")> AutoEvaluateInvoicingAccordingToConfiguration
    ''' <summary>
    ''' Value 31. The text says the failing conditions are listed under each item, so the message
    ''' does not list them itself.
    ''' </summary>
    <ComponentModel.Description("Některé položky příkazu nesplňují podmínky pro vytvoření příkazu k úhradě. Detaily nalezene pod každou položkou.")> Bank_SomeItemsBreakRulesForBankOrder_DetailsAboveEachItem
    ''' <summary>
    ''' Value 32. The text states that a bank statement import stops when the statement's account is
    ''' not in the account list.
    ''' </summary>
    <ComponentModel.Description("Číslo účtu, pro který je určen tento bankovní výpis, není zaveden v seznamu účtů. Import nemůže pokračovat.")> BankAccount_AccountForBankReportNotProvided_ImportCanNotContinue
    <ComponentModel.Description("Nebyl nalezen čárový kód u žádného zboží. Chcete čárový kód přiřadit zboží z dokladu?")> BarCodeNotFound_AttachBarCodeFromDocument
    ''' <summary>
    ''' Value 34. The question is about moving a reserved item into the customer's basket for the
    ''' current day.
    ''' </summary>
    <ComponentModel.Description("Přesunout rezervovanou položku do dnešního košíku zákazníka?")> Basket_MoveReservedItemToTodaysCustomerBasket
    ''' <summary>
    ''' Value 35. The stated order is to save the form first and register the cash desk after that.
    ''' The text ends by asking whether to save.
    ''' </summary>
    <ComponentModel.Description("Před registrací pokladny je nezbytné uložit změny ve formuláři. Uložit data?")> BeforCashDeskRegistrationChangesMustBeSaved_SaveData
    ''' <summary>
    ''' Value 36. The stated order is to download the certification data, validate the certificate,
    ''' and only then save it.
    ''' </summary>
    <ComponentModel.Description("Před uložením certifikátu je nutné stáhnout certifikační data a ověřit platnost certifikátu.")> BeforeSavingCertificateDataMustBeDownladedAndValidated
    ''' <summary>
    ''' Value 37. Worked example: a second turnover plan for a period that already has one meets
    ''' this text.
    ''' </summary>
    <ComponentModel.Description("Plán pro zadané období již existuje.")> BI_TurnoverPlansForSelectedPeriodExists
    <ComponentModel.Description("Zablokovat přístup pro vybrané IP adresy?")> Block_AccessForGivenIPAddresses
    ''' <summary>
    ''' Value 39. InitializeBothListsFirst (341) states a similar two-sided precondition for tables.
    ''' </summary>
    <ComponentModel.Description("Pro práci je potřeba načíst oba panely.")> BothPanelsMustBeLoaded
    ''' <summary>
    ''' Value 40. Worked example: choosing the same branch on both sides meets this text, while two
    ''' different branches do not.
    ''' </summary>
    <ComponentModel.Description("Střediska nemohou být stejná.")> Branch_CanNotBeEqual     'warning
    ''' <summary>
    ''' Value 41. The text blames the branches set on parent folders, so the same choice can be
    ''' valid under another parent.
    ''' </summary>
    <ComponentModel.Description("Toto středisko nelze u této složky zvolit (kvůli zadanému středisku u nadřízených složek).")> Branch_CanNotBeSelected     'warning
    '--------------------------------------------------------------------------------
    <ComponentModel.Description("Výpočet je dokončen.")> Calculation_Finished
    ''' <summary>
    ''' Value 43. Worked example: copying from a region into that same region is refused.
    ''' </summary>
    <ComponentModel.Description("Nelze kopírovat mezi stejnými regiony.")> CanNotCopyAmongstSameRegions     'warning
    ''' <summary>
    ''' Value 44. The text makes stock intake a precondition for copying, so an unclosed document
    ''' cannot be copied.
    ''' </summary>
    <ComponentModel.Description("Pokud není doklad není naskladněn nelze provést kopírování.")> CanNotCopyUnclosedDocument     'warning
    <ComponentModel.Description("Nelze vytvářet kopie.")> CantCreateCatalogItemCopy     'warning
    ''' <summary>
    ''' Value 46. A text consisting only of empty content is refused on save.
    ''' </summary>
    <ComponentModel.Description("Nelze uložit prázdný text.")> CantSaveEmptyText     'warning
    ''' <summary>
    ''' Value 47. The condition is a monthly or yearly closing on the chosen cash desk since its
    ''' last tax document. The text asks whether to continue anyway.
    ''' </summary>
    <ComponentModel.Description("Na zvolené pokladně byla již od posledního daňového dokladu vytvořena měsíční/roční uzávěrka. Přesto pokračovat?")> CashDesk_CreateFinalReport
    ''' <summary>
    ''' Value 48. Info_PamentCanNotBeWritten_NoActiveCashDesk (333) states the same active-cash-desk
    ''' precondition for recording a payment.
    ''' </summary>
    <ComponentModel.Description("Nemůžete provádět úhradu paragonů protože nemáte aktivní pokladnu.")> CashDesk_Inactive_CantReceiveCashPayments
    <ComponentModel.Description("Pokladní doklad se nepodařilo vytvořit.")> CashDeskDocument_CreateFailed
    ''' <summary>
    ''' Value 50. Worked example: registering a second cash desk under a name that is already
    ''' registered meets this text.
    ''' </summary>
    <ComponentModel.Description("Pokladna pod stejným názvem již byla registrována.")> CashDeskNameInUse_ProvideAnother
    ''' <summary>
    ''' The text tells the user the step cannot be undone. The enum performs nothing itself; the
    ''' warning is only as good as the step that follows it.
    ''' </summary>
    <ComponentModel.Description("Registrace pokladny je nevratný process a nebude již možné ID pokladny pro vybrané středisko změnit. Chcete pokračovat?")> CashDeskRegistrationIsIreversibleOperationAndCanNotBeChangedLater_Continue
    ''' <summary>
    ''' Value 52. The question offers to unlock a drawer that the current user holds for other
    ''' users.
    ''' </summary>
    <ComponentModel.Description("Máte blokovanou pokladní zásuvku. Přejete si zásuvku odblokovat pro ostatní uživatele?")> CashDeskShelf_Locked_UnlockForOtherUsers
    <ComponentModel.Description("Tisk nemůže být proveden. Nebyla nalezena platná kombinace pro výběr správného platidla (kombinace měny  a formy úhrady).")> CashRegister_PaymentMethodAndCurrencyNotAssociated_PrintCancelled
    <ComponentModel.Description("Tisk nemůže být proveden. Nebyla nalezena kombinace vazby pro formu úhrady - . Zkontrolujte nastavení fiskálního modulu")> CashRegister_PaymentMethodNotAssociated_PrintCancelled
    ''' <summary>
    ''' Value 55. Saving is cancelled here because the ancestors of a folder carry inconsistent
    ''' branches. Error_InvalidBranchesForFolderSpecified_DuplicationCancelled (880) is the
    ''' duplication-side counterpart.
    ''' </summary>
    <ComponentModel.Description("Předci této složky mají nelogicky zadaná střediska. Uložení nebude provedeno.")> Catalog_FolderParentsHaveWrongBranchConfiguration_SavingCancelled
    ''' <summary>
    ''' Value 56. The target card already holds a product from the same supplier.
    ''' </summary>
    <ComponentModel.Description("V cílové kartě již existuje produkt se stejným dodavatelem.")> CatalogItem_AlreadyContainsSubitemWithSameSupplier     'warning
    ''' <summary>
    ''' Value 57. CatalogItem_AlreadyExistsInList (1060) is the variant limited to a list.
    ''' </summary>
    <ComponentModel.Description("Katalogová karta již existuje.")> CatalogItem_AlreadyExists     'warning
    ''' <summary>
    ''' Value 58. This question pairs with CatalogItem_Archived_EditDisabled just below (59): one
    ''' offers activation, the other refuses editing.
    ''' </summary>
    <ComponentModel.Description("Aktivovat katalogovou kartu?")> CatalogItem_Archived_Activate     'question
    <ComponentModel.Description("Katalogová karta je archivovaná a nelze ji editovat.")> CatalogItem_Archived_EditDisabled     '* warning
    ''' <summary>
    ''' Value 60. CatalogItem_HasNoStockCard_Create (1061) states the same fact and adds an offer to
    ''' create the card.
    ''' </summary>
    <ComponentModel.Description("Produkt nemá skladovou kartu.")> CatalogItem_HasNoStockCard     'warning
    ''' <summary>
    ''' Value 61. The text says only the card's managers or administrators may change a locked card.
    ''' </summary>
    <ComponentModel.Description("Katalogová karta je uzamčena pro editaci. Změny v kartě mohou provádět pouze její manažeři nebo správci.")> CatalogItem_LockedForEdit_ChangePermittedToManager     'warning
    ''' <summary>
    ''' Value 62. Unlike the member above, this one still asks whether to continue.
    ''' </summary>
    <ComponentModel.Description("Nastavení cen katalogové karty je uzamčeno. Pokračovat?")> CatalogItem_PriceLockEnabled_Continue     'warning
    ''' <summary>
    ''' Value 63. The text covers a missing rule on both levels, the card and the structure it
    ''' belongs to.
    ''' </summary>
    <ComponentModel.Description("Pro tuto kartu ani pro strukturu do které je zařazena nejsou definována pravidla pro výpočet nákupní/referenční ceny.")> CatalogItem_RCPriceRuleNotDefinedNorForCatalogItemNeitherForRelatedStructure     'warning
    ''' <summary>
    ''' Value 64. Certificate_LoadSuccessful (65) is the success pair of this failure text.
    ''' </summary>
    <ComponentModel.Description("Certifikát nelze načíst.")> Certificate_LoadFailed     'warning
    <ComponentModel.Description("Certifikát načten.")> Certificate_LoadSuccessful     'warning
    ''' <summary>
    ''' Value 66. Going on means the branches that used the certificate need a new one, as the text
    ''' itself says.
    ''' </summary>
    <ComponentModel.Description("Zvolený certifikát je již přidělen nejméně jedné z poboček a bude potřeba změnit nastavení vybraných středisek a přidělit nový certifikát. Pokračovat?")> CertificateAlreadyAssociatedToBranch_Continue
    ''' <summary>
    ''' Value 67. DeactivateSelectedCashDesk_IfWasActive_CanNotBeUsedAnymore (101) is a single-desk
    ''' question with a similar irreversibility warning.
    ''' </summary>
    <ComponentModel.Description("Uzavřít vybrané pokladny? Pokud byla pokladna používána, nebude možné na této pokladně vystavit žádný nový doklad.")> CloseSelectedCashDesks     '* warning
    ''' <summary>
    ''' Value 68. This covers the given branch. The next member (69) covers some of the other
    ''' branches.
    ''' </summary>
    <ComponentModel.Description("Pro toto středisko již existuje článek, který je nastaven jako vyskakovací okno.")> CMS_ForGivenBranchAlreadyExistsArticleShownAsPopup
    <ComponentModel.Description("Pro některé z jiných středisek již existuje článek, který je nastaven jako vyskakovací okno.")> CMS_ForSomeBranchesAlreadyExistsArticleShownAsPopup
    ''' <summary>
    ''' Value 70. Commissions_SelectRecipientType (71) asks for the type of recipient, while this
    ''' one asks for the recipient.
    ''' </summary>
    <ComponentModel.Description("Zadejte příjemce provize.")> Commissions_SelectRecipient     'warning
    <ComponentModel.Description("Zadejte typ příjemce provize.")> Commissions_SelectRecipientType     'warning
    ''' <summary>
    ''' Value 72. The text requires a save before continuing and asks for confirmation.
    ''' </summary>
    <ComponentModel.Description("Před pokračováním je potřeba uložit konfiguraci. Pokračovat?")> Configuration_SaveNecessary_Continue
    <ComponentModel.Description("Nastavení bylo změněno. Uložit nastavení?")> ConfigurationChanged_SaveChanges     'question
    ''' <summary>
    ''' Value 74. ControlReport_LoadedExistingReportRequiredForExport (75) follows it; exporting
    ''' needs an existing report to be loaded.
    ''' </summary>
    <ComponentModel.Description("Kontrolní hlášení načteno.")> ControlList_Loaded     '* info
    <ComponentModel.Description("Pro export je nezbytn mít načtené existující kontrolní hlášení")> ControlReport_LoadedExistingReportRequiredForExport
    ''' <summary>
    ''' Values 76 to 78 for annual, monthly and zero-value closing documents, in that order.
    ''' </summary>
    <ComponentModel.Description("Vytvořit roční uzávěrkový doklad?")> Create_AnnualClosingDocument
    <ComponentModel.Description("Vytvořit měsíční uzávěrkový doklad?")> Create_MonthlyClosingDocument
    <ComponentModel.Description("Vytvořit nulový doklad?")> Create_ZeroValueDocument
    ''' <summary>
    ''' Value 79. Credentials_IncorrectPassword (80) is for a wrong password when the login is not
    ''' in question.
    ''' </summary>
    <ComponentModel.Description("Jméno nebo heslo není správné.")> Credentials_IncorrectLoginOrPassword
    <ComponentModel.Description("Heslo není správné.")> Credentials_IncorrectPassword
    ''' <summary>
    ''' Value 81. Credentials_PasswordNotProvided (82) follows; neither of the two texts ends with a
    ''' period.
    ''' </summary>
    <ComponentModel.Description("Není zadáno jméno uživatele")> Credentials_LoginNotProvided
    <ComponentModel.Description("Není zadáno heslo uživatele")> Credentials_PasswordNotProvided
    ''' <summary>
    ''' Values 83 to 88 cover each pairing of the customer's configured document type with a
    ''' different requested one, among delivery note, invoice and receipt. Worked example: a
    ''' customer set to invoice and a receipt being created gives
    ''' Customer_ConfiguredForInvoice_CreateReceipt, 86.
    ''' </summary>
    <ComponentModel.Description("Zákazník má nastaven odběr na dodací listy. Přejete si přesto vystavit fakturu?")> Customer_ConfiguredForDeliveryNote_CreateInvoice
    <ComponentModel.Description("Zákazník má nastaven odběr na dodací listy. Přejete si přesto vystavit paragon?")> Customer_ConfiguredForDeliveryNote_CreateReceipt
    <ComponentModel.Description("Zákazník má nastaven odběr na fakturu. Přejete si přesto vystavit dodací list?")> Customer_ConfiguredForInvoice_CreateDeliveryNote
    <ComponentModel.Description("Zákazník má nastaven odběr na fakturu. Přejete si přesto vystavit paragon?")> Customer_ConfiguredForInvoice_CreateReceipt
    <ComponentModel.Description("Zákazník má nastaven odběr na paragon. Přejete si přesto vystavit dodací list?")> Customer_ConfiguredForReceipt_CreateDeliveryNote
    <ComponentModel.Description("Zákazník má nastaven odběr na paragon. Přejete si přesto vystavit fakturu?")> Customer_ConfiguredForReceipt_CreateInvoice
    ''' <summary>
    ''' Value 89. The member at 90 repeats this text and adds a question offering a cash invoice.
    ''' </summary>
    <ComponentModel.Description("Zákazník má blokován výdej na dodací list nebo převodním příkazem protože má překročen kredit. Zákazníkovi je možné vystavit pouze doklad za hotové (paragon, faktura za hotové).")> Customer_CreditOverload_DeliveryNoteOrWireTransferBlocked_CashPaymentRequired
    ''' <summary>
    ''' This is the text of the member above plus a closing question, for the case where going on is
    ''' offered. The first piece ends in a space so the two pieces read apart once joined.
    ''' </summary>
    <ComponentModel.Description("Zákazník má blokován výdej na dodací list nebo převodním příkazem protože má překročen kredit. " +
                                "Zákazníkovi je možné vystavit pouze doklad za hotové (paragon, faktura za hotové). Přejete si vystavit fakturu za hotové?")> Customer_CreditOverload_DeliveryNoteOrWireTransferBlocked_CashPaymentRequired_Continue
    ''' <summary>
    ''' Value 91. The text requires an account that is both the main one and confirmed, so having
    ''' only one of the two still meets it.
    ''' </summary>
    <ComponentModel.Description("Zákazník nemá hlavní a ověřený bankovní účet")> Customer_HasNoMainAndConfirmedBankAccount
    <ComponentModel.Description("Pro vybrané kontaktní centrum není nastaven zákazník.")> Customer_NotSelectForGivenContactCenter     'warning
    ''' <summary>
    ''' Value 93. This one allows authorisation despite the credit overrun.
    ''' Customers_CreditOverloaded_OrderCreateBlocked (94) refuses creating the order instead.
    ''' </summary>
    <ComponentModel.Description("Zákazník má překročen kredit. Přesto autorizovat objednávku zákazníka?")> Customers_CreditOverloaded_AuthorizeOrder
    <ComponentModel.Description("Zákazník má překročen kredit. Vytvoření objednávky je blokováno.")> Customers_CreditOverloaded_OrderCreateBlocked
    ''' <summary>
    ''' Value 95. The text concerns a customer whose picking is incomplete.
    ''' </summary>
    <ComponentModel.Description("Zákazník není kompletně vychystán.")> Customers_NotFullyPrepared     'warning
    '----------------------------------------------------------------------
    <ComponentModel.Description("Nepodařilo se načíst data.")> Data_LoadingError
    ''' <summary>
    ''' Value 97. Compared with Data_LoadingError (96), this text adds the unavailable service or
    ''' wrong configuration as possible causes.
    ''' </summary>
    <ComponentModel.Description("Nepodařilo se načíst data. Služba je nedostupná nebo je chybná konfikurace.")> Data_LoadingError_ServiceUnavailableOrNotConfigured
    <ComponentModel.Description("Databáze neobsahuje potřebné sloupce.")> Database_DoesNotContainRequiredFields       'warning
    ''' <summary>
    ''' Value 99. MessageSendError (409) and Email_SentFailed (222) are separate send-failure texts.
    ''' </summary>
    <ComponentModel.Description("Odesílání dat se nezdařilo.")> DataSend_Failed
    ''' <summary>
    ''' Value 100. Dectivate_SelectedLicences (103) differs by one letter in its name and has a
    ''' different text ("Zneplatnit"). The two are not interchangeable.
    ''' </summary>
    <ComponentModel.Description("Deaktivovat vybrané licence?")> Deactivate_SelectedLicences       'info
    ''' <summary>
    ''' Value 101. The text ties the irreversibility to a cash desk that was already active and to
    ''' its Cashbox ID.
    ''' </summary>
    <ComponentModel.Description("Přejete si uzavřít vybranou pokladnu? V případě, že již byla pokladna aktivní, jedná se o nevratný stav a dané Cashbox ID již nebude možné dále použít.")> DeactivateSelectedCashDesk_IfWasActive_CanNotBeUsedAnymore
    ''' <summary>
    ''' Value 102. This question confirms choosing the main warehouse for a complete re-invoicing.
    ''' </summary>
    <ComponentModel.Description("Opravdu zvolit hlavní sklad pro kompletní refakturaci?")> Decide_RealyUseMainWarehouseForRefacturation
    <ComponentModel.Description("Zneplatnit vybrané licence?")> Dectivate_SelectedLicences       'info
    ''' <summary>
    ''' Value 104. The text is close to Access_ForDelete_Denied (12) but not identical, so the two
    ''' differ when compared.
    ''' </summary>
    <ComponentModel.Description("Pro odstranění záznamu nemáte potřebné oprávnění")> Delete_AccessDenied       'warning
    ''' <summary>
    ''' Value 105. Delete_Warning_AllItemsWillBeDeleted (166) words the same action as a warning
    ''' followed by a question.
    ''' </summary>
    <ComponentModel.Description("Odstranit všechny položky?")> Delete_AllItems       'info
    ''' <summary>
    ''' Values 106 to 108 give three warehouse delete refusals: system warehouse, non-empty
    ''' warehouse, and warehouse with sub-warehouses. Delete_CanNotProcess_WarehouseNotEmpty (1318)
    ''' joins the last two into one text.
    ''' </summary>
    <ComponentModel.Description("Tento sklad je systémový a nelze ho odstranit.")> Delete_CanNotDelete_SystemWarehouse
    ''' <summary>
    ''' Value 107. The text names archiving as the only way out for a non-empty warehouse.
    ''' </summary>
    <ComponentModel.Description("Tento sklad není prázdný a nelze ho tedy odstranit. Takový sklad lze pouze archivovat.")> Delete_CanNotDelete_WarehouseContainsItems
    ''' <summary>
    ''' Value 108. The stated order is to delete all sub-warehouses first; only then can the parent
    ''' go.
    ''' </summary>
    <ComponentModel.Description("Tento sklad obsahuje podsklady a nelze ho odstranit. Nejdříve musíte odstranit všechny podsklady.")> Delete_CanNotDelete_WarehouseContainsSubWarehouses     'warning
    ''' <summary>
    ''' Value 109. Delete_DocumentCanNotBeDeletedDueProcessedItems (120) states the same rule in
    ''' other words.
    ''' </summary>
    <ComponentModel.Description("Odstranění není možné, protože doklad obsahuje naskladněné položky.")> Delete_CanNotProceed_DocumentContainsClosedItems
    <ComponentModel.Description("Označené záznamy nelze odstranit.")> Delete_CanNotProcess
    ''' <summary>
    ''' Value 111. The stated order is to delete the protocol's items first and the protocol after
    ''' them.
    ''' </summary>
    <ComponentModel.Description("Nelze odstranit protokol, který obsahuje položky. Pro odstranění protokolu nejprve odstraňte tyto položky.")> Delete_CanNotProcess_ContainItems_DeleteItemsFirst
    ''' <summary>
    ''' Value 112. A document written in E-Tresor cannot be deleted.
    ''' </summary>
    <ComponentModel.Description("Doklad není možné odstranit, protože je zapsán v E-Tresoru.")> Delete_CanNotProcess_DocumentWrittenInETresor
    <ComponentModel.Description("Nelze odstranit označený model protože je přiřazen k zařízení.")> Delete_CanNotProcess_ModelAssociatedWithDevice
    ''' <summary>
    ''' Value 114. Worked example of the stated rule: with RKSV documents 1, 2 and 3 on one cash
    ''' desk, deleting 2 is refused because 3 is newer.
    ''' </summary>
    <ComponentModel.Description("Označený RKSV doklad nelze odstranit protože existuje novější doklad ve stejné pokladně.")> Delete_CanNotProcess_RKSVDocument_ExistsNewerAtSameCashDesk
    <ComponentModel.Description("Odstranit konfiguraci?")> Delete_Configuration       'info
    <ComponentModel.Description("Odstranit nastavení v dané skupině?")> Delete_ConfigurationInGroup       'info
    <ComponentModel.Description("Odstranit panel dashboardu?")> Delete_DashboardPanel       'info
    ''' <summary>
    ''' Value 118. Delete_DEPRecordsSucceeded (119) is its success text.
    ''' Error_ProcessingDEPRecordInETresor (241) is the failure text.
    ''' </summary>
    <ComponentModel.Description("Odstranit všechny DEP záznamy v systému E-Tresor pro vybranou pokladnu?")> Delete_DEPRecordsForGivenCashDesk       'info
    <ComponentModel.Description("Odstranění DEP záznamů pro vybranou pokladnu proběhlo úspěšně.")> Delete_DEPRecordsSucceeded       'info
    ''' <summary>
    ''' Value 120. This carries the rule of Delete_CanNotProceed_DocumentContainsClosedItems (109)
    ''' and adds the step to delete those items first.
    ''' </summary>
    <ComponentModel.Description("Doklad nelze odstranit pokud obsahuje položky zapsané na sklad. Nejdříve odstraňte tyto položky.")> Delete_DocumentCanNotBeDeletedDueProcessedItems     'warning
    ''' <summary>
    ''' Value 121. The DEBUG variant directly below is 122 and has its own text.
    ''' </summary>
    <ComponentModel.Description("Nelze odstranit doklad vytištěný přes EET.")> Delete_EETPrintedDocumentCanNotBeDeleted     'warning
    ''' <summary>
    ''' "DEBUG:" is part of the displayed text. Texts has no conditional compilation, so this member
    ''' and its number exist in every build.
    ''' </summary>
    <ComponentModel.Description("DEBUG: Nelze odstranit doklad vytištěný přes EET (v debug módu je povoleno).")> Delete_EETPrintedDocumentCanNotBeDeleted_DEBUG     'warning
    ''' <summary>
    ''' Value 123. It is a general deletion error, distinct from Delete_SelectedItemsFailed (154)
    ''' and Delete_Failed_UnknownReason (1244).
    ''' </summary>
    <ComponentModel.Description("Při odstraňování došlo k chybě.")> Delete_ErrorProcessing
    <ComponentModel.Description("Odstranit soubor v původním umístění?")> Delete_FileInOriginalLocation       'info
    ''' <summary>
    ''' Value 125. It is the completion message for a deletion run.
    ''' </summary>
    <ComponentModel.Description("Mazání dokončeno.")> Delete_Finished
    ''' <summary>
    ''' Value 126. Delete_PredecessingZonesConnection (139) is the counterpart for preceding zones.
    ''' </summary>
    <ComponentModel.Description("Odstranit spojení k návazujícím zónám?")> Delete_FolowingZonesConnection       '* info
    ''' <summary>
    ''' Value 127. The text says clearance rather than right, matching
    ''' Access_InsufficientSecurityLevel (14).
    ''' </summary>
    <ComponentModel.Description("Pro odstranění záznamu nemáte dostatečné prověření")> Delete_InsufficientSecurityLevel       'warning
    <ComponentModel.Description("Odstranit inventuru?")> Delete_Inventory       'info
    ''' <summary>
    ''' Value 129. Two conditions each block deletion: a link to a document, or a locked period.
    ''' </summary>
    <ComponentModel.Description("Nelze odstranit položky, které mají vazbu na doklad nebo se nacházejí v uzamčeném období.")> Delete_ItemCanNotBeDeleted_DocumentInLockedPeriod     'info
    <ComponentModel.Description("Záznam nelze odstranit protože se k němu vztahují vazby na dokumenty nebo karty zboží.")> Delete_ItemCanNotBeDeleted_ItemRefersToAnotherDocuments
    ''' <summary>
    ''' Value 131. Items ordered from a supplier are not deleted; the text says they are set as
    ''' cancelled instead.
    ''' </summary>
    <ComponentModel.Description("Nelze odstranit položky, které jsou objednány u dodavatele. Položky budou nastaveny jako zrušené.")> Delete_ItemsCanNotBeDeleted_ItemsOrderedFromSupplier_ItemsCanceled
    <ComponentModel.Description("Odstranit položky které v produktech již existují?")> Delete_ItemsExistingInProducts       'info
    <ComponentModel.Description("Odstranit položky z výběru k dalšímu zpracování?")> Delete_ItemsFromSelectionToProcess       'info
    ''' <summary>
    ''' Value 134. It is the delete-only form of Access_SupervisorAccessRequired (15).
    ''' </summary>
    <ComponentModel.Description("Odstranění může provést pouze člen skupiny správců.")> Delete_LimitedToSupervisor       'warning
    ''' <summary>
    ''' Value 135. Worked example: a location with quantity 0 can be deleted, and one with quantity
    ''' 1 cannot.
    ''' </summary>
    <ComponentModel.Description("Pro odstranění lokace je nutné, aby měla nulové množství.")> Delete_LocationHasToHaveZeroQuantity       'warning
    ''' <summary>
    ''' Value 136. Items_SelectionEmpty (368) is a more general empty-selection text.
    ''' </summary>
    <ComponentModel.Description("Nejsou označeny žádné položky k odstranění.")> Delete_NoItemsSelected       'warning
    <ComponentModel.Description("Odstranění není možné.")> Delete_NotAvailable
    <ComponentModel.Description("Složky a soubory v koši budou trvale odstraněny. Opravdu si přeje vysypat koš?")> Delete_Permanent       'info
    <ComponentModel.Description("Odstranit spojení k předcházejícím zónám?")> Delete_PredecessingZonesConnection       '* info
    <ComponentModel.Description("Odstranit označenou sezónu?")> Delete_Season       'info
    ''' <summary>
    ''' Value 141. The question is about deleting a contract.
    ''' </summary>
    <ComponentModel.Description("Odstranit vybranou smlovu?")> Delete_SelectedAgreement       'info
    <ComponentModel.Description("Odstranit označená spojení?")> Delete_SelectedConnections       'info
    <ComponentModel.Description("Odstranit označený záznam včetně nastavení exportu?")> Delete_SelectedCustomer_IncludingConfiguration       'info
    <ComponentModel.Description("Odstranit data vybraných zásilek ze serveru DPD?")> Delete_SelectedDPDDataOnServer       'info
    ''' <summary>
    ''' Value 145. The literal has a space before its question mark; that space is part of the
    ''' returned text.
    ''' </summary>
    <ComponentModel.Description("Opravdu odstranit vybrané kurzy ?")> Delete_SelectedExRates       'info
    <ComponentModel.Description("Odstranit označený soubor?")> Delete_SelectedFile       'info
    <ComponentModel.Description("Odstranit vybraný import?")> Delete_SelectedImport       'info
    ''' <summary>
    ''' Value 148 for a single record. Delete_SelectedItems (149) is the plural form, and
    ''' Delete_SelectedItems_Batch (150) is the batch form.
    ''' </summary>
    <ComponentModel.Description("Odstranit označený záznam?")> Delete_SelectedItem       'info
    <ComponentModel.Description("Odstranit označené záznamy?")> Delete_SelectedItems       '* info
    <ComponentModel.Description("Odstranit označené záznamy (dávkově)?")> Delete_SelectedItems_Batch       '* info
    ''' <summary>
    ''' An Info_ member sits among the Delete_ members. Position only sets the number; nothing
    ''' depends on the name prefixes being grouped.
    ''' </summary>
    <ComponentModel.Description("Označené záznamy odstraněny. (mohou se objevit znovu)")> Info_SelectedItemsDeleted_ItemsCanEmergeAgain
    ''' <summary>
    ''' Value 152. This question pairs with the Info_ result just above it (151).
    ''' </summary>
    <ComponentModel.Description("Odstranit označené záznamy? (mohou se objevit znovu)")> Delete_SelectedItems_ItemsCanEmergeAgain       '* info
    ''' <summary>
    ''' Value 153. The constant holds no count and no trailing colon; it ends with the words "Počet
    ''' položek".
    ''' </summary>
    <ComponentModel.Description("Pokračovat v odstraňování? Počet položek")> Delete_SelectedItems_ItemsCount       '!!! info
    ''' <summary>
    ''' Value 154. Failure counterpart of Delete_SelectedItems (149).
    ''' </summary>
    <ComponentModel.Description("Označené záznamy se nepodařilo odstranit.")> Delete_SelectedItemsFailed
    ''' <summary>
    ''' Value 155. Delete_Continue (883) carries the identical text under another number.
    ''' </summary>
    <ComponentModel.Description("Pokračovat v odstraňování?")> Delete_SelectedLink       'info
    <ComponentModel.Description("Odstranit aktuální obrázek?")> Delete_SelectedPicture       'info
    ''' <summary>
    ''' Value 157. This confirmation is for a point or group assigned to a model.
    ''' Delete_SelectedTemplateAssociated_Continue (160) is the one for templates assigned to
    ''' contacts.
    ''' </summary>
    <ComponentModel.Description("Označený bod nebo skupina je přiřazen k modelu. Pokračovat v odstraňování?")> Delete_SelectedPointAssociated_Continue     'confirm
    <ComponentModel.Description("Opravdu chcete odstranit z databáze vybraný tiskový dokument ?")> Delete_SelectedPrintReport       'info
    <ComponentModel.Description("Odstranit označený skript?")> Delete_SelectedScript       'info
    <ComponentModel.Description("Označená šablona je přiřazena ke kontaktům. Pokračovat v odstraňování?")> Delete_SelectedTemplateAssociated_Continue     'confirm
    ''' <summary>
    ''' Value 161. A transfer whose items have passed through the warehouse is refused for deletion.
    ''' </summary>
    <ComponentModel.Description("Převod již obsahuje položky, které prošly skladem. Takový převod nelze odstranit.")> Delete_SelectedTransferContainsProcessedItems_TransferCanNotBeDeleted     'warning
    <ComponentModel.Description("Odstranit vybrané vozidlo?")> Delete_SelectedVehicle       'info
    ''' <summary>
    ''' Value 163. The text says some types could not be deleted, so a partial deletion is implied.
    ''' </summary>
    <ComponentModel.Description("Některý typy interních dokladů nebylo možné odstranit protože jsou již použity u existujících interních dokladů.")> Delete_SomeInternalDocTypesAreInUseAndCanNotBeDeleted
    <ComponentModel.Description("Systémovou položku nelze odstranit.")> Delete_SystemItemCanNotBeDeleted
    ''' <summary>
    ''' Value 165. Only vehicles that the partner added are protected by this text.
    ''' </summary>
    <ComponentModel.Description("Vozidlo, které si partner přidal sám nelze odstranit.")> Delete_VehicleAddedByCustomerCanNotBeDeleted     'warning
    <ComponentModel.Description("Budou odstraněny všechny položky. Pokračovat?")> Delete_Warning_AllItemsWillBeDeleted       'warning
    ''' <summary>
    ''' Value 167. The constant ends with a colon and contains no count.
    ''' </summary>
    <ComponentModel.Description("Odstraněné záznamy:")> Deleted_ItemCount
    ''' <summary>
    ''' Value 168. DeliveryNotePrinted_PrintAnyway (1058) asks a nearly identical question under a
    ''' different number.
    ''' </summary>
    <ComponentModel.Description("Skladová výdejka již byla vytištěna. Přesto vytisknout?")> DeliveryNote_AlreadyPrinted_Continue
    ''' <summary>
    ''' Value 169. DeliveryNote_AssociatedToDocumentAndCanNotBeChanged (806) carries the identical
    ''' text.
    ''' </summary>
    <ComponentModel.Description("Výdejka je součástí dokladu a v jejích položkách již nelze provádět žádné změny.")> DeliveryNote_AssociatedToDocument_CanMakeAnyChanges
    ''' <summary>
    ''' Value 170. Inter-branch and inter-warehouse orders are both covered by this refusal.
    ''' </summary>
    <ComponentModel.Description("Nelze vytvořit dodací list k mezipobočkové/meziskladové objednávce.")> DeliveryNote_CanNotCreateDeliveryNoteForInternalOrder       'warning
    <ComponentModel.Description("Výdejka neexistuje.")> DeliveryNote_DoesNotExist       'warning
    ''' <summary>
    ''' Value 172. The text says no minus issue note was created, so there is nothing to invoice
    ''' from.
    ''' </summary>
    <ComponentModel.Description("Nebyla vytvořena žádná mínusová výdejka, ze které by bylo možné vystavit fakturu.")> DeliveryNote_NotCreated_CanNotCreateInvoice
    <ComponentModel.Description("Výdejku nelze uložit. Pokračovat v tisku?")> DeliveryNoteCanNotBeSaved_Continue       'confirm
    ''' <summary>
    ''' Value 174. DeliveryNote_DoesNotExist (171) covers a missing note, while this covers one with
    ''' no items.
    ''' </summary>
    <ComponentModel.Description("Výdejka je prázdná.")> DeliveryNoteEmpty       'warning
    <ComponentModel.Description("Zakázat označené položky pro objednání?")> Deny_SelectedItemsForOrder
    ''' <summary>
    ''' Value 176. Worked example: a second device with an existing name meets this text.
    ''' </summary>
    <ComponentModel.Description("Zařízení se stejným názvem již existuje.")> DeviceWithSameNameAlreadyExists     'warning
    ''' <summary>
    ''' Value 177. Worked example: the same document number from the same supplier entered twice is
    ''' refused. The same number from a different supplier is not covered.
    ''' Provide_ValidAndUniqueDeliveryNoteNumberForGivenSupplier (675) states the rule for delivery
    ''' notes.
    ''' </summary>
    <ComponentModel.Description("Doklad s tímto číslem od tohoto dodavatele je již zaveden a nelze jej zavést podruhé.")> Document_AlreadyExists     'warning
    ''' <summary>
    ''' Value 178. It is the short state text for a document that is already paid.
    ''' </summary>
    <ComponentModel.Description("Doklad je již uhrazen.")> Document_AlreadyPaid
    ''' <summary>
    ''' The stated rule is that a line may only be cancelled in full. Worked example: an original
    ''' line of 5 pieces can be cancelled as 5, but not as 3.
    ''' </summary>
    <ComponentModel.Description("Pro vytvoření storna výdeje je potřeba stornovat položku původní výdejky v plném počtu. Nelze stornovat pouze část původní položky.")> Document_CancellingDeliveryNoteRequireCancelOriginalDeliveryNoteWithFullQty_CanNotCancelPartially
    ''' <summary>
    ''' Value 180. Only uninvoiced items may be cancelled. Worked example: an item already on a tax
    ''' document cannot be cancelled through an issue cancellation.
    ''' </summary>
    <ComponentModel.Description("Pro vytvoření storna výdeje nesmí být položky určené ke stornování již na daňovém dokladu. Stornovat lze pouze nevyúčtované položky.")> Document_CancellingDeliveryNoteRequireItemsNotAssociatedToInvoice
    ''' <summary>
    ''' Value 181. Document_CanNotBeDeleted is the general refusal; the Delete_ members above give
    ''' the specific reasons.
    ''' </summary>
    <ComponentModel.Description("Doklad nelze odstranit.")> Document_CanNotBeDeleted     'warning
    ''' <summary>
    ''' Value 182. Delete_EETPrintedDocumentCanNotBeDeleted (121) is the delete-side counterpart.
    ''' </summary>
    <ComponentModel.Description("Nelze stornovat doklad, který je odeslán do EET.")> Document_CanNotCancelDocumentPrintedViaEET     'warning
    ''' <summary>
    ''' The rules in the PL-mode texts here apply together. A credit note may not mix invoiced and
    ''' uninvoiced items, nor positive and negative corrections. In a foreign currency it may come
    ''' from only one source document.
    ''' </summary>
    <ComponentModel.Description("V režimu PL nelze kombinovat vyúčtované a nevyúčtované položky.")> Document_CanNotCombineItemsWithAndWithoutInvoiceWithinPLmode     'warning
    ''' <summary>
    ''' Value 184. Worked example: a credit note with a +2 correction on one line and a −1 on
    ''' another is refused in PL mode.
    ''' </summary>
    <ComponentModel.Description("V režimu PL nelze kombinovat kladnou a zápornou korekci (s ohledem na stanovení kurzu měny).")> Document_CanNotCombinePositiveAndNegativeCorrectionWithinPLmodeWhile     'warning
    ''' <summary>
    ''' Worked example: two foreign-currency invoices cannot be covered by one credit note in PL
    ''' mode; each needs its own.
    ''' </summary>
    <ComponentModel.Description("V režimu PL nelze vystavovat dobropisy z více dokladů (platí pouze pro cizí měny). S ohledem na kurz měny musí být vystaven dobropis vždy pouze z jediného dokladu.")> Document_CanNotCreateCorrectionWithinPLmodeFromMoreThanOneInvoice     'warning
    ''' <summary>
    ''' Value 186. In PL mode the original item must already be invoiced before a credit note is
    ''' created.
    ''' </summary>
    <ComponentModel.Description("V režimu PL nelze vytvářet dobropisy pokud není původní položka již vyúčtovaná.")> Document_CanNotCreateCorrectionWithinPLmodeWhileOriginalItemNotOnInvoice     'warning
    ''' <summary>
    ''' Value 187. This states the same block without mentioning PL mode.
    ''' </summary>
    <ComponentModel.Description("Dobropis k nevyfakturovaným položkám je blokován.")> Document_CanNotIssueCorrectionForItemsWOInvoice     'warning
    ''' <summary>
    ''' Value 188. An unconfirmed credit note cannot be put into a payment order.
    ''' </summary>
    <ComponentModel.Description("Vybraný dobropis není potvrzen zákazníkem a nelze ho zahrnout do příkazu k úhradě.")> Document_CorrectionIsNotConfirmedByCustomer_CantBeInsertedToPaymentOrder
    ''' <summary>
    ''' The 48-hour figure exists only inside this text and the next one. Changing the limit
    ''' anywhere else leaves both strings stating 48.
    ''' </summary>
    <ComponentModel.Description("Datum dokladu je starší než 48 hodin. Doklad není možné podepsat A-Trust certifikátem.")> Document_DateOlderThan48Hours_CanNotSignWithCertificate     '* warning
    <ComponentModel.Description("Datum a čas tržby uvedený na dokladu je starší než 48 hodin. Odeslat s aktuálním datem a časem?")> Document_DateOlderThan48Hours_ContinueProcessingWithCurrentDate
    ''' <summary>
    ''' Value 191. All documents in the credit note must be paid for it to enter a payment order.
    ''' </summary>
    <ComponentModel.Description("Doklady v tomto dobropisu nejsou všechny uhrazeny a nelze ho zahrnout do příkazu k úhradě.")> Document_NotAllInvoicesPaid     'warning
    <ComponentModel.Description("Doklad není schválen k úhradě a nelze ho zahrnout do příkazu.")> Document_NotApprovedForPayment     'warning
    ''' <summary>
    ''' Value 193, for an existing cancellation document.
    ''' Document_RelatedCorrectionFound_CanNotCancel (194) is for an existing credit note.
    ''' </summary>
    <ComponentModel.Description("K dokladu je vystaven storno doklad. Doklad nelze stornovat.")> Document_RelatedCancelDocumentFound_CanNotCancel     'warning
    <ComponentModel.Description("K dokladu je vystaven dobropis. Doklad nelze stornovat.")> Document_RelatedCorrectionFound_CanNotCancel     '* warning
    ''' <summary>
    ''' The stated rule is tax date less than or equal to issue date. Worked example: a tax date of
    ''' the 10th with an issue date of the 12th passes, the 12th with the 12th passes, and the 13th
    ''' with the 12th fails.
    ''' </summary>
    <ComponentModel.Description("Datum DUZP musí být menší nebo rovno datu vystavení.")> Document_TaxDateMustBeLessOrEqualToIssuedDate     '* warning
    ''' <summary>
    ''' Value 196. It is an information text about a document issued for another warehouse.
    ''' </summary>
    <ComponentModel.Description("Doklad byl vysaven pro jiný sklad než aktuální.")> Document_IssuedForAnotherWarehouse     '* info
    ''' <summary>
    ''' Value 197, for sending with the cash income date. Document_WillBeSentWithTodayDate_Continue
    ''' (198) is the today's-date variant.
    ''' </summary>
    <ComponentModel.Description("Doklad bude odeslán s datem tržby. Pokračovat v odesílání?")> Document_WillBeSentWithCashIncomeDate_Continue     'confirm
    <ComponentModel.Description("Doklad bude odeslán s dnešním datem. Pokračovat v odesílání?")> Document_WillBeSentWithTodayDate_Continue     'confirm
    ''' <summary>
    ''' Value 199. It asks whether to correct the accounting after a change.
    ''' </summary>
    <ComponentModel.Description("Doklad byl změněn. Přejete si provést opravu zaúčtování?")> DocumentChanged_RunAccountingCheck     'info
    <ComponentModel.Description("Nepodařilo se vytvořit doklad.")> Documents_CreatingError     'warning
    ''' <summary>
    ''' Value 201. A return note alone cannot be issued when the selection mixes goods with other
    ''' item types.
    ''' </summary>
    <ComponentModel.Description("Položky ke zpracování obsahují i jiné položky než pouze zboží. Nelze vystavit pouze zpětný list.")> Documents_SelectedItemsContainsVariousItems_ReturnNoteCanNotBeIssued     'warning
    '--------------------------------------------------------------
    <ComponentModel.Description("Není stažen seznam adres. Pokračovat?")> EDI_AddressListNotAvaialable_Continue
    ''' <summary>
    ''' Value 203 for addresses. EDI_AvailableWarehousesDownloadError (204) is the warehouse
    ''' counterpart; neither text ends with a period.
    ''' </summary>
    <ComponentModel.Description("Chyba při stažení dostupných adres")> EDI_AvailableAddressesDownloadError     'warning
    <ComponentModel.Description("Chyba při stažení povolených skladů")> EDI_AvailableWarehousesDownloadError     'warning
    ''' <summary>
    ''' Value 205. An EDI configuration that was not loaded cannot be saved.
    ''' </summary>
    <ComponentModel.Description("Configurace pro EDI není načtená a nelze ji tedy uložit.")> EDI_ConfigurationNotLoaded_CanNotSaveConfiguration     'warning
    ''' <summary>
    ''' Values 206 and 207. The stated order is to save the settings first and download addresses or
    ''' warehouses after that.
    ''' </summary>
    <ComponentModel.Description("Před stažením adres bude uloženo aktuální nastavení. Pokračovat?")> EDI_ConfigurationWillBeSavedBeforeDownloadAdresses_Continue
    <ComponentModel.Description("Před stažením povolených skladů bude uloženo aktuální nastavení. Pokračovat?")> EDI_ConfigurationWillBeSavedBeforeDownloadWarehouses_Continue
    ''' <summary>
    ''' The text ends with a space inside the literal, so whatever is written after it stays
    ''' separated. The 5-day figure also appears in MaxRangeIs5Days; change both together.
    ''' </summary>
    <ComponentModel.Description("Povolený rozsah je nejvíce 5 dní, spodní hranice byla posunuta na ")> EDI_DateRangeCanNotBeLongerThan5Days_DateFromChangedTo
    ''' <summary>
    ''' Value 209. The text sends the user to the supplier about access to a document type.
    ''' </summary>
    <ComponentModel.Description("Nemáte oprávnění stahovat tento typ dokumentů pomocí EDI. Kontaktujte dodavatele.")> EDI_DocumentTypeAccessDenied     '* warning
    ''' <summary>
    ''' Value 210 for addresses and 211 for warehouses. The warehouse question adds the word
    ''' manually.
    ''' </summary>
    <ComponentModel.Description("Stáhnout adresy pro vybrané přihlášení?")> EDI_DownloadAvailableAddresses     'confirm
    <ComponentModel.Description("Stáhnout manuálně povolené sklady pro vybrané přihlášení?")> EDI_DownloadAvailableWarehouses     'confirm
    <ComponentModel.Description("Neplatný formát EDI souboru.")> EDI_InvalidFile     '* warning
    ''' <summary>
    ''' Value 213. Compare WithinSelectedPeriod_NoDocumentFound (762), which says the same for a
    ''' period.
    ''' </summary>
    <ComponentModel.Description("Pro zadaný rozsah nebyly nalezeny žádné doklady.")> EDI_NoDocumentForSelectedRange     'warning
    <ComponentModel.Description("Dodavatel nemá aktivní výměnu dat pomoci EDI. Kontaktuje dodavatele.")> EDI_SelectedSupplierNotConfigured_ContactSupplier     'warning
    ''' <summary>
    ''' Value 215. The text redirects to a newer download form for suppliers on EDI v.2.
    ''' </summary>
    <ComponentModel.Description("Dodavatel využívá EDI v.2. Prosím použijte nový formulář pro stahování dokladů.")> EDI_SelectedSupplierUsesEDIv2_UseNewDownloadFormInstead     'warning
    ''' <summary>
    ''' Value 216. It is the warehouse counterpart of EDI_AddressListNotAvaialable_Continue (202).
    ''' </summary>
    <ComponentModel.Description("Není stažen seznam skladů. Pokračovat?")> EDI_WarehouseListNotAvaialable_Continue     'confirm
    '-----------------------------------------------------------------------------------------
    <ComponentModel.Description("Editace zařazení do tohoto externího katalogu zatím není možná.")> Edit_ExternalCatalogSortingNotAvailableAtTheMoment       'info
    ''' <summary>
    ''' Value 218. The constant holds no count despite the ItemsCount part of the name.
    ''' </summary>
    <ComponentModel.Description("Hromadná editace dokončena.")> Edit_GroupEditFinished_ItemsCount     '*
    <ComponentModel.Description("HTML stránka uložena.")> Edit_HTMLPageSaved     '*
    '------------------------------------------------------------------------
    <ComponentModel.Description("Emailová adresa není ve správném formátu.")> Email_IncorrectAddressFormat
    <ComponentModel.Description("Emailová adresa příjemce je povinná.")> Email_RecipientAddressIsObligatory
    ''' <summary>
    ''' Value 222. Email_SentFailed_CheckConfiguration (223) adds a pointer to the email settings.
    ''' </summary>
    <ComponentModel.Description("Email se nepodařilo odeslat.")> Email_SentFailed
    <ComponentModel.Description("Email se nepodařilo odeslat.Zkontrolujte nastavení pro email.")> Email_SentFailed_CheckConfiguration
    ''' <summary>
    ''' Value 224. It is the success text paired with the two failure texts above.
    ''' </summary>
    <ComponentModel.Description("Email byl odeslán.")> Email_SentSucceeded     '*
    <ComponentModel.Description("Prvek vložen do schránky.")> EntityInsertedToClipboard     'info
    ''' <summary>
    ''' Value 226. Duplication is cancelled when no matching pair of ancestors is found in the
    ''' branch.
    ''' </summary>
    <ComponentModel.Description("Nepodařilo se k dané složce najít odpovídající dvojici předků v daném středisku. Duplikaci nelze provést.")> Error_CanNotFindRelatedPairOfParentsForGivenFolderAndBranch_DuplicationCancelled
    ''' <summary>
    ''' Value 227. The literal ends in a colon and a space, with no document in the constant.
    ''' </summary>
    <ComponentModel.Description("Nepodařilo se vytvořit pokladní doklad k dokladu: ")> Error_CashDocumentCreationFailedForDocument     'warning
    <ComponentModel.Description("Chyba zpracování dokladu fiskálním modulem. Fiskální modul není dostupný.")> Error_CashRegisterProcessing_CashRegisterOffline
    <ComponentModel.Description("Chyba zpracování dokladu fiskálním modulem. Špatný formát vstupních dat.")> Error_CashRegisterProcessingDocument_InvalidInputDataFormat
    ''' <summary>
    ''' Value 230. The constant ends in ": ", so whatever follows it stays separated by a space.
    ''' </summary>
    <ComponentModel.Description("Chyba při uzavírání pokladny: ")> Error_ClosingCashDesk     'warning
    <ComponentModel.Description("Chyba při vytváření objednávky")> Error_CreatingOrder       'warning
    <ComponentModel.Description("Chyba při vytváření RKSV dokladu.")> Error_CreatingRKSVDocument
    <ComponentModel.Description("Chyba při deaktivaci virtuální pokladny.")> Error_DectivationOfVirtualTreasure     'error při deaktivaci virtuální pokladny
    <ComponentModel.Description("Chyba při odstaňování položky.")> Error_DeleteItem
    ''' <summary>
    ''' Value 235. The whole text is "Chyba:", a bare label.
    ''' </summary>
    <ComponentModel.Description("Chyba:")> Error_Emerged
    <ComponentModel.Description("Chyba při importu bonusů.")> Error_ImportBonuses
    <ComponentModel.Description("Neplatný soubor.")> Error_InvalidFile
    <ComponentModel.Description("Došlo k chybě při slučování objednávek. Kontaktujte technickou podporu poskytovatele.")> Error_MergingOrders     'error při slučování objednávek
    <ComponentModel.Description("Chyba při získávání certifikátu ze serveru ATrust.")> Error_ObtainingCertificateFromATrust
    <ComponentModel.Description("Chyba při získávání ZDA ze serveru ATrust.")> Error_ObtainingZDAFromATrust
    <ComponentModel.Description("Chyba při odstranění DEP záznamů v systému E-Tresor.")> Error_ProcessingDEPRecordInETresor
    <ComponentModel.Description("Chyba při zpracování dat pro zápis do tiskové fronty.")> Error_ProcessingPrintData     'error zpracování dat
    <ComponentModel.Description("Chyba při čtení metadat pro vybranou pokladnu ze systému E-Tresor.")> Error_ReadingMetadataFromETresor
    <ComponentModel.Description("Chyba při zápisu položky dokladu.")> Error_SavingItem
    <ComponentModel.Description("Chyba sériového portu.")> Error_SerialPortError
    ''' <summary>
    ''' Value 246. This is the address-download variant.
    ''' Error_SupplierWebService_CheckCredentialsAndService (247) is the general one.
    ''' </summary>
    <ComponentModel.Description("Webová služba dodavatele vrátila chybu. Chyba webové služby při stahování adres (Zkontrolujte přihlašovací údaje)")> Error_SupplierWebService_AddressDownload_CheckCredentialsAndService       'error webové služby
    <ComponentModel.Description("Webová služba dodavatele vrátila chybu. Zkontrolujte přihlašovací údaje a dostupnost webové služby.")> Error_SupplierWebService_CheckCredentialsAndService
    <ComponentModel.Description("Při převodu zůstatků došlo k chybě.")> Error_TransferingBalances
    ''' <summary>
    ''' Value 249. The text asks the user to contact the provider.
    ''' </summary>
    <ComponentModel.Description("Závažná chyba při zpracování vyjímek automatického kontrolního systému skladu. Kontaktujte poskytovatele.")> Error_TriggerExceptionProcessingFailed
    <ComponentModel.Description("Chyba při aktualizaci bodů.")> Error_UpdatingPoints
    <ComponentModel.Description("Došlo k chybě při zjišťování počtu položek k naskladnění s nulovou cenou.")> Error_ValidatingItemsWithoutPrice       'error
    <ComponentModel.Description("Chyba při zápisu metadat pro E-Tresor.")> Error_WritingMetadataInETresor
    ''' <summary>
    ''' Value 253 for csv. ErrorLoadingTXTFile (254) is the txt counterpart.
    ''' </summary>
    <ComponentModel.Description("Chyba čtení textového souboru (csv).")> ErrorLoadingCSVFile       'error při načítání csv souboru
    <ComponentModel.Description("Chyba čtení textového souboru (txt).")> ErrorLoadingTXTFile       'error při čtení textového souboru
    ''' <summary>
    ''' Value 255. The stated order is registration in A-Trust first, then registration in E-Tresor.
    ''' </summary>
    <ComponentModel.Description("Pro registraci pokladny do systému E-Tresor je nezbytné mít registrovanou pokladnu v systému A-Trust.")> EtresorNeedsNeedsToBeRegisteredToATrust
    ''' <summary>
    ''' Value 256. Worked example: a second entry with the same sector and goods on one warehouse
    ''' meets this text.
    ''' </summary>
    <ComponentModel.Description("Na tomto skladě již existuje stejná kombinace sektoru a zboží.")> Exists_SameCombinationOfWarehouseSectorCatalogItem     'warning
    ''' <summary>
    ''' Value 257. Export_Finished (1245) and Export_XML_Completed (269) are other completion texts.
    ''' </summary>
    <ComponentModel.Description("Export je dokončen.")> Export_Completed
    ''' <summary>
    ''' The 20 000-record figure also appears in Export_ExcelLimitOverload_Continue. This member
    ''' blocks the export and that one asks whether to go on. Keep the two numbers the same.
    ''' </summary>
    <ComponentModel.Description("Do souboru typu excel (2003,2007) lze exportovat maximálně 20 000 záznamů. Použijte prosím jiný formát.")> Export_ExcelLimitOverload
    ''' <summary>
    ''' Value 259. It is the question asked before an export starts.
    ''' </summary>
    <ComponentModel.Description("Zahájit export?")> Export_Execute
    <ComponentModel.Description("Chyba exportu.")> Export_Failed
    ''' <summary>
    ''' Value 261. The text says the email cannot be sent because the file was not found on disk.
    ''' </summary>
    <ComponentModel.Description("Exportní soubor není možné odeslat emailem, protože na disku nebyl nalezen.")> Export_Failed_FileNotFound
    <ComponentModel.Description("Zadaný rozsah je neplatný.")> Export_InvalidRange
    <ComponentModel.Description("Hlavní konfigurace nenalezena.")> Export_MainConfigurationNotFound     'export err hlavní konfigurace nenalezena
    ''' <summary>
    ''' Values 264 to 268 are separate export preconditions: type, folder, at least one output,
    ''' recipient address, and a non-empty selection.
    ''' </summary>
    <ComponentModel.Description("Zvolte typ exportu.")> Export_ProvideExportType
    <ComponentModel.Description("Zvolte prosím složku pro export.")> Export_ProvideFolder
    ''' <summary>
    ''' Value 266. Worked example: neither file nor email chosen meets this text, while file only
    ''' does not.
    ''' </summary>
    <ComponentModel.Description("Je potřeba vybrat minimálně jeden druh výstupu (soubor nebo email).")> Export_ProvideOneOutputTypeAtLeast
    <ComponentModel.Description("Pro odeslání exportu emailem je nezbytné zadat adresu příjemce.")> Export_ProvideRecipientAddress
    ''' <summary>
    ''' Value 268. The range is treated as invalid when it has no marked item.
    ''' </summary>
    <ComponentModel.Description("Zvolený rozsah není platný protože není označena žádná položka k exportu.")> Export_SelectionEmpty
    <ComponentModel.Description("Export do souboru XML je dokončen.")> Export_XML_Completed     '* export dokončen
    '------------------------------------------------------------------------
    <ComponentModel.Description("Kurz pro účetnictví musí být jiný než nula.")> ExRate_Accounting_CanNotEqualToZero
    <ComponentModel.Description("Kurz pro zvolenou měnu a období již existuje.")> ExRate_AlreadyExists     '* kurz existuje
    ''' <summary>
    ''' Value 272. The stated rule only excludes zero. Worked example: 0 fails, 25.5 passes, and by
    ''' the text a negative rate is not ruled out.
    ''' </summary>
    <ComponentModel.Description("Kurz musí být jiný než nula.")> ExRate_CanNotEqualToZero
    '------------------------------------------------------------------------
    <ComponentModel.Description("Soubor uložen.")> File_Saved
    ''' <summary>
    ''' Value 274. The constant ends with a colon and holds no path.
    ''' </summary>
    <ComponentModel.Description("Soubor uložen do:")> File_Saved_ToLocation
    ''' <summary>
    ''' Value 275. Saving is offered in place of a send that was interrupted.
    ''' </summary>
    <ComponentModel.Description("Odesílání souboru bylo přerušeno. Přejete si soubor uložit?")> File_SendingInterrupted_SaveInstead
    ''' <summary>
    ''' Two size thresholds appear across these texts. Above 10 MB the user is warned but may still
    ''' send; above 20 MB sending is refused. Worked example: a 15 MB file gets this question, and a
    ''' 25 MB file gets one of the next two texts.
    ''' </summary>
    <ComponentModel.Description("Velikost souboru je vetší než 10MB. Může se stát, že soubor nebude doručen. Přesto odeslat?")> File_SizeGreaterThan10MB_EmailDeliveryCouldFail_Continue
    ''' <summary>
    ''' Value 277. The member at 278 repeats this text and adds an offer to save the file to disk.
    ''' </summary>
    <ComponentModel.Description("Velikost souboru je vetší než 20MB. Soubor není možné odeslat.")> File_SizeGreaterThan20MB_CanSendByEmail
    <ComponentModel.Description("Velikost souboru je vetší než 20MB. Soubor není možné odeslat. Uložit soubor na disk?")> File_SizeGreaterThan20MB_CanSendByEmail_SaveToDisc
    <ComponentModel.Description("Nepodporovaný typ souboru.")> File_UnsupportedType
    ''' <summary>
    ''' Value 279. FileNotEncrypted (280) is the opposite state.
    ''' </summary>
    <ComponentModel.Description("Soubor je již šifrován.")> FileAlreadyEncrypted
    <ComponentModel.Description("Soubor není šifrován.")> FileNotEncrypted
    ''' <summary>
    ''' Value 281. It is a generic completion text with no subject.
    ''' </summary>
    <ComponentModel.Description("Hotovo.")> Finished
    <ComponentModel.Description("Nepodařilo se uložit nastavení pokladního systému.")> FiscalRegister_ConfigurationSavingFailed
    ''' <summary>
    ''' Value 283. Only the attribute text is returned; the trailing English remark is a source
    ''' comment and is never displayed.
    ''' </summary>
    <ComponentModel.Description("Složka byla duplikována.")> Folder_DuplicationCompleted     '* Folder has been succesfuly duplicated
    ''' <summary>
    ''' Value 284. The comment after the member is a different Czech wording and is not part of the
    ''' returned text.
    ''' </summary>
    <ComponentModel.Description("Vybraná dvojice složek již existuje v jiné konfiguraci. Vyberte jinou zdrojovou nebo cílovou složku.")> Folders_SelectedFolderPairAlreadySavedToAnotherConfiguration_SelectAnotherFolder  'Cílová i zdrojová složka se již používá k jiné konfiguraci. Vyberte prosím jinou zdrojovou nebo cílovou složku.
    '-------------------------------------------------------------------------------------------------------
    <ComponentModel.Description("Funkce je v pořádku.")> Function_IsValid     '* ok
    <ComponentModel.Description("Funkce pro výpočet obsahuje chybu.")> FunctionContainsError
    '------------------------------------------------------------------------
    <ComponentModel.Description("Zadané číslo pobočky je již v systému. ")> Given_BranchNuAlreadyExists     'warning
    <ComponentModel.Description("Zadané přihlašovací údaje jsou neplatné. Zkontrolujte nastavení.")> Given_CredentialsInvalid_CheckConfiguration     'warning
    ''' <summary>
    ''' Value 290. Given_KeyDoesNotExist (291) is the opposite case.
    ''' </summary>
    <ComponentModel.Description("Zadaný klíč již existuje. Zadejte jiný nebo změňte zadaný.")> Given_KeyAlreadyExists_ProvideAnother     'info -> Zadaný klíč již existuje. Zadejte jiný nebo změňte zadaný.
    <ComponentModel.Description("Zadaný klíč neexistuje.")> Given_KeyDoesNotExist
    ''' <summary>
    ''' Value 292. A language that is already defined cannot be added again.
    ''' </summary>
    <ComponentModel.Description("Zadaný jazyk je již definován.")> Given_LanguageAlreadyDefined_ProvideAnother
    <ComponentModel.Description("Zadané SPZ již je v seznamu vozidel.")> Given_PlateNoAlreadyExists     'warning
    ''' <summary>
    ''' Value 294. Worked example: a second article using an existing SEO name is refused.
    ''' </summary>
    <ComponentModel.Description("Zadaný SEO název článku je již použitý.Zvolte jiný.")> Given_SEOArticleNameOccupied_ProvideAnother     'warning
    <ComponentModel.Description("Zadané jméno virtuální pokladny již existuje.")> Given_VirtualCashDeskNameExists     'warning
    '------------------------------------------------------------------------
    <ComponentModel.Description("Taková skupina již existuje.")> Group_AlreadyExists     'warning stejná skupina již existuje
    '------------------------------------------------------------------------
    <ComponentModel.Description("Provést změnu certifikátu u účtu, který již byl použit pokladnou?")> ChangeCertificateOnActiveAndUsedAccount       'info
    ''' <summary>
    ''' Value 298. Changes_Saved (299) is its success pair. Changes_Unsaved_CloseWithoutSaving (300)
    ''' asks before closing.
    ''' </summary>
    <ComponentModel.Description("Změny se nepodařilo uložit.")> Changes_NotSavedToDatabase
    <ComponentModel.Description("Změny uloženy.")> Changes_Saved
    <ComponentModel.Description("Formulář obsahuje neuložené změny. Zavřít bez uložení?")> Changes_Unsaved_CloseWithoutSaving
    '------------------------------------------------------------------------
    <ComponentModel.Description("Adresu bodu nelze lokalizovat, zkontrolujte správnost adresy.")> Check_AddressValidity_PointCanNotBeLocalized
    ''' <summary>
    ''' Value 302. The question covers re-checking positions that were already checked.
    ''' </summary>
    <ComponentModel.Description("Opravdu chcete zkontrolovat všechny pozice vybraných produktů, tedy i ty již zkontrolované?")> Check_AllLocationsWithinSelectionAndAlsoChecked
    <ComponentModel.Description("Zkontrolujte certifikát nebo zadané heslo.")> CheckCertificateOrPassword
    '------------------------------------------------------------------------
    <ComponentModel.Description("Import stromu tohoto externího katalogu ze souboru není možný.")> Import_ExternalTreeImportNotAvailable
    ''' <summary>
    ''' Value 305. The text sends the user to the log for the list of invalid GTU codes.
    ''' </summary>
    <ComponentModel.Description("V souboru je několik neplatných GTU kódů. Podrobnosti lze najít v protokolu.")> Import_FileContainsSomeInvalidGTUCodes_DetailsAvailableWithinLogFile
    ''' <summary>
    ''' Value 306. Import_Finished_NewRecords (307) ends in a colon with no count in the constant.
    ''' </summary>
    <ComponentModel.Description("Import dokončen.")> Import_Finished
    <ComponentModel.Description("Import dokončen. Nové záznamy:")> Import_Finished_NewRecords     '* import dokončen
    <ComponentModel.Description("Vyberte sloupec s názvem výrobce.")> Import_ProvideColumnWithBrandName     'info
    <ComponentModel.Description("Vyberte sloupec s katalogovým číslem.")> Import_ProvideColumnWithCatalogItem     'info
    <ComponentModel.Description("Vyberte sloupec s katalogovým číslem pro kopii karty.")> Import_ProvideColumnWithCatalogItemForCopy
    ''' <summary>
    ''' Value 311. Provide_ColumnWithSupplierPrefix (522) is a separate member for a similar prompt
    ''' with different wording.
    ''' </summary>
    <ComponentModel.Description("Vyberete sloupec s prefixem kódu dodavatele.")> Import_ProvideColumnWithSupplierPrefix     'info
    '------------------------------------------------------------------------
    <ComponentModel.Description("DIČ v certifikátu neodpovídá DIČ vybrané provozovny.")> Info_CertificateVatIDDiffersFromBranchVatID
    <ComponentModel.Description("Nastavení nelze uložit. Zkontrolujte hodnoty vybraných atributů.")> Info_ConfigurationSaveFailed_CheckAttributtes     '* config err
    ''' <summary>
    ''' Value 314. Info_ConnectionToIxlezaSMSGate_Succeeded (315) is its success pair.
    ''' </summary>
    <ComponentModel.Description("Spojení s Ixleza.SMS.Gate se nezdařilo.")> Info_ConnectionToIxlezaSMSGate_Failed
    <ComponentModel.Description("Spojení s Ixleza.SMS.Gate je v pořádku.")> Info_ConnectionToIxlezaSMSGate_Succeeded
    <ComponentModel.Description("Kopírování je dokončeno.")> Info_CopyingFinished     '* kopírování dokončeno
    <ComponentModel.Description("Dodací podmínky uloženy.")> Info_DeliveryConditionsSaved     'info
    <ComponentModel.Description("Dodací list nelze odstranit.")> Info_DeliveryNotCanNotBeDeleted     'warning
    ''' <summary>
    ''' Value 319. Worked example: for a number line ending at 100, a next number of 101 meets this
    ''' text.
    ''' </summary>
    <ComponentModel.Description("Následující číslo je větší než konečná hodnota číselné řady.")> Info_FollowingNumberIsGreaterThanFinalValueForNumLine     'warning nasledujici cislo je vetsi nez zadany konec...
    ''' <summary>
    ''' Value 320. Worked example: for a number line starting at 10, a next number of 9 meets this
    ''' text.
    ''' </summary>
    <ComponentModel.Description("Následující číslo je menší než počáteční hodnota číselné řady.")> Info_FollowingNumberIsLessThanStartValueForNumLine     'warning
    ''' <summary>
    ''' Value 321, for a matching definition. Info_GroupAlreadyExists (322) is for a matching name.
    ''' </summary>
    <ComponentModel.Description("Skupina se stejnou definicí položek již existuje.")> Info_GoupWithSameDefiitionExists
    <ComponentModel.Description("Skupina se stejným názvem již existuje.")> Info_GroupAlreadyExists
    ''' <summary>
    ''' Value 323. Info_InvalidVATExRate (324) is the VAT-specific text. InvalidTradingExRate (350)
    ''' is the trading one.
    ''' </summary>
    <ComponentModel.Description("Kurz není platný.")> Info_InvalidExRate
    <ComponentModel.Description("Kurz pro DPH není správný.")> Info_InvalidVATExRate     'Kurz pro DPH není správný.
    ''' <summary>
    ''' Value 325. CharacterLimitExceeded, with the same text, is 3.
    ''' </summary>
    <ComponentModel.Description("Byl překročen maximální možný počet znaků.")> Info_MaximumLengthExceeded
    ''' <summary>
    ''' The 20 MB here matches the 20 MB in the file-size texts above. Changing the limit means
    ''' changing all three strings.
    ''' </summary>
    <ComponentModel.Description("Překročena maximální velikost souboru (20 MB).")> Info_MaxSizeOfFile20MBHasBeenExceeded
    ''' <summary>
    ''' Value 327. Info_NoReportLoaded_GroupReplaceFailed (328) is a similar nothing-loaded case for
    ''' print forms.
    ''' </summary>
    <ComponentModel.Description("Nebyl načten žádný typ dokumentu.")> Info_NoDocumentTypeLoaded
    <ComponentModel.Description("Hromadné nahrazení nelze provést protože není načten žádný tiskopis.")> Info_NoReportLoaded_GroupReplaceFailed
    ''' <summary>
    ''' Value 329 for the end value. Info_NumLineStartValueContainsInvalidChars (330) is for the
    ''' start value.
    ''' </summary>
    <ComponentModel.Description("Konečná hodnota číselné řady obsahuje neplatné znaky.")> Info_NumLineFinalValueContainsInvalidChars
    <ComponentModel.Description("Počáteční hodnota číselné řady obsahuje neplatné znaky.")> Info_NumLineStartValueContainsInvalidChars
    ''' <summary>
    ''' Value 331. Info_OptimizationModelValid (332) is its positive pair.
    ''' </summary>
    <ComponentModel.Description("Optimalizační model není validní.")> Info_OptimizationModelInvalid
    <ComponentModel.Description("Optimalizační model je validní.")> Info_OptimizationModelValid
    ''' <summary>
    ''' Value 333. CashDesk_Inactive_CantReceiveCashPayments (48) states the same precondition for
    ''' receipt payments.
    ''' </summary>
    <ComponentModel.Description("Úhradu nelze zapsat protože nemáte aktivní pokladnu.")> Info_PamentCanNotBeWritten_NoActiveCashDesk
    <ComponentModel.Description("Reklamační řád uložen.")> Info_ReclamationConditionsSaved     'info reklamační řád uložen
    ''' <summary>
    ''' Value 335. Info_RKSVDocumentCreated is the success side; Error_CreatingRKSVDocument (232) is
    ''' the error side.
    ''' </summary>
    <ComponentModel.Description("RKSV doklad byl úspěšně vytvořen.")> Info_RKSVDocumentCreated
    <ComponentModel.Description("Ve vybrané mzdové skupině je již benefit se stejným názvem.")> Info_SelectedSalaryGroupContainsBenefitWithSameName
    ''' <summary>
    ''' Value 337. ServiceItem_NotFound (1336) says the same in different wording, so the two texts
    ''' differ.
    ''' </summary>
    <ComponentModel.Description("Číslo služby nebylo nalezeno.")> Info_ServiceCodeNotFound     'Číslo služby nebylo nalezeno
    ''' <summary>
    ''' Value 338. Goods cannot be moved into a locked target document.
    ''' </summary>
    <ComponentModel.Description("Cílový doklad je uzamčen. Zboží nelze přesunout.")> Info_TargetDocumentLocked_ItemsCanNotBeTransfered
    ''' <summary>
    ''' Value 339. Info_TransferHasNoOpenedItems (340) is for a transfer with no items left to
    ''' process.
    ''' </summary>
    <ComponentModel.Description("Převod neproběhnul v pořádku.")> Info_TransferFailed     'default info převod neproběhnul v pořádku
    <ComponentModel.Description("Převodka nemá žádné položky, které neprošly skladem.")> Info_TransferHasNoOpenedItems     'warning
    '------------------------------------------------------------------------
    <ComponentModel.Description("Pro porovnani je potřeba mít inicializované obě tabulky.")> InitializeBothListsFirst
    ''' <summary>
    ''' Value 342 for balance transfers. InProgress_AccountTransfer (343) is for account transfers.
    ''' </summary>
    <ComponentModel.Description("Probíhá převod zůstatků účtů. Vyčkejte na dokončení této úlohy.")> InProgress_AccountBalanceTransfer
    <ComponentModel.Description("Probíhá převod účtů. Vyčkejte na dokončení této úlohy.")> InProgress_AccountTransfer
    ''' <summary>
    ''' Value 344. The text gives two ways out: cancel the running request or wait for it.
    ''' </summary>
    <ComponentModel.Description("Právě se zpracovává jiný požadavek. Před zahájením dalšího požadavku je potřeba ukončit aktuální nebo počkat na jeho dokončení.")> InProgress_AnotherRequest_CancelPreviousOrWaitForFinish
    <ComponentModel.Description("Právě probíhá výpočet. Počkejte na jeho dokončení.")> InProgress_Calculation
    <ComponentModel.Description("Předvolby intrastatu nejsou aktuální nebo nejsou vůbec nastaveny. Přesto pokračovat?")> Instrastat_InvalidConfiguration_Continue
    ''' <summary>
    ''' Value 347. CatalogItem_InsufficientQuantity (1063) and SelectedItem_InsuficientQuantity
    ''' (1075) word the same shortage differently.
    ''' </summary>
    <ComponentModel.Description("Vyznačené položky nejsou skladem v dostatečném množství.")> InsuficientQuantityOnStock
    <ComponentModel.Description("Neplatný certifikát. Zkontrolujte nastavení.")> InvalidCertificate_CheckConfiguration     'Neplatný certifikát. Zkontrolujte nas
    ''' <summary>
    ''' Value 349. It refers to the format of an extension number.
    ''' </summary>
    <ComponentModel.Description("Zadaný formát čísla pobočky (klapka) je neplatný.")> InvalidPBXNodeNumber     'warning
    <ComponentModel.Description("Obchodní kurz není platný.")> InvalidTradingExRate
    ''' <summary>
    ''' Value 351. All positions must be paired before the inventory is closed.
    ''' </summary>
    <ComponentModel.Description("Před ukončením inventury musejí být napárovány všechny pozice.")> Inventory_AllLocationsHaveToBeAssociatedBeforeClosing
    ''' <summary>
    ''' Value 352. Every order must be in the "Ověřené" state before phase one is closed.
    ''' </summary>
    <ComponentModel.Description("Před ukončením první fáze musí být všechny příkazy ve stavu 'Ověřené'.")> Inventory_AllOrdersMustBeConfirmedBeforeClosingPhaseOne
    ''' <summary>
    ''' Value 353. The question is about closing phase II despite surplus items without a unit
    ''' price.
    ''' </summary>
    <ComponentModel.Description("V inventuře se nacházejí položky (přebytky), které nemají nastavenou jednotkovou cenu.Opravdu chcete ukončit II. fázi inventury?")> Inventory_ContainsItemsWithoutUnitPrice_CancelInventoryPhaseTwo
    ''' <summary>
    ''' Value 354. Once any selected inventory has started, the user cannot be changed.
    ''' </summary>
    <ComponentModel.Description("Některá z vybraných inventur již byla zahájena. Nelze měnit uživatele.")> Inventory_StartedAndCanNotChangeUser
    ''' <summary>
    ''' "# ### ##0.00" is plain text inside the constant. The attribute neither formats nor replaces
    ''' it. Document_InvoiceCashLimitExceeded_LimitAmount is the variant that ends in "Stanovený
    ''' limit:" instead.
    ''' </summary>
    <ComponentModel.Description("Je překročen maximální limit pro vystavení faktury za hotové.Limit je # ### ##0.00 Fakturu nelze vystavit pokud neupravíte nastavení zákazníka na převodní příkaz.")> InvoiceCashLimitOverload_ReceiptCanNotBeIssued
    '-------------------------------------------------------
    <ComponentModel.Description("Doplnit jen pro nové katalogové karty?")> IOS_OnlCreateNonExistingCatalogItems     'info
    '------------------------------------------------------------------------
    <ComponentModel.Description("Položka nemá vazbu na kartu v systému. Nejprve opravte vazbu na kartu v systému.")> Item_HasNoConnectionToProduct
    ''' <summary>
    ''' Value 358. Item_IsReadOnly (1178) is a more general read-only text.
    ''' </summary>
    <ComponentModel.Description("Položka je zpracována skladem. Položku nelze měnit.")> Item_ProcessedInWarehouse_CanNotBeEdited     'warning
    '------------------------------------------------------------------------
    <ComponentModel.Description("Položku nelze vrátit (již byla vrácena).")> ItemCanNotBeReturned_ItemHasBeenAlreadyReturned     'warning
    <ComponentModel.Description("Položka nemá žádné podmíněné položky.")> ItemHasNoConditionalItems
    <ComponentModel.Description("Položka nemá žádné podmínky.")> ItemHasNoConditions
    ''' <summary>
    ''' Value 362. Rows in the report must be unique.
    ''' </summary>
    <ComponentModel.Description("Takový řádek již v sestavě existuje. Řádky musí být jedinečné.")> Items_AlreadyExists_CantBeAddedAgain     '* položka již existuje. nelze přidat.
    ''' <summary>
    ''' Value 363. Negative items are refused from the selection.
    ''' </summary>
    <ComponentModel.Description("Záporné položky nelze přidat do výběru.")> Items_CantAddNegativeItems_ToSelection
    ''' <summary>
    ''' Value 364. Worked example: one marked record passes; zero or two meet this text.
    ''' </summary>
    <ComponentModel.Description("Musí být označen pouze jeden záznam.")> Items_OnlyOneMustBeSelected     'warning
    <ComponentModel.Description("Nejsou označené žádné objednávky.")> Items_OrderSelectionEmpty     'warning není nic označeno
    ''' <summary>
    ''' Value 366. The text states that both cards stay in the system unchanged.
    ''' </summary>
    <ComponentModel.Description("Opravdu odebrat skupinu z kopíí původní skupiny? (obě karty ůstanou v systému zachovány beze změny).")> Items_Remove     'remove
    <ComponentModel.Description("Nejsou označené žádné náhrady.")> Items_ReplacementSelectionEmpty     'warning není nic označeno
    <ComponentModel.Description("Není vybrána žádná položka.")> Items_SelectionEmpty     'warning
    ''' <summary>
    ''' Value 369. This differs from Items_SelectionEmpty (368) by offering an empty document copy.
    ''' </summary>
    <ComponentModel.Description("Není označena žádná položka. Vytvořit prázdnou kopii dokladu?")> Items_SelectionEmpty_CreateEmptyDocument     'info
    <ComponentModel.Description("Nelze archivovat neuloženou kartu.")> ItemUnsaved_CanNotBeArchived     '* archive err
    ''' <summary>
    ''' Value 371. The text states the price swap to stock prices cannot be undone.
    ''' </summary>
    <ComponentModel.Description("Ceny položek budou pro účely interního výdeje nahrazeny skladovými cenami. Přejete si pokračovat? (Operace není vratná)")> IternalDeliveryNote_PriceChangeToPurschase_Ireversible     'confirm
    '------------------------------------------------------------------------
    <ComponentModel.Description("Nepodařilo se načíst licenční informace. Kontaktuje dodavatele informačního systému.")> Licence_LoadindError_ContactYourProvider     'warning
    ''' <summary>
    ''' Value 373. Worked example: a list line with a correction of 0 is refused, while a line with
    ''' −1 or +1 is not covered by this text.
    ''' </summary>
    <ComponentModel.Description("V seznamu jsou položky s nulovou korekcí. Takové položky nelze přidat. Odstraňte tyto položky nebo upravte korekci.")> List_ContainsItemsWithZeroCorrection_DeleteItemsFirst
    <ComponentModel.Description("Seznam neobsahuje žádná data.")> ListEmpty
    ''' <summary>
    ''' Value 375. The question is about loading the default XSLT template.
    ''' </summary>
    <ComponentModel.Description("Nahrát výchozí šablonu XLST?")> LoadDefaultXSLTTemplate     'info
    <ComponentModel.Description("Načítání bude přerušeno.")> Loading_WillInterrupt
    ''' <summary>
    ''' Value 377. Loading discards unsaved design changes, so the text asks before continuing.
    ''' </summary>
    <ComponentModel.Description("Načtením smažete neuložené změny návrhu. Přesto pokračovat?")> LoadingWillCancelUnsavedChanges_Continue
    ''' <summary>
    ''' Value 378. Unlock_BranchInSelectedPeriod (736) is the reverse question.
    ''' </summary>
    <ComponentModel.Description("Zamknout středisko ve vybraném období?")> LockBranchInSelectedPeriod       'info
    ''' <summary>
    ''' Value 379. Locked (1375) is a one-word caption with a different text.
    ''' </summary>
    <ComponentModel.Description("Uzamčeno pro úpravy.")> Locked_ForEditing
    ''' <summary>
    ''' Value 380. Unlock_SelectedPeriod (737) is the reverse question.
    ''' </summary>
    <ComponentModel.Description("Zamknout vybrané období?")> LockSelectedPeriod       'info
    <ComponentModel.Description("K danému zařízení není přiřazena žádná trasa.")> Logistic_RouteNotAssociatedToDevice     'warning
    '-----------------------------------------------------------------------
    <ComponentModel.Description("Hlavní konfigurace nenalezena")> MainConfigurationNotFound
    ''' <summary>
    ''' The limit in each MaxLength_ member appears twice, once in the name and once in the text,
    ''' and every pair here agrees. Nothing in this enum enforces a limit. Changing one means
    ''' renaming the member and editing the text together.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení DIC je 10 znaků.")> MaxLength__VatID_10Chars
    ''' <summary>
    ''' Value 384. Worked example: an evidence number of 36 characters passes and 37 exceeds the
    ''' stated limit.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení evidenčního čísla poradce je 36 znaků.")> MaxLength_AdvisorEvidenceNumber_36Chars
    ''' <summary>
    ''' Value 385. Worked example: a 14-character phone number passes and 15 exceeds it.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení tel. čísla sestavující osoby je 14 znaků.")> MaxLength_AssemblyPersonPhone_14Chars
    ''' <summary>
    ''' Value 386. Worked example: a 36-character surname passes and 37 exceeds it.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení příjmení sestavující osoby je 36 znaků.")> MaxLength_AssemblyPersonSurname_36Chars
    ''' <summary>
    ''' Value 387. Worked example: a 10-character company ID passes and 11 exceeds it.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení ICO je 10 znaků.")> MaxLength_CompanyID_10Chars
    ''' <summary>
    ''' Value 388. Worked example: 40 characters pass and 41 exceed the stated limit.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení vztahu k právnické osobě je 40 znaků.")> MaxLength_CompanyRelation_40Chars
    ''' <summary>
    ''' Value 389, with a 255-character limit. MaxLength_CompnyName_36Chars (390) has a similar name
    ''' but a 36-character limit and a text about the surname.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení jména právnické osoby jsou 255 znaků.")> MaxLength_CompnyName_255Chars
    <ComponentModel.Description("Max délka pole pro uložení příjmení právnické osoby jsou 36 znaků.")> MaxLength_CompnyName_36Chars
    ''' <summary>
    ''' Value 391. Worked example: a 25-character country passes and 26 exceeds it.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení státu je 25 znaků.")> MaxLength_Country_25Chars
    ''' <summary>
    ''' Value 392. Worked example: a 7-character data box ID passes and 8 exceeds it.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení ID datové schránky je 7 znaků.")> MaxLength_IDDataBox_7Chars
    ''' <summary>
    ''' Value 393. Worked example: 48 characters pass and 49 exceed the stated limit.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení města osoby je 48 znaků.")> MaxLength_PersonCity_48Chars
    ''' <summary>
    ''' Value 394. Worked example: a 20-character first name passes and 21 exceeds it.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení jména fyzické osoby je 20 znaků.")> MaxLength_PersonName_20Chars
    ''' <summary>
    ''' Value 395, the same 14 characters as MaxLength_AssemblyPersonPhone_14Chars (385), but a
    ''' separate member.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení tel. čísla je 14 znaků.")> MaxLength_Phone_14Chars
    ''' <summary>
    ''' Value 396. Worked example: a 10-character postal code passes and 11 exceeds it.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení PSC je 10 znaků.")> MaxLength_PostalCode_10Chars
    ''' <summary>
    ''' Value 397. Worked example: a 36-character surname passes and 37 exceeds it.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení přijmení opravněné osoby je 36 znaků.")> MaxLength_ProperPerson_36Chars
    ''' <summary>
    ''' Value 398, the smallest limit among these. Worked example: 2 characters pass and 3 exceed
    ''' it.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení kódu podepisované osoby jsou 2 znaky.")> MaxLength_SigningPersonCode_2Chars
    ''' <summary>
    ''' Value 399. Worked example: 20 characters pass and 21 exceed the stated limit.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení jména osoby je 20 znaků.")> MaxLength_SigningPersonName_20Chars
    ''' <summary>
    ''' Value 400. Worked example: a 38-character street passes and 39 exceeds it.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení ulice je 38 znaků.")> MaxLength_Street_38Chars
    ''' <summary>
    ''' Value 401. Worked example: 36 characters pass and 37 exceed the stated limit.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení přijmení fyzické osoby je 36 znaků.")> MaxLength_Surname_36Chars
    ''' <summary>
    ''' Value 402. Worked example: a 10-character title passes and 11 exceeds it.
    ''' </summary>
    <ComponentModel.Description("Max délka pole pro uložení titulu je 10 znaků.")> MaxLength_Title_10Chars
    ''' <summary>
    ''' Only MaxRangeIs5Days and MaxRangeIs7Days state a range. The number in each name matches its
    ''' text.
    ''' </summary>
    <ComponentModel.Description("Maximalní rozsah je 5 dnů.")> MaxRangeIs5Days
    ''' <summary>
    ''' Value 404. Worked example: a 7-day range meets the stated maximum and an 8-day range exceeds
    ''' it.
    ''' </summary>
    <ComponentModel.Description("Maximální rozsah je 7 dnů.")> MaxRangeIs7Days
    '----------------------------------------------------------------------
    <ComponentModel.Description("Sloučení nebylo provedeno protože nebyla zvolena karta partnera ke sloučení.")> Merge_CatalogItemNotSelected_MergeFailed
    ''' <summary>
    ''' Value 406. Merge_Failed (407) and Merge_Succeded (408) complete the set of merge outcomes.
    ''' </summary>
    <ComponentModel.Description("Při sloučení došlo k chybě")> Merge_Error
    <ComponentModel.Description("Sloučení se nazdařilo.")> Merge_Failed
    <ComponentModel.Description("Sloučení je dokončeno")> Merge_Succeded     '* merge
    <ComponentModel.Description("Zprávu se nepodařilo odeslat.")> MessageSendError
    <ComponentModel.Description("Dodavatel nepodporuje tuto funkci")> Method_NotSupportedbySupplier
    ''' <summary>
    ''' Value 411, a general failure of the supplier converter. Minicross_NotFound (412) is for a
    ''' missing entry.
    ''' </summary>
    <ComponentModel.Description("Spojení v převodníku dodavatele nenalezeno.")> Minicross_Failed     'default vrací pokud se nepodaří
    <ComponentModel.Description("Minicross nenalezen.")> Minicross_NotFound     'warning
    ''' <summary>
    ''' Value 413. The question covers every marked converter item.
    ''' </summary>
    <ComponentModel.Description("Odstranit všechny označené položky převodníku dodavatele?")> Minicrosses_DeleteAll     'info -> převodník dodavatele (smazat označené poloky?)
    '----------------------------------------------------------------------
    <ComponentModel.Description("Název je již použit u jiného přihlášení. Zvolte jiný název.")> Names_NameNotAvailable_SelectAnother     'warning špatné jméno
    '----------------------------------------------------------------------
    <ComponentModel.Description("Nelze jít zpět.")> Navigation_CanNotGoBack     '* err navigace dozadu neexistuje
    ''' <summary>
    ''' Value 416. Navigation_CanNotGoBack (415) is its opposite direction.
    ''' </summary>
    <ComponentModel.Description("Nelze jít dále.")> Navigation_CanNotGoForward     '* err navigace dopředu neexistuje
    <ComponentModel.Description("Funkce není podporována")> NotSupported     '* nepodporovany prikaz
    '----------------------------------------------------------------------
    <ComponentModel.Description("V pořádku.")> OK
    ''' <summary>
    ''' Value 419. Operation_NotFinished (420) and Operation_Cancelled (1358) are the other
    ''' operation outcomes.
    ''' </summary>
    <ComponentModel.Description("Operace byla ukončena.")> Operation_Finished     '* operace byla ukončena
    <ComponentModel.Description("Operace není dokončena.")> Operation_NotFinished     '* operace neni dokonc
    ''' <summary>
    ''' Value 421. The function is limited to an ongoing inventory.
    ''' </summary>
    <ComponentModel.Description("Tato funkce je dostupná pouze při průběžné inventuře.")> Option_AvailableOnlyInOngoingInventary     '* value err only in ongoing inventory
    ''' <summary>
    ''' Value 422. Option_ValidOnlyForOrderItems_NotForBasketItems (423) is the mirror rule.
    ''' </summary>
    <ComponentModel.Description("Tato volba je platná pouze u položek košíku. Nelze ji použít v případě objednávky.")> Option_ValidOnlyForBasketItems_NotForOrderItems     '* value err
    <ComponentModel.Description("Tato volba je platná pouze u objednávek. Nelze ji použít v případě položky košíku.")> Option_ValidOnlyForOrderItems_NotForBasketItems     '* value err
    ''' <summary>
    ''' Value 424. Order_NoItemsToOrder (428) is a separate text for nothing to order.
    ''' </summary>
    <ComponentModel.Description("Objednávka neobsahuje žádné položky.")> Order_DoesNotContainAnyItems       'warning neobsahuje žádné zbozi...
    ''' <summary>
    ''' Value 425. Order_HasRelationToAdvancePayment (426) is for an order already linked to an
    ''' advance invoice.
    ''' </summary>
    <ComponentModel.Description("Objednávka nemá nastavenou platbu předem.")> Order_HasNotSetAdvancePayment       'info
    <ComponentModel.Description("Objednávka již má vazbu na zálohovou fakturu.")> Order_HasRelationToAdvancePayment       'info
    <ComponentModel.Description("Objednávku se nepodařilo vytvořit.")> Order_InsertFailed
    <ComponentModel.Description("Žádné položky k objednání.")> Order_NoItemsToOrder
    ''' <summary>
    ''' Value 429. The question offers to save an unsaved order.
    ''' </summary>
    <ComponentModel.Description("Objednávka není uložena. Uložit objednávku?")> Order_NotSaved_SaveOrder     'info uložit
    ''' <summary>
    ''' Value 430. The text asks for the links to be changed too when a swapped item is or carries a
    ''' surcharge.
    ''' </summary>
    <ComponentModel.Description("Některé položky zaměněné za jiného dodavatele mají příplatek, nebo jsou sami příplatkem. Zkontrolujte položky a proveďte změnu i u vazeb.")> Order_SomeItemsAreSurchargeOrContainsSurcharge_CheckAllItemsAndCorrectIfNecessary
    <ComponentModel.Description("Některé položky objednávky se nepodařilo ověřit. Prosím opravte položky nebo zrušte jejich označení pro odeslání.")> Order_SomeItemsCouldNotBeVerified_CorrectItemsOrRemoveItemsFromSelection
    ''' <summary>
    ''' Value 432. The text states that the supplier will be replaced by the intermediary.
    ''' </summary>
    <ComponentModel.Description("Tento dodavatel se objednává přes prostředníka. Dodavatel bude zaměněn za prostředníka.")> Order_SupplierOrderedByBroker_SupplierWillBeChangedToBroker     'info dodavatel se objednává přes prostřed
    ''' <summary>
    ''' Value 433. Worked example: with a warehouse limit of 14:00 and a current time of 15:00, this
    ''' text applies and the order will not be processed that day.
    ''' </summary>
    <ComponentModel.Description("Limitní čas pro vybraný sklad je nižší než aktuální čas. Objednávka nebude dnes zpracována. Pokračovat?")> Order_TimeLimitForSelectedWarehouseExceeded_OrderWillBeNotProcessedToday_Continue     'warning limitní čas pro vybraný sklad j
    <ComponentModel.Description("Vytvořit objednávky u dodavatelů?")> Orders_CreateFromSupplier      'info
    ''' <summary>
    ''' Value 435. The text says the current orders will be marked closed when a new supplier's
    ''' order is created.
    ''' </summary>
    <ComponentModel.Description("Vytvořit pro vybrané položky objednávku u jiného dodavatele? Na dodavatele budete dotázáni a aktuální objednávky budou označeny jako uzavřené.")> Orders_CreateOrderFormDifferentSupplier_CurrentOrdersWillBeClosed
    <ComponentModel.Description("Vytvořit samostatnou objednávku pro každou skupinu?")> Orders_CreateSeparated     'confirm
    ''' <summary>
    ''' Value 437. It confirms not ordering the marked items from the supplier.
    ''' </summary>
    <ComponentModel.Description("Opravdu neobjednávat označené položky u dodavatele?")> Orders_DoNotOrderSelectedItemsFormSupplier
    ''' <summary>
    ''' Value 438. Merging is allowed only for supplier orders; the next two members and 443 and 444
    ''' add further merge conditions.
    ''' </summary>
    <ComponentModel.Description("Slučování je povoleno pouze pro objednávky k dodavateli.")> Orders_MergeAvailableOnlyForSupplierOrders
    <ComponentModel.Description("Provést sloučení vybraných objednávek?")> Orders_MergeSelected     'confirm
    ''' <summary>
    ''' Value 440. Worked example: a selection that holds one order already sent cannot be merged;
    ''' only orders in draft status qualify.
    ''' </summary>
    <ComponentModel.Description("Ve výběru máte již odeslanou objednávku. Pro slučování je nutné vybrat pouze položky se statusem koncept.")> Orders_SentOrderWithinSelection_MergeCanNotBeCompleted
    <ComponentModel.Description("Není označen žádný dodavatel ani jiný sklad.")> Orders_SupplierAndWarehouseSelectionEmpty     'warning
    ''' <summary>
    ''' The stated rule is a minimum quantity and its multiples. Worked example: with a minimum of
    ''' 4, ordering 8 passes and ordering 6 fails.
    ''' </summary>
    <ComponentModel.Description("Určité položky objednávky nesplňují podmínku minimálního množství (a jeho násobků) pro objednání. Dané položky nelze objednat.")> Orders_TomeItemsBrakeRuleForOrderQuantity_ItemsCanNotBeOrdered     'warning
    ''' <summary>
    ''' Value 443. Worked example: two orders from two suppliers cannot be merged.
    ''' </summary>
    <ComponentModel.Description("Ve výběru máte více dodavatelů, požadované sloučení objednávek nelze provést.")> Orders_VariousSuppliersWithinSelection_MergeCanNotBeCompleted
    ''' <summary>
    ''' Value 444. Worked example: two orders of different types cannot be merged, even from one
    ''' supplier.
    ''' </summary>
    <ComponentModel.Description("Ve výběru máte více typů objednávek. Požadované sloučení objednávek nelze provést.")> Orders_VariousTypesWithinSelection_MergeCanNotBeCompleted
    ''' <summary>
    ''' Value 445. It asks whether to re-book the issue note after its type changed.
    ''' </summary>
    <ComponentModel.Description("Druh výdeje byl změněn. Provést přeúčtování výdejky?")> OutcomeTypeChanged_UpdateAccounting     'info -> přeúčtovat?
    <ComponentModel.Description("Přepsat kartu s uzamčeným nastavením?")> Overwrite_CatalogItemWithLock     'info přepsat uzamčené
    <ComponentModel.Description("Přepsat nastavení pro vybranou větev do výchozích hodnot?")> Overwrite_ForCurrentNodeToDefault
    '----------------------------------------------------------------------
    <ComponentModel.Description("Doklad je již ve zpracování a nelze ho zahrnout do příkazu k úhradě.")> Payments_DocumentAlreadyInProcess     'warning
    ''' <summary>
    ''' Value 449. The text names access rights and locked periods as the things to check.
    ''' </summary>
    <ComponentModel.Description("Chyba při mazání původních úhrad. Zkontrolujte oprávnění a zd úhrady nejsou v uzamčeném období.")> Payments_DeleteFailed_CheckAccessAndLocks
    '----------------------------------------------------------------------
    <ComponentModel.Description("Nepodařilo se navázat komunikaci s telefonním serverem. Kontaktujte dodavatele systému.")> PBX_CanNotConnectToServer_ContactYourProvider     'error nepodařilo se navázat komunikaci s
    ''' <summary>
    ''' Value 451. The question allows printing without a monthly closing.
    ''' </summary>
    <ComponentModel.Description("Vytisknout doklad bez měsíční uzávěrky?")> Print_DocumentWithoutMonthlyClosing
    <ComponentModel.Description("Žádná data k tisku.")> Print_NoDataToPrint     'warning nejsou žddna data k tisku
    <ComponentModel.Description("Zahájit tisk?")> Print_StartPrinting      'run
    '----------------------------------------------------------------------
    <ComponentModel.Description("Spustit automatické doobjednání z poboček? (změněná nastavení budou uložena)")> Process_AutomatedOrdersFromBranch
    <ComponentModel.Description("Přejete si nastavení nejdříve zálohovat?")> Process_BackupConfiguration     'warning
    <ComponentModel.Description("Přejete si pokladní zásuvku nyní otevřít?")> Process_OpenCashDeskShelf
    ''' <summary>
    ''' Value 457. The constant ends with a colon and holds no count.
    ''' </summary>
    <ComponentModel.Description("Přejete si spustit přepočet cen? Počet výdejek:")> Process_PriceRecalculation_DeliveryNotes
    <ComponentModel.Description("Tisknout dopravní štítky pro vybrané zásilky?")> Process_PrintingLabelsForSelectedPackages
    <ComponentModel.Description("Počkejte na dokončení běžícího procesu.")> Process_WaitForPreviousProcess
    <ComponentModel.Description("Přejete si zároveň provést automatickou přípravu realizace (záměnu dodavatelů)?")> ProcessAutomatedPreparation     'confirm
    ''' <summary>
    ''' Value 461, about a running copy. Processing_SyncInProgress_Cancel (464) is about an
    ''' asynchronous operation.
    ''' </summary>
    <ComponentModel.Description("Probíhá kopírování. Opravdu ukončit?")> Processing_CopyInProgress_Cancel     'confirm
    <ComponentModel.Description("Při provádění došlo k chybě.")> Processing_Error
    <ComponentModel.Description("Operace není dokončena. Dialog nelze zavřít.")> Processing_InProgress_DialogCanNotBeClosed
    <ComponentModel.Description("Probíhá asynchroní operace. Opravdu ukončit?")> Processing_SyncInProgress_Cancel     'confirm
    ''' <summary>
    ''' Value 465. Unlike the question at 464, this text refuses and asks the user to stop
    ''' synchronisation first.
    ''' </summary>
    <ComponentModel.Description("Probíhá synchronizace. Nejdříve zastavte synchronizaci.")> Processing_SyncInProgress_CancelSyncFirst
    <ComponentModel.Description("Původní a slučovaná karta jsou shodné.")> Product_OriginalAndTargetedAreSame     'warning
    ''' <summary>
    ''' Value 467. The offer is a correction by the confirmed quantity.
    ''' </summary>
    <ComponentModel.Description("Výroba není potvrzena kompletně. Přejete si provést korekci podle potvrzeného množství?")> Production_NotConfimredeCompletely_WouldYouMakeCorrection
    ''' <summary>
    ''' Value 468. Completion is refused until the warehouse confirms production.
    ''' </summary>
    <ComponentModel.Description("Výroba není potvrzena skladem. Dokončení nelze provést.")> Production_NotConfirmedInWarehouse_CanNotClose     'warning výroba průběžná není potvrzena s
    <ComponentModel.Description("Výrobní objednávka neexistuje")> Production_OrderDoesNotExist
    '----------------------------------------------------------------------
    <ComponentModel.Description("Přidat vázanou položku (příplatek)?")> Products_AddSurcharge
    <ComponentModel.Description("Založení karet dokončeno.")> Products_CreateFinished     'info nove karty jsou zalozeny = zaloz
    ''' <summary>
    ''' Value 472. Both supplier and order number are needed before a group card can be created.
    ''' </summary>
    <ComponentModel.Description("Je vyžadováno zadání dodavatele a objednacího čísla. Bez těchto informací není povoleno založení karty skupiny.")> Products_SupplierCodeAndSupplierMustBeProvided_OtherwiseCardCanNotBeCreated     'warning
    '----------------------------------------------------------------------
    <ComponentModel.Description("Druh dokladu je povinný.")> Provde_DocumentType
    ''' <summary>
    ''' Value 474. Worked example: 25 manufacturers are allowed and 26 exceed the stated maximum.
    ''' </summary>
    <ComponentModel.Description("Zvolte maximálně 25 výrobců.")> Provide_25BrandsAtMaximum
    <ComponentModel.Description("Zvolte stranu pro nahrazení.")> Provide_AccountingSideToReplace     'warning
    <ComponentModel.Description("Zadejte název účtu.")> Provide_AccountName     'warning
    <ComponentModel.Description("Zvolte akci k provedení.")> Provide_ActionToProcess     'warning zadejte akci(nutne)
    ''' <summary>
    ''' Value 478. Provide_AllInformations (479) and Provide_MandatoryInformations (958) are further
    ''' all-fields prompts with different texts.
    ''' </summary>
    <ComponentModel.Description("Vyplňte všechna potřebná pole")> Provide_AllFields     'warning vyplnte vsechny polozky
    <ComponentModel.Description("Je potřeba vyplnit všechny údaje.")> Provide_AllInformations
    <ComponentModel.Description("Zadejte přidělené ID.")> Provide_AssociatedID     'warning
    ''' <summary>
    ''' Value 481. At least one column must be chosen.
    ''' </summary>
    <ComponentModel.Description("Zvolte nejméně jeden sloupec.")> Provide_AtLeastOneColumn
    ''' <summary>
    ''' Value 482 for email. Provide_AtLeastOneSMSNotification (485) is the SMS twin.
    ''' Provide_SetOneEmailConfigurationAsDefault (639) adds the rule that one notification must be
    ''' the default.
    ''' </summary>
    <ComponentModel.Description("V případě, že je zvoleno odeslání emailem, je nutné vložit minimálně jedno výchozí email upozornění.")> Provide_AtLeastOneEmailNotification
    ''' <summary>
    ''' Value 483. Worked example: a list with one item may be printed and an empty list may not.
    ''' </summary>
    <ComponentModel.Description("Pro tisk musí seznam obsahovat alespoň jednu položku.")> Provide_AtLeastOneItemForPrinting     'warning M
    <ComponentModel.Description("Pro kopírování jednotlivých položek je nutné mít vybranou položku ze seznamu.")> Provide_AtLeastOneSelectedItem
    <ComponentModel.Description("V případě, že je zvoleno odeslání SMS, je nutné vložit minimálně jedno výchozí SMS upozornění.")> Provide_AtLeastOneSMSNotification
    <ComponentModel.Description("Před uložením je nutné mít zadaný překlad minimálně do jednoho jazyka.")> Provide_AtLeastOneTranslationToAnotherLanguage      'warning
    <ComponentModel.Description("Zvolte formát přílohy.")> Provide_AttachmentFormat      'warning
    ''' <summary>
    ''' Value 488. Required are description, source attribute and target attribute. The next member
    ''' (489) adds target value, and 490 adds source value as well.
    ''' </summary>
    <ComponentModel.Description("Je pořeba nastavit povinné položky: Popis podmínky Zdrojový atribut Cílový atribut")> Provide_Attribut_SourceAndDestination
    <ComponentModel.Description("Je pořeba nastavit povinné položky: Popis podmínky Zdrojový atribut Cílový atribut Cílová hodnota")> Provide_Attribut_SourceAndDestination_TargetValue
    <ComponentModel.Description("Je pořeba nastavit povinné položky: Popis podmínky Zdrojový atribut Zdrojová hodnota Cílový atribut Cílová hodnota")> Provide_Attribut_SourceValue_TargetValue
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zvolte výrobce.")> Provide_BrandsOrGroups
    <ComponentModel.Description("Zvolte středisko.")> Provide_Branch     'warning
    ''' <summary>
    ''' Value 494. The literal ends with a space, which is part of the returned text.
    ''' </summary>
    <ComponentModel.Description("Přidělené ID provozovny musí být číselná hodnota. ")> Provide_BranchIDMustBeValidNumericValue     '* warning
    <ComponentModel.Description("Zadejte název střediska.")> Provide_BranchName     'warning
    <ComponentModel.Description("Zadejte číslo střediska.")> Provide_BranchNo     'warning
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zadejte název pokladny.")> Provide_CashDeskName
    <ComponentModel.Description("Zvolte typ operace fiskálního modulu.")> Provide_CashRegisterOperationType
    <ComponentModel.Description("Zadejte katalogovu kartu.")> Provide_CatalogItem     'warning
    ''' <summary>
    ''' Value 501. Provide_CatalogItem (500) asks for a card, while this asks for its catalogue
    ''' number.
    ''' </summary>
    <ComponentModel.Description("Katalogové číslo je povinné.")> Provide_CatalogItemCode     'warning prosím zadejte katalogové číslo
    <ComponentModel.Description("Zvolte typ katalogu.")> Provide_CatalogType     'warning
    <ComponentModel.Description("Zadejte heslo certifikátu.")> Provide_CertificatePassword     'warning
    <ComponentModel.Description("Není zadán kód.")> Provide_Code
    <ComponentModel.Description("Zvolte sloupec pro aplikaci vzhledu.")> Provide_ColumnForLayoutApplication
    <ComponentModel.Description("Zvolte sloupec s výrobcem.")> Provide_ColumnWithBrand     'warning
    <ComponentModel.Description("Zvolte sloupec s čárovým kódem.")> Provide_ColumnWithBarCode     '* warning -> zadejte sloupec s EAN
    <ComponentModel.Description("Zvolte sloupec s katalogovým číslem.")> Provide_ColumnWithCatalogItem     'warning zadejte sloupec s katalogovym...
    <ComponentModel.Description("Zvolte sloupec s informací o vracení.")> Provide_ColumnWithReturnInfo
    <ComponentModel.Description("Zvolte sloupec s kategorií.")> Provide_ColumnWithCategory
    <ComponentModel.Description("Vyberte sloupec s číslem celní skupiny.")> Provide_ColumnWithCustomsGroupCode
    <ComponentModel.Description("Zvolte sloupec s datem.")> Provide_ColumnWithDate
    <ComponentModel.Description("Vyberte sloupec s celkovou sumou dokladu.")> Provide_ColumnWithDocumentTotalAmount
    <ComponentModel.Description("Zvolte sloupec s cizí měnou.")> Provide_ColumnWithForeignCurrency
    <ComponentModel.Description("Pro import je nutné vybrat sloupec skupina.")> Provide_ColumnWithGroupName
    <ComponentModel.Description("Zvolte sloupec s GTU kódem.")> Provide_ColumnWithGTUCode
    ''' <summary>
    ''' Value 517. The column holds the mark or flag for import.
    ''' </summary>
    <ComponentModel.Description("Zadejte slupec s příznakem.")> Provide_ColumnWithMark     'slupec-> sloupec ; s priznakem ;
    <ComponentModel.Description("Zvolte sloupec s OE číslem.")> Provide_ColumnWithOENumber
    <ComponentModel.Description("Zvolte sloupec s výrobcem OE čísla.")> Provide_ColumnWithOENumberBrand
    <ComponentModel.Description("Zvolte sloupec s úhradou.")> Provide_ColumnWithPayment
    <ComponentModel.Description("Zvolte sloupec s řazením.")> Provide_ColumnWithSortOrder
    <ComponentModel.Description("Zvolte sloupec s výrobcem objednacího čísla.")> Provide_ColumnWithSupplierBrand
    <ComponentModel.Description("Zvolte sloupec s objednacím číslem.")> Provide_ColumnWithSupplierCode
    <ComponentModel.Description("Zvolte sloupec s prefixem objednacího čísla.")> Provide_ColumnWithSupplierPrefix     'warning selected column with prefix,...
    <ComponentModel.Description("Zvolte sloupec s překladem.")> Provide_ColumnWithTranslation
    <ComponentModel.Description("Zvolte sloupec s URL adresou.")> Provide_ColumnWithURL
    <ComponentModel.Description("Zvolte sloupec s variabilním symbolem.")> Provide_ColumnWithVariableSymbol
    <ComponentModel.Description("Zvolte sloupec s vozidly.")> Provide_ColumnWithVehicle
    <ComponentModel.Description("Zvolte sloupec s modelem vozidla.")> Provide_ColumnWithVehicleModel
    '----------------------------------------------------------------------
    <ComponentModel.Description("Pro ověření systémem ARES je nutné zadat IČ ve správném formátu.")> Provide_CompanyIDInProperFormatForARESCheck     'warning pro overeni systemem ARES je nu...
    <ComponentModel.Description("Pro ověření systémem ZRSR je nutné zadat IČ ve správném formátu.")> Provide_CompanyIDInProperFormatForZRSRCheck     'warning
    <ComponentModel.Description("Nastavte kontaktní centrum.")> Provide_ContactCenter     'warning
    <ComponentModel.Description("Zvolte souřadnice uživatelského bodu.")> Provide_CoordinatesForUserDefinedPoint
    <ComponentModel.Description("Zadejte stát.")> Provide_Country     'warning
    <ComponentModel.Description("Pro uložení je potřeba zvolit zemi.")> Provide_CountryForSavingUserDefinedPoint
    <ComponentModel.Description("Zadejte uživatelské jméno a heslo.")> Provide_Credentials     'warning
    ''' <summary>
    ''' Value 535. Credentials are mandatory only when E-Tresor is active.
    ''' </summary>
    <ComponentModel.Description("Pokud je aktivní E-Tresor, je nutné zadat přihlašovací údaje.")> Provide_CredentialsForActiveETresor
    <ComponentModel.Description("Měna je povinná.")> Provide_Currency     'warning
    <ComponentModel.Description("Zvolte zákazníka.")> Provide_Customer     'warning
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zadejte název uživatelského bodu.")> Provide_CustomPointName
    '----------------------------------------------------------------------
    <ComponentModel.Description("Není zvoleno období pro stanovení kurzu.")> Provide_DateRangeForExchangeRate
    ''' <summary>
    ''' Value 540. It prompts for the default cash desk name.
    ''' </summary>
    <ComponentModel.Description("Zadejte název výchozí podkladny.")> Provide_DefaulCashDeskName
    <ComponentModel.Description("Není zadáno číslo dodacího listu.")> Provide_DeliveryNoteCode     'warning
    <ComponentModel.Description("Zadejte popis účelu vkladu.")> Provide_DepositPurpose     'warning
    <ComponentModel.Description("Zvolte složku pro uložení.")> Provide_DestinationFolder     'warning
    <ComponentModel.Description("Není zadána sleva.")> Provide_Discount     'warning
    <ComponentModel.Description("Číslo dokladu je povinné.")> Provide_DocumentNumber
    ''' <summary>
    ''' Value 546. It asks for the documents to be cancelled.
    ''' </summary>
    <ComponentModel.Description("Zvolte doklady ke stornování.")> Provide_DocumentsToCancel     '* err vyberte doklady ke stornu
    ''' <summary>
    ''' Value 547. Provde_DocumentType (473) is a different identifier with a different text, "Druh
    ''' dokladu je povinný."
    ''' </summary>
    <ComponentModel.Description("Zadejte typ dokumentu !")> Provide_DocumentType
    '----------------------------------------------------------------------
    <ComponentModel.Description("Není zadáno číslo hrazeného dokladu")> Provide_eKasaDocumentNumber     '* err vyberte hrazeny doklad(nutne)
    '----------------------------------------------------------------------
    <ComponentModel.Description("Text emailu je povinný")> Provide_EmailContent
    <ComponentModel.Description("Předmět emailu je povinný")> Provide_EmailSubject     '* provide subject
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zvolte externí katalog.")> Provide_ExtarnalCatalog
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zadejte název rozšířeného přihlášení.")> Provide_ExtendedLoginName
    '----------------------------------------------------------------------
    <ComponentModel.Description("Není zvolen soubor k importu nebo je prázdný.")> Provide_FileOrFileIsEmpty
    <ComponentModel.Description("Zvolte soubor k importu.")> Provide_FileToImport     'warning
    <ComponentModel.Description("Zadejte cenu 1.")> Provide_FirstPurchasePrice
    <ComponentModel.Description("Zadejte název složky.")> Provide_FolderName
    '----------------------------------------------------------------------
    <ComponentModel.Description("Název skupiny je povinný.")> Provide_GroupName
    '----------------------------------------------------------------------
    <ComponentModel.Description("Obrázek není nastaven.")> Provide_Image
    <ComponentModel.Description("Zadejte URL obrázku.")> Provide_ImageURL
    <ComponentModel.Description("Není vybrán soubor k importu.")> Provide_ImportFile     'warning
    ''' <summary>
    ''' Value 562. Provide_IssuedDate (879) carries the same text.
    ''' </summary>
    <ComponentModel.Description("Zadejte datum vystavení.")> Provide_IssueDate     'default vyberte jmeno -> zadejte datum vystaveni
    ''' <summary>
    ''' Value 563. The item must be missing from the target group to be copied there.
    ''' </summary>
    <ComponentModel.Description("Pro kopírování je nutné mít vybranou položku ze seznamu která chybí ve skupině do které se kopíruje.")> Provide_ItemFromListThatIsNotPresentInTargetGroup     '* warning
    <ComponentModel.Description("Není vyplněn text položky.")> Provide_ItemText     'warning
    '----------------------------------------------------------------------
    <ComponentModel.Description("Označte položky licencí, do kterých mají být přidáni (ve kterých mají být upraveni) přijemci provizí.")> Provide_LicenceItemsSelection_ToAddOrModifyCommissionRecipients     'info označte položky licencí, do kterýc
    <ComponentModel.Description("Načtěte certifikační data.")> Provide_LoadCertificationData
    <ComponentModel.Description("Zadejte pozici")> Provide_Location     'warning
    ''' <summary>
    ''' Value 567. The text points the user to the global settings for the position system type.
    ''' </summary>
    <ComponentModel.Description("Proveďte nastavení typu pozičního systému v globálním nastavení.")> Provide_LocationSystemType_AvailableInGlobalConfiguration     'info
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zadejte uživatelské jméno.")> Provide_Login     'warning
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zadejte výrobce.")> Provide_Manufacturer     'warning
    <ComponentModel.Description("Vyberte bod z mapy pro určení souřadnic.")> Provide_MapPointForCoordinates
    <ComponentModel.Description("Není vyplněn přemaskovaný výrobce.")> Provide_MaskedManufacturer     'warning
    ''' <summary>
    ''' Value 572. Both minimum and maximum are asked for, despite the Or in the name.
    ''' </summary>
    <ComponentModel.Description("Zadejte minimum a maximum.")> Provide_MinimumOrMaximum     'warning
    ''' <summary>
    ''' Value 573. Worked example: one marked item is not enough to merge and two are.
    ''' </summary>
    <ComponentModel.Description("Je potřeba označit více než jednu položku pro sloučení.")> Provide_MoreThanOneItem
    '----------------------------------------------------------------------
    <ComponentModel.Description("Je potřeba označit více než jednu objednávku stejného dodavatele.")> Provide_MoreThanOneOrderFromSameSupplier     'info slouceni funguje jen pro vice zaky...
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zadejte název.")> Provide_Name
    '----------------------------------------------------------------------
    <ComponentModel.Description("Není zadán nový účet.")> Provide_NewAccount
    <ComponentModel.Description("Není zadána nová značka.")> Provide_NewBrand
    <ComponentModel.Description("Není zadán nový kurz.")> Provide_NewEchangeRate
    <ComponentModel.Description("Zadejte SPZ vozidla.")> Provide_NumberPlateCode
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zadejte čísla.")> Provide_Numbers
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zvolte číselnou řadu.")> Provide_NumLine 'Default -> zadejte číselnou řadu => + 'NumLine ##' pre identifikatory pro UI
    ''' <summary>
    ''' Value 582. The constant ends in ": ".
    ''' </summary>
    <ComponentModel.Description("Chyba výběru číselné řady: ")> NumLine_SelectionError 'Chyba výběru číselné řady
    ''' <summary>
    ''' Value 583 for the end value; Provide_NumLineStartValue (585) is for the start value.
    ''' </summary>
    <ComponentModel.Description("Zadejte konečnou hodnotu číselné řady.")> Provide_NumLineEndValue     '* provide numline max
    <ComponentModel.Description("Zadejte název číselné řady.")> Provide_NumLineName
    <ComponentModel.Description("Zadejte počáteční hodnotu číselné řady.")> Provide_NumLineStartValue     '* provide startvalue
    '----------------------------------------------------------------------
    <ComponentModel.Description("Není zadáno OE číslo.")> Provide_OENumber
    <ComponentModel.Description("Není zadáno OE číslo a vozidlo.")> Provide_OENumberAndVehicle
    <ComponentModel.Description("Pro editaci OE čísla je nutné mít vybrane příslušné OE číslo se seznamu.")> Provide_OENumberFromList     'warning Pro editaci OE cisla je nutne...
    ''' <summary>
    ''' Value 589. Worked example: exactly one marked item passes, while zero or two meet this text.
    ''' </summary>
    <ComponentModel.Description("Pro sloučení musí být označena právě jedna položka.")> Provide_OneCatalogItemToMerge
    ''' <summary>
    ''' Value 590. Provide_OneSupplierItemsOnly (1093) words the same rule differently.
    ''' </summary>
    <ComponentModel.Description("Je potřeba označit položky pouze jednoho dodavatele.")> Provide_OneSupplierItems
    ''' <summary>
    ''' Value 591. The rule applies only when the brand filter is on; then zero chosen brands meet
    ''' this text and one passes.
    ''' </summary>
    <ComponentModel.Description("Pokud je vybrán filtr podle značek, je nezbytné zvolit nejméně jednu značku.")> Provide_OnlyOneBrand     'Pokud je vybrán filtr podle znacek, je...
    ''' <summary>
    ''' Value 592. Choosing more than one node meets this text.
    ''' </summary>
    <ComponentModel.Description("Nelze vybrat více větví.")> Provide_OnlyOneNode
    <ComponentModel.Description("Zadejte operátor pro podmínku.")> Provide_OperatorForEachCondition     'warning
    <ComponentModel.Description("Zvolte optimalizační model.")> Provide_OptimizationModel     'warning select optimization model
    ''' <summary>
    ''' Value 595. Worked example: orders from two branches meet this text.
    ''' </summary>
    <ComponentModel.Description("Je potřeba objednávky stejného střediska.")> Provide_OrdersFromOneBranchOnly
    ''' <summary>
    ''' Value 596. The chosen supplier orders are used to build a difference order.
    ''' </summary>
    <ComponentModel.Description("Zvolte objednávky dodavatele k vytvoření rozdílové objednávky.")> Provide_OrdersFromSupplier     '* vyberte objednavku dodavatel...
    <ComponentModel.Description("Není zadán původní účet.")> Provide_OriginalAccount
    <ComponentModel.Description("Není zadána původní značka.")> Provide_OriginalBrand
    <ComponentModel.Description("Není vyplněn původní výrobce.")> Provide_OriginalManufacturer     'warning
    ''' <summary>
    ''' Value 600. The trailing comment mentions csv or xls; it is a source remark and not part of
    ''' the text.
    ''' </summary>
    <ComponentModel.Description("Zadejte výstupní soubor.")> Provide_OutpuFile     '* output file (csv or xls)
    <ComponentModel.Description("Zvolte partnera.")> Provide_Partner
    <ComponentModel.Description("Zadejte heslo.")> Provide_Password
    <ComponentModel.Description("Zadejte popis účelu úhrady.")> Provide_PaymentPurpose     'warning
    <ComponentModel.Description("Zadejte jméno osoby.")> Provide_PersonName     '* person name
    ''' <summary>
    ''' Value 605. The stated order is to enter the contact address first and then repeat the
    ''' action.
    ''' </summary>
    <ComponentModel.Description("Adresu bodu nelze lokalizovat. Zadejte adresu kontaktu a akci opakujte.")> Provide_PointCanNotBeLocalized_PartnerAddress_RepeatAction
    <ComponentModel.Description("Není vyplněn název bodu (skupiny).")> Provide_PointName_GroupName
    <ComponentModel.Description("Cena je povinná.")> Provide_Price
    <ComponentModel.Description("Zvolte cenovou hladinu.")> Provide_PriceLevel     'warning
    <ComponentModel.Description("Zvolte tiskopis.")> Provide_PrintReport     'warning
    <ComponentModel.Description("ID Tiskopisu musí být zadáno.")> Provide_PrintReportID
    <ComponentModel.Description("Zvolte cílový tiskový server.")> Provide_PrintServer
    <ComponentModel.Description("Zvolte prioritu.")> Provide_Priority
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zadejte název profilu.")> Provide_ProfileName     '* provide profile name; profile already exists
    ''' <summary>
    ''' Value 614. Provide_ProfileName (613) asks for a name; this one rejects a name already in
    ''' use.
    ''' </summary>
    <ComponentModel.Description("Profil již existuje.")> ProfileName_AlreadyExists
    '----------------------------------------------------------------------
    <ComponentModel.Description("Není zadán název projektu.")> Provide_ProjectName     'warning
    <ComponentModel.Description("Název akce je povinný údaj.")> Provide_PromotinName     'warning
    ''' <summary>
    ''' Value 617. It prompts for a correct quantity, in contrast to a missing one.
    ''' </summary>
    <ComponentModel.Description("Zadejte správné množství.")> Provide_ProperQuantity     '* warning Edit
    <ComponentModel.Description("Není zadán název vlastnosti.")> Provide_PropertyName     'warning
    ''' <summary>
    ''' Value 619 asks for purchase or stock price. Provide_PurchasePrice (620) asks for the
    ''' purchase price only.
    ''' </summary>
    <ComponentModel.Description("Zadejte nákupní (skladovou) cenu.")> Provide_PurchaseOrStockPrice
    <ComponentModel.Description("Zadejte nákupní cenu.")> Provide_PurchasePrice     'default
    ''' <summary>
    ''' Value 621. Without a purchase or reference price, the group's retail price cannot be
    ''' calculated.
    ''' </summary>
    <ComponentModel.Description("Nelze automaticky vypočítat maloobchodní cenu skupiny pokud není zadána nákupní/referenční cena.")> Provide_PurchasePrice_OtherwiseCalculationCanNotBeProcessed
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zadejte množství.")> Provide_Quantity
    ''' <summary>
    ''' Value 623. Provide_QuantityGreaterThanZero (624) differs only by the underscore and has a
    ''' different text. Worked example for both: 0 meets the text and 1 passes.
    ''' </summary>
    <ComponentModel.Description("Množství musí být větší než nula.")> Provide_Quantity_GreaterThanZero
    <ComponentModel.Description("Zadejte množství větší než nula.")> Provide_QuantityGreaterThanZero
    ''' <summary>
    ''' Worked example: if the number is 5, a quantity of 10 passes and 12 fails. The number itself
    ''' is not part of this constant.
    ''' </summary>
    <ComponentModel.Description("Požadované množství k odeslání musí být násobkem čísla:")> Provide_QuantityMultiplicableBy     'info mnozstvi musi byt nasobkem cisla
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zadejte text zprávy.")> Provide_RemainderContent
    ''' <summary>
    ''' Value 627. Provide_RemainderContent (626) is for the message text, and this one for its
    ''' subject.
    ''' </summary>
    <ComponentModel.Description("Zadejte předmět zprávy.")> Provide_RemainderSubject
    <ComponentModel.Description("Pro zobrazení náhledu je nutné označit požadovanou fakturu v seznamu.")> Provide_RequiredInvoiceInListForPreview     '* preview
    <ComponentModel.Description("Zadejte požadované množství.")> Provide_RequiredQuantity
    ''' <summary>
    ''' Value 630. A price level cannot be set without an MOC price, so the text offers to set one.
    ''' </summary>
    <ComponentModel.Description("Není nestavena MOC cena. Bez MOC ceny nelze nastavit cenovou hladinu. Přejete si nastavit MOC cenu?")> Provide_RetailPrice_WithoutRetailPriceCanConfigurePriceInLevel_Continue
    <ComponentModel.Description("Zadejte název pravidla.")> Provide_RuleName     'warning
    '----------------------------------------------------------------------
    <ComponentModel.Description("Není zadán hledaný text.")> Provide_SearchText
    <ComponentModel.Description("Není zadána prodejní cena.")> Provide_SellPrice
    <ComponentModel.Description("Zvolte odesilatele.")> Provide_Sender     'default
    <ComponentModel.Description("Zadejte SEO název článku.")> Provide_SEOArticleName
    <ComponentModel.Description("Zadejte seriový port.")> Provide_SerialPort
    <ComponentModel.Description("Zvolte kartu služby.")> Provide_ServiceItem     'default zaved
    <ComponentModel.Description("Zadejte kartu služby.")> Provide_ServiceItemCode     'warning prosim zadejte kod/cislo/znak c...
    ''' <summary>
    ''' Value 639 for email. Provide_SetOneSMSConfigurationAsDefault (640) is the SMS twin; each
    ''' requires exactly one default when that channel is chosen.
    ''' </summary>
    <ComponentModel.Description("V případě, že je zvoleno odeslání emailem, je nutné mít jednu z emailových notifikací označenou jako výchozí.")> Provide_SetOneEmailConfigurationAsDefault
    <ComponentModel.Description("V případě, že je zvoleno odeslání pomocí SMS, je nutné mít jednu z SMS notifikací označenou jako výchozí.")> Provide_SetOneSMSConfigurationAsDefault
    <ComponentModel.Description("SMTP server je povinný údaj.")> Provide_SMTPServer     'warning
    <ComponentModel.Description("Zadejte název řešení.")> Provide_SolutionName     'warning
    <ComponentModel.Description("Zadejte pořadí.")> Provide_SortOrder
    <ComponentModel.Description("Není vyplněn zdroj.")> Provide_Source     'warning
    <ComponentModel.Description("Zvolte zdrojovou a cílovou složku")> Provide_SourceAndDestinationFolder
    ''' <summary>
    ''' Value 646. Items cannot be moved until a source folder is chosen.
    ''' </summary>
    <ComponentModel.Description("Nelze přesouvat položky pokud není vybraná zdrojová složka.")> Provide_SourceFolder_OtherwiseItemsCanNotBeMoved
    <ComponentModel.Description("Zvolte zdrojovou pozici pro spárování.")> Provide_SourceLocationFirst     'warning
    <ComponentModel.Description("Zvolte speciální skupinu nebo vyberte z existujících priorit.")> Provide_SpecialGroupOrPriority     'info
    <ComponentModel.Description("Není zadáno počáteční datum.")> Provide_StartDate
    <ComponentModel.Description("Zadejte skladovou kartu.")> Provide_StockCard     'default
    <ComponentModel.Description("Zadejte skladovou kartu ke sloučení.")> Provide_StockCardToMerge
    <ComponentModel.Description("Zvolte dodavatele.")> Provide_Supplier
    <ComponentModel.Description("Zadejte objednací číslo.")> Provide_SupplierCode
    <ComponentModel.Description("Zadejte zkratku dodavatele.")> Provide_SupplierShortcut     'warning
    <ComponentModel.Description("Zadejte příplatek.")> Provide_Surcharge     '* v cenikovem parametru zadejte priplatek popis a hodnotu
    ''' <summary>
    ''' Values 656 to 658 ask for the surcharge item, its name and its price, in that order.
    ''' </summary>
    <ComponentModel.Description("Vázaná položky musí být nastavena.")> Provide_SurchargeItem     '* info
    <ComponentModel.Description("Název vázané položky musí být nastaven.")> Provide_SurchargeName     '* info zadejte jmeno polozky/kod/pojem s...
    <ComponentModel.Description("Cena vázaného produktu musí být nastavena.")> Provide_SurchargePrice
    <ComponentModel.Description("Zadejte příjmení osoby.")> Provide_Surname     'warning
    <ComponentModel.Description("Zvolte databázi nebo tabulku z importovaného souboru.")> Provide_TableToImport     'warning
    <ComponentModel.Description("Zadejte cílovou částku.")> Provide_TargetAmount     'warning
    ''' <summary>
    ''' The rule is strictly higher. Worked example: with a starting amount of 100, a target of 100
    ''' fails and a target of 101 passes.
    ''' </summary>
    <ComponentModel.Description("Cílová částka musí být vyšší než částka od.")> Provide_TargetAmountMustBeHigherThanStartAmount     'warning
    ''' <summary>
    ''' Value 663. It is a prompt for a missing template name.
    ''' </summary>
    <ComponentModel.Description("Není vyplněn název šablony.")> Provide_TemplateName     'warning
    <ComponentModel.Description("Zadejte text.")> Provide_Text     '* err
    <ComponentModel.Description("Zvolte sklad pro převod.")> Provide_TransferWarehouse
    <ComponentModel.Description("Je potřeba zadat klíč překladu.")> Provide_TranslationKey
    <ComponentModel.Description("Zvolte jazyk překladu.")> Provide_TranslationLanguage     'warning
    <ComponentModel.Description("Zvolte jazyk.")> Provide_Language
    ''' <summary>
    ''' Value 669. It prompts for the translation mode.
    ''' </summary>
    <ComponentModel.Description("Zvolte režim překladů.")> Provide_TranslationMode     'Zvolte rez
    <ComponentModel.Description("Zvolte uživatele.")> Provide_User     'warning
    <ComponentModel.Description("Zadejte URL adresu.")> Provide_URL
    <ComponentModel.Description("Zadejte název obce uživatelského bodu.")> Provide_UserDefinedPoint_District     'warning
    <ComponentModel.Description("Zvolte uživatele pro virtuální pokladnu.")> Provide_UserForVirtualCashDesk
    <ComponentModel.Description("Vyberte platné konto s certifikátem.")> Provide_ValidAccountWithCertificate
    ''' <summary>
    ''' Value 675. Worked example: the same delivery note number from the same supplier is refused;
    ''' from another supplier it is not covered.
    ''' </summary>
    <ComponentModel.Description("Nelze zadat stejné číslo dodacího listu od stejného dodavatele.")> Provide_ValidAndUniqueDeliveryNoteNumberForGivenSupplier
    <ComponentModel.Description("Před uložením obrázku prosím ověřte URL adresu obrázku tlačítkem načíst.")> Provide_ValidateImageURLBeforeSaving
    <ComponentModel.Description("Zvolte providlo pro výpočet referenční ceny.")> Provide_ValidRCRule     'info vyberte pravidlo pro ..
    <ComponentModel.Description("Zadejte hodnotu.")> Provide_Value
    <ComponentModel.Description("Zadejte hodnotu pro podmínku.")> Provide_ValueForEachCondition     'warning
    ''' <summary>
    ''' Value 680. Either an amount or a percentage must be entered for spreading costs.
    ''' </summary>
    <ComponentModel.Description("Není zadána částka ani procento pro rozpuštění nákladů.")> Provide_ValueOrPercentage     'warning
    <ComponentModel.Description("Pro ověření systémem VIES je nutné zadat DIČ ve správném formátu.")> Provide_VATIDInProperFormatForVIESCheck     'warning
    <ComponentModel.Description("Není vybráno vozidlo.")> Provide_Vehicle     'warning
    <ComponentModel.Description("Není vybráno vozidlo pro dané zařízení.")> Provide_VehicleForGivenDevice     'warning
    <ComponentModel.Description("Zadejte název virtuální pokladny.")> Provide_VirtualCashDeskName     'warning
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zvolte sklad.")> Provide_Warehouse
    ''' <summary>
    ''' Value 686. It asks whether to continue without an automation warehouse.
    ''' </summary>
    <ComponentModel.Description("Není nastaven sklad pro automatizaci. Chcete pokračovat?")> Provide_WarehouseForAutomation_Continue
    ''' <summary>
    ''' Value 687. Unlike the member above, this one refuses: the item cannot be written to stock.
    ''' </summary>
    <ComponentModel.Description("Není nastaven sklad pro příjem zboží. Položku nelze zapsat na sklad.")> Provide_WarehouseForStoreGoods
    <ComponentModel.Description("Zadejte popis účelu výběru.")> Provide_WithdrawalPurpose     'warning
    <ComponentModel.Description("Zadejte jméno pracovní stanice.")> Provide_WorkingStationName
    '----------------------------------------------------------------------
    <ComponentModel.Description("Opravdu ukončit?")> Quit
    ''' <summary>
    ''' As with InvoiceCashLimitOverload_ReceiptCanNotBeIssued, the "# ### ##0.00" pattern is
    ''' literal text. Document_ReceiptCashLimitExceeded_LimitAmount is the variant ending in
    ''' "Stanovený limit:".
    ''' </summary>
    <ComponentModel.Description("Je překročen maximální limit pro vystavení paragonu.Limit je # ### ##0.00 Paragon nelze vystavit.")> ReceiptCashLimitOverload_ReceiptCanNotBeIssued
    ''' <summary>
    ''' Value 692. Record_DoesNotExists (693) is the general missing-record text.
    ''' </summary>
    <ComponentModel.Description("Příjemka neexistuje.")> ReceivedDeliveryNoteNotExits
    <ComponentModel.Description("Záznam neexistuje.")> Record_DoesNotExists
    ''' <summary>
    ''' Value 694. It confirms E-Tresor registration of the chosen cash desk.
    ''' </summary>
    <ComponentModel.Description("Provést registraci vybrané pokladny v systému E-Tresor?")> RegisterSelectedCashDesks     'info
    <ComponentModel.Description("Opravdu chcete zrušit příznak vychystání u těchto položek?")> Remove_MarkAsPreparedFroGivenItems
    ''' <summary>
    ''' Value 696. The constant ends with a colon and holds no count.
    ''' </summary>
    <ComponentModel.Description("Nahrazené záznamy:")> ReplacedItems
    ''' <summary>
    ''' Value 697. It warns about items with a zero price waiting to be stocked.
    ''' </summary>
    <ComponentModel.Description("V protokolu se nachází položky k naskladnění s nulovou cenou.")> Report_ContainsItemsWithoutPrice     'warning
    ''' <summary>
    ''' Value 698 is for all manufacturers in the group.
    ''' Restore_ConfigurationOfSelectedBrandsWithinGroup (699) is for the marked ones only.
    ''' </summary>
    <ComponentModel.Description("Obnovit nastavení pro všechny výrobce v této skupině?")> Restore_ConfigurationOfAllBrandsWithinGroup
    <ComponentModel.Description("Obnovit nastavení pro označené výrobce v této skupině?")> Restore_ConfigurationOfSelectedBrandsWithinGroup
    <ComponentModel.Description("Obnovit původní nastavení vybrané cenové skupiny?")> Restore_DefaultPriceLevelConfiguration
    <ComponentModel.Description("Zrušit uložená nastavení?")> Restore_SavedConfiguration
    ''' <summary>
    ''' Value 702. The text asks the user to narrow the date range.
    ''' </summary>
    <ComponentModel.Description("Příliš mnoho výsledků, upravte prosím rozsah data.")> Results_ToMenyItems_ModifyDateRange
    <ComponentModel.Description("Tento výsledek pratí pro zvolený typ objednávky.")> ResultValidForSelectedOrderType     'warning tento vysledek plati pro zvoleny druh objednavky
    ''' <summary>
    ''' Value 704. Returns_NotCreated (705) is the general failure for return notes.
    ''' </summary>
    <ComponentModel.Description("Pro žádnou z označených položek nelze vystavit zpětný list.")> Returns_ForNoneOfSlectedItemsCanNotBeIssuedReturnNote
    <ComponentModel.Description("Zpětný list nebyl vytvořen.")> Returns_NotCreated
    <ComponentModel.Description("Obrátit preferenci označených minikrosů?")> Reverse_SelectedMinicrossPrefference
    '----------------------------------------------------------------------
    <ComponentModel.Description("Pravidlo neobsahuje žádnou podmínku.")> RuleDoesNotContainAnyCondition
    '----------------------------------------------------------------------
    <ComponentModel.Description("Uložit jako výchozí nastavení pro danou větev?")> Save_DefaultConfigurationForGivenNode
    ''' <summary>
    ''' Value 709. SaveChanges (710) asks a question, while this one reports success.
    ''' </summary>
    <ComponentModel.Description("Uloženo.")> Save_Succeeded
    <ComponentModel.Description("Uložit provedené změny?")> SaveChanges
    ''' <summary>
    ''' Value 711. Grouping must be off while a design is saved; the text offers to switch it off.
    ''' </summary>
    <ComponentModel.Description("Při ukládání návrhu musí být vypnuto seskupení. Přejete si vypnout seskupení?")> Saving_GroupModeMustBeSwitchedOffDuringSave_SwitchItOff
    '----------------------------------------------------------------------
    <ComponentModel.Description("Označte nejméně jeden měsíc.")> Select_OneMonthAtLeast
    ''' <summary>
    ''' Value 713. Items_SelectOneYearAtLeast (991) is its differently worded twin.
    ''' </summary>
    <ComponentModel.Description("Označte nejméně jeden rok.")> Select_OneYearAtLeast
    '----------------------------------------------------------------------
    <ComponentModel.Description("Označená větev obsahuje podvětve které budou také odstraněny. Pokračovat v odstraňování?")> Selected_NodeContainsSubnodes_RealyDeleteSelectedNode
    <ComponentModel.Description("Pro zvolený rozsah nejsou k dispozici žádná data.")> Selected_WithinSpecifiedRangeNoDataAvailable     'warning
    ''' <summary>
    ''' Value 716. The text "Označené záznamy" has no trailing punctuation.
    ''' </summary>
    <ComponentModel.Description("Označené záznamy")> SelectedItems
    ''' <summary>
    ''' Value 717. Worked example: marked items from two suppliers meet this text.
    ''' </summary>
    <ComponentModel.Description("Označené položky musí být od stejného dodavatele.")> Selection_ItemSupplierMustBeTheSame     'warning
    '----------------------------------------------------------------------
    <ComponentModel.Description("Nepodařilo se otevřít seriový port.")> SerialPort_OpenFailed
    ''' <summary>
    ''' Value 719. Only an administrator may start licence invoicing by hand.
    ''' </summary>
    <ComponentModel.Description("Manuální spuštění fakturace licencí může provést pouze správce.")> Scheduller_ManualyExecutableOnlyByAdministrator
    ''' <summary>
    ''' Value 720. The text warns that the partner's temporary prioritisation will be removed too.
    ''' </summary>
    <ComponentModel.Description("Vybraná speciální skupina byla přiřazena k existující dočasné priorizaci partnera. Bude ostraněna i daná priorizace. Pokračovat?")> SpecialGroupAssociatedToTemporaryPartnerPriorization_Continue     '* warning
    <ComponentModel.Description("Taková podskupina již existuje.")> SubGroup_AlreadyExists     'stejna podskupina jiz v DB existuje
    ''' <summary>
    ''' The stated rule is delivered plus cancelled less than or equal to ordered. Worked example:
    ''' with 10 ordered and 6 delivered, cancelling 4 passes and cancelling 5 fails.
    ''' Validation_SumOfDeliveredAndCanceledCanNotBeGreaterThanOrdered_DoCorrection states the same
    ''' rule and offers a correction.
    ''' </summary>
    <ComponentModel.Description("Součet dodaného množství a zrušeného množství nemůže být větší než množství objednané.")> Sum_DeliveredAndCancelledQuantityCanNotExceedOrderedQuaintity
    ''' <summary>
    ''' Value 723. It reports a completed change of supplier.
    ''' </summary>
    <ComponentModel.Description("Změna dodavatele je provedena.")> Suppliers_Changed     '* zmena dodavatele je provedena
    <ComponentModel.Description("Založení příplatků dokončeno.")> Surcharges_CreateFinished
    <ComponentModel.Description("Založit příplatky z označených položek?")> Surcharges_CreateFromSelectedItems
    '----------------------------------------------------------------------
    <ComponentModel.Description("Čárové kódy, založené při synchronizaci, budou pouze archivovány.")> Sync_BarCodesWillBeArchived
    ''' <summary>
    ''' Value 727 for a missing customer. Sync_SupplierNotSet_AttachSupplierFirst (728) is for a
    ''' missing supplier.
    ''' </summary>
    <ComponentModel.Description("Není přiřazen odběratel. Chcete nejdříve přiřadit odběratel?")> Sync_CustomerNotSet_AttachCustomerFirst     'Není přiřazen odběratel. Chcete nejdříve přiřadit odběratel...
    <ComponentModel.Description("Není přiřazen dodavatel. Chcete nejdříve přiřadit dodavatele?")> Sync_SupplierNotSet_AttachSupplierFirst
    '----------------------------------------------------------------------
    <ComponentModel.Description("Z důvodu velikosti audio nahrávek je emailem umožněno odeslat pouze jednu audio nahrávku. Vyberte pouze jeden záznam.")> System_AllowsSendOnlyOneVoiceRecordPerEmail     'info
    '----------------------------------------------------------------------
    <ComponentModel.Description("Obchodní podmínky uloženy.")> TradingTermsSaved     'info
    ''' <summary>
    ''' Value 731. Transfer_DoesNotExists (732) is the missing-transfer text.
    ''' </summary>
    <ComponentModel.Description("Převod je dokončen.")> Transfer_Completed     '* trensfer completed
    <ComponentModel.Description("Převod neexistuje.")> Transfer_DoesNotExists     'default default Převod neexistuje
    <ComponentModel.Description("Uložit překlady?")> Translations_Save
    ''' <summary>
    ''' Value 734. This is the reply text for a DPD server answer with no print data.
    ''' </summary>
    <ComponentModel.Description("Odpověď serveru DPD: žádná data k tisku.")> Transport_DPDServerRespondNoDataToPrint     '* info!!!!
    ''' <summary>
    ''' Value 735. A number line is already set for this transport and destination.
    ''' </summary>
    <ComponentModel.Description("Pro tuto dopravu je již číselná řada pro vybranou destinaci nastavena.")> Transport_NumLineForDestinationConfigured     'default Pro tuto dopravu je číselná řada...
    '-------------------------------------
    <ComponentModel.Description("Odemknout středisko ve vybraném období?")> Unlock_BranchInSelectedPeriod     'info
    <ComponentModel.Description("Odemknout vybrané období?")> Unlock_SelectedPeriod     'info
    '----------------------------------------------------------------------
    <ComponentModel.Description("Provést změnu účtu u pokladny která se již používá?")> Update_AccountForActiveCashDesk
    <ComponentModel.Description("Aktivovat vybrané licence?")> Update_ActivateSelectedLicences
    <ComponentModel.Description("Aktivovat všechny karty tohoto dodavatele?")> Update_AllSupplierIems
    ''' <summary>
    ''' Value 741. It is a bare confirmation for an update.
    ''' </summary>
    <ComponentModel.Description("Provést aktualizaci?")> Update_Continue     '* update akt?
    <ComponentModel.Description("Aktualizovat z karty partnera?")> Update_FromPartnerCard
    <ComponentModel.Description("Dopsat informace o vracení pro všechny dodavatele?")> Update_ReturnInfoTextForAllSuppliers
    ''' <summary>
    ''' Value 744 marks items cancelled. Update_SelectedItemsAsFinished (745) marks them finished.
    ''' </summary>
    <ComponentModel.Description("Nastavit označené položky jako zrušené?")> Update_SelectedItemsAsCancelled
    <ComponentModel.Description("Nastavit označené položky jako vyřízené?")> Update_SelectedItemsAsFinished
    ''' <summary>
    ''' Value 746. The text warns about a long-running update and asks to continue.
    ''' </summary>
    <ComponentModel.Description("Aktualizace může trvat velmi dlouho. Pokračovat v aktualizaci?")> Update_TakesLongTime_ContinueUpdating
    '----------------------------------------------------------------------
    <ComponentModel.Description("Odkaz na URL adresu není nastaven.")> URL_LinkNotSet
    <ComponentModel.Description("Uživatel nemá aktivní rozšířená oprávnění. Zapnout nyní?")> UserHasInactiveExtendedAccess_EnableNow
    ''' <summary>
    ''' Value 749. Login fails when the count of concurrent users has reached the maximum.
    ''' </summary>
    <ComponentModel.Description("Přihlášení není možné. Byl překročen maximální počet současně pracujících uživatelů.")> Users_ActiveUserCountLimitExceeded
    <ComponentModel.Description("Uživatel s vybraným certifikátem již byl uložen. Zvolte prosím jiného uživatele.")> UserWithCertificateAlreadyExists_ProvideAnotherUser     'warning uzivatel s vybranym certifikat...
    '----------------------------------------------------------------------
    <ComponentModel.Description("Zadejte variabliní symbol.")> VaraibleSymbol_IsObligatory     'default vaS je povinny -> Zadejte VS...
    <ComponentModel.Description("Variabilní symbol je limitován počtem znaků.")> VariableSymbol_LengthIsLimited     '* error variabilni symbol je omezen poc...
    ''' <summary>
    ''' Value 753. Provide_Vehicle (682) has similar wording but a different text.
    ''' </summary>
    <ComponentModel.Description("Není vybáno vozidlo.")> Vehicle_NotSelected     'err vehicle must be sel...
    ''' <summary>
    ''' Value 754. A vehicle already assigned to one device cannot be assigned to another.
    ''' </summary>
    <ComponentModel.Description("Vybrané vozidlo již bylo přiřazeno k jinému zařízení.")> VehicleIsAlreadyAssociatedToAnotherDevice     '* warning
    '----------------------------------------------------------------------
    <ComponentModel.Description("Chyba exportu nahrávky na disk.")> VoiceRecord_ExportFailed
    <ComponentModel.Description("Exportovat vybrané nahrávky na disk?")> VoiceRecords_ExportSelectionToDisk     'confirm
    '----------------------------------------------------------------------
    <ComponentModel.Description("POZOR !!! - Tato operace trvale odstraní a následně naimportuje novou směrovací tabulku společnosti DPD.")> Warning_ActionPermanentlyRemoveOldRoutingTableAndImportNew_DPD
    <ComponentModel.Description("POZOR !!! - Tato operace trvale odstraní a následně naimportuje novou směrovací tabulku společnosti GEIS.")> Warning_ActionPermanentlyRemoveOldRoutingTableAndImportNew_GEIS
    ''' <summary>
    ''' Value 759. A change of identification requires the device to be authorised again.
    ''' </summary>
    <ComponentModel.Description("Při změně identifikace, bude nutná nová autorizace vybraného zařízení. Pokračovat?")> WhenIdentificationChangedNewAuthorizationIsNecessary_Continue

    ''' <summary>
    ''' Value 760. Windows_CanNotOpenInSeparateWindow (761) is the opposite case.
    ''' </summary>
    <ComponentModel.Description("Okno nelze otevřít mimo hlavní formulář.")> Windows_CanNotBeOpenedWithinMainForm
    <ComponentModel.Description("Požadované okno nelze přesunout do samostatného okna.")> Windows_CanNotOpenInSeparateWindow
    '------------------------------
    <ComponentModel.Description("V zadaném období nebyly nalezeny žádné doklady.")> WithinSelectedPeriod_NoDocumentFound
    '----------------------------------------------------------------------
    <ComponentModel.Description("Vrátit k roztřídění lze pouze nenalezené zboží při balení a nakládce.")> WMS_OnlyNotFoundItemsCanBePushedBackToSorting     'warning vratit k roztridni
    ''' <summary>
    ''' Value 764 for positions. WMS_SectorHasRelationsToZoneAndCanNotBeDeleted (765) is for zones.
    ''' </summary>
    <ComponentModel.Description("Sektor nelze odstranit protože je použit v pozicích.")> WMS_SectorHasRelationsToLocationAndCanNotBeDeleted     '* warning
    <ComponentModel.Description("Sektor nelze odstranit protože je použit v zónách.")> WMS_SectorHasRelationsToZoneAndCanNotBeDeleted     '* warning
    <ComponentModel.Description("Zóna má vazby v diagramu výběru objednávek.")> WMS_ZoneHasRelationsInDiagram
    '----------------------------------------------------------------------
    <ComponentModel.Description("Chybně definované větve. Neurčená větve nemůže mít pod sebou určenou větev.")> WrongNodeDefinition     'err wrong node def u cene...
    '----------------------------------------------------------------------
    <ComponentModel.Description("Došlo k chybě při pokusu o připojení k webové službě dodavatele. Zkontrolujte prosím správnost nastavení adresy URL.")> WS_ConnectionError_CheckURL
    ''' <summary>
    ''' Value 769 for DPD. WS_PPLConfigurationInvalid (774) is the PPL twin.
    ''' </summary>
    <ComponentModel.Description("Neplatné přihlašovací údaje pro službu DPD.")> WS_DPDConfigurationInvalid
    ''' <summary>
    ''' Value 770. The constant ends in ": ".
    ''' </summary>
    <ComponentModel.Description("Webová služba DPD vrátila chybu: ")> WS_ErrorReported_DPDService     '* ws error
    <ComponentModel.Description("Webová služba pro výměnu dat ohlásila chybu. Zkontrolujte nastavení a případně kontaktuje dodavatele.")> WS_ErrorReported_CheckConfigurationOrContactSupplier     'default webova sluzba dodavatele vrati...
    <ComponentModel.Description("Došlo k chybě při importu.")> WS_ImportError
    <ComponentModel.Description("Došlo k chybě při načítání dokladů.")> WS_LoadingDocumentsError
    <ComponentModel.Description("Neplatné přihlašovací údaje pro službu PPL.")> WS_PPLConfigurationInvalid
    ''' <summary>
    ''' Value 775. It covers a service that returned an unexpected type of result.
    ''' </summary>
    <ComponentModel.Description("Služba nevrátila výsledek očekávaného typu.")> WS_UnexpectedResult     'default webova sluzba nevratila ocekavany...
    '------------------------------------------------------------------

    <ComponentModel.Description("Archivovat označené položky.")> SelectedItems_Archive
    <ComponentModel.Description("Označené položky archivovány.")> SelectedItems_Archived
    <ComponentModel.Description("Aktivovat označené položky.")> SelectedItems_Activate
    <ComponentModel.Description("Označené položky aktivovány.")> SelectedItems_Activated

    ''' <summary>
    ''' Value 780. The constant ends with a colon and holds no count.
    ''' </summary>
    <ComponentModel.Description("Počet položek:")> ItemsCount
    ''' <summary>
    ''' Values 781 to 783 are short captions: rate, buy rate and sell rate.
    ''' </summary>
    <ComponentModel.Description("Kurs")> ExRate
    <ComponentModel.Description("Kurs (nákup)")> ExRateBuy
    <ComponentModel.Description("Kurs (prodej)")> ExRateSell
    ''' <summary>
    ''' Value 784. MainConfigurationNotFound (382) and Export_MainConfigurationNotFound (263) are
    ''' separate texts.
    ''' </summary>
    <ComponentModel.Description("Konfigurace nenalezena")> ConfigurationNotFound
    <ComponentModel.Description("Návrhové zobrazení.")> DesignMode
    ''' <summary>
    ''' Value 786. InvalidItem (2) is the singular text.
    ''' </summary>
    <ComponentModel.Description("Chybné položky.")> InvalidItems

    ''' <summary>
    ''' Values 787 to 790 are further Access_Denied_ refusals, each naming the right that is
    ''' missing.
    ''' </summary>
    <ComponentModel.Description("Nemáte oprávnění editovat dodavatele jiných středisek.")> Access_Denied_NoRightToEditSupplierOutsideYourBranch
    <ComponentModel.Description("Nemáte oprávnění k prodeji pod referenční marži marži.")> Access_Denied_NoRightToSellUnderRefMargin
    ''' <summary>
    ''' Value 789. The text is about selling below the purchase price.
    ''' </summary>
    <ComponentModel.Description("Nemáte oprávnění k prodeji pod nákupní cenu.")> Access_Denied_NoRightToPurchasePrice
    <ComponentModel.Description("Nemáte oprávnění k prodeji pod minimální marži.")> Access_Denied_NoRightToSellMinMargin
    ''' <summary>
    ''' Value 791. DocumentCheckListClosed_GoodsCanNotEdit (979) states the same lock from the
    ''' document's side.
    ''' </summary>
    <ComponentModel.Description("Přejímací protokol je uzamčen. Nelze provádět změny.")> CheckListClosed_CanNotMakeAnyChange
    ''' <summary>
    ''' Value 792. The chosen document is either already in this document or linked to another one.
    ''' </summary>
    <ComponentModel.Description("Zvolený doklad se v tomto dokladu již vyskytuje nebo má vazbu na jiný doklad.")> Document_AlreadyAssociatedToDocument
    ''' <summary>
    ''' Values 793 to 799 are column prompts for import, each naming one column.
    ''' </summary>
    <ComponentModel.Description("Zvolte sloupec s poznámkou.")> Import_ProvideColumnWithDescription
    <ComponentModel.Description("Zvolte sloupec s objednacím kódem dodavatele.")> Import_ProvideColumnWithSupplierCode
    <ComponentModel.Description("Zvolte sloupec s názvem.")> Import_ProvideColumnWithName
    <ComponentModel.Description("Zvolte sloupec s názvem 2.")> Import_ProvideColumnWithExtendedName
    <ComponentModel.Description("Zvolte sloupec s nákupní cenou.")> Import_ProvideColumnWithPurchasePrice
    <ComponentModel.Description("Zvolte sloupec s kódem pro TecDoc.")> Import_ProvideColumnWithTecDOCCode
    <ComponentModel.Description("Zvolte sloupec s ID výrobce/značky pro TecDoc.")> Import_ProvideColumnWithTecDOCBrandID
    ''' <summary>
    ''' Value 800. Search_ItemNotFound (1015) is a differently worded not-found text.
    ''' </summary>
    <ComponentModel.Description("Žádná položka nenalezena.")> NoItemFound
    ''' <summary>
    ''' Save_Changes and SaveChanges differ in name only by the underscore and carry different
    ''' texts. Both are valid identifiers, so picking the wrong one compiles without complaint.
    ''' </summary>
    <ComponentModel.Description("Uložit změny?")> Save_Changes
    ''' <summary>
    ''' Value 802 is for the current warehouse. StockCardDoesNotExists_Create (803) is for the
    ''' product in general.
    ''' </summary>
    <ComponentModel.Description("Skladová karta pro aktuální sklad neexistuje. Přejete si skladovou kartu vytvořit?")> StockCardForWhsDoesNotExists_Create
    <ComponentModel.Description("Skladová karta k tomuto produktu nenexistuje. Přejete si ji vytvořit?")> StockCardDoesNotExists_Create
    ''' <summary>
    ''' Value 804. The text states that minimum-margin protection stays on with the special price.
    ''' </summary>
    <ComponentModel.Description("Zvláštní cena pro zákazníka je nastavená. (ochrana minimální marže zůstává zapnutá)")> Price_CustomerSpecialPriceSet_MarginProtectionEnabled
    <ComponentModel.Description("Žádné vázané položky.")> Info_NoSurcharges
    ''' <summary>
    ''' Same text as DeliveryNote_AssociatedToDocument_CanMakeAnyChanges, under a different member
    ''' and number.
    ''' </summary>
    <ComponentModel.Description("Výdejka je součástí dokladu a v jejích položkách již nelze provádět žádné změny.")> DeliveryNote_AssociatedToDocumentAndCanNotBeChanged
    ''' <summary>
    ''' Value 807. Worked example: two return notes from different source warehouses cannot form one
    ''' transfer.
    ''' </summary>
    <ComponentModel.Description("Zpětné listy nemají stejný výchozí sklad pro vytvoření převodu.")> Returns_HaveNotSameWarehouseForTransfer
    ''' <summary>
    ''' Value 808. The change is limited to invoices and credit notes.
    ''' </summary>
    <ComponentModel.Description("Změnu lze provést pouze na faktury a dobropisy.")> Change_ValidOnlyToInvoicesOrCorrections
    <ComponentModel.Description("Změnit zvolený GTU kód na označených položkách?")> ChangeGTUCodesForSelectedItems
    <ComponentModel.Description("Změnilo se datum přijetí potvrzeného dobropisu. Přejete si opravit zaúčtování?")> Documents_CorrectionAcceptanceDateChanged_ReAccount
    ''' <summary>
    ''' Value 811 for failure. ExRateChanged (812) is for success.
    ''' </summary>
    <ComponentModel.Description("Změna kurzu není provedena.")> ExRateChangedFailed
    <ComponentModel.Description("Změna kurzu je provedena.")> ExRateChanged
    ''' <summary>
    ''' Value 813. Worked example of the stated rule: 30 passes and −30 fails; "kladné" means
    ''' positive, so 0 fails as well.
    ''' </summary>
    <ComponentModel.Description("Zkušební doba musí být formátu kladné číslo.")> TrialPeriodMustBeAbsoluteNumber
    ''' <summary>
    ''' Value 814. The text asks the user to check the entered company ID.
    ''' </summary>
    <ComponentModel.Description("Zkontrolujte zadané IČ.")> Check_ProvidedCompanyID
    ''' <summary>
    ''' Value 815. A leading underscore is valid in a VB identifier.
    ''' Scan_CheckDPIAndOtherConfiguration (1317) has a longer text on the same subject.
    ''' </summary>
    <ComponentModel.Description("Zkontrolujte nastavení DPI apod")> _repair
    <ComponentModel.Description("Zdrojový nebo cílový produkt obsahuje vázanou položku. Chcete vázané položky aktualizovat dle cílového produktu?")> SourceOrDestinationItemContainsSurcharges_UpdateSurcharges
    ''' <summary>
    ''' Value 817. The source item has no stock card, so it cannot take part in transfers.
    ''' </summary>
    <ComponentModel.Description("Zdrojová položka nemá skladovou kartu a nelze u ní provádět převody.")> SourceItemHasNoStockCardAndCanNotBeTransfered
    <ComponentModel.Description("Do zvoleného umístění nelze přidávat.")> CanNotAppendSelectedLocation
    ''' <summary>
    ''' Value 819. Locked (1375) and Locked_ForEditing (379) are other lock texts.
    ''' </summary>
    <ComponentModel.Description("Záznam uzamčen.")> Record_Locked
    ''' <summary>
    ''' Value 820. It asks whether to pay linked documents even though the offset is not settled.
    ''' </summary>
    <ComponentModel.Description("Zápočet není uhrazen. Přesto uhradit související doklady?")> OffsetingNotSettled_SettleAssociatedDocumentsAnyway
    ''' <summary>
    ''' Value 821. It asks whether to go on after writing to the fiscal module failed.
    ''' </summary>
    <ComponentModel.Description("Zápis do fiskálního modulu se nezdařil. Přejete si pokračovat?")> CashRegisterWriteFailed_Continue
    ''' <summary>
    ''' vbNewLine is a Microsoft.VisualBasic constant for carriage return plus line feed. Joining it
    ''' with &amp; still gives a compile-time constant, which is what the attribute requires. The
    ''' message shows on two lines.
    ''' </summary>
    <ComponentModel.Description("Zaměstnanec neni aktivní. " & vbNewLine & "Tento den nelze editovat")> Employee_Inactive
    <ComponentModel.Description("Zvolte zaměstnance.")> Provide_Employee
    ''' <summary>
    ''' Value 824. Customer_HasNoUnbilledItems covers a customer with no goods left to invoice.
    ''' </summary>
    <ComponentModel.Description("Zákazník nemá nevyfakturované zboží.")> Customer_HasNoUnbilledItems
    ''' <summary>
    ''' Value 825. Provide_BonusPoints (826) asks for points; this text reports too few.
    ''' </summary>
    <ComponentModel.Description("Zákazník nemá dostatek bonusových bodů.")> Customer_InsuficientBonutPoints
    <ComponentModel.Description("Zadejte bonusové body.")> Provide_BonusPoints
    <ComponentModel.Description("Zvolený partner není nastaven jako dodavatel zboží. Nastavit jako dodvatele zboží?")> Partner_NotSetAsSupplier_SetAsSupplier
    ''' <summary>
    ''' Same text as Item_AlreadyExists. The member names differ only in word order and underscore.
    ''' </summary>
    <ComponentModel.Description("Položka již existuje.")> ItemAlreadyExist
    ''' <summary>
    ''' Value 829. Worked example: entering two keys that differ meets this text.
    ''' </summary>
    <ComponentModel.Description("Zadané klíče nejsou shodné.")> GivenKeyNotEqual
    ''' <summary>
    ''' Values 830 to 832 cover three identifiers found on another partner: the SK tax ID, the
    ''' company ID and the VAT ID. Each asks whether to save anyway.
    ''' </summary>
    <ComponentModel.Description("Zadané IČ DPH nalezeno u jiného Partnera. Přesto uložit?")> GivenSKTaxIDFoundOnAnotherPartner_SaveAnyway
    <ComponentModel.Description("Zadané IČ nalezeno u jiného Partnera. Přesto uložit?")> GivenCompanyIDFoundOnAnotherPartner_SaveAnyway
    <ComponentModel.Description("Zadané DIČ nalezeno u jiného Partnera. Přesto uložit?")> GivenTaxIDFoundOnAnotherPartner_SaveAnyway
    <ComponentModel.Description("Neplatný formát váhy.")> InvalidWeightFormat
    ''' <summary>
    ''' Value 834. Worked example: with work starting at 8:00, a break at 8:00 fails the stated rule
    ''' and one at 8:01 passes. The literal ends with a space.
    ''' </summary>
    <ComponentModel.Description("Začátek přestávky musí být větší než začátek práce. ")> InterruptionStartMustBeGreaterThanWorkStart
    ''' <summary>
    ''' The stated rule is break start less than break end, strictly. Worked example: a break from
    ''' 12:00 to 12:30 passes, and one from 12:30 to 12:30 fails.
    ''' </summary>
    <ComponentModel.Description("Začátek přestávky musí být menší než konec přestávky. ")> InterruptionEndMustBeLessThanInterruptionEnd
    ''' <summary>
    ''' Value 836. The text states interruption start less than interruption end. Worked example:
    ''' 10:00 to 10:15 passes and 10:15 to 10:15 fails.
    ''' </summary>
    <ComponentModel.Description("Začátek přerušení práce musí být menší než konec přerušení práce. ")> WorkInterruptionMustBeLessThanInterruptionStart
    ''' <summary>
    ''' Strictly less as well. Worked example: work from 8:00 to 16:00 passes, and from 16:00 to
    ''' 16:00 fails. The break texts around this one require the break to lie after the work start
    ''' and to end before the work end.
    ''' </summary>
    <ComponentModel.Description("Začátek práce musí být menší než konec práce. ")> WorkStartMustNeLessThanWorkEnd
    ''' <summary>
    ''' Value 838. The employment start must be a valid date.
    ''' </summary>
    <ComponentModel.Description("Vznik pracovního poměru musí být formátu datum.")> EmploymentStartDateMustBeValidDate
    ''' <summary>
    ''' Value 839. The literal ends with a space and holds no count.
    ''' </summary>
    <ComponentModel.Description("Vytisknout dodací listy ")> Print_DeliveryNotes
    <ComponentModel.Description("Výše slevy musí být uvedena.")> Provide_DiscountValue
    ''' <summary>
    ''' Value 841. An issue note that is part of a transfer cannot be deleted.
    ''' </summary>
    <ComponentModel.Description("Výdejku nelze odstranit, protože je součástí převodu.")> DeliveryNote_CanNotDelete_AssociationWithTransfer
    ''' <summary>
    ''' Value 842. An issue note in a locked accounting period cannot be cancelled.
    ''' </summary>
    <ComponentModel.Description("Výdejka se nachází v uzamčené účetní periodě a nelze ji stornovat.")> DeliveryNote_IsInLockedPeriod_CanNotCancel
    <ComponentModel.Description("Vyberte položky.")> Provide_Selection
    <ComponentModel.Description("Vyberte fakturu pro import")> Provide_InvoiceForImport
    <ComponentModel.Description("Typ smlouvy musí být určen.")> Provide_AgreementType
    ''' <summary>
    ''' Value 845. It reports that documents and payments have been paired.
    ''' </summary>
    <ComponentModel.Description("Spárování dokladů s úhradou provedeno.")> Document_PairingCopleted
    <ComponentModel.Description("Smazat nastavené souřadnice partnera?")> Delete_PartnerCoordinates
    ''' <summary>
    ''' Same text as Delete_Permanent. The two members can be used interchangeably on screen but not
    ''' in stored numbers.
    ''' </summary>
    <ComponentModel.Description("Složky a soubory v koši budou trvale odstraněny. Opravdu si přeje vysypat koš?")> Continue_EmptyRecycleBin
    ''' <summary>
    ''' Value 849. The text holds a Czech sentence followed by an English phrase; both are part of
    ''' the returned string.
    ''' </summary>
    <ComponentModel.Description("Selhalo načtení datumu a času ze serveru. Yearbook module error")> GetServerDateTimeFailed
    ''' <summary>
    ''' "At least 6 characters" is what LongerThan5Chars means. Worked example: a 5-character ID
    ''' fails and a 6-character ID passes. Provide_PersonalID6To16Chars adds an upper bound: 17
    ''' characters passes this rule but fails that one.
    ''' </summary>
    <ComponentModel.Description("Rodné číslo nebo jiné identifikační číslo musí mít nejméně 6 znaků.")> Provide_PersonalIDLongerThan5Chars
    ''' <summary>
    ''' Value 851. A minus entry needs the purchase or stock price at which the item is taken into
    ''' stock.
    ''' </summary>
    <ComponentModel.Description("Při zavádění položky mínusem je potřeba vyplnit nákupní/skladovou cenu za kterou se položka naskladní.")> Provide_StockPrice
    ''' <summary>
    ''' Value 852. The constant ends in ": ".
    ''' </summary>
    <ComponentModel.Description("Při importu došlo k chybě: ")> Import_Error
    ''' <summary>
    ''' Value 853. Transfer_Changed_CanNotEdit (999) is the edit-side counterpart.
    ''' </summary>
    <ComponentModel.Description("Převod je již zapsán na sklad. Nelze přidávat položky.")> Transfer_Changed_CanNotAddItem
    <ComponentModel.Description("Převod chyb v doávce je hotov.")> DeliveryErrorTransferCompleted
    ''' <summary>
    ''' Value 855 for success. PPLTransferToServerFailed (856) is for failure and ends in ": ".
    ''' </summary>
    <ComponentModel.Description("Přenos na server PPL úspěšně proveden.")> PPLTransferToServerCompleted
    <ComponentModel.Description("Přenos na server PPL se nezdařil!!!Popis chyby : ")> PPLTransferToServerFailed
    ''' <summary>
    ''' Value 857 promises not to overwrite manual changes. Accountig_ProcessDocument_WithOverwrite
    ''' (858) says it will overwrite them. The texts differ only in that verb.
    ''' </summary>
    <ComponentModel.Description("Provést automatickou předkontaci a zaúčtování? Provedení tohoto kroku nepřepíše ručně provedené změny v předkontacích a zaúčtování.")> Accountig_ProcessDocument_WithoutOverwrite
    <ComponentModel.Description("Provést automatickou předkontaci a zaúčtování? Provedení tohoto kroku přepíše ručně provedené změny v předkontacích a zaúčtování.")> Accountig_ProcessDocument_WithOverwrite
    <ComponentModel.Description("Provést přecenění podle aktuální skladové ceny?")> RevaluateAccordingToStockPrice
    <ComponentModel.Description("Pro vlastnost :  není zadána hodnota.")> Provide_ParamaterValue
    ''' <summary>
    ''' Value 861. The constant ends in a colon with no warehouse named in it.
    ''' </summary>
    <ComponentModel.Description("Pro provedení korekce převodu musíte být na skladě:")> Transfer_ToMakeCorrectionWarehousMustBe
    ''' <summary>
    ''' Value 862. Worked example: an invoice and a receipt together meet this text for collective
    ''' printing.
    ''' </summary>
    <ComponentModel.Description("Pro hromadný tisk je nutné vybrat stejné typy dokumentů.")> Provide_OnlySameDocumentType_ForCollectivePrint
    ''' <summary>
    ''' Value 863. Cancelled documents must be left out of collective printing.
    ''' </summary>
    <ComponentModel.Description("Pro hromadný tisk je nutné vybrat dokumenty které nejsou stornované.")> Provide_OnlyValidDocuments_ForCollectivePrint
    ''' <summary>
    ''' This minimum is 3 characters, while Provide_TwoCharsAtLeast asks for 2. Worked example: "ab"
    ''' meets that rule but not this one.
    ''' </summary>
    <ComponentModel.Description("Pro hledání musí být zadány nejméně 3 znaky.")> Provide_ThreeCharactersAtLeast
    ''' <summary>
    ''' Value 865. It asks whether to reset a completed stock intake.
    ''' </summary>
    <ComponentModel.Description("Vynulovat provedenou přejímku?")> Reset_StockIncomeProtocol
    <ComponentModel.Description("Odstranit vybranému dokladu příznak zpracování přes fiskální modul?")> Remove_CashRegisterProcessedMark
    ''' <summary>
    ''' Value 867. BaseLinkerPackageDeleteFailed (889) and BaseLinkerPackageDeleteSucceeded (890)
    ''' are the two outcomes.
    ''' </summary>
    <ComponentModel.Description("Odstranit balík ze systému Baselinker?")> Delete_BaseLinkerPackage
    ''' <summary>
    ''' Values 868 to 874 are "not provided" prompts, for account number, person, amount, import
    ''' name, barcode, variable symbol and action.
    ''' </summary>
    <ComponentModel.Description("Není zadáno číslo účtu.")> Provide_BankAccount
    <ComponentModel.Description("Není zadána osoba.")> Provide_Person
    <ComponentModel.Description("Není zadána částka.")> Provide_Amount
    <ComponentModel.Description("Není zadán název importu")> Provide_ImportName
    <ComponentModel.Description("Není zadán čárový kód.")> Provide_BarCode
    <ComponentModel.Description("Není vyplněn variabilní symbol dokladu!")> Provide_VariableSymbol
    <ComponentModel.Description("Zvolte akci, která se má provést.")> Provide_Action
    ''' <summary>
    ''' The trailing underscore keeps the name distinct from Access_Denied. The text matches
    ''' Access_Denied_ID_81003 apart from that member's final period.
    ''' </summary>
    <ComponentModel.Description("Editace této karty není pro tuto pobočku povolena. Oprávnění 81003")> Access_Denied_
    ''' <summary>
    ''' Value 876. This one limits the change to a supervisor.
    ''' Document_WithinLockedPeriod_CanNotBeChanged (877) refuses it outright.
    ''' </summary>
    <ComponentModel.Description("Doklad se nacházi v uzamčeném období. (pouze pro supervisora)")> Document_WithinLockedPeriod_CanNotBeChanged_SupervisorAccessRequired
    <ComponentModel.Description("Doklad se nachází v uzamčené účetní periodě a nelze v něm provádět změny.")> Document_WithinLockedPeriod_CanNotBeChanged
    ''' <summary>
    ''' Value 878. It is the cancellation counterpart of 877.
    ''' </summary>
    <ComponentModel.Description("Doklad se nachází v uzamčené účetní periodě a nelze ho stornovat.")> Document_WithinLockedPeriod_CanNotBeCaneled
    ''' <summary>
    ''' Same text as Provide_IssueDate, under a different member and number.
    ''' </summary>
    <ComponentModel.Description("Zadejte datum vystavení.")> Provide_IssuedDate
    ''' <summary>
    ''' Value 880. Duplication is cancelled because the folder's branches are set wrongly.
    ''' </summary>
    <ComponentModel.Description("Daná složka má chybně zadaná střediska. Duplikaci nelze provést.")> Error_InvalidBranchesForFolderSpecified_DuplicationCancelled
    <ComponentModel.Description("Vytvořit k označeným položkám zpětný list?")> CreateReturnNoteForSelectedItems
    ''' <summary>
    ''' Value 882. It asks whether to delete links to the chosen numbers.
    ''' </summary>
    <ComponentModel.Description("Přejete si odstranit spojení na vybraná čísla?")> Delete_Connection
    ''' <summary>
    ''' Same text as Delete_SelectedLink.
    ''' </summary>
    <ComponentModel.Description("Pokračovat v odstraňování?")> Delete_Continue
    <ComponentModel.Description("Odstranit vazby na skladové pozice?")> Delte_WarehouseLocationAssociation
    <ComponentModel.Description("Opravdu odstranit složku?")> Delete_SelectedFolder
    ''' <summary>
    ''' Value 886. The constant ends in a colon with no date.
    ''' </summary>
    <ComponentModel.Description("Obnovit odstraněné položky ke dni:")> Restore_DeletedItemsToDay
    ''' <summary>
    ''' Value 887. Items drawn as a discount in the document cannot be deleted.
    ''' </summary>
    <ComponentModel.Description("Nelze odstranit položky čerpané jako sleva v dokladu.")> Delete_CanNotProcess_UsedAsDiscount
    <ComponentModel.Description("Některé položky není možné odstranit.")> Delete_SomeItemsCanNotProcess
    <ComponentModel.Description("Balík BaseLinker se nepodařilo odstranit.")> BaseLinkerPackageDeleteFailed
    <ComponentModel.Description("Balík BaseLinker úspěšně odstraněn.")> BaseLinkerPackageDeleteSucceeded
    ''' <summary>
    ''' Value 891. It asks whether to re-book and overwrite the current accounting after the
    ''' internal document type changed.
    ''' </summary>
    <ComponentModel.Description("Typ interního dokladu byl změněn. Provést přeúčtování a přepsat aktuální?")> InternalDocTypeChanged_ProcessAccounting_ChangesWillBeOverriden
    ''' <summary>
    ''' Value 892. Once an employment has been active, the text refuses its deletion.
    ''' </summary>
    <ComponentModel.Description("Tento pracovní poměr byl aktivní a nelze ho odstranit, protože se k němu mohou vztahovat jiné záznamy v systému.")> Delete_CanNotProcess_AssociatedRecords
    ''' <summary>
    ''' Value 893. Existing tax write-offs are removed and replaced by the new proposal.
    ''' </summary>
    <ComponentModel.Description("Stávájící daňové odpisy budou odstraněny a nahrazeny nově navrženými. Chtete pokračovat ?")> ReplaceItemsTaxWriteOffWithNew
    <ComponentModel.Description("Smazat poznámku na vybraných položkách?")> Delete_SelectedItemsNoteNote
    ''' <summary>
    ''' Value 895. Deleting items requires being on the source warehouse.
    ''' </summary>
    <ComponentModel.Description("Pro smazání položek musíte být na zdrojovém skladu.")> Delete_CanNotProceed_UserHasToBeOnSourceWarehouse
    ''' <summary>
    ''' Value 896. It asks whether to reverse the warehouse write and then delete.
    ''' </summary>
    <ComponentModel.Description("Položky jsou již zapsány na sklad. Pokusit se vrátit tuto operaci a odstranit položky?")> Delete_ItemsProcessed_TryReverseOperation
    <ComponentModel.Description("Položky lze odstranit pouze v objednávce.")> ItemsCanBeDeletedWithinOrderOnly
    ''' <summary>
    ''' Value 898. Print_StartPrinting_Labels_Count (1000) asks a similar count question with
    ''' different wording.
    ''' </summary>
    <ComponentModel.Description("Vytisknout  štítky? Počet:")> Print_Labels_Count

    '--------------------------------
    <ComponentModel.Description("V pořádku.")> ok_
    ''' <summary>
    ''' Value 900. Provide_ExRate is the rate prompt; Provide_NewEchangeRate (578) is for a new
    ''' rate.
    ''' </summary>
    <ComponentModel.Description("Zadejte kurz.")> Provide_ExRate
    <ComponentModel.Description("Neznámý typ záznamu.")> UnknownRecordType
    <ComponentModel.Description("Neznámá chyba.")> UnknownError
    <ComponentModel.Description("Neplatný formát data.")> Invalid_DateForma
    ''' <summary>
    ''' Value 904. The text holds a Czech sentence and an English question, joined by a period with
    ''' no space.
    ''' </summary>
    <ComponentModel.Description("Nezdarilo se ulozeni nastavenych hodnot.Exit dialog without saving?")> Dialog_SaveFailed_CloseWithoutSaving
    <ComponentModel.Description("Zadejte validní číslo.")> Provide_ValidNumber
    <ComponentModel.Description("Zadejte klíč.")> Provide_Key
    ''' <summary>
    ''' Value 907. When nothing is marked, the text offers to print for the whole basket.
    ''' </summary>
    <ComponentModel.Description("Nejsou značené žádné položky. Vytisknout nabídku pro celý košík?")> Basket_SelectionEmpty_CreateForAllItems
    ''' <summary>
    ''' Value 908. It states the program will close. Invalid_PIN (909) carries no such statement.
    ''' </summary>
    <ComponentModel.Description("Nesprávný PIN. Program bude ukončen.")> Invalid_PIN_ProgramCloses
    <ComponentModel.Description("Nesprávný PIN.")> Invalid_PIN
    <ComponentModel.Description("Nepodporovaný typ dokladu pro tisk.")> Print_DocumentFormatNotSupported
    <ComponentModel.Description("Nepodařilo se sejmout obraz ze skeneru.")> Scanner_ReadingFailed
    <ComponentModel.Description("Zvolte typ záznamu.")> Provide_RecordType
    <ComponentModel.Description("Zadejte částku převodu.")> Provide_TransferAmount
    <ComponentModel.Description("Zadejte text výstrahy.")> Provide_WarningText
    <ComponentModel.Description("Zadejte popis.")> Provide_Description
    <ComponentModel.Description("Zadejte kód banky.")> Provide_BankCode
    <ComponentModel.Description("Není vybráno skenovací zařízení.")> Provide_Scanner
    <ComponentModel.Description("Zvolte doklad ke spárování.")> Provide_DocumentToAssociate
    ''' <summary>
    ''' Value 919. Items_SelectionEmpty (368) is shorter and does not mention the operation.
    ''' </summary>
    <ComponentModel.Description("Není vybrána žádná položka k provedení požadované operace.")> Items_ValidSelectionEmpty
    <ComponentModel.Description("Zadejte cenu k importu.")> Provide_PriceToImport
    <ComponentModel.Description("Zvolte statistiku.")> Provide_Statistic
    ''' <summary>
    ''' Value 922. The payment method must allow the advance payment to be changed.
    ''' </summary>
    <ComponentModel.Description("Není vybrána platební metoda povolující ovlivňovat platbu předem.")> Provide_PaymentMethodSupportingAdvancePayment
    ''' <summary>
    ''' Same text as Provide_TableToImport.
    ''' </summary>
    <ComponentModel.Description("Zvolte databázi nebo tabulku z importovaného souboru.")> Provide_DatabaseOrTableFromImportFile
    <ComponentModel.Description("Zadejte název databáze.")> Provide_DatabaseName
    <ComponentModel.Description("Zvolte zdrojovou položku.")> Provide_SourceItem
    <ComponentModel.Description("Zvolte účet.")> Provide_Account
    <ComponentModel.Description("Zvolte typ interního dokladu.")> Provide_InternalDocType
    <ComponentModel.Description("Zadejte katalogovu kartu dodavatele.")> Provide_CatalogSubItem
    <ComponentModel.Description("Zvolte obchodní případ.")> Provide_BusinessCase
    <ComponentModel.Description("Zvolte způsob platby.")> Provide_PaymentMethod
    <ComponentModel.Description("Označte jednu položku.")> Provide_OneSelectedItem
    <ComponentModel.Description("Zvolte vlastnost.")> Provide_Attribute
    ''' <summary>
    ''' Value 933. FTP_UploadSucceeded (934) and its data-file (935) and semaphore-file (936)
    ''' variants follow.
    ''' </summary>
    <ComponentModel.Description("FTP spojení selhalo.")> FTP_ConnectionFailed
    <ComponentModel.Description("FTP upload úspěšně dokončen.")> FTP_UploadSucceeded
    <ComponentModel.Description("FTP upload (datový soubor) úspěšně dokončen.")> FTP_UploadSucceeded_DataFile
    <ComponentModel.Description("FTP upload (soubor smeforu) úspěšně dokončen.")> FTP_UploadSucceeded_SemaphoreFile
    ''' <summary>
    ''' Values 937 to 943 are date prompts, each naming a different date: general, movement,
    ''' evaluation, assignment, maturity, transaction and accounting.
    ''' </summary>
    <ComponentModel.Description("Zadejte datum.")> Provide_Date
    <ComponentModel.Description("Zadejte datum pohybu.")> Provide_MovementDate
    <ComponentModel.Description("Zadejte datum posouzení.")> Provide_EvaluationDate
    <ComponentModel.Description("Zadejte datum přidělení.")> Provide_AssociateDate
    <ComponentModel.Description("Zadejte datum splatnosti.")> Provide_MaturityDate
    <ComponentModel.Description("Zadejte datum transakce.")> Provide_TransactionDate
    <ComponentModel.Description("Zadejte datum účetní operace.")> Provide_AccountingDate
    ''' <summary>
    ''' Value 944 for location labels and 945 for labels in general.
    ''' </summary>
    <ComponentModel.Description("Zahájit tisk pozičních štítků?")> Print_StartPrinting_LocationLabels
    <ComponentModel.Description("Zahájit tisk štítků?")> Print_StartPrinting_Labels
    <ComponentModel.Description("Dodavatel není nakonfigurován pro EDI komunikaci.")> EDI_SupplierNotConfigured
    ''' <summary>
    ''' Value 946. It is a short state text for a locked document.
    ''' </summary>
    <ComponentModel.Description("Doklad je uzamčen.")> Document_IsLocked
    <ComponentModel.Description("Inventura je uzavřena a nelze ji editovat.")> Inventory_Closed_CanNotEdit
    <ComponentModel.Description("Karta partnera neexistuje.")> Partner_NotFound
    ''' <summary>
    ''' Value 950. It asks whether to mark the document as printed through the fiscal module.
    ''' </summary>
    <ComponentModel.Description("Nastavit vybranému dokladu příznak Tisknuto přes fiskální modul?")> Document_MarkAsProcessedViaCashRegister
    <ComponentModel.Description("Zadejte popis majetku.")> Provide_PropertyDescription
    <ComponentModel.Description("Zvolte druh práce. ")> Provide_WorkType
    <ComponentModel.Description("Zvolte druh pracovního poměru.")> Provide_EmploymentType
    <ComponentModel.Description("Zadejte název svátku. ")> Provide_HolidayName
    <ComponentModel.Description("Zadejte název organizace.")> Provide_OrganizationName
    <ComponentModel.Description("Zadejte platnost od.")> Provide_ValidFrom
    <ComponentModel.Description("Nebyla vyplněna škola. Vzdělání")> Provide_SchoolName
    <ComponentModel.Description("Vyplněte všechny požadované informace.")> Provide_MandatoryInformations
    ''' <summary>
    ''' Value 959. The default transport is missing both in the global settings and on the chosen
    ''' partner.
    ''' </summary>
    <ComponentModel.Description("Nemáte nastavenou výchozí dopravu v globálním nastavení (Eshop v9 B2C - výchozí doprava) nebo u vybraného partnera.")> Configure_B2C_DefaultTransport
    ''' <summary>
    ''' Value 960. Print_NoDataToPrint (452) is a related text about having no data.
    ''' </summary>
    <ComponentModel.Description("Nejsou označené žádné položky k tisku.")> Print_SelectionEmpty
    '------
    <ComponentModel.Description("Zvolte cílový sklad.")> Provide_DestinationWarehouse
    <ComponentModel.Description("Zvolte primárního dodavatele.")> Provide_PrimarySupplier
    <ComponentModel.Description("Zvolte zdrojový sklad.")> Provide_SourceWarehouse
    <ComponentModel.Description("Zadejte DIČ.")> Provide_VATID
    ''' <summary>
    ''' Value 965. It asks whether to overwrite the recipient from the partner or establishment
    ''' card.
    ''' </summary>
    <ComponentModel.Description("Přejete si přepsat informace o příjemci aktuálním nastavením z karty partnera/provozovny?")> Overwrite_AddressFromPartnerCard
    ''' <summary>
    ''' Sign rule, paired with Provide_Amount_Negative. A receivable of 500 is entered as 500, and a
    ''' liability of 500 as -500. Zero meets neither text.
    ''' </summary>
    <ComponentModel.Description("U pohledávky musí být částka vždy kladné číslo.")> Provide_Amount_Positive
    ''' <summary>
    ''' Value 967. This pairs with the receivable rule just above. Worked example: a liability of
    ''' −500 passes and +500 fails.
    ''' </summary>
    <ComponentModel.Description("U závazku musí být částka vždy záporné číslo.")> Provide_Amount_Negative
    <ComponentModel.Description("Zadejte datum do.")> Provide_DateTo
    <ComponentModel.Description("Zadejte TecDOC číslo.")> Provide_TecDOCNumber
    ''' <summary>
    ''' Value 970. An IBAN in the wrong format meets this text.
    ''' </summary>
    <ComponentModel.Description("Zadejte IBAN ve správném formátu.")> Provide_ValidFormatIBAN
    <ComponentModel.Description("Zadejte číslo účtu protistrany.")> Provide_CounterpartyAccount
    ''' <summary>
    ''' Value 972. It asks whether to continue when the open shift's date differs from today.
    ''' </summary>
    <ComponentModel.Description("Datum otevřené pracovní směny není shodné s aktuálním datumem. Chcete pokračovat ?")> OpenedDateNotEqualToCurrentDate_Continue
    <ComponentModel.Description("Datum vystavení interního dokladu bylo změněno. Přeúčtovat doklad?")> InternalDocument_DateChanged_Reaccount
    ''' <summary>
    ''' Value 974. The text asks for a positive number. Worked example: 5 passes, while 0 and −5
    ''' fail.
    ''' </summary>
    <ComponentModel.Description("Zadejte kladné číslo.")> Provide_AbsoluteNumber
    <ComponentModel.Description("Doklad byl zkontrolován na formální správnost a nelze provádět změny položek.")> DocumentApproved_ChangesProhibited
    <ComponentModel.Description("Doklad je prázdný.")> Document_IsEmpty
    ''' <summary>
    ''' Value 977. Document_Cancelled_EditDisabled (1009) adds that no changes are allowed.
    ''' </summary>
    <ComponentModel.Description("Doklad je stornován.")> Document_Canceled
    <ComponentModel.Description("Doklad je archivován a nelze provádět změny.")> Document_Archived_EditDisabled
    <ComponentModel.Description("Doklad má uzamčený přejímací protokol a nelze v něm provádět změny zboží.")> DocumentCheckListClosed_GoodsCanNotEdit
    <ComponentModel.Description("Doklad neexistuje.")> Document_DoesNotExist
    ''' <summary>
    ''' Value 981. The text blocks the operation when any item has a later stock movement.
    ''' </summary>
    <ComponentModel.Description("Požadovanou operaci nelze provést protože některá z položek má následný skladový pohyb..")> Document_ContainsFIFOItems_CanNotCancel
    <ComponentModel.Description("Doklad nemá uzamčený přejímací protokol. Nelze provádět převody.")> Document_CheckListOpen_TransferDenied
    ''' <summary>
    ''' Value 983. The user's rights allow unlinking the item, so the text asks to continue.
    ''' </summary>
    <ComponentModel.Description("Doklad se nachází v uzamčeném období avšak Vaše oprávnění umožňuje odpojení položky. Pokračovat?")> Document_InLockedPeriod_AdminRight_Continue
    ''' <summary>
    ''' Value 984. Cancelling is refused; the text directs the user to create a cancellation
    ''' document.
    ''' </summary>
    <ComponentModel.Description("Doklad tištěný přes fiskální pokladnu nelze stornovat. Vytvořte storno doklad.")> Document_WrittenToCashRegister_CancelDenied
    ''' <summary>
    ''' Values 985 to 987 require a reason for a discount, a cancellation and a return.
    ''' </summary>
    <ComponentModel.Description("Důvod slevy musí být uveden.")> Provide_DiscountPurpose
    <ComponentModel.Description("Důvod stornování musí být uveden.")> Provide_CancellingPurpose
    <ComponentModel.Description("Důvod vrácení musí být určen.")> Provide_ReturningPurpose
    ''' <summary>
    ''' Value 988. Access_Denied_ (875) has the same text without the final period.
    ''' </summary>
    <ComponentModel.Description("Editace této karty není pro tuto pobočku povolena. Oprávnění 81003.")> Access_Denied_ID_81003
    ''' <summary>
    ''' Value 989. Worked example: choosing two types meets this text.
    ''' </summary>
    <ComponentModel.Description("Zvolte jen jeden typ.")> Items_OnlyOneType
    <ComponentModel.Description("Zvolte nejméně jeden měsíc.")> Items_SelectOneMonthAtLeast
    <ComponentModel.Description("Zvolte nejméně jeden rok.")> Items_SelectOneYearAtLeast
    <ComponentModel.Description("Přejete si aktualizovat informace o dodavateli ve vybraných dokladech ?")> Update_SupplierInSelectedDocuments
    <ComponentModel.Description("Přejete si doplnit informace o zákazníkovi?")> Update_CustomerInformations
    ''' <summary>
    ''' Value 994 for return-note items. CreateCorrectionToReclamation (995) is for claims.
    ''' </summary>
    <ComponentModel.Description("Přejete si k vybraným položkám zpětných listů vytvořit dobropis?.")> CreateCorrectionToReturnDoc
    <ComponentModel.Description("Přejete si k vybraným reklamacím vytvořit dobropis?.")> CreateCorrectionToReclamation
    <ComponentModel.Description("Obnovit soubor z vybrané zálohy?")> Filte_RestoreFromBackup
    <ComponentModel.Description("Vyhodnotit stav jednotlivých reklamací?")> Reevaluate_Reclamation
    <ComponentModel.Description("Vystavit k dokladu penalizační fakturu?")> CreatePenaltyInvoice
    ''' <summary>
    ''' Value 999. Transfer_Changed_CanNotAddItem (853) is the add-item counterpart.
    ''' </summary>
    <ComponentModel.Description("Převod je již zapsán na sklad a nelze ho měnit.")> Transfer_Changed_CanNotEdit
    ''' <summary>
    ''' Value 1000. The constant ends in a colon with no count.
    ''' </summary>
    <ComponentModel.Description("Zahájit tisk štítků? Počet:")> Print_StartPrinting_Labels_Count
    <ComponentModel.Description("Přepsat informace o odběrateli?")> Overwrite_CustomerInformations
    <ComponentModel.Description("Akci je možné nastavit jen v košíku konkrétního zákazníka.")> Basket_CustomerMustBeSelectedForAction
    ''' <summary>
    ''' Value 1003. Automatic pricing works only in supplier mode, not in group mode.
    ''' </summary>
    <ComponentModel.Description("Automatické ocenění není možné v režimu inventury na skupiny (pouze v režimu na dodavatele).")> Inventory_AuomatedPriceCheckNotAvailableInCatalogItemMode
    <ComponentModel.Description("Bankovní účet byl přidán k partnerovi.")> BankAccount_AddedToPartner
    ''' <summary>
    ''' The stated range is 1 to 31 inclusive: 0 and 32 fail, 1 and 31 pass.
    ''' Provide_ValidMonthNumber states 1 to 12 the same way.
    ''' </summary>
    <ComponentModel.Description("Den musí být číslo v rozmezí 1 - 31. ")> Provide_DayInValidRange
    <ComponentModel.Description("Do meziskladové objednávky nelze ručně přidávat položky.")> Order_CanNotAddItemToOrderFromBranch
    <ComponentModel.Description("Dobropis se nepodařilo vystavit.")> Document_CreateCorrectionFailed
    ''' <summary>
    ''' Values 1008 to 1011 are edit refusals, each for a different reason: stocked, cancelled,
    ''' printed through the fiscal module, or printed.
    ''' </summary>
    <ComponentModel.Description("Doklad je přijmut na sklad. Středisko nelze změnit.")> Document_ProcessedToWhs_EditDisabled
    <ComponentModel.Description("Doklad je stornován a nelze v něm provádět změny.")> Document_Cancelled_EditDisabled
    <ComponentModel.Description("Doklad je vytištěn přes fiskální modul a nelze v něm provádět změny.")> Document_InFisclaRegister_EditDisabled
    <ComponentModel.Description("Doklad je vytištěn a nelze v něm provádět změny.")> Document_Printed_EditDisabled
    <ComponentModel.Description("Funkce je v tomto místě nedostupná.")> FunctionNotAvailableForSelection
    <ComponentModel.Description("Funkce se připravuje.")> Function_CommingSoon
    <ComponentModel.Description("GTU kód úspěšně nahrazen u vybraných produktů.")> GTUCode_SelectionReplaceFinished
    <ComponentModel.Description("Hledaná položka nebyla nalezena.")> Search_ItemNotFound
    ''' <summary>
    ''' Value 1016. Provide_ThreeCharactersAtLeast (864) asks for one more character. Worked
    ''' example: "ab" passes here.
    ''' </summary>
    <ComponentModel.Description("Hledaný text musí mít alespoň 2 znaky.")> Provide_TwoCharsAtLeast
    ''' <summary>
    ''' Value 1017. The text sets out both answers: with the link, items with minicrosses from
    ''' synchronisation are left out; without it, all rows are exported with no group number or
    ''' manufacturer.
    ''' </summary>
    <ComponentModel.Description("Chcete exportovat i vazbu na číslo skupiny a výrobce?(Pokud ano, nevyexportují se položky s nevlastními minicrossy (=vzniklými synchronizací).)(Pokud ne, vyexportují se všechny řádky ale bez čísla skupiny a bez výrobce.)Exportovat s vazbou na kartu?")> Supplier_PriceListExport_WithConnectionOnly
    <ComponentModel.Description("Chcete přepsat i maloobchodní cenu?")> Overwrite_RetailPrice
    <ComponentModel.Description("Chyba při načítání konfiguračního souboru.")> LoadingError_ConfigurationFile
    <ComponentModel.Description("Chyba při odesílání nákladového listu do systému Label-Printer.")> SendingError_PackingListToLabelPrinter
    <ComponentModel.Description("Chyba při ověřování položky reklamace.")> ValidationError_ReclamationItem
    <ComponentModel.Description("Chyba při provádění dotazu.")> ExecutionError_SQLQuery
    <ComponentModel.Description("Chyba při určení druhu dokladu.")> InvalidDocumentType
    <ComponentModel.Description("Složka s tímto ID nenalezena.")> Folder_IDNotFound
    <ComponentModel.Description("Zadejte ID výtrobce v TecDOC.")> Provide_TecDOCBrandID
    <ComponentModel.Description("Import byl přerušen.")> Import_Interrupted
    ''' <summary>
    ''' Value 1027 is import from orders. Import_FromFile (1028) is import from a file.
    ''' </summary>
    <ComponentModel.Description("Importovat z objednávek.")> Import_FromOrders
    <ComponentModel.Description("Importovat ze souboru.")> Import_FromFile
    ''' <summary>
    ''' Value 1029 blocks negative items on an invoice. Document_NegativeItemsBlockedToReceipt
    ''' (1030) does the same for a receipt.
    ''' </summary>
    <ComponentModel.Description("Je blokován výdej záporných položek do faktury.")> Document_NegativeItemsBlockedToInvoice
    <ComponentModel.Description("Je blokován výdej záporných položek do paragonu.")> Document_NegativeItemsBlockedToReceipt
    <ComponentModel.Description("Je potřeba vytvořit sektor/y.")> WMS_CreateSectors
    ''' <summary>
    ''' Ends in "Stanovený limit:" with no value in the constant. Unlike
    ''' InvoiceCashLimitOverload_ReceiptCanNotBeIssued, it carries no format pattern.
    ''' </summary>
    <ComponentModel.Description("Je překročen maximální limit pro vystavení faktury za hotové.Fakturu nelze vystavit pokud neupravíte nastavení zákazníka na převodní příkaz. Stanovený limit:")> Document_InvoiceCashLimitExceeded_LimitAmount
    ''' <summary>
    ''' Value 1033. It is the receipt counterpart of the invoice limit text above; it also ends in a
    ''' colon with no amount.
    ''' </summary>
    <ComponentModel.Description("Je překročen maximální limit pro vystavení paragonu.Paragon nelze vystavit. Stanovený limit:")> Document_ReceiptCashLimitExceeded_LimitAmount
    ''' <summary>
    ''' Value 1034. A document with a linked payment cannot be cancelled.
    ''' </summary>
    <ComponentModel.Description("K dokladu se váže úhrada a nelze ho stornovat.")> Document_HasAssociatedPayment_CanNotBeCanceled
    ''' <summary>
    ''' Value 1035. Worked example: an item that already has one credit note cannot get a second.
    ''' </summary>
    <ComponentModel.Description("K položce je již vystaven dobropis a nelze k ní vystavit dobropis nový.")> DocumentItem_HasAssociatedCorrection
    ''' <summary>
    ''' Value 1036 for renaming. Category_CanNotMove (1037) is for moving.
    ''' </summary>
    <ComponentModel.Description("Kategorii nelze přejmenovat.")> Category_CanNotRename
    <ComponentModel.Description("Kategorii nelze přesunout.")> Category_CanNotMove

    <ComponentModel.Description("Zadejte kód banky protistrany.")> Provide_CounterpartyBankCode
    ''' <summary>
    ''' Value 1039. Worked example: with work ending at 16:00, a break ending at 16:00 fails the
    ''' stated rule and one ending at 15:30 passes. The literal ends with a space.
    ''' </summary>
    <ComponentModel.Description("Konce přestávky musí být menší než konec práce. ")> BrakeEndMustBeLessThanWorkEnd
    <ComponentModel.Description("Košík neobsahuje položky které je možné ihned prodat.")> Basket_NotContaisItemsToInstantSell
    ''' <summary>
    ''' Value 1041. It asks whether to issue everything in a basket that holds extra items.
    ''' </summary>
    <ComponentModel.Description("Košík obsahuje více položek. Vydat všechny položky v košíku?")> Basket_ContainsExtraItems_ExpediteAllItems
    <ComponentModel.Description("Zadejte správný kurz pro DPH.")> Provide_ValitExRate_VAT
    ''' <summary>
    ''' Value 1043. Worked example: 0 and 13 fail, 1 and 12 pass. The literal ends with a space.
    ''' </summary>
    <ComponentModel.Description("Měsíc musí být číslo v rozmezí 1 - 12. ")> Provide_ValidMonthNumber
    <ComponentModel.Description("Název firmy musí být vyplněn.")> Provide_CompanyName
    <ComponentModel.Description("Zadejte datum ve správném formátu.")> Provide_ValidDateTimeFormat
    <ComponentModel.Description("Položky dokladu nebyly příjmuty na sklad. Tisk skladové příjemky nelze provést.")> DeliveryNote_ItemsUnsavedToWhs_CanNotPrint
    ''' <summary>
    ''' Value 1047. It states that no work shift is open.
    ''' </summary>
    <ComponentModel.Description("Není otevřená pracovní směna.")> CashRegister_WorkDayNotOpened
    <ComponentModel.Description("Reklamace není posouzena.")> Reclamation_NotEvaluated
    <ComponentModel.Description("Skladový dokument neexistuje.")> Deliveryote_doesNotExists
    <ComponentModel.Description("Soubor neobsahuje žádné záznamy.")> File_IsEmpty
    <ComponentModel.Description("Soubor se nepodařilo uložit.")> File_SaveFailed
    <ComponentModel.Description("Status objednávky nastaven na výchozí hodnoty.")> Order_StatusSetToDefault
    ''' <summary>
    ''' Value 1053. Both parties of the contract must be filled in.
    ''' </summary>
    <ComponentModel.Description("Strany smlouvy musí být vyplněny.")> Provide_AgrrementSides
    ''' <summary>
    ''' Value 1054. It reports that the replacement already exists.
    ''' </summary>
    <ComponentModel.Description("Náhrada již existuje.")> ReplacingItem_AlreadyExists
    ''' <summary>
    ''' Same text as ItemAlreadyExist.
    ''' </summary>
    <ComponentModel.Description("Položka již existuje.")> Item_AlreadyExists
    <ComponentModel.Description("Výrobce již existuje.")> Manufacturer_AlreadyExists
    <ComponentModel.Description("Tato kombinace již v tomto konkurenčním ceníku existuje.")> CompetitorPriceListCombinationExists
    ''' <summary>
    ''' Value 1058. DeliveryNote_AlreadyPrinted_Continue (168) asks nearly the same.
    ''' </summary>
    <ComponentModel.Description("Skladová výdejka byla již vytištěna. Tisknout znovu?")> DeliveryNotePrinted_PrintAnyway
    <ComponentModel.Description("Doklad nemá žádné položky k vyskladnění.")> Document_HasNoItemsToWriteOnStock
    <ComponentModel.Description("Katalogová karty již v seznamu existuje.")> CatalogItem_AlreadyExistsInList
    <ComponentModel.Description("Tento produkt nemá skladovou kartu. Přejete si ji nyní vytvořit?")> CatalogItem_HasNoStockCard_Create
    ''' <summary>
    ''' Value 1062. The constant ends in a colon with no user named.
    ''' </summary>
    <ComponentModel.Description("Tento převod může podepsat pouze správce nebo uživatel:")> Transfer_CanWriteOnlyPerson
    ''' <summary>
    ''' Value 1063 is for too little stock. CatalogItem_NoOnStock (1064) is for none at all.
    ''' </summary>
    <ComponentModel.Description("Zboží není skladem v dostatečném množství.")> CatalogItem_InsufficientQuantity
    <ComponentModel.Description("Zboží není skladem.")> CatalogItem_NoOnStock
    <ComponentModel.Description("Tuto akci nelze provádět u záporných položek.")> Action_NotAvailableForNegativeItems
    ''' <summary>
    ''' Value 1066. The constant ends in a colon with no person named.
    ''' </summary>
    <ComponentModel.Description("Uzamčený přejímací protokol může měnit pouze osoba:")> Document_LockedCheckListCanOpenOnly_PersonName
    <ComponentModel.Description("Přidejte propojení na doklad.")> Provide_DocumentAssociation
    <ComponentModel.Description("Přidejte propojení na doklad o záloze.")> Provide_AdvancePaymentDocAssociation
    ''' <summary>
    ''' Value 1069. A link to the supplier order must exist.
    ''' </summary>
    <ComponentModel.Description("Vazba na objednávku dodavatele musí být vytvořena.")> Order_AssociationMustExists
    <ComponentModel.Description("Upravte prosím výběr pouze na jednu dopravu.")> Selection_SelectOnlyOneTransport
    ''' <summary>
    ''' Value 1071. Orders_ItemsWithoutPriceFound_ContinueAnyway (1224) asks a nearly identical
    ''' question.
    ''' </summary>
    <ComponentModel.Description("V označených objednávkách byly nalezeny položky s nulovou cenou. Chcete pokračovat?")> Orders_SelectionContainsItemsWithouPrice_Continue
    ''' <summary>
    ''' Value 1072. The constant ends in ": " with no currency.
    ''' </summary>
    <ComponentModel.Description("Všechny doklady v tomto zápočtu musejí být v měně: ")> AllItemsInDocumentMustBeInCurrency
    ''' <summary>
    ''' Value 1073. Worked example: basket items in two currencies meet this text.
    ''' </summary>
    <ComponentModel.Description("Všechny položky košíku musí být vloženy ve stejné měně.")> Basket_ItemsMustBeInSameCurrency
    ''' <summary>
    ''' Value 1074. All chosen return notes must be written to the same warehouse.
    ''' </summary>
    <ComponentModel.Description("Všechny vybrané zpětné listy musejí být zapsány na stejný sklad.")> SelectedReturnNotes_MustByOnSameWarehouse
    <ComponentModel.Description("Vybraná karta naní skladem v dostatečném množství.")> SelectedItem_InsuficientQuantity
    <ComponentModel.Description("Měna účtu se liší od měny dokladu. Přejete si pokračovat?")> Document_AccountCurrencyDiffersFromDocCurrency_Continue
    <ComponentModel.Description("Vymazat označené položky seznamu pro částečné naskladnění?")> Document_DeleteItemsForPartialWarehouseProcessing
    ''' <summary>
    ''' Value 1078. The constant ends in ": " with no description.
    ''' </summary>
    <ComponentModel.Description("Inicializace modulu se nezdařila. Popis: ")> InitializationFailed
    <ComponentModel.Description("K položce se účtuje jeden nebo více příplatků. Přejete si přidat příplatky automaticky?")> Document_AddSurchargesAutomatically
    ''' <summary>
    ''' Value 1080. The MSG001 suffix is only part of the name; CashRegister_MSG001 and MSG002 are
    ''' 1081 and 1082.
    ''' </summary>
    <ComponentModel.Description("K produktu se váže zboží, které není na skladě v dostatečném množství. Chcete i přesto zboží přidat do košíku?")> Basket_MSG001
    <ComponentModel.Description("K tomuto počítači je připojen fiskální modul. Skutečně chcete provést tisk bez zápisu do fiskální paměti?")> CashRegister_MSG001
    ''' <summary>
    ''' Value 1082. The fiscal module name in the text is literal; the constant is fixed.
    ''' </summary>
    <ComponentModel.Description("K vybrané formě úhrady nemáte definován typ úhrady v nastavení fiskálního modulu FT 4000.")> CashRegister_MSG002
    <ComponentModel.Description("K vybranému zákazníkovi nebyly nalezeny žádně položky k vychystání.")> Partner_NoItemsToPrepare
    <ComponentModel.Description("Katalogová karta neexistuje.")> CatalogItem_DoesNotExist
    ''' <summary>
    ''' Value 1085. Worked example: card A cannot be added as a replacement of card A.
    ''' </summary>
    <ComponentModel.Description("Karta nemůže být náhradou sama sobě.")> CatalogItem_CanNotAddItself
    <ComponentModel.Description("Katalogová karta nemá vyplněné potřebné údaje pro zobrazení detailu TecDoc.")> CatalogItem_InsufficientInfoToShowTecDOC
    ''' <summary>
    ''' Value 1087 offers to activate an archived card. Emploee_AlreadyExists (1088) only reports
    ''' the duplicate. Emploee_AlreadyExistsAndWillBeAssociated (1223) links to a user card.
    ''' </summary>
    <ComponentModel.Description("Karta zaměstnance s tímto rodným číslem již existuje ale je archivována. Přejete si kartu aktivovat?")> Emploee_AlreadyExistsArchived_Activate
    <ComponentModel.Description("Karta zaměstnance s tímto rodným číslem již existuje.")> Emploee_AlreadyExists
    <ComponentModel.Description("Karty mají rozdílné nastavení evidování sériových čísel. Převádět lze pouze mezi kartami, která mají toto nastavení stejné.")> CatalogItem_ConfigurationForSeralNumbersDiffers
    ''' <summary>
    ''' Value 1090. The constant ends in ": " with no user named.
    ''' </summary>
    <ComponentModel.Description("Pro odblokování kasy požádejte uživatele: ")> CashDesk_BlockedByUser_AskForUnblocking
    <ComponentModel.Description("Katalogová karta nemá žádného dodavatele a nelze tak vytisknout štítek na zboží.")> CatalogItem_NoSuppliers_CanNotPrintLabel
    ''' <summary>
    ''' Value 1092. Worked example: swapping two customers from different countries meets this text.
    ''' </summary>
    <ComponentModel.Description("Lze změnit pouze odběratele se stejným státem.")> Partners_OnlySameCountryCanSwap
    <ComponentModel.Description("Označte položky pouze jednoho dodavatele.")> Provide_OneSupplierItemsOnly
    ''' <summary>
    ''' The cap covers both discount and surcharge. Worked example: 12000 % is above the cap and the
    ''' text says the value is set to 9999 %.
    ''' </summary>
    <ComponentModel.Description("Maximální výše slevy/přirážky je 9999%. Rabat bude upraven na nejvyšší přípustnou hodnotu.")> Discount_MaxIs9999Percent_Changed
    ''' <summary>
    ''' Value 1095. Worked example: issue notes from two customers meet this text.
    ''' </summary>
    <ComponentModel.Description("Musí být označeny výdejky jednoho zákazníka.")> Selection_SelectOnlyOneCustomerItems
    <ComponentModel.Description("Musíte vybrat formát exportu.")> Provide_ExportFormat
    ''' <summary>
    ''' Joined with + like the other multi-part texts. The first piece ends on a period with no
    ''' space, so the sentences run together unless a space is written into a literal.
    ''' </summary>
    <ComponentModel.Description("Mezi vybranými položkami se nachází položka, která již byla alespoň z části vrácena." +
                                 "Přímo z dokladu lze vytvořit zpětný list pouze na kompletní vydané množství.")> ReturnDoc_MSG001
    ''' <summary>
    ''' Value 1098. The two literals join as with ReturnDoc_MSG001 (1097); the second sentence
    ''' starts right after the period.
    ''' </summary>
    <ComponentModel.Description("Mezi vybranými položkami se nachází služby nebo jiné nezbožové položky." +
                                 "Přímo z dokladu lze vytvořit zpětný list pouze na zboží.")> ReturnDoc_MSG002
    ''' <summary>
    ''' Value 1099. Return notes cannot be issued for items with a negative quantity.
    ''' </summary>
    <ComponentModel.Description("Mezi vybranými položkami se nachází vrácené položky." +
                                 "Na položky se záporným množstvím nelze vystavit zpětný list.")> ReturnDoc_MSG003
    ''' <summary>
    ''' Value 1100. The text only asks about re-booking.
    ''' InternalDocTypeChanged_ProcessAccounting_ChangesWillBeOverriden (891) also says changes will
    ''' be overwritten.
    ''' </summary>
    <ComponentModel.Description("Doklad byl změněn. Přejete si doklad přeúčtovat?")> Document_TypeChanged_ProcessAccounting_ChangesWillBeOverriden
    <ComponentModel.Description("Na tomto skladě již existuje stejná pozice.")> WMS_LocationAlreadyExist
    <ComponentModel.Description("Na základě zadaných pravidel nebyla vytvořena žádná objednávka.")> Order_BasedOnGivenRulesNoOrderCreated
    ''' <summary>
    ''' Value 1103. It asks whether to save despite items with a zero price.
    ''' </summary>
    <ComponentModel.Description("Nalezeny položky s nulovou cenou. Přesto uložit?")> SavingChanges_ItemsWithouPriceFound_Continue
    <ComponentModel.Description("Chyba stažení nahrávky na disk.")> VoiceRecord_DownloadFailed
    <ComponentModel.Description("Nastavení importu není správné. Import nelze spustit.")> Import_InvalidConfiguration
    ''' <summary>
    ''' Value 1106. The constant ends in ": " with no date.
    ''' </summary>
    <ComponentModel.Description("Nejnižší datum zavedení pokladního dokladu je: ")> Document_NewestDateIs
    <ComponentModel.Description("Zadejte body.")> Provide_Points
    <ComponentModel.Description("Zadejte čeprané body.")> Provide_UsedPoints
    <ComponentModel.Description("Žádné registrované emaily k odeslání newsletteru.")> Provide_EmailsForNewsletter
    ''' <summary>
    ''' Value 1110. The text states that the offset will be saved because documents are paid by it.
    ''' </summary>
    <ComponentModel.Description("Některé doklady jsou uhrazeny tímto zápočtem. Zápočet bude uložen.")> Offseting_SomeDocumentsAssociated_Saving
    ''' <summary>
    ''' Value 1111. The operation stops when another user is processing any of the items.
    ''' </summary>
    <ComponentModel.Description("Některé nebo všechny položky jsou právě zpracovávány jiným uživatelem. Operaci nelze dokončit.")> Items_ProcessedByAnotherUser_CanNotContinue
    <ComponentModel.Description("Některé položky převodníku dodavatele nelze exportovat. Budou exportovány jen položky, které exportovat lze.")> Minicross_ItemExportLimited
    ''' <summary>
    ''' Value 1113 offers to continue. Items_InsufficientQuantity_SupervisorAccessRequired (1114)
    ''' requires a fix or an administrator.
    ''' </summary>
    <ComponentModel.Description("Některé položky nejsou skladem v dostatečném množství nebo nemají skladovou cenu. Pokračovat ve zpracování?")> Items_InsufficientQuantity_ContinueProcessing
    <ComponentModel.Description("Některé položky nejsou skladem v dostatečném množství nebo nemají skladovou cenu. V takovém případě je položky potřeba opravit nebo musí zápis provést člen skupiny správců.")> Items_InsufficientQuantity_SupervisorAccessRequired
    ''' <summary>
    ''' Value 1115. The second literal begins with a space, so the two sentences are kept apart once
    ''' joined.
    ''' </summary>
    <ComponentModel.Description("Některé z vybraných položek ,jsou již přiřazeny k jinému zpětnému listu dodavateli." +
                                 " Přejete si tyto položky z původního soupisu vyjmout a přiřadit k novému soupisu?")> Items_AssociatedToAnotherReturnDoc_Reassociate
    <ComponentModel.Description("Některý ze zpětných listů dosud nebyl zapsán na sklad.")> ReturnDoc_SomeNotWritenToWarehouse
    <ComponentModel.Description("Nelze archivovat položku dokud není uložená.")> CanNotArchiveItemBeforeSave
    <ComponentModel.Description("Nelze fakturovat interní výdejky.")> DeliveryNote_InternalCanNotHaveInvoice
    <ComponentModel.Description("Nelze identifikovat zdrojový sklad pro návrh převodu.")> Transfer_CanNotIdentifyWarehouse
    ''' <summary>
    ''' Value 1120. Money cannot be moved into the user's own cash desk.
    ''' </summary>
    <ComponentModel.Description("Nelze převest peníze do vlastní pokladny.")> CashDesk_CanNotTransferToOwn
    <ComponentModel.Description("Nelze přidat katalogové číslo ale pouze OE číslo.")> OnlyOENumberCanBeAdded
    <ComponentModel.Description("Nelze sloučit jednu kartu.")> Merge_CanNotMergeOneItem
    ''' <summary>
    ''' Value 1123. Merge_CanNotMergeOneItem (1122) is the single-card case.
    ''' </summary>
    <ComponentModel.Description("Nelze sloučit stejné výrobce")> CanNotMergeSameManufacturers
    <ComponentModel.Description("Nelze stornovat doklad, ke kterému je již vystaven dobropis nebo jiný opravný daňový doklad.")> Document_AssociatedToCorrection_CanNotCancel
    <ComponentModel.Description("Nelze uložit stejný login a heslo pro eshop více zákazníkům.")> Ecommerce_CanNotStoreSameLoginForDifferentCustomers
    <ComponentModel.Description("Nelze upravovat položky čerpané jako sleva v dokladu.")> Document_CanNotEditDiscountItems
    <ComponentModel.Description("Nelze vložit položky do dokladu odeslaného přes EET.")> Document_CanNotEditDocumentPrintedViaEET
    ''' <summary>
    ''' Value 1128. It offers to order the remaining quantity when stock is short.
    ''' </summary>
    <ComponentModel.Description("Nelze vydat větší množství než je právě skladem. Objednat zbývající množství?")> Delivery_InsufficientQuantity_OrderRemainingQuantity
    ''' <summary>
    ''' Value 1129. The constant ends in ": " with no station named.
    ''' </summary>
    <ComponentModel.Description("Doklad zapsán do fiskální paměti na jiné pracovní stanici tedy je potřeba provést storno na stanici: ")> CashRegister_CanNotCancelOnDifferentStation
    <ComponentModel.Description("Zadejte odpisovou skupinu.")> Provide_WriteOffGroup
    <ComponentModel.Description("Nenalezeno žádné WIA kompatiblní zařízení.")> WIADevice_NotFound
    ''' <summary>
    ''' x is 1132 and its text is the single letter x.
    ''' </summary>
    <ComponentModel.Description("x")> x
    <ComponentModel.Description("Zadejte dopravce.")> Provide_TransportService
    <ComponentModel.Description("Zadejte sektor.")> Provide_Sector
    <ComponentModel.Description("Zadejte katalogou kartu k vrácení.")> Provide_CatalogItemToReturn
    <ComponentModel.Description("Zadejte vazbu na dodací list")> Provide_DeliveryNoteAssociation
    <ComponentModel.Description("Obchodní případ byl změněn. Přejete si všechny položky poptávky zahrnout no nově zvoleného obchodního případu?")> BusinessCase_Changed_MoveItemsToNew
    ''' <summary>
    ''' Values 1138 to 1140 are order edit refusals: sent by EDI, already processed, and internal.
    ''' </summary>
    <ComponentModel.Description("Objednávka byla odeslána pomocí EDI. Objednávku nelze měnit.")> Order_EDIProcessed_EditDisabled
    <ComponentModel.Description("Objednávka je již částečně nebo kompletně zpracovaná a nelze u ní měnit měnu ani kurz.")> Order_Processed_EditDisabled
    <ComponentModel.Description("Objednávka je meziskladová a nelze do ní již importovat položky.")> Order_Internal_EditExRateDisabled

    ''' <summary>
    ''' Value 1141. Order_NotSetAsWarehouse_EnableRezervations (1146) is the reverse case.
    ''' </summary>
    <ComponentModel.Description("Objednávka je nastavena jako skladová. Nastavit položky aby neblokovaly sklad?")> Order_SetAsWarehouse_DisableRezervations
    <ComponentModel.Description("Objednávka je odeslaná a nelze měnit její položky.")> Order_Sent_CanNotEditItems
    ''' <summary>
    ''' Value 1143. The variant at 1144 asks for a separate tax document.
    ''' </summary>
    <ComponentModel.Description("Objednávka je zaplacená předem. Vystavte daňový doklad.")> Order_IsPaidInAdvance_IssueInvoice
    <ComponentModel.Description("Objednávka je zaplacená předem. Vystavte samostatný daňový doklad.")> Order_IsPaidInAdvance_IssueSeparateInvoice
    <ComponentModel.Description("Objednávka musí být zaplacena předem.")> Order_NeedsToBePaidInAdvance
    <ComponentModel.Description("Objednávka není nastavena jako skladová, přesto má položky neblokující sklad. Nastavit aby položky blokovaly sklad?")> Order_NotSetAsWarehouse_EnableRezervations
    <ComponentModel.Description("Objednávka je ovlivňována platební bránou. Přesto změnit stav objednávky?")> Order_AssociatedToPaymentGateway_ChangeAnyway
    <ComponentModel.Description("Objednávku lze vygenerovat pouze pro položky jednoho dodavatele.")> Order_OneSupplierMustBeSelected
    <ComponentModel.Description("Objednávku lze zaplatit jen v zálohové faktuře.")> Order_CanSettleOnlyAdvanceInvoice
    <ComponentModel.Description("Objednávku nelze uložit. Pokračovat v tisku?")> Order_CanNotSave_PrintAnyway
    ''' <summary>
    ''' Values 1151 to 1153 confirm release plus confirmation of items, release of orders, and
    ''' release of items.
    ''' </summary>
    <ComponentModel.Description("Opravdu chcete uvolnit + potvrdit vybrané položky?")> ReleaseAndConfirm_SelectedItems
    <ComponentModel.Description("Opravdu chcete uvolnit vybrané objednávky?")> Release_SelectedOrders
    <ComponentModel.Description("Opravdu chcete uvolnit vybrané položky?")> Release_SelectedItems
    <ComponentModel.Description("Opravdu chcete zrušit vazbu objednávky na zálohovou fakturu?")> RemoveAssociationToAdvanceInvoice
    <ComponentModel.Description("Provést aktualizaci uzávěrky skladu?")> Process_WarehouseClosingUpdate
    <ComponentModel.Description("Provést sloučení zvolené katalogové karty včetně všech souvisejících záznamů?")> Process_MergeWithAssociatedRecords
    <ComponentModel.Description("Opravdu si přejete nahradit výrobce ?")> ReplaceManufacturer

    ''' <summary>
    ''' Value 1158. Values 1159 to 1162 then pair unmark and mark for the not-to-order and
    ''' not-to-reserve flags.
    ''' </summary>
    <ComponentModel.Description("Nastavit všechny položky označených objednávek jako zrušené?")> Order_CancelAllItems
    <ComponentModel.Description("Zrušit příznak neobjednávat na vybraných položkách?")> Order_UnmarkItemsAsNotToOrder
    <ComponentModel.Description("Zrušit příznak nerezervovat na vybraných položkách?")> Order_UnmarkItemsAsNotToReserve
    <ComponentModel.Description("Nastavit příznak neobjednávat na vybraných položkách?")> Order_MarkItemsAsNotToOrder
    <ComponentModel.Description("Nastavit příznak nerezervovat na vybraných položkách?")> Order_MarkItemsAsNotToReserve
    <ComponentModel.Description("Spárovat vybranou platbu s vybraným dokladem?")> Document_PairPayment
    <ComponentModel.Description("Zrušit vazbu na doklad?")> Document_RemoveAssociation
    ''' <summary>
    ''' Value 1165. The constant ends in a colon with no count.
    ''' </summary>
    <ComponentModel.Description("Vytisknout k vybraným katalogovým kartám cenovky? Počet:")> Print_PriceLabels_Count
    <ComponentModel.Description("Zrušit slevu u všech položek dokladu?")> Document_RemoveDiscountFromAllItems
    <ComponentModel.Description("Zrušit u vybraných karet slevy v cenových hladinách?")> CatalogItem_RemoveDiscountForSelection
    <ComponentModel.Description("Zrušit u vybraných karet všechny obrázky a fotografie?")> CatalogItem_RemoveImagesForSelection
    <ComponentModel.Description("Otevřít směnu?")> CashRegister_OpenWorkday
    ''' <summary>
    ''' Value 1170 reports. Selection_IsNotDeliveryNote_Continue (1171) asks to continue.
    ''' </summary>
    <ComponentModel.Description("Označený záznam není příjemka.")> Selection_IsNotDeliveryNote
    <ComponentModel.Description("Označený záznam není příjemka. Přejete si pokračovat?")> Selection_IsNotDeliveryNote_Continue
    <ComponentModel.Description("Podskupina již existuje ve skupině existuje.")> SubGroup_AlreadyExistsInGroup

    <ComponentModel.Description("Pokoušíte se objednat položky z podskladu. Pokračovat v objednávce?")> Order_MakeFromSubWarehouse_Continue
    ''' <summary>
    ''' Value 1174. Worked example: a transfer from card A to card A is refused.
    ''' </summary>
    <ComponentModel.Description("Převod v jediné skladové kartě není možný.")> Transfer_OnSameCardDenied
    <ComponentModel.Description("Zadejte číslo příjmového dokladu dodavatele.")> Provide_CashDocumentNumber
    ''' <summary>
    ''' Value 1176. The constant ends in a colon with no item named.
    ''' </summary>
    <ComponentModel.Description("Položka byla změněna jiným uživatele. Aktualizujte seznam. Položka:")> ItemChangedByAnotherUser_RefreshList_Info
    <ComponentModel.Description("Položka není zapsána na sklad a nelze ji tedy převést do jiné příjemky.")> Item_NotWrittenToWarehouse_CanNotMoveToAnotherDeliveryNote
    <ComponentModel.Description("Položka je jen pro čtení. Položku nelze měnit.")> Item_IsReadOnly
    <ComponentModel.Description("Položka je již částečně nebo úplně zpracovaná a nelze ji přesunout do jiné objednávky.")> Item_PartialyOrCompletelyProcessed_CanNotMoveAnywhere
    ''' <summary>
    ''' Value 1180. An item already written to the claims warehouse cannot be written again.
    ''' </summary>
    <ComponentModel.Description("Položka je již zapsána na reklamačním skladu. Položku nelze zapsat podruhé.")> Transfer_ItemCanNotSaveTwice
    <ComponentModel.Description("Položka je již zpracována.")> Item_AlreadyProcessed
    <ComponentModel.Description("Položka je nastavena jako odkup a nelze k ní vystavit dobropis.")> Item_SetAsPurchase_CanNotIssueCorrection
    <ComponentModel.Description("Položka již byla posuzována. Pokračovat?")> Item_AlreadyEvaluated_Continue
    <ComponentModel.Description("Pro vystavení dobropisu musí mít položka zvoleno řešení VRATKA (dobropis).")> Item_MustBeSetToReturnWithCorrection
    <ComponentModel.Description("Položku bez prodejní ceny nelze přidat do košíku.")> Item_HasNoSellPRice_CanNotAddToBasket
    ''' <summary>
    ''' Value 1186. The second literal starts with a space, so the sentences stay separate.
    ''' </summary>
    <ComponentModel.Description("Položka nemá přímou vazbu na položku původního dokladu a zároveň není vytvořena příjemka na sklad vráceného zboží." +
                                 " Nejdříve k položce vytvořte příjemku na sklad vráceného zboží.")> Item_HasNoAssociationToOriginItemAndDeliveryNoteToReturnWarehouse
    <ComponentModel.Description("Položka není zapsána na sklad vráceného zboží. Položku je nejdříve potřeba zapsat na sklad vráceného zboží.")> Item_NotWrittenToReturnWarehouse_WriteItemFirst
    <ComponentModel.Description("Skladový převod nelze provést pokud položky nejsou přijmuty na sklad.")> Items_NotWrittenToWarehouse_TransferFailed
    ''' <summary>
    ''' Value 1190. The stated order is issue from stock first, intake after.
    ''' </summary>
    <ComponentModel.Description("Nelze provést naskladnění pokud nejsou položky vyskladněny.")> Items_NotTakenIn_CaNotTakeOut
    ''' <summary>
    ''' Values 1191 and 1192 are for missing reference-price rules RC1 and RC2.
    ''' </summary>
    <ComponentModel.Description("Pravidlo pro výpočet referenční ceny (RC1) není nastaveno.")> RCRule_1_NotDefined
    <ComponentModel.Description("Pravidlo pro výpočet referenční ceny (RC2) není nastaveno.")> RCRule_2_NotDefined
    ''' <summary>
    ''' Value 1193 reports. Document_SomeItemsNotWrittenToWarehouse_WriteNow (1194) offers to write
    ''' now.
    ''' </summary>
    <ComponentModel.Description("Pro některé položky dokladu není proveden zápis na sklad.")> Document_SomeItemsNotWrittenToWarehouse
    <ComponentModel.Description("Pro některé položky dokladu není proveden zápis na sklad. Zapsat nyní?")> Document_SomeItemsNotWrittenToWarehouse_WriteNow
    <ComponentModel.Description("Pro EDI přenos z distribučního je potřeba zadat požadované množství do pole k objednání a dodavatel musí tuto možnost podporovat.")> EDI_ForTransferFromDistributionStockMustBeProvidedQtyAndFunctionMustBeSupported
    <ComponentModel.Description("Označte pouze dodací listy se stejným odběratelem i příjemcem.")> Provide_OneSupplierAndRecipientDocuments
    <ComponentModel.Description("Ke zvolené směrnici již nelze přidat podsměrnici.")> Directives_CanNotAddSupdirective
    <ComponentModel.Description("Pro vytvoření příkazu musí být všechny označené doklady ve stejné měně platby.")> BankingOrder_DocumentsMustBeInSameCurrency
    ''' <summary>
    ''' Value 1199. The text speaks of receipt (příjem). Transfer_ToMakeTransferInWarehouseMustBe
    ''' (1200) speaks of issue (výdej). Both end in ": ".
    ''' </summary>
    <ComponentModel.Description("Pro zápis převodu (příjem) musíte být na skladě: ")> Transfer_ToMakeTransferOutWarehouseMustBe
    <ComponentModel.Description("Pro zápis převodu (výdej) musíte být na skladě: ")> Transfer_ToMakeTransferInWarehouseMustBe
    <ComponentModel.Description("Provést zápis inventárních rozdílů?")> Process_InventaryDifferences
    <ComponentModel.Description("Předmět musí být vyplněn.")> Provide_Subject
    ''' <summary>
    ''' Value 1202 for daily closing and 1203 for monthly. Both end in ": " with no date.
    ''' </summary>
    <ComponentModel.Description("Provést denní uzávěrku ke dni: ")> Process_DailyClosingToDay
    <ComponentModel.Description("Provést měsíční uzávěrku ke dni: ")> Process_MonthlyClosingToDay
    ''' <summary>
    ''' The quantity 1 is fixed inside the text. This message never shows any other count.
    ''' </summary>
    <ComponentModel.Description("Přejete si vybranou reklamaci převést v počtu 1 z hlavního skladu na sklad reklamací?")> Reclmation_TransferFromMainWarehouseInQty
    <ComponentModel.Description("Vytisknout nákladové listy? Počet:")> Print_PackingLists_ItemsCount
    <ComponentModel.Description("Vytvořit faktury k vybraným zákazníkům?")> Processs_InvoicesForSElectedCustomers
    <ComponentModel.Description("Vytvořit karty majetku?")> Create_EstateCards
    <ComponentModel.Description("Zapsat hotovostní úhradu do Vaší pokladny?")> CashDesk_SaveToYours
    <ComponentModel.Description("Přejímka obsahuje částečně přejaté položky. Rozdělit položky?")> CheckList_ContaintPartialyWrittenItems_SplitItems
    <ComponentModel.Description("Přesunout označené položky do objednávky jiného dodavatele?")> Order_MoveSelectedToAnotherSupplierOrder
    ''' <summary>
    ''' Value 1211. The TecDoc version must not be empty while filling it in is on.
    ''' </summary>
    <ComponentModel.Description("Při zapnutém doplňování verze Tecdoc nesmí být tato prázdná.")> Import_ProvideTecDOCVersion
    ''' <summary>
    ''' Value 1212. Receipt is done, but a transfer with differences needs a correction to complete.
    ''' </summary>
    <ComponentModel.Description("Příjem je proveden, ale převod obsahuje rozdíly. Pro dokončení je potřeba provést korekci převodu.")> Transfer_RequireCorrection
    <ComponentModel.Description("Přijmout položku na sklad: ")> WriteItemToWarehouse
    <ComponentModel.Description("Cenu nelze použít pokud je původní položka a položka košíku v jiné měně.")> Basket_OriginalAndNewItemCurrencyDiffer_PriceNotAplicable
    <ComponentModel.Description("Neplatná reference.")> InvalidReferrence
    ''' <summary>
    ''' The range is 6 to 16 characters inclusive. Worked example: 5 fails, 6 and 16 pass, and 17
    ''' fails.
    ''' </summary>
    <ComponentModel.Description("Rodné číslo nebo jiné identifikační číslo musí mít 6 až 16 znaků.")> Provide_PersonalID6To16Chars
    <ComponentModel.Description("Sortiment již v podskupině existuje.")> Sortiment_AlreadyExistsInGroup
    ''' <summary>
    ''' Value 1218, the variant of Sum_DeliveredAndCancelledQuantityCanNotExceedOrderedQuaintity
    ''' (722) that offers a correction.
    ''' </summary>
    <ComponentModel.Description("Součet dodaného a zrušeného množství nemůže být větší než objednané množství. Provést korekci?")> Validation_SumOfDeliveredAndCanceledCanNotBeGreaterThanOrdered_DoCorrection
    <ComponentModel.Description("Tato vázaná položka je nastavena pro katalogovou kartu a není možné ji editovat zde. Tuto položku lze editovat v katalogové kartě.")> CatalogItem_SurchargeSetForMainCard_EditInMainCardInstead
    <ComponentModel.Description("Bankovní účet již existuje.")> Partner_BankAccountAlreadyExists
    <ComponentModel.Description("Přes košík lze prodávat pouze karty zboží nebo služeb.")> Basket_ItemTypeCanNotBeAdded
    ''' <summary>
    ''' Value 1222. Worked example: a sell price of 90 against a purchase price of 100 meets this
    ''' text.
    ''' </summary>
    <ComponentModel.Description("Prodejní cena položky je menší než nákupní cena položky.")> Warning_SellPriceIsLessThanPurchasePrice
    <ComponentModel.Description("V systému je zavedena karta uživatele s tímto rodným číslem. Karta zaměstnanace bude vytvořena z této karty uživatele.")> Emploee_AlreadyExistsAndWillBeAssociated
    <ComponentModel.Description("Ve některých objednávkách byly nalezeny položky s nulovou cenou. Přesto pokračovat?")> Orders_ItemsWithoutPriceFound_ContinueAnyway
    ''' <summary>
    ''' Value 1225. The first literal ends in a period and the second begins at once. The text
    ''' points to "Expedovat ihned" for partial issue.
    ''' </summary>
    <ComponentModel.Description("Ve výběru se nachází objednávka, která má být vydána kompletně, ale nemáte označeny všechny její položky." +
                 "Pokud chcete vydat objednávku částečně, nastavte ji na 'Expedovat ihned'.")> Orders_SelectionDoesNotContainsAllItems_OrderSetAsExpediteCompleteOnly
    <ComponentModel.Description("Vina musí být určena.")> Provide_Culprit
    <ComponentModel.Description("Všechny výdejky musí být v měně fakturace zákazníka. U výdejek vystavených v jiné měně je potřeba nejprve měnu změnit.")> DeliveryNote_HaveBeInCustomerCurrency_OtherwiseChangeCurrencyFirst
    <ComponentModel.Description("Pro duplikaci musí být složka přiřazena ke středisku.")> Folder_ForDuplicationHasToBeAssociatedToBranch
    <ComponentModel.Description("Primární dodavatel je do seznamu srovnávaných dodavatelů zahrnut automaticky.")> PrimarySupplier_InvolvedAutomaticaly
    <ComponentModel.Description("Zvolte konstrukční skupinu.")> Provide_VehicleConstructionGroup
    <ComponentModel.Description("Zvolte model vozidla.")> Provide_VehicleModel
    <ComponentModel.Description("Zvolte motorizaci.")> Provide_VehicleEngine
    <ComponentModel.Description("Odemčeno")> Unlocked
    <ComponentModel.Description("Odemknout")> Unlock
    <ComponentModel.Description("Položka musí být posouzena (uznána).")> ReturnDoc_ItemNeedsToBeValidated
    <ComponentModel.Description("Položka je součástí jiného dobropisu.")> Item_IsAssociatedToAnotherCorrection
    ''' <summary>
    ''' Value 1237. The join has no space between the two literals.
    ''' </summary>
    <ComponentModel.Description("Tento zákazník má preferuje odběr na dodací listy." +
                                "Přesto přidat do již existujícího daňového dokladu?")> Customer_PrefferesDeliveryNotes_AssociateWithInvoiceAnyway
    <ComponentModel.Description("Zvolte typ vozidla.")> Provide_VehicleType
    <ComponentModel.Description("Zvolte výrobce vozidla.")> Provide_VehicleManufacturer
    <ComponentModel.Description("Původní doklad, ze kterého je vytvořen tento storno doklad, nebyl zapsán do fiskálního modulu a nelze ho tisknout.")> OriginalDocumentNotWrittenToFiscal_CanNotProcessPrint
    <ComponentModel.Description("Zvolte zálohovu fakturu.")> Provide_AdvanceInvoice
    ''' <summary>
    ''' Same text as ExRate_AlreadyExists.
    ''' </summary>
    <ComponentModel.Description("Kurz pro zvolenou měnu a období již existuje.")> Info_ExRateAlreadyExists
    ''' <summary>
    ''' Value 1243. It is for a required rate that is not available.
    ''' </summary>
    <ComponentModel.Description("Požadovaný kurz není k dispozici.")> ExRate_RequiredNotAvailable
    <ComponentModel.Description("Položku nelze odstranit z neznámého důvodu.")> Delete_Failed_UnknownReason
    ''' <summary>
    ''' Value 1245. Export_Finished_FileName (1246) ends in a colon with no file name.
    ''' </summary>
    <ComponentModel.Description("Export je hotov.")> Export_Finished
    <ComponentModel.Description("Export je hotov. Soubor:")> Export_Finished_FileName
    <ComponentModel.Description("FTP spojení navázáno.")> FTP_ConnectionSucceeded
    ''' <summary>
    ''' Value 1248 for the end date and 1249 for the start date, declared in that order.
    ''' </summary>
    <ComponentModel.Description("Zadejte koncové datum.")> Provide_DateValidTo
    <ComponentModel.Description("Zadejte počáteční datum.")> Provide_DateValidFrom
    <ComponentModel.Description("Není určen způsob úhrady")> Provide_PaymentType
    <ComponentModel.Description("Není zadán název skriptu.")> Provide_ScriptName
    <ComponentModel.Description("Není zadán název sortimentu.")> Provide_Sortiment
    <ComponentModel.Description("Neplatný připojovací script.")> ConnectionScript_Invalid
    <ComponentModel.Description("Tuto položku nelze editovat.")> Item_CanNotBeEdited
    <ComponentModel.Description("Tuto položku nelze odstranit.")> Item_CanNotBeDeleted
    <ComponentModel.Description("Zdrojová a cílová struktura jsou shodné.")> SourceAndDestinationStructuresEqual
    <ComponentModel.Description("Získat ze skeneru.")> ObtainFromScanner
    <ComponentModel.Description("Položka má vazbu na další dokument a nelze ji odstranit.")> Item_AssociatedToAnotherDocument_DeleteFailed
    <ComponentModel.Description("Inventura je uzavřena a nelze odstranit.")> Incentory_ClosedAndCanNotBeDeleted
    <ComponentModel.Description("Konfigurace služby BaseLinker není v pořádku. Zkontrolujte nastavení vybrané služby BaseLinker.")> BaseLinker_InvalidConfiguration
    <ComponentModel.Description("Zvolte pouze jednoho uživatele.")> Provide_OneUserOnly
    <ComponentModel.Description("Označte dokaldy jednoho partnera.")> Provide_DocumentsFromOnePartner
    ''' <summary>
    ''' Value 1263 at the last supported value. ReachedMinimumSupportedValue (1264) is at the first.
    ''' </summary>
    <ComponentModel.Description("Jste na poslední podporované hodnotě.")> ReachedMaximumSupportedValue
    <ComponentModel.Description("Jste na první podporované hodnotě.")> ReachedMinimumSupportedValue
    <ComponentModel.Description("Karta je v eshopovém košíku některého zákazníka. Takovou kartu nelze odstranit.")> CatalogItem_AssociatedToCustomerBasket_DeleteFailed
    ''' <summary>
    ''' Value 1266. Any one of the listed links blocks deleting the card.
    ''' </summary>
    <ComponentModel.Description("Karta má vazbu na skladové karty s pohybem, vyskytuje se v objednávce zákazníka nebo v objednávce u dodavatele. Takovou kartu nelze odstranit.")> CatalogItem_AssociatedToOrder_DeleteFailed
    <ComponentModel.Description("Kartu tohoto uživatele nelze odstranit protože má vazbu na záznamy v systému. Kartu lze pouze archivovat.")> User_AssociatedToRecords_DeleteFailed
    ''' <summary>
    ''' Values 1268 to 1272 give the reason for a failed deletion in brackets: a related record,
    ''' documents, e-shop basket, licences, or orders.
    ''' </summary>
    <ComponentModel.Description("Nelze odstranit (přidružený záznam).")> Delete_CanNotProcess_AssociatedRecord
    <ComponentModel.Description("Nelze odstranit (obsaženo v dokladech).")> Delete_CanNotProcess_AssociatedDocument
    <ComponentModel.Description("Nelze odstranit (obsaženo v eshopovém košíku).")> Delete_CanNotProcess_AssociatedShopBasket
    <ComponentModel.Description("Nelze odstranit (obsaženo v licencích).")> Delete_CanNotProcess_AssociatedLicence
    <ComponentModel.Description("Nelze odstranit (obsaženo v objednávkách).")> Delete_CanNotProcess_AssociatedOrder
    ''' <summary>
    ''' Value 1273. Worked example: a new password and a confirmation that differ by one character
    ''' meet this text.
    ''' </summary>
    <ComponentModel.Description("Nové heslo a potvrzení se neshodují.")> Credentials_IncorrectPasswordAndConfirmation
    ''' <summary>
    ''' The 4-character minimum is shared with Credentials_Provide4CharsForLogin and
    ''' Credentials_Provide4CharsForPIN. Worked example: "abc" fails and "abcd" passes. The 4
    ''' appears in each name and text, so change all of them together.
    ''' </summary>
    <ComponentModel.Description("Nové heslo musí mít nejméně 4 znaky.")> Credentials_Provide4CharsForPassword
    ''' <summary>
    ''' Value 1275. Worked example: "abc" fails and "abcd" passes.
    ''' </summary>
    <ComponentModel.Description("Nové uživatelské jméno musí mít nejméně 4 znaky.")> Credentials_Provide4CharsForLogin
    <ComponentModel.Description("Zadejte požadované parametry.")> Provide_RequiredParamaters
    <ComponentModel.Description("Zadejte čas konce směny.")> Provide_WorkDayEndTime
    <ComponentModel.Description("Zadejte čas začátku směny.")> Provide_WorkDayStartTime
    <ComponentModel.Description("Zadejte název podskupiny.")> Provide_SubcategoryName
    <ComponentModel.Description("Zadejte týdenní délka úvazku.")> Provide_WorkDayLasting
    <ComponentModel.Description("Při vložění se dotázat na odstranění souboru z původního umístění")> DMS_AskForDeleteSourceFile
    <ComponentModel.Description("Zadejte číslo příjemce SMS.")> Provide_RecipientPhone
    ''' <summary>
    ''' Values 1288 to 1292 cover the queue, IVR and line numbers: digit count against the phone
    ''' exchange settings, and duplicates.
    ''' </summary>
    <ComponentModel.Description("Zadejte číslo fronty se správným počtem číslic. (dle nastavení telefonní ústředny)")> PBX_InvalidQueueNumber 'contact your system administrator
    <ComponentModel.Description("Fronta již existuje.")> PBX_QueueNoAlreadyExists 'contact your system administrator
    <ComponentModel.Description("Zadejte IVR kód se správným počtem číslic. (dle nastavení telefonní ústředny)")> PBX_InvalidIVRNumber 'contact your system administrator
    <ComponentModel.Description("IVR kód již existuje.")> PBX_IVRNoAlreadyExists 'contact your system administrator
    <ComponentModel.Description("Zadejte číslo pobočky se správným počtem číslic. (dle nastavení telefonní ústředny)")> PBX_InvalidLineNuber 'contact your system administrator
    <ComponentModel.Description("Zadejte validní číslo fronty.")> Provide_ValidQueueNumber
    <ComponentModel.Description("Zadejte validní IVR kód.")> Provide_ValidIVRNumber
    <ComponentModel.Description("Zadejte mezinárodní telefonní předvolbu.")> Provide_ValidInternationalPrefix
    <ComponentModel.Description("Zadejte národní telefonní předvolbu.")> Provide_ValidNaionalPrefix
    <ComponentModel.Description("Zadejte validní TCP port.")> Provide_ValitTCPPort
    <ComponentModel.Description("Zadejte prosím dobu trvání přestávky.")> Provide_BreakLasting
    <ComponentModel.Description("Zadejte prosím název přestávky.")> Provide_BreakName
    ''' <summary>
    ''' Value 1300. A branch without a computer name cannot be registered to the group.
    ''' </summary>
    <ComponentModel.Description("Naní zadáno jméno počítače, tuto pobočku nebude možno zaregistrovat do skupiny.")> ComputerNameNotProvided_CanNotRegister
    <ComponentModel.Description("Zadejte nové uživatelské jméno.")> Provide_NewUserName
    <ComponentModel.Description("Probíhá skenování.")> Scan_PageInProgress
    <ComponentModel.Description("Spustit automatickou aktualizaci zjednodušených pozic?")> Process_AutomatedSimplifiedLocationUpdate
    <ComponentModel.Description("Název již existuje. Sloučit názvy?")> NameAlreadyExists_ProcessMerge
    <ComponentModel.Description("Tento dialog nelze zrušit.")> Dialog_CancelNotSpported
    ''' <summary>
    ''' Value 1306. It offers to create a login account for a user who has none.
    ''' </summary>
    <ComponentModel.Description("Uživatel nemá vytvořen žádný přihlašovací účet. Vytvořit účet nyní?")> Credentials_UserAccountNotFound_CreateAccount
    ''' <summary>
    ''' Value 1307. The text tells the user to check the settings if the drawer did not open.
    ''' </summary>
    <ComponentModel.Description("Test pokladní zásuvky dokončen. Pokud se pokladní zásuvka neotevřela, zkontrolujte nastavení.")> CashDesk_TestFinished_InNotOpenCheckConfiguration
    <ComponentModel.Description("Uživatelské jméno bylo změněno.")> Credentials_LoginChanged
    <ComponentModel.Description("Váš PIN byl změněn.")> Credentials_PINChanged
    <ComponentModel.Description("Vaše heslo pro pokladnu bylo změněno.")> Credentials_CashDeskPasswordChanged
    <ComponentModel.Description("Vaše heslo pro potvrzení bylo změněno.")> Credentials_ConfirmationPasswordChanged
    <ComponentModel.Description("Vaše přihlašovací heslo bylo změněno.")> Credentials_PasswordChanged
    ''' <summary>
    ''' Same text as Provide_NumLine.
    ''' </summary>
    <ComponentModel.Description("Zvolte číselnou řadu.")> Provide_DocumentLine
    <ComponentModel.Description("Vypnuli jste import stavu dodavatele. Vypnout také aktivní naplánovanou úlohu?")> Supplier_AvailabilityImportDeactivated_DeactivateTask
    ''' <summary>
    ''' Value 1310. Issuing goods from sub-warehouses is not allowed.
    ''' </summary>
    <ComponentModel.Description("Výdej zboží z vedlejších skladů není povolen.")> Warehouse_ExpeditionFromSubwarehousesDisabled
    <ComponentModel.Description("Zadané jméno počítače je přiřazeno k jiné pobočce.")> Provided_ComputerName_AssociatedToAnotherBranch
    <ComponentModel.Description("Zadejte platný časový interval.")> Provide_ValidTimeInterval
    ''' <summary>
    ''' Value 1313. The base (counter) price level cannot be deleted.
    ''' </summary>
    <ComponentModel.Description("Základní (pultovou) cenovou hladinu nelze odstranit.")> Prices_BaseLevelCanDeleteProhibited
    <ComponentModel.Description("Záloha byla obnovena.")> Backup_Restored
    <ComponentModel.Description("Záloha byla vytvořena.")> Backup_Created
    <ComponentModel.Description("Soubor se nepodařilo vložit do databáze.")> File_ImportFailed
    ''' <summary>
    ''' Value 1317. It states the value is outside the expected range.
    ''' </summary>
    <ComponentModel.Description("Zkontrolujte nastavení DPI a další paramatry. Hodnota je mimo očekávaný rozsah.")> Scan_CheckDPIAndOtherConfiguration
    ''' <summary>
    ''' Value 1318. This one text covers both a non-empty warehouse and one with sub-warehouses.
    ''' </summary>
    <ComponentModel.Description("Tento sklad není prázdný nebo obsahuje podsklady a nelze ho tedy odstranit.")> Delete_CanNotProcess_WarehouseNotEmpty
    <ComponentModel.Description("Test FTP spojení proběhl úspěšně.")> FTP_ConnectionTestSucceeded
    <ComponentModel.Description("Test FTP spojení se nezdařil.")> FTP_ConnectionTestFailed
    <ComponentModel.Description("Uložit změnu výrobce a spustit úpravy v katalogových kartách a pravidlech pro převodníky dodavatelů?")> Catalog_SaveNewManufacturerAndProcessRuleChanges
    <ComponentModel.Description("Z důvodu vzniku duplicit při se přejmenování některých položek neprovedlo.")> Warning_DueDuplicitySomeItemsNotOverwritten
    <ComponentModel.Description("Označený záznam nelze odstranit z tohoto místa.")> Delete_CanNotProcess_FromThisLocation
    ''' <summary>
    ''' Value 1324. Worked example: a cancellation document cannot itself be cancelled.
    ''' </summary>
    <ComponentModel.Description("Storno doklad nelze stornovat.")> Document_CancelDocumentCanNtoBeCancelled     '* err doklad je storno doklad lze storn...
    <ComponentModel.Description("Platbu v hotovosti u dopravy nelze vypnout protože je přiřazená k některým zákazníků.")> Transport_PaymentMethodAssociatedToCustomers_RemoveAssociationFirst
    <ComponentModel.Description("Cenová hladina je přiřazena některým zákazníkům a nelze ji odstranit.")> Prices_LevelAssociatedToCustomers_CanNotDelete
    <ComponentModel.Description("Karta je již přiřazená k uživateli: ")> KeyCard_AlreadyAssociated_User
    ''' <summary>
    ''' The same 20 000 figure as Export_ExcelLimitOverload. This one only asks whether to go on,
    ''' while that one refuses.
    ''' </summary>
    <ComponentModel.Description("Do souboru typu excel (2003,2007) lze bezpečně exportovat maximálně 20 000 záznamů. Přesto pokračovat?")> Export_ExcelLimitOverload_Continue
    ''' <summary>
    ''' Value 1329. Worked example: a rate of 1.0 with payment currency A and document currency B
    ''' meets this text; the same currency on both sides does not.
    ''' </summary>
    <ComponentModel.Description("Kurz je nastaven na 1.0 ale měna úhrady je jiná než měna dokladu. Přesto uložit?")> Payment_ExRateSetToOneButCurrencyDiffers_SaveAnyway
    <ComponentModel.Description("Výběr obsahuje blokované pozice.")> Selections_ContainsLockedLocation
    ''' <summary>
    ''' The stated rule is greater than or equal to 1, as in
    ''' Provide_SellKoeficientGreaterOrEqualToOne. Worked example: 1 passes and 0.99 fails.
    ''' </summary>
    <ComponentModel.Description("Zadejte nákupní koeficient větší nebo roven 1.")> Provide_PurchaseKoeficiane_GraterOrEqualOne
    ''' <summary>
    ''' Values 1332 to 1334 block a credit note, a copy, and a cancellation built on a document of
    ''' the same kind.
    ''' </summary>
    <ComponentModel.Description("K dobropisu nelze vytvořit dobropis.")> Document_CanNotMakeCorrectionForCorrection
    <ComponentModel.Description("K dobropisu nelze vytvořit kopii.")> Document_CanNotMakeCopyForCorrection
    <ComponentModel.Description("Ke storno dokladu nelze vytvořit storno doklad.")> Document_CanNotMakeCancelForCancel
    ''' <summary>
    ''' Value 1335. Worked example: 1 passes and 0.5 fails.
    ''' </summary>
    <ComponentModel.Description("Zadejte prodejní koeficient větší nebo roven 1.")> Provide_SellKoeficientGreaterOrEqualToOne
    <ComponentModel.Description("Číslo služby nenalezeno.")> ServiceItem_NotFound
    <ComponentModel.Description("Datum se nachází v uzavřeném účetním období.")> DateInLockePeriod
    <ComponentModel.Description("Koeficient pro zvolenou měnu již existuje.")> ExRate_KoeficientForCurrencyExists
    ''' <summary>
    ''' Value 1339 uses ČNB rates. ExRate_SuggestAndOverwriteExisting (1340) names no source.
    ''' </summary>
    <ComponentModel.Description("Navrhnout obchodní kurzy dle ČNB a přepsat existující?")> ExRate_SuggestAndOverwriteExistingAccordingToCNB
    <ComponentModel.Description("Navrhnout obchodní kurzy a přepsat existující?")> ExRate_SuggestAndOverwriteExisting
    ''' <summary>
    ''' Value 1341. Worked example: a PIN of "123" fails and "1234" passes.
    ''' </summary>
    <ComponentModel.Description("PIN musí mít nejméně 4 znaky.")> Credentials_Provide4CharsForPIN
    <ComponentModel.Description("Položka zahrnuje vázané položky. Přejete si vázané položky odstranit z dokladu také?")> SelectedItem_HasAssociatedSurcharges_DeleteAlso
    <ComponentModel.Description("Položku (není zažazeno) nelze editovat.")> Items_NotCategorized_CanNotBeEdited
    <ComponentModel.Description("Položky mohou být přesouvány jen v rámci stejné úrovně.")> Items_CanBeMovedOnlyAtSameLevel
    <ComponentModel.Description("Zadejte začátek a konec platnosti číselné řady.")> Provide_BeginAndEndDateOfDocLineValidity
    <ComponentModel.Description("Zvolte poboček pomoci seznamu pro funkci zpětného volání.")> PBX_ProvideLinesForAutomatedCallBack
    <ComponentModel.Description("Aktualizovat záznamy online z databáze TecDoc? ")> Catalog_ProcessOnlineUpdateFromTecDOC
    <ComponentModel.Description("Výrobci aktualizováni. Počet: ")> TecDOC_UpdatedManufacturers_Count
    <ComponentModel.Description("Nemůžete nastavit prověření větší než je vaše vlastní.")> Access_YouCanNotSetHigherSecurityLevelThanYours
    <ComponentModel.Description("Zvolte typ řady (druh dokladu).")> Provide_LineType
    <ComponentModel.Description("Nic ke zkopírování.")> NothingToCopy
    <ComponentModel.Description("Vytvořit prázdnou kopii dokladu?")> Selection_Empty_CreateEmptyDocumentCopy
    <ComponentModel.Description("Obnovit původní účtování?")> Accountig_RestoreDefault
    <ComponentModel.Description("Odstranit související pokladní doklady?")> Delete_AssociatedCashDocuments
    ''' <summary>
    ''' Value 1355. Registration rights must be removed from some branches once the maximum is
    ''' exceeded.
    ''' </summary>
    <ComponentModel.Description("Překročili jste maximální možný počet poboček k registraci tedy odeberte některé z poboček toto právo.")> PBX_MaximumLineCountExceeded_RemoveRegistrationRightToSomeOther
    <ComponentModel.Description("Na tomto počítači není nakonfigurována čtečku bezkontaktních karet.")> KeyCard_NotConfiguredOnCurrentStation
    <ComponentModel.Description("Popis importniho souboru (schema.ini) nenalezen.")> Import_SchemaFileNotFound
    <ComponentModel.Description("Operace zrušena.")> Operation_Cancelled
    <ComponentModel.Description("Chybná URL adresa.")> URL_InvalidLink
    <ComponentModel.Description("Uložení se nezdařilo.")> Save_Failed
    <ComponentModel.Description("ID větve nenalezeno.")> NodeIDNotFound
    <ComponentModel.Description("Jiná probíhající operace.")> AnotherOperationInProgress
    <ComponentModel.Description("Nelze odstranit skupinu, která obsahuje aktivní uživatele.")> Users_CanNotDeleteGroupWithActiveUsers
    <ComponentModel.Description("Odstranit vybranou skupinu?")> Users_DeleteSelecteGroup
    <ComponentModel.Description("Skladová karta obsahuje pohyby a nelze ji odstranit.")> StockCard_ContainsMovements_DeleteFailed
    <ComponentModel.Description("Přidat chybějící příplatky?")> Surcharges_CreateFromAddMissing
    <ComponentModel.Description("Reklamace je již zapsána na reklamační sklad a nelze odstranit.")> Delete_ReclamationProcessed_DeleteFailed
    <ComponentModel.Description("Odemčení může provést pouze osoba:")> Users_UnlockAvailableOnlyFor_UserName
    <ComponentModel.Description("Na vybraném dokladu je aktivní split payment! Bude přidan kód MPP.")> Document_SplitPaymentActive_AddingOPPCode
    <ComponentModel.Description("Odebrat vybrané kódy OPP?")> Remove_SelectedOPPCodes
    ''' <summary>
    ''' Value 1371. The value is read-only because it is set at the manufacturer level, or the
    ''' manufacturer and catalogue group level.
    ''' </summary>
    <ComponentModel.Description("Nastavené nadřazené hodnoty nelze editovat. Hodnota je nastaven jako Atribut na úrovni výrobce nebo výrobce a katalogová skupina.")> ParameterAttributReadOnly
    ''' <summary>
    ''' Value 1372. When a system-wide text is set, a branch text cannot be entered until the
    ''' system-wide one is deleted.
    ''' </summary>
    <ComponentModel.Description("Text je určen pouze ke čtení. Máte nastavenu hodnotu pro celý systém, proto není možné zadat hodnotu pro konkrétní středisko. Pokud chcete nastavit pro každé středisko zvlášť, smažte nejprve text pro celý systém.")> XMLString_BranchWarningMessage
    ''' <summary>
    ''' Values 1373 to 1376 are one-word captions: warning, information, locked, blocked.
    ''' </summary>
    <ComponentModel.Description("Upozornění")> Warning
    <ComponentModel.Description("Informace")> Information
    <ComponentModel.Description("Uzamčeno")> Locked
    <ComponentModel.Description("Blokováno")> Protect
    ''' <summary>
    ''' Value 1377 for eKasa. Values 1378 and 1379 are for the fiscal module: one prints a copy, the
    ''' other refuses a copy.
    ''' </summary>
    <ComponentModel.Description("Doklad je zapsán v eKasa modulu. Bude vytištěna kopie.")> Document_WrittenInEKasa_PrintingCopy
    <ComponentModel.Description("Doklad je zapsán ve fiskální modulu. Bude vytištěna kopie.")> Document_WrittenInCashRegister_PrintingCopy
    <ComponentModel.Description("Doklad je zapsán ve fiskální modulu. Tisk kopie není možný.")> Document_WrittenInCashRegister_PrintingCopyDenied
    <ComponentModel.Description("Došlo k chybě při importu úhrad.")> Error_ImportPayments
    ''' <summary>
    ''' Value 1381. Document_SentByEmail_EditDisabled (1383) adds that changes are blocked.
    ''' </summary>
    <ComponentModel.Description("Doklad byl odeslán e-mailem.")> Document_SentByEmail
    <ComponentModel.Description("Doklad je zapsán v EET modulu. Nelze provádět změny.")> Document_WrittenInEET_EditDisabled
    <ComponentModel.Description("Doklad byl vytisknut a odeslán e-mailem. Nelze provádět změny.")> Document_SentByEmail_EditDisabled
    ''' <summary>
    ''' Value 1384. Filtering and sorting are limited to the current page.
    ''' </summary>
    <ComponentModel.Description("Filtrování a řazení pracuje pouze s aktuální stranou.")> Grid_FilteringAndSoringWorksWithCurrentPageOnly
    ''' <summary>
    ''' Another text with "DEBUG:" as literal display text. It exists in every build, as
    ''' Delete_EETPrintedDocumentCanNotBeDeleted_DEBUG does.
    ''' </summary>
    <ComponentModel.Description("DEBUG: Nelze editovat doklad vytištěný přes EET (v debug módu je povoleno).")> Delete_EETPrintedDocumentCanNotBeEdited_DEBUG     'warning
    ''' <summary>
    ''' Value 1386 for eKasa. Document_PrintingCashRegister (1387) is for the fiscal module.
    ''' </summary>
    <ComponentModel.Description("Doklad bude tisknut přes modul eKasa.")> Document_PrintingViaEKasa
    <ComponentModel.Description("Doklad bude tisknut přes fiskální modul.")> Document_PrintingCashRegister
    ''' <summary>
    ''' Values 1388 to 1391 cover an input file that is missing, in the wrong format, empty, or
    ''' invalid.
    ''' </summary>
    <ComponentModel.Description("Vstupní soubor v zadané cestě neexistuje.")> Import_InputFileNotFound
    <ComponentModel.Description("Vstupní soubor není ve správném formátu.")> Import_IncorrectFileFormat
    <ComponentModel.Description("Vstupní soubor neobsahuje položky pro import.")> Import_InputFileEmpty
    <ComponentModel.Description("Vstupní soubor není validní.")> Import_InvalidInputFile
    ''' <summary>
    ''' Values 1392 to 1395 end the document list on four different causes. The Export_Failed_
    ''' members at 1424 to 1427 give the same four causes for a data export.
    ''' </summary>
    <ComponentModel.Description("Výpis dokladů nebylo možné dokončit. Do výstupní složky není možné zapisovat.")> DocumentList_CanNotContinue_CanNotWriteToOutputFolder
    <ComponentModel.Description("Výpis dokladů nebylo možné dokončit. Není vybrán žádný dokument pro export.")> DocumentList_CanNotContinue_DocumentNotSelected
    <ComponentModel.Description("Výpis dokladů nebylo možné dokončit. Výstupní adresář nenalezen.")> DocumentList_CanNotContinue_OutputFolderNotFound
    <ComponentModel.Description("Výpis dokladů nebylo možné dokončit. Zkontrolujte nastavení atributů.")> DocumentList_CanNotContinue_CheckAttributes
    ''' <summary>
    ''' Value 1396. Despite the InputFolder prefix, the text speaks of the output directory
    ''' (výstupní adresář), as does 1397.
    ''' </summary>
    <ComponentModel.Description("Výstupní adresář neexistuje.")> InputFolder_DoesNotExists
    <ComponentModel.Description("Výstupní adresář není nastaven.")> InputFolder_NotSet
    <ComponentModel.Description("XSD soubor není načten.")> XSD_FileNotLoaded
    <ComponentModel.Description("Zadejte vstupní soubor.")> Provide_InputFile
    <ComponentModel.Description("Žádné doklady pro export ve zvoleném období.")> Export_NoFilesWithinGivenRange
    <ComponentModel.Description("Import souboru úspěšně dokončen.")> Import_FormFileSucceeded
    <ComponentModel.Description("Import úhrad úspěšně dokončen.")> Import_PaymentsSucceeded
    <ComponentModel.Description("Položka má vazbu na doklad a nelze ji měnit.")> Item_AssociatedToDocument_EditDisabled
    <ComponentModel.Description("Položka má vazbu na doklad a nelze měnit její typ.")> Item_AssociatedToDocument_ChangeTypeDisabled
    <ComponentModel.Description("Zobrazení je omezeno na aktuální středisko.")> View_LimitedToCurrentBranch
    ''' <summary>
    ''' Value 1406 is for FTP. The web-service twins are 1408 and 1409. Failures for each have their
    ''' own members.
    ''' </summary>
    <ComponentModel.Description("FTP účet nalezen a testovací spojení proběhlo v pořádku.")> FTP_AccountFound_ConnectionSuccessFull
    <ComponentModel.Description("Se zadanými přihlašovacími údaji se nelze spojit s FTP serverem.")> FTP_GivenCredentialsInvalid
    <ComponentModel.Description("Se zadanými přihlašovacími údaji se nelze spojit s webovou službou.")> WebService_GivenCredentialsInvalid
    <ComponentModel.Description("Web-service účet nalezen a testovací spojení proběhlo v pořádku.")> WebService_AccountFound_ConnectionSuccessFull
    <ComponentModel.Description("XML soubory nalezeny, spojení proběhlo v pořádku.")> XML_FilesFound_ConnectionSuccessfull
    <ComponentModel.Description("Označený výrobce nebude při importu ovlivněn.")> Import_SelectedManufacturerWillBeNotAffected
    <ComponentModel.Description("Zadaný web-service účet v pořádku ověřen. Import dokladů aktivní.")> WebService_AccountFound_ImportAllowed
    <ComponentModel.Description("Pro zadaný web-service účet není povolen import dokladů.")> WebService_AccountFound_ImportResctricted
    <ComponentModel.Description("Web-service účet nenalezen.")> WebService_AccountNotFound
    <ComponentModel.Description("Ze zadaných URL adres nelze načíst zdrojové XML soubory.")> XML_FromGivenURLCanNotRead
    ''' <summary>
    ''' Values 1416 to 1418 name the three price-control states: not set, by leading card, by
    ''' leading supplier.
    ''' </summary>
    <ComponentModel.Description("Řízení prodejní ceny není nastaveno.")> Prices_PriceControlNotSet
    <ComponentModel.Description("Řízení prodejní ceny ja nastaveno podle řídící karty.")> Prices_PriceControlByLeadingCard
    <ComponentModel.Description("Řízení prodejní ceny ja nastaveno podle řídícího dodavatele.")> Prices_PriceControlByLeadingSuplier
    ''' <summary>
    ''' Value 1419. The constant ends in a colon with no supplier named.
    ''' </summary>
    <ComponentModel.Description("Řídící dodavatel:")> Prices_LeadingSupplier
    <ComponentModel.Description("Řídící dodavatel není k dispozici. Používá se nastavení karty.")> Prices_LeadingSupplier_NotAvailable_UseDefault
    <ComponentModel.Description("Dodavatel se řídí globální cenovou politikou. Ceny lze editovat pouze v katalogové kartě.")> Prices_SupplierUsesGlobalPolici_EditPricesWithinCatalogItemInstead
    <ComponentModel.Description("Dodavatel není k dispozici. Nelze provádět změny.")> Supplier_NotAvailable_EditDisabled
    <ComponentModel.Description("Dodavatel není k dispozici.")> Supplier_NotAvailable
    <ComponentModel.Description("Export dat nebylo možné dokončit. Zkontrolujte nastavení atributů.")> Export_Failed_CheckAttributes
    <ComponentModel.Description("Export dat nebylo možné dokončit. Není vybrán žádný dokument pro export.")> Export_Failed_NoSelectedDocument
    <ComponentModel.Description("Export dat nebylo možné dokončit. Výstupní adresář nenalezen.")> Export_Failed_OutputFolderNotFound
    ''' <summary>
    ''' Export_Failed_OutputFolderReadOnly is 1427, the highest value, so Texts has 1428 members.
    ''' (Texts)1428 is not defined, and Enum.IsDefined returns False for it. A member added below
    ''' would receive 1428.
    ''' </summary>
    <ComponentModel.Description("Export dat nebylo možné dokončit. Do výstupní složky není možné zapisovat.")> Export_Failed_OutputFolderReadOnly

End Enum
