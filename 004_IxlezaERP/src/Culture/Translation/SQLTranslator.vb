Imports Ixleza.ElvaLia.Culture

Namespace Culture.Translation

''' <summary>
''' Builds SQL CASE expressions that turn stored codes into translated text. Each expression is
''' resolved in the language that is active when the string is built. Field is inserted into the SQL
''' verbatim, so it may be a column name or any SQL expression.
''' </summary>
Public Class SQLTranslator


  ''' <summary>
  ''' Preložený SQL stĺpček s hodnotami ANO/NE
  ''' </summary>
  ''' <param name="Field">Ktorý stĺpček sa má prekladať</param>
  ''' <param name="FieldAlias">(Nepovinné) Názov aliasu pre nový stĺpček</param>
  Public Shared Function TSQLYesNo(ByVal Field As String, Optional ByVal FieldAlias As String = "") As String
    ' NULL is treated as 0. Only the value 1 counts as yes, and every other value, including NULL,
    ' gives the "no" text.
    Dim Q As String = "CASE "
    Q &= "WHEN isnull(" & Field & ",0)  = " & 1 & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "YesNoField_YES", "Ano"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0) <> " & 1 & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "YesNoField_NO", "Ne"), "'", "''") & "' "
    Q &= "ELSE '<?>' "
    ' The comparison with "" is also true when FieldAlias is Nothing, so a missing alias leaves
    ' the column unnamed instead of throwing.
    Q &= "END" & If(FieldAlias = "", "", " as " & FieldAlias)
    Return Q
  End Function


  ''' <summary>
  ''' Takes the language from Translator.ActiveLanguage, while the other default-language overloads
  ''' here read Session.Info.Language.
  ''' </summary>
  Public Shared Function TSQLDynamic(ByVal Field As String) As String
    Return TSQLDynamic(Field, Translator.ActiveLanguage)
  End Function

  ''' <summary>
  ''' Defaults to falling back to the original text when no translation exists.
  ''' </summary>
  Public Shared Function TSQLDynamic(ByVal Field As String, ByVal Lang As NSCore.Culture.Languages) As String
    Return TSQLDynamic(Field, Lang, True)
  End Function

  ''' <summary>
  ''' Looks up the value's text in GLOBAL_Translator, keyed by dbo.fn_Hash of the value and the
  ''' numeric language ID.
  ''' </summary>
  Public Shared Function TSQLDynamic(ByVal Field As String, ByVal Lang As NSCore.Culture.Languages, ByVal OriginalAsDefault As Boolean) As String

    Dim Q As String
    ' NULL or whitespace-only values skip the lookup. With OriginalAsDefault they come back
    ' unchanged, so NULL stays NULL. Without it they become ''.
    If OriginalAsDefault Then
      ' The same subquery appears twice, once to test for a non-empty translation and once to
      ' return it. Each must yield at most one row per GUID and LangID, or SQL Server raises an
      ' error. A missing or empty translation falls back to the original value.
      Q = " CASE WHEN ltrim(rtrim(isnull(" & Field & ",''))) = '' THEN " & Field & " ELSE " &
                  "CASE WHEN isnull((SELECT [Text] FROM GLOBAL_Translator WHERE GUID=dbo.fn_Hash(" & Field & ") AND LangID=" & Lang & ") ,'') != '' THEN (SELECT [Text] FROM GLOBAL_Translator WHERE GUID=dbo.fn_Hash(" & Field & ") AND LangID=" & Lang & ") ELSE  " & Field & " END END "
    Else
      ' Same lookup, but a missing or empty translation yields '' instead of the original value.
      Q = " CASE WHEN ltrim(rtrim(isnull(" & Field & ",''))) = '' THEN '' ELSE " &
                  "CASE WHEN isnull((SELECT [Text] FROM GLOBAL_Translator WHERE GUID=dbo.fn_Hash(" & Field & ") AND LangID=" & Lang & ") ,'') != '' THEN (SELECT [Text] FROM GLOBAL_Translator WHERE GUID=dbo.fn_Hash(" & Field & ") AND LangID=" & Lang & ") ELSE  '' END END "

    End If
    Return Q
  End Function

  ''' <summary>
  ''' Formátování SQL query pro převod hodnoty ID způsobu platby do čitelné formy
  ''' </summary>
  ''' <param name="Field">Název sloupce</param>
  ''' <param name="FieldAlias">Alias výstupního sloupce</param>
  ''' <returns>Vrací formátovanou část SQL query pro stanovení překladu</returns>
  Public Shared Function TSQLPaymentMethod(ByVal Field As String, ByVal FieldAlias As String) As String
    ' Uses the session language. The translated texts are fixed into the SQL when the string is
    ' built, not when it runs.
    Return TSQLPaymentMethod(Field, FieldAlias, Session.Info.Language)
  End Function

  Public Shared Function TSQLPaymentMethod(ByVal Field As String, ByVal FieldAlias As String, ByVal Lang As NSCore.Culture.Languages) As String

    ' Only the type of the enum argument is used. The new instance just carries that type into
    ' TSQLEnum.
    Return TSQLEnum(New Payments.PaymentMethods, Field, FieldAlias, Lang)

  End Function

  ''' <summary>
  ''' Formátování SQL query pro převod hodnoty ID způsobu platby do čitelné formy
  ''' </summary>
  ''' <param name="Field">Název sloupce</param>
  ''' <param name="FieldAlias">Alias výstupního sloupce</param>
  ''' <param name="NullText">Text pro NULL data</param>
  ''' <returns>Vrací formátovanou část SQL query pro stanovení překladu</returns>
  Public Shared Function TSQLPaymentSubtypes(ByVal Field As String, ByVal FieldAlias As String, ByVal NullText As String) As String
    ' No alias check is done here, so FieldAlias must be non-empty or the SQL ends in a bare "as".
    Dim Q As String = "CASE "

    Dim OutList As New Dictionary(Of String, Integer)
    Translator.FillEnumDictionary(OutList, GetType(Payments.PaymentMethods))
    ' One WHEN is emitted per value the dictionary holds. If two entries share a value, SQL Server
    ' uses the first matching WHEN.
    For Each iI As Payments.PaymentMethods In OutList.Values
      ' NULL becomes -1, so it falls to ELSE unless some listed value is -1.
      Q &= "WHEN isnull(" & Field & ",-1)=" & iI & " THEN '" & Replace(Translator.EnumItem(iI), "'", "''") & "' "
    Next

    ' Doubling single quotes keeps NullText a valid SQL literal. For example, O'Neil becomes
    ' 'O''Neil'. This text also covers codes missing from the list, not only NULL.
    Q &= "ELSE '" & Replace(NullText, "'", "''") & "' "
    Q &= "END as " & FieldAlias
    Return Q
  End Function

  ''' <summary>
  ''' Formátování SQL query pro převod hodnoty ID způsobu platby do čitelné formy
  ''' </summary>
  ''' <param name="Field">Název sloupce</param>
  ''' <param name="FieldAlias">Alias výstupního sloupce</param>
  ''' <returns>Vrací formátovanou část SQL query pro stanovení překladu</returns>
  Public Shared Function TSQLPaymentType(ByVal Field As String, ByVal FieldAlias As String) As String
    ' FieldAlias is appended without a check, so it must be non-empty.
    Dim Q As String = "CASE "
    Q &= "WHEN isnull(" & Field & ",-1)=" & Payments.PaymentTypes.CashOnly & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "ixleza.erp.payments.PaymentTypes.CashOnly", "Hotově"), "'", "''") & "' "
    ' Cash is shown with the same text key and fallback as CashOnly.
    Q &= "WHEN isnull(" & Field & ",-1)=" & Payments.PaymentTypes.Cash & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "ixleza.erp.payments.PaymentTypes.CashOnly", "Hotově"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",-1)=" & Payments.PaymentTypes.Wiretransfer & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "ixleza.erp.payments.PaymentTypes.Wiretransfer", "Převodem"), "'", "''") & "' "
    Q &= "ELSE '<?>' "
    Q &= "END as " & FieldAlias
    Return Q
  End Function

  ''' <summary>
  ''' Formátování SQL query pro převod hodnoty ID potvrzovacího stavu do čitelné formy
  ''' </summary>
  ''' <param name="Field">Název sloupce</param>
  ''' <param name="FieldAlias">Alias výstupního sloupce</param>
  ''' <returns>Vrací formátovanou část SQL query pro stanovení překladu</returns>
  Public Shared Function TSQLConfirmationStatus(ByVal Field As String, ByVal FieldAlias As String) As String
    Dim Q As String = "CASE "

    ' WHEN clauses follow the dictionary's value order. Order only matters if two entries share a
    ' value.
    Dim OutList As New Dictionary(Of String, Integer)
    Translator.FillEnumDictionary(OutList, GetType(NSCore.General.Confirmation.ConfirmationState))
    For Each iI As NSCore.General.Confirmation.ConfirmationState In OutList.Values
      ' NULL is compared as -1. Unlisted codes and NULL show '<?>' unless -1 is itself a listed
      ' value.
      Q &= "WHEN isnull(" & Field & "," & -1 & ")=" & iI & " THEN '" & Replace(Translator.EnumItem(iI), "'", "''") & "' "
    Next

    Q &= "ELSE '<?>' "
    ' FieldAlias.Length throws if FieldAlias is Nothing, so callers must pass "" for no alias.
    Q &= "END " & If(FieldAlias.Length > 0, " AS " & FieldAlias, "")
    Return Q
  End Function

  ''' <summary>
  ''' Formátování SQL query pro převod hodnoty ID pohybu do čitelné formy
  ''' </summary>
  ''' <param name="Field">Název sloupce</param>
  ''' <param name="FieldAlias">Alias výstupního sloupce</param>
  ''' <returns>Vrací formátovanou část SQL query pro stanovení překladu</returns>
  Public Shared Function TSQLLogisticMovementType(ByVal Field As String, ByVal FieldAlias As String) As String
    Dim Q As String = "CASE "

    Dim OutList As New Dictionary(Of String, Integer)
    Translator.FillEnumDictionary(OutList, GetType(NSCore.Logistics.LogisticMovementType))
    For Each iI As NSCore.Logistics.LogisticMovementType In OutList.Values
      ' NULL is compared as -1. NULL and unlisted codes fall through to '<?>' unless -1 is listed.
      Q &= "WHEN isnull(" & Field & "," & -1 & ")=" & iI & " THEN '" & Replace(Translator.EnumItem(iI), "'", "''") & "' "
    Next

    Q &= "ELSE '<?>' "
    ' FieldAlias must not be Nothing, because Length is read directly.
    Q &= "END " & If(FieldAlias.Length > 0, " AS " & FieldAlias, "")
    Return Q
  End Function

  ''' <summary>
  ''' Formátování SQL query pro převod hodnoty ID dokladu o dodání do čitelné formy
  ''' </summary>
  ''' <param name="Field">Název sloupce</param>
  ''' <param name="FieldAlias">Alias výstupního sloupce</param>
  ''' <returns>Vrací formátovanou část SQL query pro stanovení překladu</returns>
  Public Shared Function TSQLLogisticDocumentOfDelivery(ByVal Field As String, ByVal FieldAlias As String) As String
    Dim Q As String = "CASE "

    Dim OutList As New Dictionary(Of String, Integer)
    Translator.FillEnumDictionary(OutList, GetType(NSCore.Logistics.DocumentOfDelivery))
    For Each iI As NSCore.Logistics.DocumentOfDelivery In OutList.Values
      ' NULL is compared as -1, so it reaches ELSE unless -1 is a listed value.
      Q &= "WHEN isnull(" & Field & "," & -1 & ")=" & iI & " THEN '" & Replace(Translator.EnumItem(iI), "'", "''") & "' "
    Next

    Q &= "ELSE '<?>' "
    ' FieldAlias must not be Nothing, because Length is read directly.
    Q &= "END " & If(FieldAlias.Length > 0, " AS " & FieldAlias, "")
    Return Q
  End Function

  ''' <summary>
  ''' Formátování SQL query pro převod hodnoty ID typu dokumentu do čitelné formy
  ''' </summary>
  ''' <param name="Field">Název sloupce</param>
  ''' <param name="FieldAlias">Alias výstupního sloupce</param>
  ''' <returns>Vrací formátovanou část SQL query pro stanovení překladu</returns>
  Public Shared Function TSQLDocumentName(ByVal Field As String, ByVal FieldAlias As String) As String
    Dim Q As String = "CASE "

    Dim OutList As New Dictionary(Of String, Integer)
    Translator.FillEnumDictionary(OutList, GetType(NSCore.Documents.Druhy))
    For Each iI As NSCore.Documents.Druhy In OutList.Values
      ' NULL is compared as -1. NULL and unlisted codes give '<?>' unless -1 is listed.
      Q &= "WHEN isnull(" & Field & "," & -1 & ")=" & iI & " THEN '" & Replace(Translator.EnumItem(iI), "'", "''") & "' "
    Next

    Q &= "ELSE '<?>' "
    ' FieldAlias must not be Nothing, because Length is read directly.
    Q &= "END " & If(FieldAlias.Length > 0, " AS " & FieldAlias, "")
    Return Q
  End Function

  ''' <summary>
  ''' Formátování SQL query pro převod hodnoty systému skladových lokací do čitelné formy
  ''' </summary>
  ''' <param name="Field">Název sloupce</param>
  ''' <param name="FieldAlias">Alias výstupního sloupce</param>
  ''' <returns>Vrací formátovanou část SQL query pro stanovení překladu</returns>
  Public Shared Function TSQLWarehouseLocationSystem(ByVal Field As String, ByVal FieldAlias As String) As String
    Dim Q As String = "CASE "
    ' NULL is treated as 0. If a location type has value 0, NULL rows show that type's text
    ' instead of the "(bez informace)" fallback.
    Q &= "WHEN isnull(" & Field & ",0)=" & Config.Global.Products.General.WhsLocationSystem.Simple & " THEN '" & Replace(Translator.TranslateObject("Zjednodušený"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Config.Global.Products.General.WhsLocationSystem.Extended & " THEN '" & Replace(Translator.TranslateObject("Rozšířený"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Config.Global.Products.General.WhsLocationSystem.Dynamic & " THEN '" & Replace(Translator.TranslateObject("Dynamický"), "'", "''") & "' "
    ' Unlike the other builders here, the fallback is translated text rather than '<?>'.
    Q &= "ELSE '" & Replace(Translator.TranslateObject("(bez informace)"), "'", "''") & "' "
    Q &= "END " & If(FieldAlias = "", "", " as " & FieldAlias)
    Return Q
  End Function

  ''' <summary>
  ''' Formátování SQL query pro převod hodnoty konečných výsledků Dynamické inventury do čitelné formy
  ''' </summary>
  ''' <param name="Field">Název sloupce</param>
  ''' <param name="FieldAlias">Alias výstupního sloupce</param>
  ''' <returns>Vrací formátovanou část SQL query pro stanovení překladu</returns>
  Public Shared Function TSQLDynamicInventoryFinnishedResult(ByVal Field As String, ByVal FieldAlias As String) As String
    Dim Q As String = "CASE "
    ' NULL is treated as 0, so NULL rows show whichever result has value 0, if any.
    Q &= "WHEN isnull(" & Field & ",0)=" & Warehouse.Inventory.FinnishedResult.NotFinnished & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Core.NETCore.Warehouse.DynamicInventory.FinnishedResult.NotFinnished", "Zatím nedokončeno"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Warehouse.Inventory.FinnishedResult.NoDifferences & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Core.NETCore.Warehouse.DynamicInventory.FinnishedResult.NoDifferences", "Bez rozdílů"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Warehouse.Inventory.FinnishedResult.CheckingDifferences & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Core.NETCore.Warehouse.DynamicInventory.FinnishedResult.CheckingDifferences", "Rozdíly zkontrolovány"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Warehouse.Inventory.FinnishedResult.CheckingDifferencesSkipped & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Core.NETCore.Warehouse.DynamicInventory.FinnishedResult.CheckingDifferencesSkipped", "Rozdíly přeskočeny"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Warehouse.Inventory.FinnishedResult.ManuallyFinnished & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Core.NETCore.Warehouse.DynamicInventory.FinnishedResult.ManuallyFinnished", "Ukončeno ručně"), "'", "''") & "' "
    Q &= "ELSE '<?>' "
    Q &= "END" & If(FieldAlias = "", "", " as " & FieldAlias)
    Return Q
  End Function

  ''' <summary>
  ''' Formátování SQL query pro převod hodnoty stavu objednávek Dynamické inventury do čitelné formy
  ''' </summary>
  ''' <param name="Field">Název sloupce</param>
  ''' <param name="FieldAlias">Alias výstupního sloupce</param>
  ''' <returns>Vrací formátovanou část SQL query pro stanovení překladu</returns>
  Public Shared Function TSQLDynamicInventoryOrderStatus(ByVal Field As String, ByVal FieldAlias As String) As String
    Dim Q As String = "CASE "
    ' NULL is treated as 0, so NULL rows take the label of the status whose value is 0, if any.
    ' Otherwise they show '<?>'.
    Q &= "WHEN isnull(" & Field & ",0)=" & Warehouse.Inventory.OrderStatus.ToCheck & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Core.NETCore.Warehouse.DynamicInventory.OrderStatus.ToCheck", "Ke kontrole"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Warehouse.Inventory.OrderStatus.Running & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Core.NETCore.Warehouse.DynamicInventory.OrderStatus.Running", "Probíhá"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Warehouse.Inventory.OrderStatus.Checked & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Core.NETCore.Warehouse.DynamicInventory.OrderStatus.Checked", "Zkontrolováno"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Warehouse.Inventory.OrderStatus.ToSolve & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Core.NETCore.Warehouse.DynamicInventory.OrderStatus.ToSolve", "K dořešení"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Warehouse.Inventory.OrderStatus.Verified & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Core.NETCore.Warehouse.DynamicInventory.OrderStatus.Verified", "Ověřeno"), "'", "''") & "' "
    Q &= "ELSE '<?>' "
    Q &= "END" & If(FieldAlias = "", "", " as " & FieldAlias)
    Return Q
  End Function

  ''' <summary>
  ''' Formátování SQL query pro převod hodnoty typu Dynamické inventury do čitelné formy
  ''' </summary>
  ''' <param name="Field">Název sloupce</param>
  ''' <param name="FieldAlias">Alias výstupního sloupce</param>
  ''' <returns>Vrací formátovanou část SQL query pro stanovení překladu</returns>
  Public Shared Function TSQLDynamicInventoryType(ByVal Field As String, ByVal FieldAlias As String) As String
    Dim Q As String = "CASE "
    ' NULL is treated as 0. NULL rows show '<?>' unless one of the three types has value 0.
    Q &= "WHEN isnull(" & Field & ",0)=" & Warehouse.Inventory.InventoryType.FastInventory & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Core.NETCore.Warehouse.DynamicInventory.Enums.InventoryType.FastInventory", "Rychlá inventura"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Warehouse.Inventory.InventoryType.FullInventory & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Core.NETCore.Warehouse.DynamicInventory.Enums.InventoryType.FullInventory", "Kompletní inventura"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Warehouse.Inventory.InventoryType.CycleCount & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Core.NETCore.Warehouse.DynamicInventory.Enums.InventoryType.CycleCount", "Průběžná inventura"), "'", "''") & "' "
    Q &= "ELSE '<?>' "
    Q &= "END" & If(FieldAlias = "", "", " as " & FieldAlias)
    Return Q
  End Function

  ''' <summary>
  ''' Formátování SQL query pro převod hodnoty komunikačního prověření do čitelné formy
  ''' </summary>
  ''' <param name="Field">Název sloupce</param>
  ''' <param name="FieldAlias">Alias výstupního sloupce</param>
  ''' <returns>Vrací formátovanou část SQL query pro stanovení překladu</returns>
  Public Shared Function TSQLVerificationLevel(ByVal Field As String, ByVal FieldAlias As String) As String
    Dim Q As String = "CASE "
    ' NULL is treated as 0, so unset levels read as the level with value 0, if there is one.
    Q &= "WHEN isnull(" & Field & ",0)=" & Partners.VerificationLevel.NoVerification & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Ixleza.ERP.Partners.VerificationLevel.NoVerification", "Bez prověření"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Partners.VerificationLevel.Basic & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Ixleza.ERP.Partners.VerificationLevel.Basic", "Základní prověření"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Partners.VerificationLevel.PublicSensitive & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Ixleza.ERP.Partners.VerificationLevel.PublicSensitive", "Veřejné citlivé informace"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Partners.VerificationLevel.CompanySensitive & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Ixleza.ERP.Partners.VerificationLevel.CompanySensitive", "Firemní citlivé informace"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Partners.VerificationLevel.Confidential & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Ixleza.ERP.Partners.VerificationLevel.Confidential", "Tajné informace"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Partners.VerificationLevel.TopSecret & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Ixleza.ERP.Partners.VerificationLevel.TopSecret", "Přísně tajné informace"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Partners.VerificationLevel.Strategic & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Ixleza.ERP.Partners.VerificationLevel.Strategic", "Strategické informace"), "'", "''") & "' "
    Q &= "WHEN isnull(" & Field & ",0)=" & Partners.VerificationLevel.Highest & " THEN '" & Replace(Translator.TranslateObject("UNITRANSLATE", "Ixleza.ERP.Partners.VerificationLevel.Highest", "Nejvyšší prověření"), "'", "''") & "' "
    Q &= "ELSE '<?>' "
    Q &= "END" & If(FieldAlias = "", "", " as " & FieldAlias)
    Return Q
  End Function

  ''' <summary>
  ''' Formatovaci funkce SQL query pro převod ID do čitelné podoby
  ''' </summary>
  ''' <param name="e">Pole enumerátor</param>
  ''' <param name="Field">Název sloupce</param>
  ''' <param name="FieldAlias">Alias sloupce</param>
  ''' <param name="Lang">Jazyk</param>
  ''' <returns>Vrací formátovanou část SQL query pro stanovení překladu</returns>
  Public Shared Function TSQLEnum(ByVal e As System.Enum, ByVal Field As String, ByVal FieldAlias As String, ByVal Lang As Languages) As String
    ' Only the type of e matters. Every value of that enum gets its own WHEN clause.
    Return SQLField(e, Field, FieldAlias, Lang)
  End Function

  ''' <summary>
  ''' SQL funkce pro převod ID do čitelné formy. Výstup bez aliasu.
  ''' </summary>
  ''' <param name="e">Pole enumerátor</param>
  ''' <param name="Field">Název sloupce</param>
  ''' <returns>Vrací formátovanou část SQL query pro stanovení překladu</returns>
  Public Shared Function TSQLEnum(ByVal e As System.Enum, ByVal Field As String) As String
    ' Produces no alias and uses the session language.
    Return SQLField(e, Field)
  End Function

End Class

End Namespace
