Imports System.ComponentModel
Imports Ixleza.Core.Extensions.Helper

Namespace Culture
    ''' <summary>
    ''' Every country the software offers, with its data carried on attributes instead of a separate
    ''' table. Display text comes from the Description attribute, while CountryInfo holds, in this
    ''' positional order, the two-letter code, the area group, the currency, the language and the
    ''' dialling prefix. Adding a country means adding one member with both attributes; a member
    ''' without CountryInfo leaves those five values undefined for it.
    ''' </summary>
    Public Enum Countries
        ''' <summary>
        ''' Sentinel for "no country chosen". It is -1, not 0, and no member has the value 0. A
        ''' Countries field that was never assigned therefore holds 0, which is neither _notset nor
        ''' a country, and Enum.IsDefined returns False for it. A check for "not set" has to cover 0
        ''' as well as _notset wherever a field may keep its default.
        ''' </summary>
        _notset = -1
        ''' <summary>
        ''' NotDefined is a second name for the same value -1, not a separate state, so it is
        ''' interchangeable with _notset in comparisons and Select Case. Enum.GetNames lists both
        ''' names and Enum.GetValues yields -1 twice. A picker built from either shows two "no
        ''' country" entries unless it removes duplicates, and Enum.ToString on -1 may give either
        ''' name. Neither name carries Description or CountryInfo, so attribute lookups on it come
        ''' back empty and need a guard.
        ''' </summary>
        NotDefined = _notset
        ''' <summary>
        ''' The first block holds the countries with a full entry: a real currency and, except for
        ''' Belgium, a real language. EHS marks the European economic area and Other everything
        ''' else. Only this group value decides area membership; position in the list does not.
        ''' </summary>
        <Description("Česká Republika")><CountryInfo("CZ", CountryGroups.EHS, Currencies.CZK, Languages.cs, "+420")> CzechRepublic = 15797
        ''' <summary>
        ''' Member values do not follow list order: CzechRepublic is 15797, Slovakia 371, Poland
        ''' 351. Enum.GetValues sorts by unsigned value, so it returns Srbsko (56) first, then 191
        ''' to 416, then 15797 and 16108, and last the two -1 entries, because -1 read as unsigned
        ''' is the largest. A list built from GetValues therefore neither matches this source order
        ''' nor starts with the sentinel.
        ''' </summary>
        <Description("Slovensko")><CountryInfo("SK", CountryGroups.EHS, Currencies.EUR, Languages.sk, "+421")> Slovakia = 371
        ''' <summary>
        ''' The two-letter code and the dialling prefix are both strings in CountryInfo. Swapping
        ''' "PL" and "+48" would still compile and would only show up at run time, so check the
        ''' argument order when adding or editing a member.
        ''' </summary>
        <Description("Polsko")><CountryInfo("PL", CountryGroups.EHS, Currencies.PLN, Languages.pl, "+48")> Poland = 351
        ''' <summary>
        ''' Germany shares EUR with Slovakia and many others, and UnitedKingdom has its own currency
        ''' yet is Other. The currency value alone never settles the group, so read CountryGroups
        ''' from the attribute instead of inferring it.
        ''' </summary>
        <Description("Německo")><CountryInfo("DE", CountryGroups.EHS, Currencies.EUR, Languages.de, "+49")> Germany = 332
        ''' <summary>
        ''' Attribute arguments must be constants, so every Currencies and Languages member named
        ''' here, such as HUF or hu, has to exist at compile time. Removing or renaming one of them
        ''' breaks this enum, not just the code that reads it.
        ''' </summary>
        <Description("Maďarsko")><CountryInfo("HU", CountryGroups.EHS, Currencies.HUF, Languages.hu, "+36")> Hungary = 311
        ''' <summary>
        ''' Austria shares Languages.de with Germany and EUR with many others. A language or
        ''' currency never identifies one country, so a reverse lookup from either yields a set of
        ''' members, not one.
        ''' </summary>
        <Description("Rakousko")><CountryInfo("AT", CountryGroups.EHS, Currencies.EUR, Languages.de, "+43")> Austria = 354
        ''' <summary>
        ''' Ukraine and Russia have full currency and language data but are grouped as Other. Having
        ''' a currency and language set does not imply EHS.
        ''' </summary>
        <Description("Ukrajina")><CountryInfo("UA", CountryGroups.Other, Currencies.UAH, Languages.ru, "+380")> Ukraine = 405
        ''' <summary>
        ''' Russia shares Languages.ru with Ukraine. A lookup from Languages.ru back to a country
        ''' therefore finds two members, on top of the "+7" overlap noted at Kazachstán.
        ''' </summary>
        <Description("Ruská federace")><CountryInfo("RU", CountryGroups.Other, Currencies.RUB, Languages.ru, "+7")> Russia = 358
        ''' <summary>
        ''' Estonia's 238 sits between Eritrea (237) and Etiopie (239) of the second block, so both
        ''' blocks draw from one pool of integers. The compiler accepts a repeated value and quietly
        ''' makes an alias, as the -1 pair shows. A new member must take an integer that is free
        ''' across the whole enum, not just within its own block.
        ''' </summary>
        <Description("Estonsko")><CountryInfo("EE", CountryGroups.EHS, Currencies.EEK, Languages.et, "+372")> Estonia = 238
        ''' <summary>
        ''' Lithuania 306, Latvia 307 and Luxembourg 308 fill the gap between Lichtenštejnsko 305
        ''' and Macao 309. Values near these are taken on both sides, so check the full list before
        ''' choosing one.
        ''' </summary>
        <Description("Litva")><CountryInfo("LT", CountryGroups.EHS, Currencies.LTL, Languages.lt, "+370")> Lithuania = 306
        <Description("Řecko")><CountryInfo("GR", CountryGroups.EHS, Currencies.EUR, Languages.gr, "+30")> Greece = 360
        ''' <summary>
        ''' Bulgaria has its own Currencies member, BGN. Like CZK, PLN, HUF, RON, HRK, DKK and SEK
        ''' in this block, it is one of the values that currency-dependent code must support beyond
        ''' EUR.
        ''' </summary>
        <Description("Bulharsko")><CountryInfo("BG", CountryGroups.EHS, Currencies.BGN, Languages.bg, "+359")> Bulgaria = 224
        ''' <summary>
        ''' France is EHS, but Francouzská_Guyana, Guadeloupe, Martinik and Réunion further down are
        ''' separate members grouped Other, each with its own prefix. An EHS check on them does not
        ''' inherit anything from France.
        ''' </summary>
        <Description("Francie")><CountryInfo("FR", CountryGroups.EHS, Currencies.EUR, Languages.fr, "+33")> France = 245
        <Description("Rumunsko")><CountryInfo("RO", CountryGroups.EHS, Currencies.RON, Languages.ro, "+40")> Romania = 357
        <Description("Nizozemsko")><CountryInfo("NL", CountryGroups.EHS, Currencies.EUR, Languages.nl, "+31")> Netherlands = 339
        ''' <summary>
        ''' Belgium has a currency but Languages._NA. Code that picks a language from the country
        ''' must handle _NA here too, not only in the block further down.
        ''' </summary>
        <Description("Belgie")><CountryInfo("BE", CountryGroups.EHS, Currencies.EUR, Languages._NA, "+32")> Belgium = 212
        ''' <summary>
        ''' Croatia's value 265 falls between Chile 264 and Indie 266 of the second block, which is
        ''' another case of both blocks sharing one integer range.
        ''' </summary>
        <Description("Chorvatsko")><CountryInfo("HR", CountryGroups.EHS, Currencies.HRK, Languages.hr, "+385")> Croatia = 265
        ''' <summary>
        ''' Cyprus shares Languages.gr with Greece.
        ''' </summary>
        <Description("Kypr")><CountryInfo("CY", CountryGroups.EHS, Currencies.EUR, Languages.gr, "+357")> Cyprus = 298
        ''' <summary>
        ''' Language members do not equal the lower-cased country code: DK maps to Languages.da, CZ
        ''' to cs, SE to sv and GR stays gr. Deriving a language by lower-casing the code is
        ''' therefore wrong for many members; read the attribute instead.
        ''' </summary>
        <Description("Dánsko")><CountryInfo("DK", CountryGroups.EHS, Currencies.DKK, Languages.da, "+45")> Denmark = 230
        <Description("Finsko")><CountryInfo("FI", CountryGroups.EHS, Currencies.EUR, Languages.fi, "+358")> Finland = 244
        ''' <summary>
        ''' Ireland shares Languages.en with Malta and UnitedKingdom, so a reverse lookup from
        ''' Languages.en finds three members.
        ''' </summary>
        <Description("Irsko")><CountryInfo("IE", CountryGroups.EHS, Currencies.EUR, Languages.en, "+353")> Ireland = 270
        <Description("Itálie")><CountryInfo("IT", CountryGroups.EHS, Currencies.EUR, Languages.it, "+39")> Italy = 272
        <Description("Lotyšsko")><CountryInfo("LV", CountryGroups.EHS, Currencies.LVL, Languages.lv, "+371")> Latvia = 307
        ''' <summary>
        ''' Luxembourg is given Languages.lb. Callers that map Languages to a culture or to
        ''' translated text must handle lb along with the more common languages.
        ''' </summary>
        <Description("Lucembursko")><CountryInfo("LU", CountryGroups.EHS, Currencies.EUR, Languages.lb, "+352")> Luxembourg = 308
        <Description("Malta")><CountryInfo("MT", CountryGroups.EHS, Currencies.EUR, Languages.en, "+356")> Malta = 317
        <Description("Portugalsko")><CountryInfo("PT", CountryGroups.EHS, Currencies.EUR, Languages.pt, "+351")> Portugal = 353
        <Description("Slovinsko")><CountryInfo("SI", CountryGroups.EHS, Currencies.EUR, Languages.sl, "+386")> Slovenia = 372
        <Description("Španělsko")><CountryInfo("ES", CountryGroups.EHS, Currencies.EUR, Languages.es, "+34")> Spain = 388
        <Description("Švédsko")><CountryInfo("SE", CountryGroups.EHS, Currencies.SEK, Languages.sv, "+46")> Sweden = 389
        ''' <summary>
        ''' UnitedKingdom closes the first block with its own currency and language but sits in
        ''' Other, like Ukraine and Russia. Its value 16108, together with CzechRepublic's 15797,
        ''' are the only values above 416. Range checks such as "between 191 and 416" therefore miss
        ''' these two members.
        ''' </summary>
        <Description("Velká Británie")><CountryInfo("GB", CountryGroups.Other, Currencies.GBP, Languages.en, "+44")> UnitedKingdom = 16108
        ''' <summary>
        ''' From here on every entry has Currencies._notset and Languages._NA, so only the name,
        ''' code, group and prefix carry data. Code that applies currency or language from the
        ''' country must fall back when it gets these values. The member identifiers here are the
        ''' Czech names, with diacritics kept and underscores in place of spaces and punctuation.
        ''' Enum.ToString and Enum.Parse work with these identifiers, not with the Description text,
        ''' so user-facing text should always come from Description.
        ''' </summary>
        <Description("Srbsko")><CountryInfo("RS", CountryGroups.Other, Currencies._notset, Languages._NA, "+381")> Srbsko = 56
        ''' <summary>
        ''' Srbsko, just above, is 56. It is the only member below 191 other than the -1 pair, so it
        ''' comes first in Enum.GetValues even though it is declared after UnitedKingdom.
        ''' </summary>
        <Description("Afghánistán")><CountryInfo("AF", CountryGroups.Other, Currencies._notset, Languages._NA, "+93")> Afghánistán = 191
        <Description("Albánie")><CountryInfo("AL", CountryGroups.Other, Currencies._notset, Languages._NA, "+355")> Albánie = 192
        <Description("Alžírsko")><CountryInfo("DZ", CountryGroups.Other, Currencies._notset, Languages._NA, "+213")> Alžírsko = 193
        ''' <summary>
        ''' Americká_Samoa carries "+684", outside the +1 zone, and Samoa_západní carries "+685".
        ''' Neighbouring prefixes often differ only in the last digit, so a match must compare the
        ''' whole prefix string, not a shorter leading part.
        ''' </summary>
        <Description("Americká Samoa")><CountryInfo("AS", CountryGroups.Other, Currencies._notset, Languages._NA, "+684")> Americká_Samoa = 194
        ''' <summary>
        ''' Andorra is 196 and Americká_Samoa 194, so 195 is unused. CType(195, Countries) still
        ''' succeeds and gives an undefined value that Enum.IsDefined rejects and that has no
        ''' attributes to read.
        ''' </summary>
        <Description("Andorra")><CountryInfo("AD", CountryGroups.Other, Currencies._notset, Languages._NA, "+376")> Andorra = 196
        <Description("Angola")><CountryInfo("AO", CountryGroups.Other, Currencies._notset, Languages._NA, "+244")> Angola = 197
        ''' <summary>
        ''' Prefixes inside the +1 zone are stored as one string with the area code appended:
        ''' "+1264" is "+1" followed by 264. A phone number such as +12645550100 starts with both
        ''' "+1264" and "+1". Matching a number to a country must therefore prefer the longest
        ''' prefix, or it lands on Kanada or Spojené_Státy_Americké.
        ''' </summary>
        <Description("Anguilla")><CountryInfo("AI", CountryGroups.Other, Currencies._notset, Languages._NA, "+1264")> Anguilla = 198
        ''' <summary>
        ''' Longest-prefix matching must compare every digit. "+12685551234" begins with "+1268"
        ''' (Antigua_a_Barbuda) and "+1", but not "+1264" (Anguilla), even though both island
        ''' prefixes start with "+126".
        ''' </summary>
        <Description("Antigua a Barbuda")><CountryInfo("AG", CountryGroups.Other, Currencies._notset, Languages._NA, "+1268")> Antigua_a_Barbuda = 199
        ''' <summary>
        ''' A two-digit prefix such as "+54" here has no longer prefix in this enum that begins with
        ''' it. Only the "+1" family nests prefixes inside one another, so for numbers outside it
        ''' the first matching prefix is also the longest.
        ''' </summary>
        <Description("Argentina")><CountryInfo("AR", CountryGroups.Other, Currencies._notset, Languages._NA, "+54")> Argentina = 200
        <Description("Arménie")><CountryInfo("AM", CountryGroups.Other, Currencies._notset, Languages._NA, "+374")> Arménie = 201
        ''' <summary>
        ''' Aruba, like the rest of this block, gives callers only a name, a code, the Other group
        ''' and a prefix. Any currency or language shown for it has to come from a default chosen
        ''' elsewhere.
        ''' </summary>
        <Description("Aruba")><CountryInfo("AW", CountryGroups.Other, Currencies._notset, Languages._NA, "+297")> Aruba = 202
        ''' <summary>
        ''' Ascension and Svatá_Helena both carry the code "SH", so the code is not a unique key,
        ''' and a lookup from code to member can match more than one member.
        ''' </summary>
        <Description("Ascension")><CountryInfo("SH", CountryGroups.Other, Currencies._notset, Languages._NA, "+247")> Ascension = 203
        ''' <summary>
        ''' Austrálie ("+61") and Australská_teritoria ("+672", code "AQ") are separate members with
        ''' unrelated prefixes, so grouping them needs an explicit rule in the calling code.
        ''' </summary>
        <Description("Austrálie")><CountryInfo("AU", CountryGroups.Other, Currencies._notset, Languages._NA, "+61")> Austrálie = 204
        ''' <summary>
        ''' Every prefix is stored as "+" followed by digits only, with no spaces or separators. It
        ''' runs from one digit after the plus ("+1", "+7") to four ("+1264"). Code that strips the
        ''' "+" or joins the prefix to a local number relies on this form.
        ''' </summary>
        <Description("Australská teritoria")><CountryInfo("AQ", CountryGroups.Other, Currencies._notset, Languages._NA, "+672")> Australská_teritoria = 205
        <Description("Ázerbajdžán")><CountryInfo("AZ", CountryGroups.Other, Currencies._notset, Languages._NA, "+994")> Ázerbajdžán = 206
        ''' <summary>
        ''' Members of the +1 zone, such as Bahamy here, are scattered through the list in name
        ''' order, not grouped together. A prefix matcher cannot stop at the first "+1" entry it
        ''' meets; it has to scan every member and keep the longest match.
        ''' </summary>
        <Description("Bahamy")><CountryInfo("BS", CountryGroups.Other, Currencies._notset, Languages._NA, "+1242")> Bahamy = 207
        <Description("Bahrajn")><CountryInfo("BH", CountryGroups.Other, Currencies._notset, Languages._NA, "+973")> Bahrajn = 208
        <Description("Bangladéš")><CountryInfo("BD", CountryGroups.Other, Currencies._notset, Languages._NA, "+880")> Bangladéš = 209
        <Description("Barbados")><CountryInfo("BB", CountryGroups.Other, Currencies._notset, Languages._NA, "+1246")> Barbados = 210
        <Description("Barma (Myanmar)")><CountryInfo("MM", CountryGroups.Other, Currencies._notset, Languages._NA, "+95")> Barma_Myanmar = 211
        ''' <summary>
        ''' Belize is 213, and 212 belongs to Belgium in the first block. This is another gap in one
        ''' block that is filled from the other.
        ''' </summary>
        <Description("Belize")><CountryInfo("BZ", CountryGroups.Other, Currencies._notset, Languages._NA, "+501")> Belize = 213
        <Description("Bělorusko")><CountryInfo("BY", CountryGroups.Other, Currencies._notset, Languages._NA, "+375")> Bělorusko = 214
        <Description("Benin")><CountryInfo("BJ", CountryGroups.Other, Currencies._notset, Languages._NA, "+229")> Benin = 215
        ''' <summary>
        ''' Bermudy's "+1441" is four digits after the plus, the longest form used. A number must
        ''' have at least that many digits after "+" before it can match this entry over plain "+1".
        ''' </summary>
        <Description("Bermudy")><CountryInfo("BM", CountryGroups.Other, Currencies._notset, Languages._NA, "+1441")> Bermudy = 216
        <Description("Bhútán")><CountryInfo("BT", CountryGroups.Other, Currencies._notset, Languages._NA, "+975")> Bhútán = 217
        <Description("Bolívie")><CountryInfo("BO", CountryGroups.Other, Currencies._notset, Languages._NA, "+591")> Bolívie = 218
        <Description("Bosna a Hercegovina")><CountryInfo("BA", CountryGroups.Other, Currencies._notset, Languages._NA, "+387")> Bosna_a_Hercegovina = 219
        <Description("Botswana")><CountryInfo("BW", CountryGroups.Other, Currencies._notset, Languages._NA, "+267")> Botswana = 220
        <Description("Brazílie")><CountryInfo("BR", CountryGroups.Other, Currencies._notset, Languages._NA, "+55")> Brazílie = 221
        ''' <summary>
        ''' Codes do not follow the Czech names: Britské_Panenské_ostrovy is "VG" and Diego_Garcia
        ''' below is "IO". Sorting by code and sorting by Description give different orders.
        ''' </summary>
        <Description("Britské Panenské ostrovy")><CountryInfo("VG", CountryGroups.Other, Currencies._notset, Languages._NA, "+1284")> Britské_Panenské_ostrovy = 222
        <Description("Brunej")><CountryInfo("BN", CountryGroups.Other, Currencies._notset, Languages._NA, "+673")> Brunej = 223
        <Description("Burkina Faso")><CountryInfo("BF", CountryGroups.Other, Currencies._notset, Languages._NA, "+226")> Burkina_Faso = 225
        <Description("Burundi")><CountryInfo("BI", CountryGroups.Other, Currencies._notset, Languages._NA, "+257")> Burundi = 226
        ''' <summary>
        ''' Identifiers such as Čad and Čína, which begin with a letter carrying a caron, are
        ''' declared after Cookovy_ostrovy. An ordinal string sort puts Č after every plain letter,
        ''' so it would move them to the end; a Czech-culture comparison keeps them next to C.
        ''' </summary>
        <Description("Cookovy ostrovy")><CountryInfo("CK", CountryGroups.Other, Currencies._notset, Languages._NA, "+682")> Cookovy_ostrovy = 227
        <Description("Čad")><CountryInfo("TD", CountryGroups.Other, Currencies._notset, Languages._NA, "+235")> Čad = 228
        <Description("Čína (mimo Hongkong a Taiwan)")><CountryInfo("CN", CountryGroups.Other, Currencies._notset, Languages._NA, "+86")> Čína_mimo_Hongkong_a_Taiwan = 229
        <Description("Diego Garcia")><CountryInfo("IO", CountryGroups.Other, Currencies._notset, Languages._NA, "+246")> Diego_Garcia = 231
        ''' <summary>
        ''' Dominika ("+1767") and Dominikánská_republika ("+1809") have similar names but unrelated
        ''' prefixes and codes "DM" and "DO". Any match on name text needs the full Description, not
        ''' a leading substring.
        ''' </summary>
        <Description("Dominika")><CountryInfo("DM", CountryGroups.Other, Currencies._notset, Languages._NA, "+1767")> Dominika = 232
        <Description("Dominikánská republika")><CountryInfo("DO", CountryGroups.Other, Currencies._notset, Languages._NA, "+1809")> Dominikánská_republika = 233
        <Description("Džibutsko")><CountryInfo("DJ", CountryGroups.Other, Currencies._notset, Languages._NA, "+253")> Džibutsko = 234
        ''' <summary>
        ''' Egypt's "+20" is one of the few two-digit prefixes in the "+2" range; the others there
        ''' are three digits, as with "+291" for Eritrea. Splitting prefix from local number by a
        ''' fixed length fails here.
        ''' </summary>
        <Description("Egypt")><CountryInfo("EG", CountryGroups.Other, Currencies._notset, Languages._NA, "+20")> Egypt = 235
        <Description("Ekvádor")><CountryInfo("EC", CountryGroups.Other, Currencies._notset, Languages._NA, "+593")> Ekvádor = 236
        <Description("Eritrea")><CountryInfo("ER", CountryGroups.Other, Currencies._notset, Languages._NA, "+291")> Eritrea = 237
        <Description("Etiopie")><CountryInfo("ET", CountryGroups.Other, Currencies._notset, Languages._NA, "+251")> Etiopie = 239
        <Description("Faerské ostrovy")><CountryInfo("FO", CountryGroups.Other, Currencies._notset, Languages._NA, "+298")> Faerské_ostrovy = 240
        ''' <summary>
        ''' Falklandy carries "+500" and Belize "+501". Three-digit prefixes beginning with 50 are
        ''' distinct members, and there is no "+50" entry that a shorter match could land on.
        ''' </summary>
        <Description("Falklandy")><CountryInfo("FK", CountryGroups.Other, Currencies._notset, Languages._NA, "+500")> Falklandy = 241
        <Description("Fidži")><CountryInfo("FJ", CountryGroups.Other, Currencies._notset, Languages._NA, "+679")> Fidži = 242
        <Description("Filipíny")><CountryInfo("PH", CountryGroups.Other, Currencies._notset, Languages._NA, "+63")> Filipíny = 243
        <Description("Francouzská Guyana")><CountryInfo("GF", CountryGroups.Other, Currencies._notset, Languages._NA, "+594")> Francouzská_Guyana = 246
        <Description("Francouzská Polynésie")><CountryInfo("PF", CountryGroups.Other, Currencies._notset, Languages._NA, "+689")> Francouzská_Polynésie = 247
        <Description("Gabon")><CountryInfo("GA", CountryGroups.Other, Currencies._notset, Languages._NA, "+241")> Gabon = 248
        <Description("Gambie")><CountryInfo("GM", CountryGroups.Other, Currencies._notset, Languages._NA, "+220")> Gambie = 249
        <Description("Ghana")><CountryInfo("GH", CountryGroups.Other, Currencies._notset, Languages._NA, "+233")> Ghana = 250
        <Description("Gibraltar")><CountryInfo("GI", CountryGroups.Other, Currencies._notset, Languages._NA, "+350")> Gibraltar = 251
        <Description("Grenada")><CountryInfo("GD", CountryGroups.Other, Currencies._notset, Languages._NA, "+1473")> Grenada = 252
        <Description("Grónsko")><CountryInfo("GL", CountryGroups.Other, Currencies._notset, Languages._NA, "+299")> Grónsko = 253
        <Description("Gruzie")><CountryInfo("GE", CountryGroups.Other, Currencies._notset, Languages._NA, "+995")> Gruzie = 254
        ''' <summary>
        ''' Guadeloupe ("+590") is Other, like every member of this second block. The EHS group in
        ''' this enum comes only from the explicit CountryGroups.EHS entries of the first block.
        ''' </summary>
        <Description("Guadeloupe")><CountryInfo("GP", CountryGroups.Other, Currencies._notset, Languages._NA, "+590")> Guadeloupe = 255
        <Description("Guam")><CountryInfo("GU", CountryGroups.Other, Currencies._notset, Languages._NA, "+1671")> Guam = 256
        <Description("Guatemala")><CountryInfo("GT", CountryGroups.Other, Currencies._notset, Languages._NA, "+502")> Guatemala = 257
        <Description("Guinea")><CountryInfo("GN", CountryGroups.Other, Currencies._notset, Languages._NA, "+224")> Guinea = 258
        ''' <summary>
        ''' The Description "Guinea - Bissau" contains a spaced hyphen that the identifier
        ''' Guinea_Bissau drops. Enum.Parse on the display text therefore fails, and only the
        ''' Description attribute gives back the shown text.
        ''' </summary>
        <Description("Guinea - Bissau")><CountryInfo("GW", CountryGroups.Other, Currencies._notset, Languages._NA, "+245")> Guinea_Bissau = 259
        <Description("Guyana")><CountryInfo("GY", CountryGroups.Other, Currencies._notset, Languages._NA, "+592")> Guyana = 260
        <Description("Haiti")><CountryInfo("HT", CountryGroups.Other, Currencies._notset, Languages._NA, "+509")> Haiti = 261
        <Description("Honduras")><CountryInfo("HN", CountryGroups.Other, Currencies._notset, Languages._NA, "+504")> Honduras = 262
        ''' <summary>
        ''' Hongkong ("+852") and Čína_mimo_Hongkong_a_Taiwan ("+86") are separate members, as is
        ''' Macao. Code that treats them as one country must combine them on purpose.
        ''' </summary>
        <Description("Hongkong")><CountryInfo("HK", CountryGroups.Other, Currencies._notset, Languages._NA, "+852")> Hongkong = 263
        ''' <summary>
        ''' Chile is declared after Hongkong, in line with Czech ordering, where "ch" comes after
        ''' "h". A list sorted by Description with ordinal or English comparison would move it up
        ''' among the C names, away from this declared order.
        ''' </summary>
        <Description("Chile")><CountryInfo("CL", CountryGroups.Other, Currencies._notset, Languages._NA, "+56")> Chile = 264
        <Description("Indie")><CountryInfo("IN", CountryGroups.Other, Currencies._notset, Languages._NA, "+91")> Indie = 266
        <Description("Indonésie")><CountryInfo("ID", CountryGroups.Other, Currencies._notset, Languages._NA, "+62")> Indonésie = 267
        <Description("Irák")><CountryInfo("IQ", CountryGroups.Other, Currencies._notset, Languages._NA, "+964")> Irák = 268
        <Description("Írán")><CountryInfo("IR", CountryGroups.Other, Currencies._notset, Languages._NA, "+98")> Írán = 269
        ''' <summary>
        ''' Island's value is 271 while its prefix is "+354", and 354 is Austria's value. Reading a
        ''' prefix's digits as an Integer and casting to Countries gives an unrelated member.
        ''' </summary>
        <Description("Island")><CountryInfo("IS", CountryGroups.Other, Currencies._notset, Languages._NA, "+354")> Island = 271
        <Description("Izrael")><CountryInfo("IL", CountryGroups.Other, Currencies._notset, Languages._NA, "+972")> Izrael = 273
        <Description("Jamajka")><CountryInfo("JM", CountryGroups.Other, Currencies._notset, Languages._NA, "+1876")> Jamajka = 274
        <Description("Japonsko")><CountryInfo("JP", CountryGroups.Other, Currencies._notset, Languages._NA, "+81")> Japonsko = 275
        <Description("Jemen")><CountryInfo("YE", CountryGroups.Other, Currencies._notset, Languages._NA, "+967")> Jemen = 276
        <Description("Jižní Afrika")><CountryInfo("ZA", CountryGroups.Other, Currencies._notset, Languages._NA, "+27")> Jižní_Afrika = 277
        <Description("Jordánsko")><CountryInfo("JO", CountryGroups.Other, Currencies._notset, Languages._NA, "+962")> Jordánsko = 278
        ''' <summary>
        ''' Kajmanské_ostrovy is 280 and Jordánsko 278, so 279 is another unused integer that casts
        ''' to an undefined Countries value.
        ''' </summary>
        <Description("Kajmanské ostrovy")><CountryInfo("KY", CountryGroups.Other, Currencies._notset, Languages._NA, "+1345")> Kajmanské_ostrovy = 280
        <Description("Kambodža")><CountryInfo("KH", CountryGroups.Other, Currencies._notset, Languages._NA, "+855")> Kambodža = 281
        <Description("Kamerun")><CountryInfo("CM", CountryGroups.Other, Currencies._notset, Languages._NA, "+237")> Kamerun = 282
        ''' <summary>
        ''' Kanada and Spojené_Státy_Americké share "+1", so even the longest-prefix match cannot
        ''' tell them apart. Numbers under "+1" need another source to pick the country.
        ''' </summary>
        <Description("Kanada")><CountryInfo("CA", CountryGroups.Other, Currencies._notset, Languages._NA, "+1")> Kanada = 283
        <Description("Kapverdy")><CountryInfo("CV", CountryGroups.Other, Currencies._notset, Languages._NA, "+238")> Kapverdy = 284
        <Description("Katar")><CountryInfo("QA", CountryGroups.Other, Currencies._notset, Languages._NA, "+974")> Katar = 285
        ''' <summary>
        ''' Kazachstán shares "+7" with Russia, so a number starting +7 matches both members.
        ''' </summary>
        <Description("Kazachstán")><CountryInfo("KZ", CountryGroups.Other, Currencies._notset, Languages._NA, "+7")> Kazachstán = 286
        <Description("Keňa")><CountryInfo("KE", CountryGroups.Other, Currencies._notset, Languages._NA, "+254")> Keňa = 287
        <Description("Kiribati")><CountryInfo("KI", CountryGroups.Other, Currencies._notset, Languages._NA, "+686")> Kiribati = 288
        <Description("Kolumbie")><CountryInfo("CO", CountryGroups.Other, Currencies._notset, Languages._NA, "+57")> Kolumbie = 289
        <Description("Komory (Mayotte)")><CountryInfo("KM", CountryGroups.Other, Currencies._notset, Languages._NA, "+269")> Komory_Mayotte = 290
        <Description("Kongo")><CountryInfo("CG", CountryGroups.Other, Currencies._notset, Languages._NA, "+242")> Kongo = 291
        ''' <summary>
        ''' Konžská_demokratická_republika ("CD", "+243") and Kongo ("CG", "+242") differ by one
        ''' letter and one digit. Lookups by code or prefix have to be exact.
        ''' </summary>
        <Description("Konžská demokratická republika")><CountryInfo("CD", CountryGroups.Other, Currencies._notset, Languages._NA, "+243")> Konžská_demokratická_republika = 292
        <Description("Korejská lidově demokratická repub")><CountryInfo("KP", CountryGroups.Other, Currencies._notset, Languages._NA, "+850")> Korejská_lidově_demokratická_repub = 293
        <Description("Korejská republika")><CountryInfo("KR", CountryGroups.Other, Currencies._notset, Languages._NA, "+82")> Korejská_republika = 294
        <Description("Kostarika")><CountryInfo("CR", CountryGroups.Other, Currencies._notset, Languages._NA, "+506")> Kostarika = 295
        <Description("Kuba")><CountryInfo("CU", CountryGroups.Other, Currencies._notset, Languages._NA, "+53")> Kuba = 296
        <Description("Kuvajt")><CountryInfo("KW", CountryGroups.Other, Currencies._notset, Languages._NA, "+965")> Kuvajt = 297
        <Description("Kyrgyzstán")><CountryInfo("KG", CountryGroups.Other, Currencies._notset, Languages._NA, "+996")> Kyrgyzstán = 299
        <Description("Laos")><CountryInfo("LA", CountryGroups.Other, Currencies._notset, Languages._NA, "+856")> Laos = 300
        <Description("Lesotho")><CountryInfo("LS", CountryGroups.Other, Currencies._notset, Languages._NA, "+266")> Lesotho = 301
        <Description("Libanon")><CountryInfo("LB", CountryGroups.Other, Currencies._notset, Languages._NA, "+961")> Libanon = 302
        <Description("Libérie")><CountryInfo("LR", CountryGroups.Other, Currencies._notset, Languages._NA, "+231")> Libérie = 303
        <Description("Libye")><CountryInfo("LY", CountryGroups.Other, Currencies._notset, Languages._NA, "+218")> Libye = 304
        ''' <summary>
        ''' Lichtenštejnsko, Norsko, Island and Švýcarsko are all Other. Because only the group
        ''' value decides area membership, an EHS test counts them as outside.
        ''' </summary>
        <Description("Lichtenštejnsko")><CountryInfo("LI", CountryGroups.Other, Currencies._notset, Languages._NA, "+423")> Lichtenštejnsko = 305
        <Description("Macao")><CountryInfo("MO", CountryGroups.Other, Currencies._notset, Languages._NA, "+853")> Macao = 309
        <Description("Madagaskar")><CountryInfo("MG", CountryGroups.Other, Currencies._notset, Languages._NA, "+261")> Madagaskar = 310
        <Description("Makedonie")><CountryInfo("MK", CountryGroups.Other, Currencies._notset, Languages._NA, "+389")> Makedonie = 312
        <Description("Malajsie")><CountryInfo("MY", CountryGroups.Other, Currencies._notset, Languages._NA, "+60")> Malajsie = 313
        <Description("Malawi")><CountryInfo("MW", CountryGroups.Other, Currencies._notset, Languages._NA, "+265")> Malawi = 314
        <Description("Maledivy")><CountryInfo("MV", CountryGroups.Other, Currencies._notset, Languages._NA, "+960")> Maledivy = 315
        <Description("Mali")><CountryInfo("ML", CountryGroups.Other, Currencies._notset, Languages._NA, "+223")> Mali = 316
        <Description("Maroko")><CountryInfo("MA", CountryGroups.Other, Currencies._notset, Languages._NA, "+212")> Maroko = 318
        <Description("Marshallovy ostrovy")><CountryInfo("MH", CountryGroups.Other, Currencies._notset, Languages._NA, "+692")> Marshallovy_ostrovy = 319
        <Description("Martinik")><CountryInfo("MQ", CountryGroups.Other, Currencies._notset, Languages._NA, "+596")> Martinik = 320
        <Description("Mauretánie")><CountryInfo("MR", CountryGroups.Other, Currencies._notset, Languages._NA, "+222")> Mauretánie = 321
        <Description("Mauricius")><CountryInfo("MU", CountryGroups.Other, Currencies._notset, Languages._NA, "+230")> Mauricius = 322
        <Description("Mexiko")><CountryInfo("MX", CountryGroups.Other, Currencies._notset, Languages._NA, "+52")> Mexiko = 323
        <Description("Mikronésie")><CountryInfo("FM", CountryGroups.Other, Currencies._notset, Languages._NA, "+691")> Mikronésie = 324
        <Description("Moldavsko")><CountryInfo("MD", CountryGroups.Other, Currencies._notset, Languages._NA, "+373")> Moldavsko = 325
        <Description("Monako")><CountryInfo("MC", CountryGroups.Other, Currencies._notset, Languages._NA, "+377")> Monako = 326
        <Description("Mongolsko")><CountryInfo("MN", CountryGroups.Other, Currencies._notset, Languages._NA, "+976")> Mongolsko = 327
        ''' <summary>
        ''' Montserrat is another member of the +1 zone, like Anguilla, Bahamy and Bermudy.
        ''' </summary>
        <Description("Montserrat")><CountryInfo("MS", CountryGroups.Other, Currencies._notset, Languages._NA, "+1664")> Montserrat = 328
        <Description("Mosambik")><CountryInfo("MZ", CountryGroups.Other, Currencies._notset, Languages._NA, "+258")> Mosambik = 329
        <Description("Namibie")><CountryInfo("NA", CountryGroups.Other, Currencies._notset, Languages._NA, "+264")> Namibie = 330
        <Description("Nauru")><CountryInfo("NR", CountryGroups.Other, Currencies._notset, Languages._NA, "+674")> Nauru = 331
        <Description("Nepál")><CountryInfo("NP", CountryGroups.Other, Currencies._notset, Languages._NA, "+977")> Nepál = 333
        <Description("Niger")><CountryInfo("NE", CountryGroups.Other, Currencies._notset, Languages._NA, "+227")> Niger = 334
        <Description("Nigérie")><CountryInfo("NG", CountryGroups.Other, Currencies._notset, Languages._NA, "+234")> Nigérie = 335
        <Description("Nikaragua")><CountryInfo("NI", CountryGroups.Other, Currencies._notset, Languages._NA, "+505")> Nikaragua = 336
        <Description("Niue")><CountryInfo("NU", CountryGroups.Other, Currencies._notset, Languages._NA, "+683")> Niue = 337
        ''' <summary>
        ''' Nizozemské_Antily keeps code "AN" and prefix "+599". Its data is independent of
        ''' Netherlands, which is EHS with "NL" and "+31".
        ''' </summary>
        <Description("Nizozemské Antily")><CountryInfo("AN", CountryGroups.Other, Currencies._notset, Languages._NA, "+599")> Nizozemské_Antily = 338
        <Description("Norsko")><CountryInfo("NO", CountryGroups.Other, Currencies._notset, Languages._NA, "+47")> Norsko = 340
        <Description("Nová Kaledonie")><CountryInfo("NC", CountryGroups.Other, Currencies._notset, Languages._NA, "+687")> Nová_Kaledonie = 341
        <Description("Nový Zéland")><CountryInfo("NZ", CountryGroups.Other, Currencies._notset, Languages._NA, "+64")> Nový_Zéland = 342
        <Description("Omán")><CountryInfo("OM", CountryGroups.Other, Currencies._notset, Languages._NA, "+968")> Omán = 343
        <Description("Pákistán")><CountryInfo("PK", CountryGroups.Other, Currencies._notset, Languages._NA, "+92")> Pákistán = 344
        <Description("Palau")><CountryInfo("PW", CountryGroups.Other, Currencies._notset, Languages._NA, "+680")> Palau = 345
        <Description("Panama")><CountryInfo("PA", CountryGroups.Other, Currencies._notset, Languages._NA, "+507")> Panama = 346
        <Description("Papua - Nová Guinea")><CountryInfo("PG", CountryGroups.Other, Currencies._notset, Languages._NA, "+675")> Papua_Nová_Guinea = 347
        <Description("Paraguay")><CountryInfo("PY", CountryGroups.Other, Currencies._notset, Languages._NA, "+595")> Paraguay = 348
        <Description("Peru")><CountryInfo("PE", CountryGroups.Other, Currencies._notset, Languages._NA, "+51")> Peru = 349
        <Description("Pobřeží Slonoviny")><CountryInfo("CI", CountryGroups.Other, Currencies._notset, Languages._NA, "+225")> Pobřeží_Slonoviny = 350
        ''' <summary>
        ''' Portoriko is 352, between Poland 351 and Portugal 353 of the first block, and also
        ''' belongs to the +1 zone with "+1787".
        ''' </summary>
        <Description("Portoriko")><CountryInfo("PR", CountryGroups.Other, Currencies._notset, Languages._NA, "+1787")> Portoriko = 352
        <Description("Réunion")><CountryInfo("RE", CountryGroups.Other, Currencies._notset, Languages._NA, "+262")> Réunion = 355
        <Description("Rovníková Guinea")><CountryInfo("GQ", CountryGroups.Other, Currencies._notset, Languages._NA, "+240")> Rovníková_Guinea = 356
        <Description("Rwanda")><CountryInfo("RW", CountryGroups.Other, Currencies._notset, Languages._NA, "+250")> Rwanda = 359
        <Description("Saint Pierre a Miquelon")><CountryInfo("PM", CountryGroups.Other, Currencies._notset, Languages._NA, "+508")> Saint_Pierre_a_Miquelon = 361
        <Description("Salvador")><CountryInfo("SV", CountryGroups.Other, Currencies._notset, Languages._NA, "+503")> Salvador = 362
        <Description("Samoa - západní")><CountryInfo("WS", CountryGroups.Other, Currencies._notset, Languages._NA, "+685")> Samoa_západní = 363
        ''' <summary>
        ''' San_Marino has its own "+378", unlike Vatikán, which shares "+39" with Italy. Only the
        ''' Vatikán case needs a tie-break between two members.
        ''' </summary>
        <Description("San Marino")><CountryInfo("SM", CountryGroups.Other, Currencies._notset, Languages._NA, "+378")> San_Marino = 364
        <Description("Saudská Arábie")><CountryInfo("SA", CountryGroups.Other, Currencies._notset, Languages._NA, "+966")> Saudská_Arábie = 365
        <Description("Senegal")><CountryInfo("SN", CountryGroups.Other, Currencies._notset, Languages._NA, "+221")> Senegal = 366
        ''' <summary>
        ''' Severní_Mariany's "+1670" and Guam's "+1671" differ only in the last digit. A
        ''' longest-prefix match must check all four digits after the plus to tell them apart.
        ''' </summary>
        <Description("Severní Mariany")><CountryInfo("MP", CountryGroups.Other, Currencies._notset, Languages._NA, "+1670")> Severní_Mariany = 367
        <Description("Seychely")><CountryInfo("SC", CountryGroups.Other, Currencies._notset, Languages._NA, "+248")> Seychely = 368
        <Description("Sierra Leone")><CountryInfo("SL", CountryGroups.Other, Currencies._notset, Languages._NA, "+232")> Sierra_Leone = 369
        <Description("Singapur")><CountryInfo("SG", CountryGroups.Other, Currencies._notset, Languages._NA, "+65")> Singapur = 370
        <Description("Somálsko")><CountryInfo("SO", CountryGroups.Other, Currencies._notset, Languages._NA, "+252")> Somálsko = 373
        <Description("Spojené Arabské emiráty")><CountryInfo("AE", CountryGroups.Other, Currencies._notset, Languages._NA, "+971")> Spojené_Arabské_emiráty = 374
        <Description("Spojené Státy Americké")><CountryInfo("US", CountryGroups.Other, Currencies._notset, Languages._NA, "+1")> Spojené_Státy_Americké = 375
        <Description("Srí Lanka")><CountryInfo("LK", CountryGroups.Other, Currencies._notset, Languages._NA, "+94")> Srí_Lanka = 376
        <Description("Středoafrická republika")><CountryInfo("CF", CountryGroups.Other, Currencies._notset, Languages._NA, "+236")> Středoafrická_republika = 377
        <Description("Súdán")><CountryInfo("SD", CountryGroups.Other, Currencies._notset, Languages._NA, "+249")> Súdán = 378
        <Description("Surinam")><CountryInfo("SR", CountryGroups.Other, Currencies._notset, Languages._NA, "+597")> Surinam = 379
        <Description("Svatá Helena")><CountryInfo("SH", CountryGroups.Other, Currencies._notset, Languages._NA, "+290")> Svatá_Helena = 380
        <Description("Svatá Lucie")><CountryInfo("LC", CountryGroups.Other, Currencies._notset, Languages._NA, "+1758")> Svatá_Lucie = 381
        <Description("Svatý Kryštof a Nevis")><CountryInfo("KN", CountryGroups.Other, Currencies._notset, Languages._NA, "+1869")> Svatý_Kryštof_a_Nevis = 382
        ''' <summary>
        ''' The Description "Svatý Tomáš a Princ. ostrov" keeps an abbreviation dot that the
        ''' identifier drops, so text from ToString and text from Description differ by more than
        ''' underscores.
        ''' </summary>
        <Description("Svatý Tomáš a Princ. ostrov")><CountryInfo("ST", CountryGroups.Other, Currencies._notset, Languages._NA, "+239")> Svatý_Tomáš_a_Princ_ostrov = 383
        <Description("Svatý Vincenc a Grenadiny")><CountryInfo("VC", CountryGroups.Other, Currencies._notset, Languages._NA, "+1784")> Svatý_Vincenc_a_Grenadiny = 384
        <Description("Svazijsko")><CountryInfo("SZ", CountryGroups.Other, Currencies._notset, Languages._NA, "+268")> Svazijsko = 385
        ''' <summary>
        ''' Šalamounovy_ostrovy and Švýcarsko, just below, are declared after every name beginning
        ''' with plain S, again in Czech letter order. Those two lines are ordinary members like the
        ''' rest.
        ''' </summary>
        <Description("Sýrie")><CountryInfo("SY", CountryGroups.Other, Currencies._notset, Languages._NA, "+963")> Sýrie = 386
        <Description("Šalamounovy ostrovy")><CountryInfo("SB", CountryGroups.Other, Currencies._notset, Languages._NA, "+677")> Šalamounovy_ostrovy = 387
        <Description("Švýcarsko")><CountryInfo("CH", CountryGroups.Other, Currencies._notset, Languages._NA, "+41")> Švýcarsko = 390
        <Description("Tádžikistán")><CountryInfo("TJ", CountryGroups.Other, Currencies._notset, Languages._NA, "+992")> Tádžikistán = 391
        <Description("Taiwan")><CountryInfo("TW", CountryGroups.Other, Currencies._notset, Languages._NA, "+886")> Taiwan = 392
        <Description("Tanzánie")><CountryInfo("TZ", CountryGroups.Other, Currencies._notset, Languages._NA, "+255")> Tanzánie = 393
        <Description("Thajsko")><CountryInfo("TH", CountryGroups.Other, Currencies._notset, Languages._NA, "+66")> Thajsko = 394
        <Description("Togo")><CountryInfo("TG", CountryGroups.Other, Currencies._notset, Languages._NA, "+228")> Togo = 395
        <Description("Tokelau")><CountryInfo("TK", CountryGroups.Other, Currencies._notset, Languages._NA, "+690")> Tokelau = 396
        <Description("Tonga")><CountryInfo("TO", CountryGroups.Other, Currencies._notset, Languages._NA, "+676")> Tonga = 397
        ''' <summary>
        ''' Trinidad_a_Tobago ("+1868") and Svatý_Kryštof_a_Nevis ("+1869") are adjacent four-digit
        ''' prefixes. Only an exact four-digit comparison keeps the two apart.
        ''' </summary>
        <Description("Trinidad a Tobago")><CountryInfo("TT", CountryGroups.Other, Currencies._notset, Languages._NA, "+1868")> Trinidad_a_Tobago = 398
        <Description("Tunisko")><CountryInfo("TN", CountryGroups.Other, Currencies._notset, Languages._NA, "+216")> Tunisko = 399
        <Description("Turecko")><CountryInfo("TR", CountryGroups.Other, Currencies._notset, Languages._NA, "+90")> Turecko = 400
        <Description("Turkmenistán")><CountryInfo("TM", CountryGroups.Other, Currencies._notset, Languages._NA, "+993")> Turkmenistán = 401
        ''' <summary>
        ''' Turky ("+1649") is another member of the +1 zone.
        ''' </summary>
        <Description("Turky")><CountryInfo("TC", CountryGroups.Other, Currencies._notset, Languages._NA, "+1649")> Turky = 402
        <Description("Tuvalu")><CountryInfo("TV", CountryGroups.Other, Currencies._notset, Languages._NA, "+688")> Tuvalu = 403
        <Description("Uganda")><CountryInfo("UG", CountryGroups.Other, Currencies._notset, Languages._NA, "+256")> Uganda = 404
        ''' <summary>
        ''' Uruguay is 406 and Ukraine in the first block is 405, so this run from 404 to 407
        ''' alternates between the two blocks.
        ''' </summary>
        <Description("Uruguay")><CountryInfo("UY", CountryGroups.Other, Currencies._notset, Languages._NA, "+598")> Uruguay = 406
        <Description("Uzbekistán")><CountryInfo("UZ", CountryGroups.Other, Currencies._notset, Languages._NA, "+998")> Uzbekistán = 407
        <Description("Vanuatu")><CountryInfo("VU", CountryGroups.Other, Currencies._notset, Languages._NA, "+678")> Vanuatu = 408
        ''' <summary>
        ''' Vatikán shares "+39" with Italy, so a number starting +39 matches both members.
        ''' </summary>
        <Description("Vatikán")><CountryInfo("VA", CountryGroups.Other, Currencies._notset, Languages._NA, "+39")> Vatikán = 409
        ''' <summary>
        ''' Venezuela is 411 and Vatikán 409, so 410 is the third unused integer inside the 191 to
        ''' 416 range, besides 195 and 279.
        ''' </summary>
        <Description("Venezuela")><CountryInfo("VE", CountryGroups.Other, Currencies._notset, Languages._NA, "+58")> Venezuela = 411
        <Description("Vietnam")><CountryInfo("VN", CountryGroups.Other, Currencies._notset, Languages._NA, "+84")> Vietnam = 412
        <Description("Východní Timor")><CountryInfo("TL", CountryGroups.Other, Currencies._notset, Languages._NA, "+670")> Východní_Timor = 413
        <Description("Wallisovy ostrovy")><CountryInfo("WF", CountryGroups.Other, Currencies._notset, Languages._NA, "+681")> Wallisovy_ostrovy = 414
        <Description("Zambie")><CountryInfo("ZM", CountryGroups.Other, Currencies._notset, Languages._NA, "+260")> Zambie = 415
        ''' <summary>
        ''' Zimbabwe's 416 is the highest value in the main range. Only CzechRepublic and
        ''' UnitedKingdom lie above it, so a check such as "value ≤ 416" would wrongly reject those
        ''' two.
        ''' </summary>
        <Description("Zimbabwe")><CountryInfo("ZW", CountryGroups.Other, Currencies._notset, Languages._NA, "+263")> Zimbabwe = 416
    End Enum
End Namespace
