Imports System.Net
Imports System.Runtime.Serialization

Namespace Entities.Seo
''' <summary>
''' Modul holds one settings object per SEO area (TecDoc, search, tags, page, blog and others). It
''' also holds helpers that build HTML meta tags, JSON-LD blocks and JavaScript snippets for search
''' engines, analytics and advertising. The helpers do not read the settings properties. Everything
''' they emit comes from their arguments, apart from ZboziAddress, which is Shared and so is one
''' value for every instance.
''' </summary>
<DataContract()>
Public Class Modul
    Public Property TecDoc As TecDocPage
    Public Property ACIEmbedded As ACIEmbeddedPage
    Public Property UniversalParts As UniversalPartsPage
    Public Property Search As SearchPage
    Public Property Tags As Tags
    Public Property Page As PageClass
    Public Property Action As Action
    Public Property Blog As Blog
    Public Property ExternalTools As ExternalTools
    Public Property OtherSettings As OtherSettings
    ''' <summary>
    ''' Scheme and host that SendZboziConversionRequest posts to.
    ''' </summary>
    Public Shared Property ZboziAddress As String = "https://www.zbozi.cz"

    ''' <summary>
    ''' Each settings property gets a new, empty object here, so a freshly built Modul has no
    ''' property left at Nothing. Code that reads, for example, Tags or Blog right after
    ''' construction does not need a null check.
    ''' </summary>
    Public Sub New()
        Me.Tags = New Tags()
        Me.TecDoc = New TecDocPage
        ACIEmbedded = New ACIEmbeddedPage
        Me.UniversalParts = New UniversalPartsPage()
        Me.Search = New SearchPage
        Page = New PageClass
        Me.ExternalTools = New ExternalTools
        Me.OtherSettings = New OtherSettings
        Me.Action = New Seo.Action()
        Me.Blog = New Blog
    End Sub

#Region "Get Object And Translate"
    ''' <summary>
    ''' Složi titulek a pokusi se ho optimalizaovat na požadovanou délky
    ''' </summary>
    ''' <param name="Text"></param>
    Public Function BuildTitle(text As String) As String
        ' SeoSplitText returns the text before %%prefix%%, the core text between the markers, and
        ' the text after %%sufix%% in slots 0, 1 and 2. Slot 1, the core, is the part that is
        ' never dropped below.
        Dim item As String() = SeoSplitText(text)

        ' The first try joins all three parts. Example: the template "Cheap %%prefix%%Brake
        ' pads%%sufix%% | Shop" gives "Cheap " + "Brake pads" + " | Shop".
        Dim tmp As String = item(0) + item(1) + item(2)
        ' Only Decrease shortens the title. Increase (under 55 characters) and Ok leave the full
        ' join as it is, so a short title is returned unpadded.
        Select Case TestTitle(tmp)
            Case SeoModification.Decrease
                ' The trailing part is dropped first and the leading part second. Example with
                ' parts of 30, 30 and 20 characters: 80 is over 70, so the title becomes the
                ' 50-character join of parts 0 and 1. That is then tested again and, being under
                ' 55, comes back as Increase and is kept.
                tmp = item(0) + item(1)
                Select Case TestTitle(tmp)
                    Case SeoModification.Decrease
                        ' As a last resort only the core part is returned. It is not tested again,
                        ' so a core longer than 70 characters comes back at full length.
                        tmp = item(1)

                End Select
            Case SeoModification.Increase
            Case SeoModification.Ok
        End Select

        Return tmp
    End Function
    ''' <summary>
    ''' The language's own entry is looked up first. If that entry is missing, empty or whitespace,
    ''' the NeutralAndAgnostic entry is used instead. If both fail, or the list is Nothing, the
    ''' result is an empty string.
    ''' </summary>
    Public Function GetLocalizedTranslate(text As SortedList(Of Ixleza.ElvaLia.Culture.Languages, String), language As NSCore.Culture.Languages) As String
        Dim returnValue As String = ""
        If Not text Is Nothing Then
            If text.ContainsKey(language) Then
                ' ContainsKey has just confirmed the key exists, so First with this predicate
                ' cannot throw here. It returns the single entry for that language.
                returnValue = text.First(Function(x) x.Key = language).Value
            End If
            ' The fallback also covers a present but blank entry. Example: with {cs: " ",
            ' NeutralAndAgnostic: "Parts"} and language cs, the result is "Parts".
            If String.IsNullOrWhiteSpace(returnValue) AndAlso text.ContainsKey(NSCore.Culture.Languages.NeutralAndAgnostic) Then
                returnValue = text.First(Function(x) x.Key = NSCore.Culture.Languages.NeutralAndAgnostic).Value
            End If
        End If
        Return returnValue
    End Function
    ''' <summary>
    ''' Složi titulek a pokusi se ho optimalizaovat na požadovanou délky
    ''' </summary>
    ''' <param name="Text"></param>
    Public Function BuildContentTitle(text As String) As String
        ' The text is returned unchanged. No splitting on markers and no length check happens
        ' here, unlike in BuildTitle.
        Return text
    End Function
    Public Function BuildPerex(text As String) As String
        ' The perex text is returned as given, with no processing.
        Return text
    End Function
    ''' <summary>
    ''' Složi popis a srovna ho na požadovanou délku
    ''' </summary>
    ''' <param name="Text"></param>
    Public Function BuildDescription(text As String) As String
        ' BuildDescription follows the same drop-the-ends strategy as BuildTitle. The length
        ' window comes from TestDescription (120 to 230 characters) instead of TestTitle.
        Dim item As String() = SeoSplitText(text)

        ' Example: parts of 40, 150 and 60 characters join to 250. That is over 230, so the
        ' trailing part is dropped and the 190-character result passes as Ok.
        Dim tmp As String = item(0) + item(1) + item(2)
        Select Case TestDescription(tmp)
            Case SeoModification.Decrease
                tmp = item(0) + item(1)
                Select Case TestDescription(tmp)
                    Case SeoModification.Decrease
                        ' Here too only the core part is kept, without a further length test, so
                        ' it may still be longer than 230.
                        tmp = item(1)

                End Select
            Case SeoModification.Increase
            Case SeoModification.Ok
        End Select

        Return tmp
    End Function
    ''' <summary>
    ''' Otestuje deltu titulku
    ''' </summary>
    ''' <param name="Text"></param>
    Public Function TestTitle(Text As String) As SeoModification
        ' The title length is classified into three bands: under 55 is Increase, over 70 is
        ' Decrease, and 55 to 70 inclusive is Ok. Example: 62 characters gives Ok. A Nothing
        ' argument throws a NullReferenceException on .Length.
        Dim returnValue As SeoModification
        Select Case Text.Length
            Case Is < 55
                returnValue = SeoModification.Increase
            Case Is > 70
                returnValue = SeoModification.Decrease
            Case Else
                returnValue = SeoModification.Ok
        End Select
        Return returnValue
    End Function
    ''' <summary>
    ''' Otestuje deltu popisku
    ''' </summary>
    ''' <param name="Text"></param>
    Public Function TestDescription(text As String) As SeoModification
        ' The description length is classified the same way with wider bounds: under 120 is
        ' Increase, over 230 is Decrease, and 120 to 230 inclusive is Ok. Example: 231 characters
        ' gives Decrease.
        Dim returnValue As SeoModification
        Select Case text.Length
            Case Is < 120
                returnValue = SeoModification.Increase
            Case Is > 230
                returnValue = SeoModification.Decrease
            Case Else
                returnValue = SeoModification.Ok
        End Select
        Return returnValue
    End Function
    ''' <summary>
    ''' Translatuje textova pravidla
    ''' </summary>
    ''' <param name="Text"></param>
    Public Function TagDecode(text As String, tags As CurrentLanguageTags, page As String, premium As String) As String
        ' This is the shortest TagDecode overload. Each overload forwards to the next longer one
        ' with "" for the values it lacks. The chain ends at the eighteen-argument version, which
        ' does all the replacing, so any placeholder without a value ends up as an empty string.
        Return TagDecode(text, tags, page, premium, "", "")
    End Function
    Public Function TagDecode(text As String, tags As CurrentLanguageTags, page As String, premium As String, title As String) As String
        Return TagDecode(text, tags, page, premium, title, "")
    End Function
    Public Function TagDecode(text As String, tags As CurrentLanguageTags, page As String, premium As String, title As String, title2 As String) As String
        Return TagDecode(text, tags, page, premium, title, title2, "", "", "")
    End Function
    ''' <summary>
    ''' The empty strings fill tecdocTitle and brand. code, tecdocCode and dateCreate therefore move
    ''' to later positions in the call; keep this order if parameters are added.
    ''' </summary>
    Public Function TagDecode(text As String, tags As CurrentLanguageTags, page As String, premium As String, title As String, title2 As String, code As String, tecdocCode As String, dateCreate As String) As String
        Return TagDecode(text, tags, page, premium, title, title2, "", "", code, tecdocCode, dateCreate)
    End Function
    Public Function TagDecode(text As String, tags As CurrentLanguageTags, page As String, premium As String, title As String, title2 As String, tecdocTitle As String, brand As String, code As String, tecdocCode As String, dateCreate As String) As String
        ' The four empty strings fill manufacturer, model, engine and constructionGroup, and the
        ' final "" fills pageId.
        Return TagDecode(text, tags, page, premium, title, title2, tecdocTitle, brand, "", "", "", "", code, tecdocCode, dateCreate, "")
    End Function
    Public Function TagDecode(text As String, tags As CurrentLanguageTags, page As String, premium As String, title As String, title2 As String, tecdocTitle As String, brand As String, manufacturer As String, model As String, engine As String, constructionGroup As String, code As String, tecdocCode As String, dateCreate As String, pageId As String) As String
        ' The two empty strings placed after constructionGroup fill price and note.
        Return TagDecode(text, tags, page, premium, title, title2, tecdocTitle, brand, manufacturer, model, engine, constructionGroup, "", "", code, tecdocCode, dateCreate, pageId)
    End Function
    ''' <summary>
    ''' Replacement runs in two passes. The first pass substitutes each known %%name%% placeholder
    ''' with its argument or tag value. The second pass removes whatever placeholders are still
    ''' there. A final step tidies doubled markers and runs of spaces.
    ''' </summary>
    Public Function TagDecode(text As String, tags As CurrentLanguageTags, page As String, premium As String, title As String, title2 As String, tecdocTitle As String, brand As String, manufacturer As String, model As String, engine As String, constructionGroup As String, price As String, note As String, code As String, tecdocCode As String, dateCreate As String, pageId As String) As String
        Dim returnValue = String.Empty

        ' Replacement is case-sensitive, so "%%Premium%%" is left untouched. tags must not be
        ' Nothing, because its members are read directly.
        text = text.Replace("%%premium%%", premium)
        text = text.Replace("%%eshop%%", tags.Eshop).Replace("%%page%%", page).Replace("%%title%%", title).Replace("%%title2%%", title2)
        ' String.Replace with Nothing as the new value deletes the matches, so a tag value that is
        ' Nothing behaves like an empty string. Longer names such as %%email2%% are not hit by the
        ' shorter %%email%% search, because the closing %% must follow directly.
        text = text.Replace("%%email%%", tags.Email).Replace("%%email2%%", tags.Email2).Replace("%%phone%%", tags.Phone).Replace("%%phone2%%", tags.Phone2).Replace("%%street%%", tags.Street).Replace("%%street2%%", tags.Street2).Replace("%%address%%", tags.Address).Replace("%%address2%%", tags.Address2).Replace("%%city%%", tags.City).Replace("%%city2%%", tags.City2).Replace("%%region%%", tags.Region).Replace("%%region2%%", tags.Region2).Replace("%%zipcode%%", tags.ZipCode)
        text = text.Replace("%%sep%%", tags.Sep).Replace("%%sep2%%", tags.Sep2).Replace("%%pageid%%", pageId)
        text = text.Replace("%%brand%%", brand).Replace("%%manufacturer%%", manufacturer).Replace("%%tecdoctitle%%", tecdocTitle).Replace("%%code%%", code).Replace("%%tecdoccode%%", tecdocCode).Replace("%%model%%", model).Replace("%%engine%%", engine).Replace("%%constructiongroup%%", constructionGroup)
        text = text.Replace("%%datecreate%%", dateCreate).Replace("%%price%%", price).Replace("%%note%%", note)
        ' tags.CustomVariable must not be Nothing, or this line throws a NullReferenceException.
        text = text.Replace("%%var1%%", tags.CustomVariable.Variable1).Replace("%%var2%%", tags.CustomVariable.Variable2).Replace("%%var3%%", tags.CustomVariable.Variable3).Replace("%%var4%%", tags.CustomVariable.Variable4).Replace("%%var5%%", tags.CustomVariable.Variable5)
        text = text.Replace("%%currentyear%%", tags.CurrentYear).Replace("%%currentmonth%%", tags.CurrentMonth).Replace("%%currentmonthname%%", tags.CurrentMonthName).Replace("%%currentday%%", tags.CurrentDay)

        ' The second pass clears placeholders still in the text, for example ones brought in by a
        ' substituted value. %%date%% and %%desc%% get no value in the first pass, so they are
        ' only ever removed here.
        text = text.Replace("%%premium%%", premium)
        text = text.Replace("%%eshop%%", "").Replace("%%page%%", "").Replace("%%title%%", "").Replace("%%title2%%", "")
        text = text.Replace("%%email%%", "").Replace("%%email2%%", "").Replace("%%phone%%", "").Replace("%%phone2%%", "").Replace("%%address%%", "").Replace("%%address2%%", "").Replace("%%city%%", "").Replace("%%city2%%", "").Replace("%%zipcode%%", "").Replace("%%region%%", "").Replace("%%region2%%", "")
        text = text.Replace("%%sep%%", "").Replace("%%sep2%%", "").Replace("%%pageid%%", "")
        text = text.Replace("%%brand%%", "").Replace("%%manufacturer%%", "").Replace("%%tecdoctitle%%", "").Replace("%%model%%", "").Replace("%%engine%%", "").Replace("%%constructiongroup%%", "")
        text = text.Replace("%%date%%", "").Replace("%%price%%", "").Replace("%%desc%%", "")
        text = text.Replace("%%var1%%", "").Replace("%%var2%%", "").Replace("%%var3%%", "").Replace("%%var4%%", "").Replace("%%var5%%", "")
        text = text.Replace("%%currentyear%%", "").Replace("%%currentmonth%%", "").Replace("%%currentmonthname%%", "").Replace("%%currentday%%", "")
        ' "%%%%" is removed, then runs of four, three and two spaces are each collapsed in a
        ' single pass. Example: five spaces become two after the four-space step and one after the
        ' two-space step.
        text = text.Replace("%%%%", "").Replace("    ", " ").Replace("   ", " ").Replace("  ", " ")

        Return text
    End Function
    ''' <summary>
    ''' Rozdeli text na 4 cast kde prvni dva jsou predchozi podminka nasleduje novy prvek a 
    ''' konec je vynechan z duvodu skladani prvku ve tvaru 
    ''' part1 part2 part3 znak pořádkový 1 part4
    ''' </summary>
    ''' <param name="Text">Vstupni text</param>
    Public Function SeoSplitText(text As String) As String()
        ' The array has four slots (indices 0 to 3). Only 0 to 2 are filled and slot 3 stays
        ' Nothing. Text that is Nothing throws a NullReferenceException at Contains.
        Dim returnValue(3) As String

        ' With both markers present, the offsets 10 and 9 are the lengths of "%%prefix%%" and
        ' "%%sufix%%". The prefix marker must come before the suffix marker; otherwise the length
        ' on the next line is negative and Substring throws an ArgumentOutOfRangeException.
        If text.Contains("%%prefix%%") And text.Contains("%%sufix%%") Then
            returnValue(0) = text.Substring(0, text.IndexOf("%%prefix%%"))
            ' This is the core between the markers. Example: in "Cheap %%prefix%%pads%%sufix%% |
            ' Shop" (36 characters) the prefix is at 6, so the core starts at 16, and the suffix
            ' is at 20, so the core is 20 - 6 - 10 = 4 characters long: "pads".
            returnValue(1) = text.Substring(text.IndexOf("%%prefix%%") + 10, text.IndexOf("%%sufix%%") - text.IndexOf("%%prefix%%") - 10)
            ' The length is the total minus both markers minus parts 0 and 1, which is exactly
            ' what follows the suffix marker. In the example that is 36 - 19 - 6 - 4 = 7
            ' characters starting at 29: " | Shop".
            returnValue(2) = text.Substring(text.IndexOf("%%sufix%%") + 9, (text.Length - 9 - 10) - returnValue(0).Length - returnValue(1).Length)
        ElseIf text.Contains("%%prefix%%") Then
            returnValue(0) = text.Substring(0, text.IndexOf("%%prefix%%"))
            returnValue(1) = text.Substring(text.IndexOf("%%prefix%%") + 10, (text.Length) - text.IndexOf("%%prefix%%") - 10)
            returnValue(2) = String.Empty
        ElseIf text.Contains("%%sufix%%") Then
            returnValue(0) = String.Empty
            returnValue(1) = text.Substring(0, text.IndexOf("%%sufix%%"))
            returnValue(2) = text.Substring(text.IndexOf("%%sufix%%") + 9, text.Length - 9 - returnValue(1).Length)
        Else
            returnValue(0) = String.Empty
            returnValue(1) = text
            returnValue(2) = String.Empty
        End If

        Return returnValue
    End Function
    ''' <summary>
    ''' Robots tags for TecDoc pages depend on the current manufacturer being in the supplied list.
    ''' Known manufacturers get the caller's follow and index flags. Unknown ones are forced to
    ''' "noindex, nofollow" through GetMetaRobots.
    ''' </summary>
    Public Function GetMetaRobotsTecDoc(isPremium As Boolean, isFollow As Boolean, isIndexable As Boolean, manufactures As Entities.TecDoc.Manufacturers, currentManufacturer As String, currentLanguage As NSCore.Culture.Languages, defaultLanguage As NSCore.Culture.Languages) As String
        ' Convert.ToInt64 throws a FormatException for non-numeric text and an OverflowException
        ' for values beyond Long. A Nothing string converts to 0.
        Dim manufacturerID As Long = Convert.ToInt64(currentManufacturer)
        Dim returnValue As String
        ' manufactures and its Items must not be Nothing. Example: with manufacturer IDs 5 and 9
        ' and currentManufacturer "9", the requested flags apply; with "7", both flags are passed
        ' as False.
        If Not manufactures.Items.FirstOrDefault(Function(x) x.ID = manufacturerID) Is Nothing Then
            returnValue = GetMetaRobots(isPremium, isFollow, isIndexable, currentLanguage, defaultLanguage)
        Else
            returnValue = GetMetaRobots(isPremium, False, False, currentLanguage, defaultLanguage)
        End If
        Return returnValue
    End Function
    ''' <summary>
    ''' A configurable robots tag is built only for premium pages in the default language. Every
    ''' other combination gets "noindex, nofollow".
    ''' </summary>
    Public Function GetMetaRobots(isPremium As Boolean, isFollow As Boolean, isIndexable As Boolean, currentLanguage As NSCore.Culture.Languages, defaultLanguage As NSCore.Culture.Languages) As String
        Dim returnValue As String
        ' Example: isPremium True, the same language, isFollow True and isIndexable False produce
        ' content "noindex, follow". A non-default language produces "noindex, nofollow" whatever
        ' the flags are.
        If isPremium And currentLanguage = defaultLanguage Then
            Dim follow = "nofollow"
            Dim index = "noindex"

            If isFollow Then
                follow = "follow"
            End If

            If isIndexable Then
                index = "index"
            End If

            returnValue = "<meta name=""robots"" content=""" + index + ", " + follow + """ />"
        Else
            returnValue = "<meta name=""robots"" content=""noindex, nofollow"" />"
        End If

        Return returnValue
    End Function
    ''' <summary>
    ''' This builds the Sklik conversion snippet: a script that sets the conversion id and value,
    ''' followed by the loader script.
    ''' </summary>
    Public Function GetSeznamConversionCode(id As String, totalPurchasePrice As Double) As String
        Dim returnValue As New System.Text.StringBuilder

        returnValue.AppendLine("<!-- Měřicí kód Sklik.cz -->")
        returnValue.AppendLine("<script type =""text/javascript"">")
        ' id is written without quotes, so it must be a valid JavaScript numeric literal.
        returnValue.AppendLine("var seznam_cId = " + id + ";")
        ' The total is rounded up to a whole number before formatting. Example: 199.2 becomes 200
        ' and is written as "200".
        returnValue.AppendLine("var seznam_value = " + ToPriceFormat(Math.Ceiling(totalPurchasePrice)) + ";")
        returnValue.AppendLine("</script>")
        returnValue.AppendLine("<script type=""text/javascript"" src=""https://seznam.cz/rs/static/rc.js""></script>")

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This builds the Seznam retargeting script. retargetingID is written as a bare JavaScript
    ''' value, while the optional fields are written as double-quoted strings.
    ''' </summary>
    Public Function GetSeznamRetargetingCode(retargetingID As String, pageType As String, itemId As String, category As String) As String
        Dim returnValue As New System.Text.StringBuilder

        returnValue.AppendLine("<script type=""text/javascript"">")
        returnValue.AppendLine("/* <![CDATA[ */")
        returnValue.AppendLine("var seznam_retargetingId=" + retargetingID + ";")
        ' category, itemId and pageType are each emitted only when non-blank, so a missing value
        ' leaves its variable undefined on the page instead of setting it to an empty string.
        If Not String.IsNullOrWhiteSpace(category) Then
            returnValue.AppendLine("var seznam_category=""" + category + """;")
        End If
        If Not String.IsNullOrWhiteSpace(itemId) Then
            returnValue.AppendLine("var seznam_itemId=""" + itemId + """;")
        End If
        If Not String.IsNullOrWhiteSpace(pageType) Then
            returnValue.AppendLine("var seznam_pagetype=""" + pageType + """;")
        End If
        returnValue.AppendLine("/* ]]> */")
        returnValue.AppendLine("</script>")
        returnValue.AppendLine("<script type=""text/javascript"" src=""//c.imedia.cz/js/retargeting.js""></script>")
        returnValue.AppendLine("")

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This builds the Ceneo transaction-tracking snippet. The function has no As clause, so it is
    ''' typed as Object although it returns the String from the builder.
    ''' </summary>
    Public Function GetCeneoConversionCode(id As String, email As String, orderID As String, basketContent As BasketContent, daysToSend As String)
        Dim returnValue As New System.Text.StringBuilder

        returnValue.AppendLine("<script type=""text/javascript"">")
        ' Only the email goes through JavaScriptStringEncode. orderID is placed inside the single
        ' quotes as given.
        returnValue.AppendLine("ceneo_client_email = '" + System.Web.HttpUtility.JavaScriptStringEncode(email) + "';")
        returnValue.AppendLine("ceneo_order_id = '" + orderID + "';")

        'vytvoření list ceneo_shop_product_ids
        Dim ceneo_shop_product_ids As String = String.Empty

        ' Every basket item adds "#" plus its GroupID. Example: GroupIDs 12 and 34 give "#12#34",
        ' and an empty basket gives "". basketContent and its Items must not be Nothing.
        For Each item As BasketContentItem In basketContent.Items
            ceneo_shop_product_ids += "#" + item.GroupID.ToString()
        Next

        returnValue.AppendLine("ceneo_shop_product_ids ='" + ceneo_shop_product_ids + "';")
        ' daysToSend is written unquoted, so it must be a JavaScript number.
        returnValue.AppendLine("ceneo_work_days_to_send_questionnaire = " + daysToSend + ";")

        returnValue.AppendLine("</script>")
        ' id is appended as the accountGuid query value of the tracking script's source.
        returnValue.AppendLine("<script type=""text/javascript"" src=""https://ssl.ceneo.pl/transactions/track/v2/script.js?accountGuid=" + id + """>")
        returnValue.AppendLine("</script>")
        Return returnValue.ToString
    End Function
    Public Function GetSchemaScript(script As String) As String
        Dim returnValue As New System.Text.StringBuilder
        ' A blank fragment returns an empty string, so builders that produce nothing (such as
        ' GetSchemaProduct without prices) emit no script element at all.
        If Not String.IsNullOrWhiteSpace(script) Then
            returnValue.Append("<script type=""application/ld+json"">")
            returnValue.Append("{")
            ' The @context property ends with a comma, so the fragment must begin directly with a
            ' property and must not end with a comma.
            returnValue.Append("""@context"": ""http://schema.org"",")
            returnValue.Append(script)
            returnValue.Append("}")
            returnValue.Append("</script>")
        End If

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This builds a BreadcrumbList fragment with one ListItem per crumb, numbered from 1, and
    ''' wraps it through GetSchemaScript. breadcrumbList, its Items and url must not be Nothing.
    ''' </summary>
    Public Function GetSchemaBreadcrumbList(breadcrumbList As Breadcrumbs, url As Uri) As String
        Dim returnValue As New System.Text.StringBuilder

        returnValue.Append("""@type"": ""BreadcrumbList"",")
        returnValue.Append("""itemListElement"":[")
        ' PathAndQuery text is removed from AbsoluteUri. The remainder is used as the root that is
        ' prefixed to each crumb's relative URL.
        Dim hostName = url.AbsoluteUri.Replace(url.PathAndQuery, "")
        Dim itemID = 1
        For Each item In breadcrumbList.Items
            returnValue.Append("{""@type"": ""ListItem"",")
            returnValue.Append("""position"": " + itemID.ToString + ",")
            returnValue.Append("""item"": {")
            ' Every crumb except the last gets the root plus its own URL as @id. The last one gets
            ' the full current URI instead. Example with three crumbs: positions 1 and 2 use
            ' item.URL and position 3 uses url.AbsoluteUri.
            If itemID <> breadcrumbList.Items.Count Then
                returnValue.Append("""@id"": """ + hostName + item.URL + """,")
            Else
                returnValue.Append("""@id"": """ + url.AbsoluteUri + """,")
            End If

            ' item.Text is inserted without escaping, so a double quote in a crumb label ends the
            ' JSON string early.
            returnValue.Append("""name"": """ + item.Text + """")
            returnValue.Append("}")
            ' A comma is written after every ListItem except the last, which keeps the array
            ' valid. With no crumbs the output is "itemListElement":[].
            If itemID <> breadcrumbList.Items.Count Then
                returnValue.Append("},")
            Else
                returnValue.Append("}")
            End If
            itemID = itemID + 1
        Next

        returnValue.Append("]")
        Return GetSchemaScript(returnValue.ToString)
    End Function
    ''' <summary>
    ''' This builds a Product JSON-LD block. It contains a fixed rating and review, and either a
    ''' single Offer or an AggregateOffer depending on which price data the product carries. The
    ''' whole block is empty when the product has no price data.
    ''' </summary>
    Public Function GetSchemaProduct(name As String, informationDescription As String, product As CatalogItem, url As String, urlObject As Uri, currency As String) As String
        Dim returnValue As New System.Text.StringBuilder

        ' With neither Price nor PricesByProductID set, nothing is appended and GetSchemaScript
        ' returns "".
        If Not product.Price Is Nothing Or Not product.PricesByProductID Is Nothing Then
            returnValue.Append("""@type"": ""Product"",")
            returnValue.Append("""name"": """ + Validate.ToString(name) + """,")
            ' Double quotes in the description are escaped with a backslash. The product's
            ' ShortDescription is preferred, and informationDescription must be non-Nothing when
            ' ShortDescription is blank.
            returnValue.Append("""description"": """ + If(String.IsNullOrWhiteSpace(product.ShortDescription), informationDescription.Replace("""", "\"""), product.ShortDescription.Replace("""", "\""")) + """,")
            If Not product.Images Is Nothing AndAlso product.Images.Count > 0 Then
                ' The first product image is used when the product has any images.
                returnValue.Append("""image"": """ + product.Images(0).Url + """,")
            Else
                ' Without images, an Image.ashx address under the site root with the product
                ' GroupID is used. The root is found the same way as in GetSchemaBreadcrumbList.
                returnValue.Append("""image"": """ + urlObject.AbsoluteUri.Replace(urlObject.PathAndQuery, "") + "/Image.ashx?type=3&id=" + product.GroupID.ToString() + """,")
            End If
            ' The rating and review values are constants and do not depend on the product.
            returnValue.Append("""aggregateRating"": {")
            returnValue.Append("""@type"": ""AggregateRating"",")
            returnValue.Append("""bestRating"": ""100"",")
            returnValue.Append("""ratingCount"": ""1"",")
            returnValue.Append("""ratingValue"": ""100"",")
            returnValue.Append("""reviewCount"": ""1""")
            returnValue.Append("},")
            returnValue.Append("""review"": {")
            returnValue.Append("""@type"": ""Review"",")
            returnValue.Append("""author"": {")
            returnValue.Append("""@type"": ""Person""")
            returnValue.Append("}")
            returnValue.Append("},")
            returnValue.Append("""url"": """ + url + """,")


            Dim stocks = CInt(product.Stocks.MainStock.Amount + product.Stocks.OtherStocksTotalAmount + product.Stocks.DistributionAmount)

            Dim exit_ = False
            returnValue.Append("""offers"": {")
            ' The single-Offer branch runs only when Price is set and PricesByProductID is
            ' Nothing, and it uses the price including VAT in the currency.
            If Not product.Price Is Nothing And product.PricesByProductID Is Nothing Then
                returnValue.Append("""@type"": ""Offer"",")
                returnValue.Append("""price"": """ + ToPriceFormat(product.Price.AncestorPerPiecePurchaseWithVATInCurrency) + """,")
                ' PathAndQuery cannot contain the longer AbsoluteUri, so this yields the relative
                ' path and query of the page.
                returnValue.Append("""url"": """ + urlObject.PathAndQuery.Replace(urlObject.AbsoluteUri, "") + """,")
                ' The offer is valid until one year from now in server local time. The "zzz"
                ' format adds the UTC offset, for example 2:00 produces "+02:00".
                returnValue.Append("""priceValidUntil"": """ + DateTime.Now.AddYears(1).ToString("yyyy-MM-ddTHH:mm:sszzz") + """,")
                If product.Stocks.IsOnStock() Then
                    returnValue.Append("""availability"": ""http://schema.org/InStock"",")
                Else
                    returnValue.Append("""availability"": ""http://schema.org/OutOfStock"",")
                End If
                returnValue.Append("""priceCurrency"": """ + currency + """")
                exit_ = True

            End If

            ' The per-product-ID branch applies whenever PricesByProductID is set, including when
            ' Price is also set.
            If Not product.PricesByProductID Is Nothing Then
                ' An empty PricesByProductID returns "" straight away. Everything appended so far
                ' is discarded and no script element is produced.
                If product.PricesByProductID.Count = 0 Then
                    Return String.Empty
                End If

                ' More than one delivery-time group gives an AggregateOffer with the highest and
                ' lowest prices, and offerCount set to the number of groups. Example: three groups
                ' give offerCount "3". HighestPrice and LowestPrice must not be Nothing here.
                If product.DeliveryTimesGrouped.Count > 1 Then
                    returnValue.Append("""@type"": ""AggregateOffer"",")
                    returnValue.Append("""highPrice"": """ + ToPriceFormat(product.HighestPrice.AncestorPerPiecePurchaseWithVATInCurrency) + """,")
                    returnValue.Append("""lowPrice"": """ + ToPriceFormat(product.LowestPrice.AncestorPerPiecePurchaseWithVATInCurrency) + """,")
                    If product.Stocks.IsOnStock Then
                        returnValue.Append("""availability"": ""http://schema.org/InStock"",")
                    Else
                        returnValue.Append("""availability"": ""http://schema.org/OutOfStock"",")
                    End If


                    returnValue.Append("""offerCount"": """ + product.DeliveryTimesGrouped.Count.ToString + """,")
                    returnValue.Append("""priceCurrency"": """ + currency + """")
                Else
                    ' With one delivery-time group or none, a single Offer priced from
                    ' HighestPrice is written instead.
                    If Not exit_ Then
                        returnValue.Append("""@type"": ""Offer"",")
                        returnValue.Append("""price"": """ + ToPriceFormat(product.HighestPrice.AncestorPerPiecePurchaseWithVATInCurrency) + """,")
                        returnValue.Append("""url"": """ + urlObject.PathAndQuery.Replace(urlObject.AbsoluteUri, "") + """,")
                        returnValue.Append("""priceValidUntil"": """ + DateTime.Now.AddYears(1).ToString("yyyy-MM-ddTHH:mm:sszzz") + """,")
                        If product.Stocks.IsOnStock Then
                            returnValue.Append("""availability"": ""http://schema.org/InStock"",")
                        Else
                            returnValue.Append("""availability"": ""http://schema.org/OutOfStock"",")
                        End If
                        returnValue.Append("""priceCurrency"": """ + currency + """")
                    End If

                End If
            End If

            ' After "offers" closes, the sku comes from GroupCode. The mpn comes from the TecDoc
            ' code, falling back to GroupCode when that code is blank. product.TecDocItem must not
            ' be Nothing.
            returnValue.Append("},")
            returnValue.Append("""sku"": """ + Validate.ToString(product.GroupCode) + """,")
            returnValue.Append("""mpn"": """ + If(String.IsNullOrWhiteSpace(product.TecDocItem.Code), Validate.ToString(product.GroupCode), Validate.ToString(product.TecDocItem.Code)) + """,")
            returnValue.Append("""brand"": """ + Validate.ToString(product.Manufacturer) + """,")
            returnValue.Append("""manufacturer"": """ + Validate.ToString(product.Manufacturer) + """")
        End If

        Return GetSchemaScript(returnValue.ToString)
    End Function
    ''' <summary>
    ''' This builds a LocalBusiness JSON-LD block. Optional fields are included only when non-blank,
    ''' and an image property under the site root closes the object.
    ''' </summary>
    Public Function GetSchemaLocalBussiness(url As Uri, name As String, description As String, email As String, telephone As String, vatID As String, street As String, city As String, region As String, zipCode As String) As String
        Dim returnValue As New System.Text.StringBuilder

        returnValue.Append("""@type"": ""LocalBusiness"",")
        ' The PostalAddress block is written only when city, street and zipCode are all non-blank.
        ' region is added inside it only when present.
        If Not String.IsNullOrWhiteSpace(city) And Not String.IsNullOrWhiteSpace(street) And Not String.IsNullOrWhiteSpace(zipCode) Then
            returnValue.Append("""address"": {")
            returnValue.Append("""@type"": ""PostalAddress"",")
            returnValue.Append("""addressLocality"": """ + city + """,")
            If Not String.IsNullOrWhiteSpace(region) Then
                returnValue.Append("""addressRegion"": """ + region + """,")
            End If
            returnValue.Append("""streetAddress"": """ + street + """,")
            returnValue.Append("""postalCode"": """ + zipCode + """")
            returnValue.Append("},")
        End If

        ' name is always written and is not escaped.
        returnValue.Append("""name"": """ + name + """,")
        returnValue.Append("""priceRange"": ""$$$$$"",")

        If Not String.IsNullOrWhiteSpace(email) Then
            returnValue.Append("""email"": """ + email + """,")
        End If

        If Not String.IsNullOrWhiteSpace(telephone) Then
            returnValue.Append("""telephone"": """ + telephone + """,")
        End If

        If Not String.IsNullOrWhiteSpace(vatID) Then
            returnValue.Append("""vatID"": """ + vatID + """,")
        End If

        If Not String.IsNullOrWhiteSpace(description) Then
            returnValue.Append("""description"": """ + description + """,")
        End If

        ' The root is found by removing PathAndQuery from AbsoluteUri, and a fixed theme logo path
        ' is then appended.
        Dim hostName = url.AbsoluteUri.Replace(url.PathAndQuery, "")
        ' The image property comes last and has no trailing comma. Every optional property above
        ' ends with a comma, so the object stays valid whichever of them appear.
        returnValue.Append("""image"": """ + hostName + "/App_Themes/Default/Images/logo.png" + """")


        Return GetSchemaScript(returnValue.ToString)
    End Function
    Public Function GetGTMProductObject() As GTMProductObj
        Return Nothing
    End Function
    ''' <summary>
    ''' GTMProductObj holds the values for one entry of the GTM "productData" array. Its
    ''' constructors fill it from a catalog item (as a list view or as a cart action) or from a
    ''' basket item, and GetGTMProductData turns it into text.
    ''' </summary>
    Public Class GTMProductObj
        ''' <summary>
        ''' Name is set from the caller's argument, not from the product, so callers decide whether
        ''' manufacturer or code is part of it.
        ''' </summary>
        Public Name As String
        Public ID As String
        Public Price As Double
        Public Brand As String
        Public Category As String
        Public List As String
        ''' <summary>
        ''' A Quantity of -1 tells GetGTMProductData to emit the client-side amountValue variable
        ''' instead of a number.
        ''' </summary>
        Public Quantity As Double
        ''' <summary>
        ''' Volume is a String. It receives either the identifier-A text or the number 1, which
        ''' becomes "1" through implicit conversion.
        ''' </summary>
        Public Volume As String
        Public Description As String
        Public DeliveryTime As String
        Public AmountInStock As Integer
        ''' <summary>
        ''' A Position of 0 or less makes GetGTMProductData use the item's 1-based place in the list
        ''' instead.
        ''' </summary>
        Public Position As Integer

        ''' <summary>
        ''' This is the list-view constructor. Quantity is fixed at 1, Position stays 0, and the
        ''' category can be overridden by the product's SEO settings. product.SEO must not be
        ''' Nothing here.
        ''' </summary>
        Public Sub New(product As CatalogItem, name As String, category As String, productList As String, isProductVolumeFromIdentifierAEnabled As Boolean)
            Dim itemPrice As Double = 0
            Dim stocks As Integer = 0

            ' Price takes priority over LowestPrice because it is assigned second. Example:
            ' LowestPrice 90 and Price 100 give 100, and with neither set the price is 0.
            If Not product.LowestPrice Is Nothing Then
                itemPrice = product.LowestPrice.AncestorPerPiecePurchaseInCurrency
            End If
            If Not product.Price Is Nothing Then
                itemPrice = product.Price.AncestorPerPiecePurchaseInCurrency
            End If
            If Not product.Stocks Is Nothing Then
                ' Stock is the sum of the main, other and distribution amounts. CInt rounds halves
                ' to the nearest even number, so 2.5 becomes 2 and 3.5 becomes 4. MainStock must
                ' not be Nothing when Stocks is set.
                stocks = CInt(product.Stocks.MainStock.Amount + product.Stocks.OtherStocksTotalAmount + product.Stocks.DistributionAmount)
            End If

            Me.Name = name
            Me.ID = product.GroupID.ToString
            Me.Price = itemPrice
            Me.Brand = product.Manufacturer
            Me.List = productList
            Me.Quantity = 1
            ' With the option on and a non-blank IdentifierA, a comma becomes a dot so the value
            ' can be written as a JavaScript number. Example: "0,5" becomes "0.5".
            If isProductVolumeFromIdentifierAEnabled And Not String.IsNullOrWhiteSpace(product.IdentifierA) Then
                Me.Volume = Validate.ToString(product.IdentifierA).Replace(",", ".")
            Else
                Me.Volume = 1
            End If
            If String.IsNullOrWhiteSpace(product.SEO.GTMProductCategory) Then
                Me.Category = category
            Else
                Me.Category = product.SEO.GTMProductCategory
            End If
            If Not String.IsNullOrWhiteSpace(product.ShortDescription) Then
                ' The description is cut to at most 250 characters before the line breaks are
                ' replaced.
                If product.ShortDescription.Length > 250 Then
                    Me.Description = product.ShortDescription.Substring(0, 250)
                Else
                    Me.Description = product.ShortDescription
                End If
                ' CR is replaced first and LF second, so a CRLF pair becomes two spaces. Example:
                ' "a" + CRLF + "b" becomes "a  b".
                Me.Description = Validate.ToString(Me.Description.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbCrLf, " "))
            End If

            Me.DeliveryTime = product.GTMDeliveryTimeHoursToDelivery
            Me.AmountInStock = stocks
        End Sub

        ''' <summary>
        ''' This is the cart-action constructor. It takes the position and quantity from the caller
        ''' and guards against a missing SEO object. The quantity can be -1 (as GetGTMAddToCart
        ''' passes), in which case the client's amountValue is used.
        ''' </summary>
        Public Sub New(product As CatalogItem, name As String, category As String, productList As String, isProductVolumeFromIdentifierAEnabled As Boolean, position As Integer, quantity As Double)
            Dim itemPrice As Double = 0
            Dim stocks As Integer = 0

            If Not product.LowestPrice Is Nothing Then
                itemPrice = product.LowestPrice.AncestorPerPiecePurchaseInCurrency
            End If
            If Not product.Price Is Nothing Then
                itemPrice = product.Price.AncestorPerPiecePurchaseInCurrency
            End If
            If Not product.Stocks Is Nothing Then
                stocks = CInt(product.Stocks.MainStock.Amount + product.Stocks.OtherStocksTotalAmount + product.Stocks.DistributionAmount)
            End If

            Me.Name = name
            Me.ID = product.GroupID.ToString
            Me.Price = itemPrice
            Me.Brand = product.Manufacturer
            Me.List = productList
            ' A negative or zero position is stored as 0, so GetGTMProductData falls back to the
            ' list counter.
            If position > 0 Then
                Me.Position = position
            Else
                Me.Position = 0
            End If

            Me.Quantity = quantity
            If isProductVolumeFromIdentifierAEnabled And Not String.IsNullOrWhiteSpace(product.IdentifierA) Then
                Me.Volume = Validate.ToString(product.IdentifierA).Replace(",", ".")
            Else
                Me.Volume = 1
            End If
            ' Unlike the first constructor, a Nothing SEO object or a Nothing GTMProductCategory
            ' falls back to the category argument instead of throwing.
            If Not product.SEO Is Nothing Then
                If Not product.SEO.GTMProductCategory Is Nothing Then
                    If String.IsNullOrWhiteSpace(product.SEO.GTMProductCategory) Then
                        Me.Category = category
                    Else
                        Me.Category = product.SEO.GTMProductCategory
                    End If
                Else
                    Me.Category = category
                End If
            Else
                Me.Category = category
            End If

            If Not String.IsNullOrWhiteSpace(product.ShortDescription) Then
                If product.ShortDescription.Length > 250 Then
                    Me.Description = product.ShortDescription.Substring(0, 250)
                Else
                    Me.Description = product.ShortDescription
                End If
                Me.Description = Validate.ToString(Me.Description.Replace(vbCr, " ").Replace(vbLf, " ").Replace(vbCrLf, " "))
            End If
            ' The delivery time comes from the SEO settings when they exist and from the product
            ' itself otherwise.
            If Not product.SEO Is Nothing Then
                Me.DeliveryTime = product.SEO.GTMDeliveryTimeHoursToDelivery
            Else
                Me.DeliveryTime = product.GTMDeliveryTimeHoursToDelivery
            End If
            Me.AmountInStock = stocks
        End Sub

        ''' <summary>
        ''' This is the basket-item constructor. The category argument is not used: Category is
        ''' taken from the item's CategorySearchedFor, and Description is always empty.
        ''' </summary>
        Public Sub New(product As BasketContentItem, name As String, category As String, productList As String, isProductVolumeFromIdentifierAEnabled As Boolean)
            Dim itemPrice As Double = 0
            Dim amountInStock As Integer = 0
            If Not product.Price Is Nothing Then
                itemPrice = product.Price.AncestorPerPiecePurchaseInCurrency
            End If
            ' AmountOnStock is converted with CInt, so fractions round halves to even, as in the
            ' catalog constructors.
            amountInStock = CInt(product.AmountOnStock)

            Me.Name = name
            Me.ID = product.GroupID.ToString
            Me.Price = itemPrice
            Me.Brand = product.Manufacturer
            Me.List = productList

            ' A non-positive basket amount is reported as 1.
            If product.Amount > 0 Then
                Me.Quantity = product.Amount
            Else
                Me.Quantity = 1
            End If

            If isProductVolumeFromIdentifierAEnabled And Not String.IsNullOrWhiteSpace(product.IdentifierA) Then
                Me.Volume = Validate.ToString(product.IdentifierA).Replace(",", ".")
            Else
                Me.Volume = 1
            End If
            Me.Category = product.CategorySearchedFor
            Me.Description = String.Empty
            Me.DeliveryTime = product.DeliveryTimeHoursToDelivery
            Me.AmountInStock = amountInStock
        End Sub
    End Class
    ''' <summary>
    ''' Double.ToString follows the current culture. Removing spaces and turning a decimal comma
    ''' into a dot gives a value usable in JavaScript and JSON. Example: 1234.5 under a
    ''' comma-decimal culture is "1234,5" and becomes "1234.5".
    ''' </summary>
    Public Function ToPriceFormat(price As Double) As String
        Return price.ToString().Replace(" ", "").Replace(",", ".")
    End Function
    ''' <summary>
    ''' A non-blank value is wrapped in single quotes without escaping. A blank one becomes the
    ''' JavaScript literal undefined. Example: "" gives undefined and "Jan" gives 'Jan'.
    ''' </summary>
    Public Function GetGTMStringValue(value As String) As String
        If Not String.IsNullOrWhiteSpace(value) Then
            Return "'" + value + "'"
        End If

        Return "undefined"
    End Function
    ''' <summary>
    ''' This writes a "'productData' : [...]," property with one object per GTMProductObj. The
    ''' trailing comma means the caller must append at least one more property after it.
    ''' </summary>
    Public Function GetGTMProductData(products As List(Of GTMProductObj), isDynamicQuantityEnabled As Boolean, isForChangeAmountEvent As Boolean) As String
        Dim returnValue As New System.Text.StringBuilder

        returnValue.Append("'productData' : [")
        Dim count As Integer = 1
        For Each item As GTMProductObj In products
            returnValue.Append("{'productName' : '" + Validate.ToString(item.Name) + "',")
            returnValue.Append("'productID' : '" + item.ID.ToString + "',")
            returnValue.Append("'productPrice' : " + ToPriceFormat(item.Price) + ",")
            returnValue.Append("'productBrand' : '" + Validate.ToString(item.Brand) + "',")
            returnValue.Append("'productCategory' : '" + Validate.ToString(item.Category) + "',")
            returnValue.Append("'productList' : '" + Validate.ToString(item.List) + "',")
            ' An explicit position wins. Otherwise the 1-based loop counter is used, so the third
            ' item in the list gets '3'.
            If item.Position > 0 Then
                returnValue.Append("'productPosition' : '" + item.Position.ToString + "',")
            Else
                returnValue.Append("'productPosition' : '" + count.ToString + "',")
            End If

            ' The sentinel -1 produces ''+ amountValue +'', which reads the page's amountValue
            ' variable when the pushed object is built.
            If item.Quantity = -1 Then
                returnValue.Append("'productQuantity' : '" + "'+ amountValue +'" + "',")
            Else
                returnValue.Append("'productQuantity' : '" + item.Quantity.ToString + "',")
            End If
            If isForChangeAmountEvent Then
                ' Volume is written without quotes, so it must be numeric text such as "1" or
                ' "0.5".
                returnValue.Append("'productVolume' : " + item.Volume.ToString + ",")
            Else
                returnValue.Append("'productVolume' : " + item.Volume.ToString + ",")
            End If

            returnValue.Append("'productDescription' : '" + Validate.ToString(item.Description) + "',")
            ' DeliveryTime is inserted as given, without going through Validate.ToString.
            returnValue.Append("'deliveryTime' : '" + item.DeliveryTime + "',")
            returnValue.Append("'amountInStock' : '" + item.AmountInStock.ToString + "'}")
            ' A comma is placed between objects but not after the last, which keeps the array
            ' valid. An empty list gives "'productData' : [],".
            If count <> products.Count Then
                returnValue.Append(",")
            End If
            count = count + 1
        Next

        returnValue.Append("],")

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' The property list is wrapped in window.dataLayer.push({...}); and, when isScript is set, in
    ''' a script element. A blank list returns "", so empty event builders output nothing.
    ''' </summary>
    Public Function GetGTMEventBeginCode(code As String, isScript As Boolean) As String
        Dim returnValue As New Text.StringBuilder

        If Not String.IsNullOrWhiteSpace(code) Then
            If isScript Then
                returnValue.Append("<script>")
            End If

            returnValue.Append("window.dataLayer.push({")
            returnValue.Append(code)
            returnValue.Append("});")

            If isScript Then
                returnValue.Append("</script>")
            End If
        End If

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This is the same wrapper, with a client-side check keyed by transactionID around the push.
    ''' GetGTMPurchaseEvent uses it.
    ''' </summary>
    Public Function GetGTMEventBeginCodeWithProtection(code As String, transactionID As String, isScript As Boolean) As String
        Dim returnValue As New Text.StringBuilder

        If Not String.IsNullOrWhiteSpace(code) Then
            If isScript Then
                returnValue.Append("<script>")
            End If

            ' The generated check compares the browser's localStorage 'ObjId' entry with
            ' transactionID. The block runs only when that entry is missing or holds a different
            ' transaction.
            returnValue.Append("if(localStorage.getItem('ObjId') === null || localStorage.getItem('ObjId') !== '" + transactionID + "'){")
            returnValue.Append("localStorage.setItem('ObjId','" + transactionID + "')")
            returnValue.Append("window.dataLayer.push({")
            returnValue.Append(code)
            returnValue.Append("});")
            returnValue.Append("}")

            If isScript Then
                returnValue.Append("</script>")
            End If
        End If

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This builds a 'pageview' event with breadcrumb levels, article metadata and optional images,
    ''' and emits it inside a script element.
    ''' </summary>
    Public Function GetGTMPageViewEvent(userID As Integer, language As String, breadcrumb As List(Of String), pageCategory As String, datePublished As String, dateLastModified As String, authorName As String, authorImage As String, articleHeadLine As String, articleSubHeadline As String, articleImage As List(Of String), articleDescription As String) As String
        Dim returnValue As New Text.StringBuilder


        returnValue.Append("'event' : 'pageview',")
        If Not breadcrumb Is Nothing Then
            returnValue.Append("'breadcrumb' : [{")
            ' The crumbs become level1, level2 and so on, and the last has no trailing comma.
            ' Example: ["Home","Parts","Brakes"] gives 'level1' : 'Home', 'level2' : 'Parts',
            ' 'level3' : 'Brakes'. The labels are not escaped.
            For count = 0 To breadcrumb.Count - 1
                If count = breadcrumb.Count - 1 Then
                    returnValue.Append("'level" + (count + 1).ToString + "' : '" + breadcrumb(count) + "'")
                Else
                    returnValue.Append("'level" + (count + 1).ToString + "' : '" + breadcrumb(count) + "',")
                End If
            Next
            returnValue.Append("}],")
        End If
        returnValue.Append("'language' : '" + language + "',")
        returnValue.Append("'userID' : " + userID.ToString + ",")
        returnValue.Append("'pageCategory' : '" + Validate.ToString(pageCategory) + "',")
        returnValue.Append("'datePublished' : " + GetGTMStringValue(datePublished) + ",")
        returnValue.Append("'dateLastModified' : " + GetGTMStringValue(dateLastModified) + ",")
        returnValue.Append("'authorName' : " + GetGTMStringValue(authorName) + ",")
        returnValue.Append("'authorImage' : " + GetGTMStringValue(authorImage) + ",")
        returnValue.Append("'articleHeadline' : '" + Validate.ToString(articleHeadLine) + "',")
        returnValue.Append("'articleSubHeadline' : " + GetGTMStringValue(articleSubHeadline) + ",")
        If Not articleImage Is Nothing Then
            returnValue.Append("' 'articleImage' : [{")
            ' Only the first three images (indices 0 to 2) produce keys. Any further entries in
            ' articleImage are ignored.
            For i = 0 To articleImage.Count - 1

                If i = 0 Then
                    returnValue.Append("'1x1" + i.ToString + "' : '" + articleImage(i) + "'")
                End If
                If i = 1 Then
                    returnValue.Append("'4x3" + i.ToString + "' : '" + articleImage(i) + "'")
                End If
                If i = 2 Then
                    returnValue.Append("'16x9" + i.ToString + "' : '" + articleImage(i) + "'")
                End If

            Next
            returnValue.Append("}],")
        End If

        ' articleDescription is the last property and has no trailing comma, as
        ' GetGTMEventBeginCode expects.
        returnValue.Append("'articleDescription' : " + GetGTMStringValue(articleDescription))

        Return GetGTMEventBeginCode(returnValue.ToString, True)
    End Function
    ''' <summary>
    ''' This builds an 'ee-productImpression' event for a product list. Each catalog item becomes a
    ''' GTMProductObj through the list-view constructor, sharing productCategory and productList.
    ''' </summary>
    Public Function GetGTMProductImpressionEvent(userID As Integer, language As String, pageCategory As String, productList As String, productCategory As String, products As List(Of CatalogItem), showLongProductNamesInList As Boolean, currencyCode As String, isProductVolumeFromIdentifierAEnabled As Boolean) As String
        Dim returnValue As New System.Text.StringBuilder
        Dim productsObject As List(Of GTMProductObj)

        ' An empty products list leaves the builder empty, so the method returns "" and no script
        ' is written. products must not be Nothing.
        If products.Count > 0 Then
            productsObject = New List(Of GTMProductObj)
            For Each item As CatalogItem In products
                ' The name joins Name, an optional AdditionalName, Manufacturer and GroupCode with
                ' single spaces. Example: "Oil filter", "Brand" and "F-100" give "Oil filter Brand
                ' F-100".
                Dim name = item.Name + If(showLongProductNamesInList, " " + item.AdditionalName, "") + " " + item.Manufacturer + " " + item.GroupCode
                productsObject.Add(New GTMProductObj(item, name, productCategory, productList, isProductVolumeFromIdentifierAEnabled))
            Next
            returnValue.Append("'event' : 'ee-productImpression',")
            returnValue.Append("'eventCategory' : 'ecommerce',")
            returnValue.Append("'eventAction' : 'impression',")
            returnValue.Append("'eventLabel' : window.location,")
            returnValue.Append("'eventNonInteraction' : true,")
            returnValue.Append("'eventValue' : undefined,")
            returnValue.Append("'eventLabel' : window.location,")
            returnValue.Append("'currencyCode' : '" + currencyCode + "',")
            returnValue.Append(GetGTMProductData(productsObject, False, False))
            returnValue.Append("'userID' : " + userID.ToString + ",")
            returnValue.Append("'language' : '" + language + "',")
            returnValue.Append("'pageCategory' : '" + pageCategory + "'")


        End If

        Return GetGTMEventBeginCode(returnValue.ToString, True)

    End Function
    ''' <summary>
    ''' This builds an 'ee-productDetail' event for one product. The event label is the product name
    ''' and the event value is its price, and the product goes into a one-item productData list.
    ''' </summary>
    Public Function GetGTMProductDetailEvent(userID As Integer, language As String, productName As String, pageCategory As String, productList As String, productCategory As String, product As CatalogItem, currencyCode As String, isProductVolumeFromIdentifierAEnabled As Boolean) As String
        Dim returnValue As New System.Text.StringBuilder
        Dim productObj = New GTMProductObj(product, productName, productCategory, productList, isProductVolumeFromIdentifierAEnabled)


        returnValue.Append("'event' : 'ee-productDetail',")
        returnValue.Append("'eventCategory' : 'ecommerce',")
        returnValue.Append("'eventAction' : 'detail',")
        returnValue.Append("'eventLabel' : '" + Validate.ToString(productObj.Name) + "',")
        returnValue.Append("'eventNonInteraction' : false,")
        returnValue.Append("'eventValue' : " + ToPriceFormat(productObj.Price) + ",")
        returnValue.Append("'currencyCode' : '" + currencyCode + "',")

        Dim products As New List(Of GTMProductObj)
        products.Add(productObj)
        returnValue.Append(GetGTMProductData(products, False, False))
        returnValue.Append("'userID' : " + userID.ToString + ",")
        returnValue.Append("'language' : '" + language + "',")
        returnValue.Append("'pageCategory' : '" + pageCategory + "'")

        Return GetGTMEventBeginCode(returnValue.ToString, True)

    End Function
    ''' <summary>
    ''' The add-to-cart event uses quantity -1, so the pushed quantity comes from the page's
    ''' amountValue. isScript is False, so the result is a bare push statement meant to be placed
    ''' inside existing JavaScript such as a click handler.
    ''' </summary>
    Public Function GetGTMAddToCart(userID As Integer, language As String, productName As String, pageCategory As String, productList As String, productCategory As String, product As CatalogItem, position As Integer, currencyCode As String, isProductVolumeFromIdentifierAEnabled As Boolean, isForChangeAmountEvent As Boolean) As String
        Dim returnValue As New System.Text.StringBuilder
        Dim productObj = New GTMProductObj(product, productName, productCategory, productList, isProductVolumeFromIdentifierAEnabled, position, -1)

        returnValue.Append("'event' : 'ee-addToCart',")
        returnValue.Append("'eventCategory' : 'ecommerce',")
        returnValue.Append("'eventAction' : 'cart-add',")
        returnValue.Append("'eventLabel' : '" + Validate.ToString(productObj.Name) + "',")
        returnValue.Append("'eventNonInteraction' : false,")
        returnValue.Append("'eventValue' : " + ToPriceFormat(productObj.Price) + ",")
        returnValue.Append("'currencyCode' : '" + currencyCode + "',")

        Dim products As New List(Of GTMProductObj)
        products.Add(productObj)
        returnValue.Append(GetGTMProductData(products, True, isForChangeAmountEvent))
        returnValue.Append("'userID' : " + userID.ToString + ",")
        returnValue.Append("'language' : '" + language + "',")
        returnValue.Append("'pageCategory' : '" + pageCategory + "'")

        Return GetGTMEventBeginCode(returnValue.ToString, False)

    End Function
    ''' <summary>
    ''' The remove-from-cart event reports the given amount as the quantity. Like add-to-cart, it is
    ''' returned without a script element.
    ''' </summary>
    Public Function GetGTMRemoveFromCart(userID As Integer, language As String, productName As String, pageCategory As String, productList As String, productCategory As String, product As CatalogItem, position As Integer, currencyCode As String, isProductVolumeFromIdentifierAEnabled As Boolean, amount As Double, isForChangeAmountEvent As Boolean) As String
        Dim returnValue As New System.Text.StringBuilder
        Dim productObj = New GTMProductObj(product, productName, productCategory, productList, isProductVolumeFromIdentifierAEnabled, position, amount)

        returnValue.Append("'event' : 'ee-removeFromCart',")
        returnValue.Append("'eventCategory' : 'ecommerce',")
        returnValue.Append("'eventAction' : 'cart-remove',")
        returnValue.Append("'eventLabel' : '" + Validate.ToString(productObj.Name) + "',")
        returnValue.Append("'eventNonInteraction' : false,")
        returnValue.Append("'eventValue' : " + ToPriceFormat(productObj.Price) + ",")
        returnValue.Append("'currencyCode' : '" + currencyCode + "',")

        Dim products As New List(Of GTMProductObj)
        products.Add(productObj)
        returnValue.Append(GetGTMProductData(products, False, isForChangeAmountEvent))
        returnValue.Append("'userID' : " + userID.ToString + ",")
        returnValue.Append("'language' : '" + language + "',")
        returnValue.Append("'pageCategory' : '" + pageCategory + "'")

        Return GetGTMEventBeginCode(returnValue.ToString, False)

    End Function
    ''' <summary>
    ''' This builds an 'ee-checkout' event for the basket items, with the step, payment, shipping
    ''' and customer type, inside a script element.
    ''' </summary>
    Public Function GetGTMCheckoutEvent(userID As Integer, language As String, pageCategory As String, customerType As String, transactionRevenue As Double, checkoutStep As String, products As List(Of BasketContentItem), paymentOption As String, shippingOption As String, currencyCode As String, isProductVolumeFromIdentifierAEnabled As Boolean) As String
        Dim returnValue As New System.Text.StringBuilder
        Dim productsObj As New List(Of GTMProductObj)

        For Each item As BasketContentItem In products
            Dim name = item.Name + " " + item.Manufacturer + " " + item.GroupCode
            ' Each item is named by item.Name alone. Because the basket-item constructor ignores
            ' its category argument, both Category and List end up as CategorySearchedFor.
            productsObj.Add(New GTMProductObj(item, item.Name, item.PageCategory, item.CategorySearchedFor, isProductVolumeFromIdentifierAEnabled))
        Next

        returnValue.Append("'event' : 'ee-checkout',")
        returnValue.Append("'eventCategory' : 'ecommerce',")
        returnValue.Append("'eventAction' : 'checkout',")
        ' checkoutStep is written unquoted in both eventLabel and checkoutStep, so it must be a
        ' JavaScript number or expression.
        returnValue.Append("'eventLabel' : " + checkoutStep + ",")
        returnValue.Append("'eventNonInteraction' : false,")
        returnValue.Append("'eventValue' : " + ToPriceFormat(transactionRevenue) + ",")
        returnValue.Append("'currencyCode' : '" + currencyCode + "',")

        returnValue.Append(GetGTMProductData(productsObj, False, False))
        returnValue.Append("'checkoutStep' : " + checkoutStep + ",")
        returnValue.Append("'paymentOption' : " + If(String.IsNullOrWhiteSpace(paymentOption), "undefined", "'" + paymentOption + "'") + ",")
        returnValue.Append("'shippingOption' : " + If(String.IsNullOrWhiteSpace(shippingOption), "undefined", "'" + shippingOption + "'") + ",")
        ' Any non-blank customerType is reported as 'corporate', and a blank one as 'retail'.
        returnValue.Append("'customerType' : '" + If(String.IsNullOrWhiteSpace(customerType), "retail", "corporate") + "',")
        returnValue.Append("'userID' : " + userID.ToString + ",")
        returnValue.Append("'language' : '" + language + "',")
        returnValue.Append("'pageCategory' : '" + pageCategory + "'")

        Return GetGTMEventBeginCode(returnValue.ToString, True)
    End Function
    ''' <summary>
    ''' This builds an 'ee-purchase' event with a transactionData block and the basket's
    ''' productData. It is wrapped by GetGTMEventBeginCodeWithProtection, which keys the client-side
    ''' check to transactionID.
    ''' </summary>
    Public Function GetGTMPurchaseEvent(userID As Integer, language As String, pageCategory As String, customerType As String, basketContent As BasketContent, transactionID As String, checkoutStep As String, paymentOption As String, shippingOption As String, currencyCode As String, affiliation As String, isProductVolumeFromIdentifierAEnabled As Boolean) As String
        Dim returnValue As New System.Text.StringBuilder
        Dim productsObj As New List(Of GTMProductObj)


        For Each item As BasketContentItem In basketContent.Items
            Dim name = item.Name + " " + item.Manufacturer + " " + item.GroupCode
            productsObj.Add(New GTMProductObj(item, item.Name, item.PageCategory, item.CategorySearchedFor, isProductVolumeFromIdentifierAEnabled))
        Next

        returnValue.Append("'event' : 'ee-purchase',")
        returnValue.Append("'eventCategory' : 'ecommerce',")
        returnValue.Append("'eventAction' : 'checkout',")
        returnValue.Append("'eventLabel' : '" + transactionID + "',")
        returnValue.Append("'eventNonInteraction' : false,")
        returnValue.Append("'eventValue' : " + ToPriceFormat(basketContent.TotalProductPurchasePrice) + ",")
        returnValue.Append("'currencyCode' : '" + currencyCode + "',")

        ' The tax is the difference between the totals with and without VAT. Example: 1210 with
        ' VAT and 1000 without give a transactionTax of 210.
        Dim total As Double = basketContent.TotalPurchasePriceWithVAT - basketContent.TotalPurchasePrice

        returnValue.Append("'transactionData' : [{")
        returnValue.Append("'transactionID' : '" + transactionID + "',")
        ' Revenue and eventValue both use TotalProductPurchasePrice. Shipping uses
        ' TotalServicePurchasePrice.
        returnValue.Append("'transactionRevenue' : " + ToPriceFormat(basketContent.TotalProductPurchasePrice) + ",")
        returnValue.Append("'transactionTax' : " + ToPriceFormat(total) + ",")
        returnValue.Append("'transactionShipping' : " + ToPriceFormat(basketContent.TotalServicePurchasePrice) + ",")
        returnValue.Append("'transactionCoupon' : undefined,")
        returnValue.Append("'transactionAffiliation' :   " + If(String.IsNullOrWhiteSpace(affiliation), "undefined", "'" + affiliation + "'") + ",")
        ' transactionProductAmount is the basket's ProductItemsCount, written as a bare number.
        returnValue.Append("'transactionProductAmount' : " + basketContent.ProductItemsCount.ToString)
        returnValue.Append(" }],")


        returnValue.Append(GetGTMProductData(productsObj, False, False))
        returnValue.Append("'checkoutStep' : " + checkoutStep + ",")
        returnValue.Append("'paymentOption' : " + If(String.IsNullOrWhiteSpace(paymentOption), "undefined", "'" + paymentOption + "'") + ",")
        returnValue.Append("'shippingOption' : " + If(String.IsNullOrWhiteSpace(shippingOption), "undefined", "'" + shippingOption + "'") + ",")
        returnValue.Append("'customerType' : '" + If(String.IsNullOrWhiteSpace(customerType), "retail", "corporate") + "',")
        returnValue.Append("'userID' : " + userID.ToString + ",")
        returnValue.Append("'language' : '" + language + "',")
        returnValue.Append("'pageCategory' : '" + pageCategory + "'")

        Return GetGTMEventBeginCodeWithProtection(returnValue.ToString, transactionID, True)
    End Function
    ''' <summary>
    ''' This returns a complete dataLayer push with no script element. The form fields are read on
    ''' the client when the push runs, not on the server.
    ''' </summary>
    Public Function GetGTMContactEvent(userID As Integer, formType As String) As String
        Dim returnValue As New System.Text.StringBuilder

        returnValue.Append("window.dataLayer.push({")
        returnValue.Append("'event' : 'contact',")
        returnValue.Append("'eventNonInteractionHit' : false,")
        returnValue.Append("'userID' : " + userID.ToString + ",")
        returnValue.Append("'eventCategory' : 'form',")
        returnValue.Append("'eventAction' : 'submit',")
        returnValue.Append("'eventLabel' : window.location,")
        returnValue.Append("'eventValue' : undefined,")
        ' Each field tries the desktop input first and falls back to the mobile one through ||.
        ' jQuery's $ must be loaded on the page.
        returnValue.Append("'formFirstName' : $('#NameTextBox').val() || $('#NameTextBoxMobile').val(),")
        returnValue.Append("'formLastName' : undefined,")
        returnValue.Append("'formPhone' : $('#PhoneTextBox').val() || $('#PhoneTextBoxMobile').val(),")
        returnValue.Append("'formEmail' : $('#EmailTextBox').val() || $('#EmailTextBoxMobile').val(),")
        returnValue.Append("'formType' : '" + formType + "'")
        returnValue.Append("});")
        returnValue.Append("")

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This returns a complete push for the newsletter form, reading the email from the
    ''' #NewsletterEmail input when it runs.
    ''' </summary>
    Public Function GetGTMSubscriptiontEvent(userID As Integer) As String
        Dim returnValue As New System.Text.StringBuilder

        returnValue.Append("window.dataLayer.push({")
        returnValue.Append("'event' : 'subscription',")
        returnValue.Append("'eventNonInteractionHit' : false,")
        returnValue.Append("'userID' : " + userID.ToString + ",")
        returnValue.Append("'eventCategory' : 'form',")
        returnValue.Append("'eventAction' : 'submit',")
        returnValue.Append("'eventLabel' : window.location,")
        returnValue.Append("'eventValue' : undefined,")
        returnValue.Append("'formEmail' : $('#NewsletterEmail').val(),")
        returnValue.Append("'formType' : 'newsletter'")
        returnValue.Append("});")
        returnValue.Append("")

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This builds a 'registration' event. The name, surname, phone and email go through
    ''' JavaScriptStringEncode before being placed in single-quoted strings.
    ''' </summary>
    Public Function GetGTMRegistrationEvent(userID As Integer, name As String, surname As String, phone As String, email As String) As String
        Dim returnValue As New System.Text.StringBuilder

        returnValue.Append("'event' : 'registration',")
        returnValue.Append("'eventNonInteractionHit' : false,")
        returnValue.Append("'userID' : " + userID.ToString + ",")
        returnValue.Append("'eventCategory' : 'form',")
        returnValue.Append("'eventAction' : 'submit',")
        returnValue.Append("'eventLabel' : window.location,")
        returnValue.Append("'eventValue' : undefined,")
        returnValue.Append("'formFirstName' : '" + System.Web.HttpUtility.JavaScriptStringEncode(name) + "',")
        returnValue.Append("'formLastName' : '" + System.Web.HttpUtility.JavaScriptStringEncode(surname) + "',")
        returnValue.Append("'formPhone' : '" + System.Web.HttpUtility.JavaScriptStringEncode(phone) + "',")
        returnValue.Append("'formEmail' : '" + System.Web.HttpUtility.JavaScriptStringEncode(email) + "',")
        returnValue.Append("'formType' : 'registration'")



        Return GetGTMEventBeginCode(returnValue.ToString, True)
    End Function
    ''' <summary>
    ''' This builds a 'login' event inside a script element. Only the user ID varies.
    ''' </summary>
    Public Function GetGTMLoginEvent(userID As Integer) As String
        Dim returnValue As New System.Text.StringBuilder

        returnValue.Append("'event' : 'login',")
        returnValue.Append("'eventNonInteractionHit' : false,")
        returnValue.Append("'userID' : " + userID.ToString + ",")
        returnValue.Append("'eventCategory' : 'user',")
        returnValue.Append("'eventAction' : 'login',")
        returnValue.Append("'eventLabel' : window.location,")
        returnValue.Append("'eventValue' : undefined,")
        returnValue.Append("'formType' : 'login'")



        Return GetGTMEventBeginCode(returnValue.ToString, True)
    End Function
    ''' <summary>
    ''' This builds a 'logout' event inside a script element. Only the user ID varies.
    ''' </summary>
    Public Function GetGTMLogoutEvent(userID As Integer) As String
        Dim returnValue As New System.Text.StringBuilder

        returnValue.Append("'event' : 'logout',")
        returnValue.Append("'eventNonInteractionHit' : false,")
        returnValue.Append("'userID' : " + userID.ToString + ",")
        returnValue.Append("'eventCategory' : 'user',")
        returnValue.Append("'eventAction' : 'logout',")
        returnValue.Append("'eventLabel' : window.location,")
        returnValue.Append("'eventValue' : undefined,")
        returnValue.Append("'formType' : 'logout'")

        Return GetGTMEventBeginCode(returnValue.ToString, True)
    End Function
    ''' <summary>
    ''' This builds a 'search' event. The search term is encoded with JavaScriptStringEncode, so
    ''' quotes typed by the user cannot end the string.
    ''' </summary>
    Public Function GetGTMSearchEvent(userID As Integer, searchTerm As String) As String
        Dim returnValue As New System.Text.StringBuilder

        returnValue.Append("'event' : 'search',")
        returnValue.Append("'eventNonInteractionHit' : false,")
        returnValue.Append("'userID' : " + userID.ToString + ",")
        returnValue.Append("'eventCategory' : 'search',")
        returnValue.Append("'eventAction' : 'search-complete',")
        returnValue.Append("'eventLabel' : window.location,")
        returnValue.Append("'searchTerm' : '" + System.Web.HttpUtility.JavaScriptStringEncode(searchTerm) + "'")

        Return GetGTMEventBeginCode(returnValue.ToString, True)
    End Function
    ''' <summary>
    ''' This builds the client-side conversion snippet: a loader that queues calls until the script
    ''' arrives, then setOrder with the order ID, then send. It is typed as Object because it has no
    ''' As clause.
    ''' </summary>
    Public Function GetZboziConversionCode(conversionID As String, orderID As String)
        Dim returnValue As New System.Text.StringBuilder

        returnValue.AppendLine("<script type=""text/javascript"">")
        returnValue.AppendLine("(function(w,d,s,u,n,k,c,t){w.ZboziConversionObject=n;w[n]=w[n]||function(){")
        returnValue.AppendLine("(w[n].q=w[n].q||[]).push(arguments)};w[n].key=k;c=d.createElement(s);")
        returnValue.AppendLine("t=d.getElementsByTagName(s)[0];c.async=1;c.src=u;t.parentNode.insertBefore(c,t)")
        ' conversionID becomes the key argument of the loader and is inserted inside double quotes
        ' without escaping.
        returnValue.AppendLine("})(window,document,""script"",""https://www.zbozi.cz/conversion/js/conv-v3.js"",""zbozi"",""" + conversionID + """);")
        returnValue.AppendLine("zbozi(""setOrder"",{")
        returnValue.AppendLine("""orderId"": """ + orderID + """")
        returnValue.AppendLine(" });")
        returnValue.AppendLine("zbozi(""send"");")
        returnValue.AppendLine("</script>")
        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This sends the order to the conversion backend from the server. It builds a JSON body from
    ''' the order and basket and POSTs it synchronously to ZboziAddress, so the calling request
    ''' waits for the answer.
    ''' </summary>
    Public Sub SendZboziConversionRequest(conversionID As String, hiddenKeyID As String, orderID As String, email As String, deliveryType As String, deliveryPrice As Double, paymentType As String, otherCosts As Double, basketItems As List(Of BasketContentItem), currencyID As Integer, currencyFormatMask As String, defaultCurrencyFroamtMask As String)


        Dim returnValue As New System.Text.StringBuilder

        returnValue.AppendLine("{")
        ' hiddenKeyID goes into the body as PRIVATE_KEY, and sandbox is always false, so every
        ' call is a live conversion.
        returnValue.AppendLine("""PRIVATE_KEY"": """ + hiddenKeyID + """,")
        returnValue.AppendLine("""sandbox"": false,")
        returnValue.AppendLine("""orderId"": """ + orderID + """,")
        returnValue.AppendLine("""email"": """ + email + """,")
        returnValue.AppendLine("""deliveryType"": """ + deliveryType + """,")
        returnValue.AppendLine("""deliveryPrice"": " + ToPriceFormat(deliveryPrice) + ",")
        returnValue.AppendLine("""paymentType"": """ + paymentType + """,")
        returnValue.AppendLine("""otherCosts"": " + ToPriceFormat(otherCosts) + ",")
        returnValue.AppendLine("""cart"": [")

        ' The first item is written as "{" and later items as ",{", so items are separated by
        ' commas without a trailing one. An empty list gives "cart": [].
        Dim isFirst = True
        For Each item As BasketContentItem In basketItems
            If isFirst Then
                returnValue.AppendLine("{")
                returnValue.AppendLine("""itemId"": """ + item.ProductID.ToString + """,")
                returnValue.AppendLine("""productName"": """ + item.Name + """,")
                ' item.Price must not be Nothing. The quantity is written through ToPriceFormat,
                ' so fractional amounts use a dot.
                returnValue.AppendLine("""unitPrice"": " + ToPriceFormat(item.Price.PerPiecePurchaseWithVATInCurrency) + ",")
                returnValue.AppendLine("""quantity"": " + ToPriceFormat(item.Amount))
                returnValue.AppendLine("}")
                isFirst = False
            Else
                returnValue.AppendLine(",{")
                returnValue.AppendLine("""itemId"": """ + item.ProductID.ToString + """,")
                returnValue.AppendLine("""productName"": """ + item.Name + """,")
                returnValue.AppendLine("""unitPrice"": " + ToPriceFormat(item.Price.PerPiecePurchaseWithVATInCurrency) + ",")
                returnValue.AppendLine("""quantity"": " + ToPriceFormat(item.Amount))
                returnValue.AppendLine("}")
            End If
        Next

        returnValue.AppendLine("]")
        returnValue.AppendLine("}")

        Dim webRequest As HttpWebRequest
        ' The endpoint is ZboziAddress + "/action/" + conversionID + "/conversion/backend".
        ' Changing the Shared ZboziAddress redirects the calls of every instance.
        webRequest = DirectCast(HttpWebRequest.Create(ZboziAddress + "/action/" + conversionID + "/conversion/backend"), HttpWebRequest)
        webRequest.Method = "POST"
        ' Host is set to the authority (host and optional port) parsed from ZboziAddress, so it
        ' always matches the target of the request.
        webRequest.Host = New Uri(ZboziAddress).Authority
        webRequest.ContentType = "application/json"

        ' ContentLength must be the byte count of the UTF-8 body, not its character count.
        ' Example: "č" is one character but two bytes.
        Dim byteData As Byte() = Text.Encoding.UTF8.GetBytes(returnValue.ToString)
        webRequest.ContentLength = byteData.Length
        ' GetRequestStream and GetResponse block. Network errors and non-success HTTP statuses
        ' surface as WebException to the caller, because nothing here catches them.
        Dim postStream As IO.Stream = webRequest.GetRequestStream()
        postStream.Write(byteData, 0, byteData.Length)
        postStream.Close()
        ' The answer is read and closed, so the connection is freed for the next conversion.
        webRequest.GetResponse().Close()
    End Sub
    ''' <summary>
    ''' This builds the Facebook Pixel base code. It initialises the pixel with facebookID, tracks
    ''' PageView, and adds a noscript image fallback for browsers without JavaScript.
    ''' </summary>
    Public Function GetFacebookPixelCode(facebookID As String, track As String) As String
        Dim returnValue As New System.Text.StringBuilder
        returnValue.AppendLine("<script>")
        returnValue.AppendLine("  !function(f,b,e,v,n,t,s)")
        returnValue.AppendLine("  {if(f.fbq)return;n=f.fbq=function(){n.callMethod?")
        returnValue.AppendLine("  n.callMethod.apply(n,arguments):n.queue.push(arguments)};")
        returnValue.AppendLine("  if(!f._fbq)f._fbq=n;n.push=n;n.loaded=!0;n.version='2.0';")
        returnValue.AppendLine("  n.queue=[];t=b.createElement(e);t.async=!0;")
        returnValue.AppendLine("  t.src=v;s=b.getElementsByTagName(e)[0];")
        returnValue.AppendLine("  s.parentNode.insertBefore(t,s)}(window, document,'script',")
        returnValue.AppendLine("  'https://connect.facebook.net/en_US/fbevents.js');")
        returnValue.AppendLine("  fbq('init', '" + facebookID + "');")
        returnValue.AppendLine("  fbq('track', 'PageView');")
        ' Extra track calls, such as the output of GetFacebookPixelNewTrack, are placed inside the
        ' same script element after PageView, so they run after init.
        If Not String.IsNullOrWhiteSpace(track) Then
            returnValue.AppendLine(track)
        End If

        returnValue.AppendLine("</script>")
        returnValue.AppendLine("<noscript>")
        returnValue.AppendLine("<img height='1' width='1' style='display: none'  src='https://www.facebook.com/tr?id=" + facebookID + "&ev=PageView&noscript=1'/> ")
        returnValue.AppendLine("</noscript>")
        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' With properties, the event is tracked with them as an object literal (the braces are added
    ''' here). With only a name, a plain track call is emitted. With neither, the result is "".
    ''' </summary>
    Public Function GetFacebookPixelNewTrack(eventName As String, objectProperties As String) As String
        Dim returnValue As New System.Text.StringBuilder
        If Not String.IsNullOrWhiteSpace(objectProperties) Then
            returnValue.AppendLine("  fbq('track','" + eventName + "',{" + objectProperties + "} );")
        ElseIf Not String.IsNullOrWhiteSpace(eventName) Then
            returnValue.AppendLine("  fbq('track','" + eventName + "');")
        End If

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This builds a property-list fragment for GetGAEvent's purchaseCode argument. Each line ends
    ''' with a comma and the numbers are written as quoted strings.
    ''' </summary>
    Public Function GetGAPurchaseCode(id As String, affiliation As String, value As Double, currency As String, tax As Double, shipping As Double) As String
        Dim returnValue As New System.Text.StringBuilder

        returnValue.AppendLine("'transaction_id': '" + id + "',")
        returnValue.AppendLine("'affiliation': '" + affiliation + "',")
        returnValue.AppendLine("'value': '" + ToPriceFormat(value) + "',")
        returnValue.AppendLine("'currency': '" + currency + "',")
        returnValue.AppendLine("'tax': '" + ToPriceFormat(tax) + "',")
        returnValue.AppendLine("'shipping': '" + ToPriceFormat(shipping) + "',")

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This builds one gtag event call. The optional parts are appended in a fixed order: checkout
    ''' step, purchase fragment, content type and items. Fragments passed in must end with a comma
    ''' if anything may follow them.
    ''' </summary>
    Public Function GetGAEvent(eventName As String, contentType As String, checkoutStep As String, purchaseCode As String, itemsCode As String) As String
        Dim returnValue As New System.Text.StringBuilder

        returnValue.Append("gtag('event', '" + eventName + "', {")
        If Not String.IsNullOrWhiteSpace(checkoutStep) Then
            ' checkoutStep is written unquoted, so it must be a JavaScript number.
            returnValue.Append("'checkout_step': " + checkoutStep + ",")
        End If
        If Not String.IsNullOrWhiteSpace(purchaseCode) Then
            returnValue.Append(purchaseCode)
        End If
        If Not String.IsNullOrWhiteSpace(contentType) Then
            ' Any non-blank contentType produces the fixed value 'product'; the text passed in is
            ' not used.
            returnValue.Append("'content_type': 'product',")
        End If
        If Not String.IsNullOrWhiteSpace(itemsCode) Then
            returnValue.Append(itemsCode)
        End If
        returnValue.Append("});")
        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This builds the GA 'items' array for a purchase. Each basket product is followed by one
    ''' entry per surcharge on its price. Service items whose SearchedFor equals transport are left
    ''' out.
    ''' </summary>
    Public Function GetGAItemsCodeForPurchase(items As List(Of BasketContentItem), transport As String) As String
        Dim returnValue As New System.Text.StringBuilder
        returnValue.AppendLine("'items': [")
        Dim listPosition As Integer = 0

        For i = 0 To items.Count - 1
            ' Only the transport service is skipped; other services are listed like products.
            ' Example: with transport "PPL", a service item with SearchedFor "PPL" is omitted.
            If Not (items(i).Type = CatalogItem.Types.Service And items(i).SearchedFor = transport) Then
                returnValue.Append("{")
                returnValue.Append("'id': '" + items(i).GroupID.ToString() + "',")
                returnValue.Append("'name': '" + Validate.ToString(items(i).Name) + "',")
                returnValue.Append("'list_name': '" + Validate.ToString(items(i).CatalogSearchedFor) + "',")
                returnValue.Append("'brand': '" + items(i).Manufacturer + "',")
                returnValue.Append("'category': '" + items(i).CategorySearchedFor + "',")
                returnValue.Append("'variant': undefined,")
                ' listPosition counts every emitted entry from 0, surcharges included. Example:
                ' two products, the first with one surcharge, give positions 0, 1 for the
                ' surcharge and 2.
                returnValue.Append("'list_position': " + listPosition.ToString() + ",")
                returnValue.Append("'quantity': " + ToPriceFormat(items(i).Amount) + ",")
                ' items(i).Price must not be Nothing at this point.
                returnValue.Append("'price': " + ToPriceFormat(items(i).Price.AncestorPerPiecePurchaseWithVATInCurrency))
                returnValue.Append("}")
                listPosition += 1
                If Not items(i).Price.Surcharges Is Nothing AndAlso Not items(i).Price Is Nothing Then
                    For Each surchargeItem As Entities.Surcharge In items(i).Price.Surcharges
                        Dim price = ToPriceFormat(surchargeItem.PurchasePriceWithVATInCurrency)
                        returnValue.Append(",")
                        returnValue.Append("{")
                        returnValue.Append("'id': '" + surchargeItem.GroupCode.ToString() + "',")
                        returnValue.Append("'name': '" + surchargeItem.Name + "',")
                        returnValue.Append("'list_name': '" + items(i).CatalogSearchedFor + "',")
                        returnValue.Append("'brand': undefined,")
                        returnValue.Append("'category': '" + items(i).CategorySearchedFor + "',")
                        returnValue.Append("'variant': undefined,")
                        returnValue.Append("'list_position': " + listPosition.ToString() + ",")
                        returnValue.Append("'quantity': " + ToPriceFormat(items(i).Amount) + ",")
                        ' Each surcharge repeats the parent's list name, category and quantity,
                        ' and has its own price.
                        returnValue.Append("'price': " + If(Not String.IsNullOrWhiteSpace(price), "" + price + "", "undefined"))
                        returnValue.Append("}")
                        listPosition += 1
                    Next
                End If
                If i <> items.Count - 1 Then
                    returnValue.Append(",")
                End If
            End If
        Next
        returnValue.Append("]")
        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This builds a GA 'items' array for catalog items. A surcharge entry can follow each item,
    ''' taken from both LowestPrice and Price when hasSurcharges is set.
    ''' </summary>
    Public Function GetGAItemsCode(items As List(Of CatalogItem), category As String, listName As String, onClickEvent As Boolean, hasSurcharges As Boolean) As String
        Dim returnValue As New System.Text.StringBuilder
        returnValue.Append("'items': [")
        For i = 0 To items.Count - 1
            Dim price As String = String.Empty
            Dim stocks As Integer = 0

            ' As in GTMProductObj, Price overrides LowestPrice. With neither set, the price stays
            ' empty and is written as undefined.
            If Not items(i).LowestPrice Is Nothing Then
                price = ToPriceFormat(items(i).LowestPrice.AncestorPerPiecePurchaseWithVATInCurrency)
            End If
            If Not items(i).Price Is Nothing Then
                price = ToPriceFormat(items(i).Price.AncestorPerPiecePurchaseWithVATInCurrency)
            End If
            If Not items(i).Stocks Is Nothing Then
                stocks = CInt(items(i).Stocks.MainStock.Amount + items(i).Stocks.OtherStocksTotalAmount + items(i).Stocks.DistributionAmount)
            End If

            returnValue.Append("{")
            returnValue.Append("'id': '" + Validate.ToString(items(i).GroupID.ToString()) + "',")
            returnValue.Append("'name': '" + Validate.ToString(items(i).Name) + "',")
            returnValue.Append("'list_name': '" + Validate.ToString(listName) + "',")
            returnValue.Append("'brand': '" + Validate.ToString(items(i).Manufacturer) + "',")
            returnValue.Append("'category': '" + Validate.ToString(category) + "',")
            returnValue.Append("'variant': undefined,")
            ' list_position is the 0-based index in the input, and each surcharge entry reuses its
            ' parent's index.
            returnValue.Append("'list_position': " + i.ToString + ",")
            ' With onClickEvent set, the quantity is the client-side amountValue. Otherwise it is
            ' the stock total, or undefined when that total is 0.
            returnValue.Append("'quantity': " + If(onClickEvent, "amountValue", If(stocks = 0, "undefined", ToPriceFormat(stocks))) + ",")
            returnValue.Append("'price': " + If(Not String.IsNullOrWhiteSpace(price), "" + price + "", "undefined"))
            returnValue.Append("}")
            If hasSurcharges Then

                If Not items(i).LowestPrice Is Nothing Then
                    ' LowestPrice.Surcharges and Price.Surcharges must not be Nothing when
                    ' hasSurcharges is set, because they are enumerated without a check.
                    For Each surchargeItem As Entities.Surcharge In items(i).LowestPrice.Surcharges
                        price = ToPriceFormat(surchargeItem.PurchasePriceWithVATInCurrency)
                        returnValue.Append(",")
                        returnValue.Append("{")
                        returnValue.Append("'id': '" + surchargeItem.GroupCode.ToString() + "',")
                        returnValue.Append("'name': '" + surchargeItem.Name + "',")
                        returnValue.Append("'list_name': '" + listName + "',")
                        returnValue.Append("'brand': undefined,")
                        returnValue.Append("'category': '" + category + "',")
                        returnValue.Append("'variant': undefined,")
                        returnValue.Append("'list_position': " + i.ToString + ",")
                        returnValue.Append("'quantity': " + If(onClickEvent, "amountValue", If(stocks = 0, "undefined", ToPriceFormat(stocks))) + ",")
                        returnValue.Append("'price': " + If(Not String.IsNullOrWhiteSpace(price), "" + price + "", "undefined"))
                        returnValue.Append("}")
                    Next

                End If
                If Not items(i).Price Is Nothing Then
                    For Each surchargeItem As Entities.Surcharge In items(i).Price.Surcharges
                        price = ToPriceFormat(surchargeItem.PurchasePriceWithVATInCurrency)
                        returnValue.Append(",")
                        returnValue.Append("{")
                        returnValue.Append("'id': '" + surchargeItem.GroupCode.ToString() + "',")
                        returnValue.Append("'name': '" + surchargeItem.Name + "',")
                        returnValue.Append("'list_name': '" + listName + "',")
                        returnValue.Append("'brand': undefined,")
                        returnValue.Append("'category': '" + category + "',")
                        returnValue.Append("'variant': undefined,")
                        returnValue.Append("'list_position': " + i.ToString + ",")
                        returnValue.Append("'quantity': " + If(onClickEvent, "amountValue", If(stocks = 0, "undefined", ToPriceFormat(stocks))) + ",")
                        returnValue.Append("'price': " + If(Not String.IsNullOrWhiteSpace(price), "" + price + "", "undefined"))
                        returnValue.Append("}")
                    Next

                End If
            End If

            ' A comma follows every item except the last, and surcharge entries bring their own
            ' leading comma.
            If i <> items.Count - 1 Then
                returnValue.Append(",")
            End If
        Next
        returnValue.Append("]")
        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' One verification meta tag is written for each non-blank site ID. Example: only googleID and
    ''' seznamID set give exactly two lines.
    ''' </summary>
    Public Function GetWebmasterToolsMetaTag(googleID As String, bingID As String, yandexID As String, seznamID As String) As String
        Dim returnValue As New System.Text.StringBuilder
        If Not String.IsNullOrWhiteSpace(googleID) Then
            returnValue.AppendLine("<meta name=""google-site-verification"" content=""" + googleID + """ />")
        End If

        If Not String.IsNullOrWhiteSpace(bingID) Then
            returnValue.AppendLine("<meta name=""msvalidate.01"" content=""" + bingID + """ />")
        End If
        If Not String.IsNullOrWhiteSpace(yandexID) Then
            returnValue.AppendLine("<meta name=""yandex-verification"" content=""" + yandexID + """ />")
        End If
        If Not String.IsNullOrWhiteSpace(seznamID) Then
            returnValue.AppendLine("<meta name=""seznam-wmt""  content=""" + seznamID + """ />")
        End If
        Return returnValue.ToString
    End Function

    ''' <summary>
    ''' The gtag.js loader is fetched with the Analytics ID when there is one, and with the Ads ID
    ''' otherwise. A config call follows for each ID that is set. With neither ID, only the
    ''' dataLayer and gtag setup is written.
    ''' </summary>
    Public Function GetGoogleHeadScript(googleAnalyticsID As String, googleAdsID As String) As String
        Dim returnValue As New System.Text.StringBuilder
        If Not String.IsNullOrWhiteSpace(googleAnalyticsID) Then 'Google Analytics
            ' Removing "UA-" and adding it back accepts IDs with or without the prefix. Example:
            ' "UA-12345" and "12345" both become "UA-12345". Ads IDs are handled the same way with
            ' "AW-".
            returnValue.AppendLine("<script async src =""https://www.googletagmanager.com/gtag/js?id=UA-" + googleAnalyticsID.Replace("UA-", "") + """></script>")
        ElseIf Not String.IsNullOrWhiteSpace(googleAdsID) Then
            returnValue.AppendLine("<script async src =""https://www.googletagmanager.com/gtag/js?id=AW-" + googleAdsID.Replace("AW-", "") + """></script>")
        End If


        returnValue.AppendLine("<script>")
        returnValue.AppendLine("window.dataLayer = window.dataLayer || [];")
        returnValue.AppendLine("function gtag()")
        returnValue.AppendLine("{ dataLayer.push(arguments); }")
        returnValue.AppendLine("gtag('js', new Date());")

        If Not String.IsNullOrWhiteSpace(googleAnalyticsID) Then 'Google Analytics
            returnValue.AppendLine("gtag('config', 'UA-" + googleAnalyticsID.Replace("UA-", "") + "');")
        End If

        If Not String.IsNullOrWhiteSpace(googleAdsID) Then 'Google Ads
            returnValue.AppendLine("gtag('config', 'AW-" + googleAdsID.Replace("AW-", "") + "');")
        End If

        returnValue.AppendLine("</script>")
        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' One Open Graph meta tag is written for each non-blank argument. The values are inserted
    ''' without HTML encoding.
    ''' </summary>
    Public Function GetMetaOGCode(url As String, type As String, title As String, description As String, image As String) As String
        Dim returnValue As New System.Text.StringBuilder
        If Not String.IsNullOrWhiteSpace(url) Then
            returnValue.AppendLine("<meta property=""og:url"" content=""" + url + """ />")
        End If
        If Not String.IsNullOrWhiteSpace(type) Then
            returnValue.AppendLine("<meta property=""og:type"" content=""" + type + """ />")
        End If
        If Not String.IsNullOrWhiteSpace(title) Then
            returnValue.AppendLine("<meta property=""og:title"" content=""" + title + """ />")
        End If
        If Not String.IsNullOrWhiteSpace(description) Then
            returnValue.AppendLine("<meta property=""og:description"" content=""" + description + """ />")
        End If
        If Not String.IsNullOrWhiteSpace(image) Then
            returnValue.AppendLine("<meta property=""og:image"" content=""" + image + """ />")
        End If
        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This returns either the bare canonical URL (nativeURL True) or a complete link
    ''' rel="canonical" element. Both are built as site root, "/", language and the optional path.
    ''' </summary>
    Public Function GetCanonicalLink(url As Uri, language As String, path As String, nativeURL As Boolean) As String
        Dim returnValue As New System.Text.StringBuilder

        Dim hostName = url.AbsoluteUri.Replace(url.PathAndQuery, "")
        ' Uri.Query is either empty or starts with "?".
        Dim query As String = url.Query

        If nativeURL Then
            ' The bare form keeps the query after an extra "/". Example: language "cs", path
            ' "parts" and query "?p=2" give root + "/cs/parts/?p=2". The link element form leaves
            ' the query out.
            returnValue.Append(hostName + "/" + language + If(String.IsNullOrWhiteSpace(path), "", "/" + path) + If(String.IsNullOrWhiteSpace(query), "", "/" + query))
        Else
            returnValue.Append("<link rel=""canonical"" href=""" + hostName + "/" + language + If(String.IsNullOrWhiteSpace(path), "", "/" + path) + """ />")
        End If

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This joins route and product segments with "/" into a relative product link. The segments
    ''' are not URL-encoded here.
    ''' </summary>
    Public Function GetLinkForProductDetail(routeCatalog As String, routeProductDetail As String, name As String, manufacturer As String, code As String, groupID As String, articleNumber As String, brandID As Integer) As String
        Dim returnValue As New System.Text.StringBuilder
        ' A brandID of -1 gives the six-segment form. Any other value adds articleNumber and the
        ' brand ID as two more segments.
        If brandID = -1 Then
            returnValue.Append(routeCatalog + "/" + routeProductDetail + "/" + name + "/" + manufacturer + "/" + code + "/" + groupID)
        Else
            returnValue.Append(routeCatalog + "/" + routeProductDetail + "/" + name + "/" + manufacturer + "/" + code + "/" + groupID + "/" + articleNumber + "/" + brandID.ToString)
        End If

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This builds a Facebook Pixel properties fragment with value, currency, content_ids and, when
    ''' all three arrays are non-empty, contents. The arrays must not be Nothing.
    ''' </summary>
    Public Function GetFacebookPixelObjectsProperties(groupIDs As String(), quantities As String(), pricies As String(), value As Double, currency As String) As String
        Dim returnValue As New System.Text.StringBuilder
        If Not String.IsNullOrWhiteSpace(value) Then
            returnValue.AppendLine("value: '" + ToPriceFormat(value) + "', ")
        End If
        If Not String.IsNullOrWhiteSpace(currency) Then
            returnValue.AppendLine("currency: '" + currency + "', ")
        End If
        ' The IDs are quoted and comma-separated. Example: {"12","34"} gives content_ids: ['12',
        ' '34'],.
        If groupIDs.Length > 0 Then
            returnValue.AppendLine("content_ids: [")
            For i = 0 To groupIDs.Length - 1
                If i = groupIDs.Length - 1 Then
                    returnValue.Append("'" + groupIDs(i) + "'")
                Else
                    returnValue.Append("'" + groupIDs(i) + "', ")
                End If
            Next
            returnValue.Append("],")

        End If

        ' The contents loop is driven by the length of groupIDs. quantities and pricies must be at
        ' least that long, or indexing throws an IndexOutOfRangeException.
        If groupIDs.Length > 0 And quantities.Length > 0 And pricies.Length > 0 Then
            returnValue.AppendLine("content_type: 'product', ")
            returnValue.AppendLine("contents: [")
            For i = 0 To groupIDs.Length - 1
                If i = groupIDs.Length - 1 Then

                    ' A comma in the price text is turned into a dot. The quantities are inserted
                    ' as given and must already be numeric.
                    returnValue.AppendLine("{'id':'" + groupIDs(i) + "', 'quantity': " + quantities(i) + ", 'item_price':" + pricies(i).Replace(",", ".") + "}")
                Else
                    returnValue.AppendLine("{'id':'" + groupIDs(i) + "', 'quantity': " + quantities(i) + ", 'item_price':" + pricies(i).Replace(",", ".") + "}, ")
                End If
            Next
            returnValue.Append("]")
        End If

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This builds two script elements: a conversion event sent to the AW ID plus the conversion
    ''' label, and a purchase page_view for remarketing. Both carry the user ID and the value.
    ''' </summary>
    Public Function GetGoogleAdsRemarketingCodeForConversion(conversionID As String, userID As Integer, conversionLabelID As String, orderID As String, value As Double, currency As String) As String
        Dim returnValue As New System.Text.StringBuilder


        returnValue.AppendLine("<script>")
        returnValue.AppendLine("gtag('event', 'conversion', {")
        returnValue.AppendLine("'send_to': 'AW-" + conversionID.Replace("AW-", "") + "/" + conversionLabelID + "',")
        returnValue.AppendLine("'user_id': '" + userID.ToString + "',")
        returnValue.AppendLine("'value': '" + ToPriceFormat(value) + "',")
        returnValue.AppendLine("'currency': '" + currency + "',")
        returnValue.AppendLine("'transaction_id': '" + orderID + "',")
        returnValue.AppendLine("});")
        returnValue.AppendLine("</script>")

        returnValue.AppendLine("<script>")
        returnValue.AppendLine("gtag('event', 'page_view', {")
        returnValue.AppendLine("'send_to': 'AW-" + conversionID.Replace("AW-", "") + "',")
        returnValue.AppendLine("'ecomm_pagetype': 'purchase',")
        returnValue.AppendLine("'user_id': '" + userID.ToString + "',")
        returnValue.AppendLine("'ecomm_totalvalue': " + ToPriceFormat(value) + ",")
        returnValue.AppendLine("});")
        returnValue.AppendLine("</script>")

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This builds a cart page_view remarketing event. ecomm_prodid is a single quoted ID or an
    ''' array of them.
    ''' </summary>
    Public Function GetGoogleAdsRemarketingCodeForCart(conversionID As String, userID As Integer, productsId As String(), value As Double) As String
        Dim returnValue As New System.Text.StringBuilder

        returnValue.AppendLine("<script>")
        returnValue.AppendLine("gtag('event', 'page_view', {")
        returnValue.AppendLine("'send_to': 'AW-" + conversionID.Replace("AW-", "") + "',")
        returnValue.AppendLine("'ecomm_prodid': ")
        ' One ID is written as a plain string and several as an array. An empty productsId array
        ' throws an IndexOutOfRangeException at productsId(0).
        If productsId.Count > 1 Then
            returnValue.AppendLine("[")
            For i = 0 To productsId.Count - 1
                If i = 0 Then
                    returnValue.AppendLine("'" + productsId(i) + "'")
                Else
                    returnValue.AppendLine(", '" + productsId(i) + "'")
                End If
            Next
            returnValue.AppendLine("],")
        Else
            returnValue.AppendLine("'" + productsId(0) + "',")
        End If

        returnValue.AppendLine("'ecomm_pagetype': 'cart',")
        returnValue.AppendLine("'user_id': '" + userID.ToString + "',")
        returnValue.AppendLine("'ecomm_totalvalue': " + ToPriceFormat(value) + "")
        returnValue.AppendLine("});")
        returnValue.AppendLine("</script>")

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This builds a page_view remarketing event for the given page type. It is typed as Object
    ''' because it has no As clause.
    ''' </summary>
    Public Function GetGoogleAdsRemarketingCodeForPageView(conversionID As String, userID As Integer, pageType As String, category As String)
        Dim returnValue As New System.Text.StringBuilder

        returnValue.AppendLine("<script>")
        returnValue.AppendLine("gtag('event', 'page_view', {")
        returnValue.AppendLine("'send_to': 'AW-" + conversionID.Replace("AW-", "") + "',")

        returnValue.AppendLine("'ecomm_pagetype': '" + pageType + "',")
        returnValue.AppendLine("'user_id': '" + userID.ToString + "',")
        If Not String.IsNullOrWhiteSpace(category) Then
            ' Single quotes are removed from the category so it cannot end the quoted JavaScript
            ' string. A blank category leaves out the ecomm_category property.
            returnValue.AppendLine("'ecomm_category': '" + category.Replace("'", "") + "',")
        End If

        returnValue.AppendLine("});")
        returnValue.AppendLine("</script>")

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This builds a product page_view remarketing event. Single quotes are removed from the
    ''' product ID and the category, and both must be non-Nothing.
    ''' </summary>
    Public Function GetGoogleAdsRemarketingCodeForProductView(conversionID As String, userID As Integer, productId As String, category As String, totalValue As Double, isSaleItem As Boolean)
        Dim returnValue As New System.Text.StringBuilder

        returnValue.AppendLine("<script>")
        returnValue.AppendLine("gtag('event', 'page_view', {")
        returnValue.AppendLine("'send_to': 'AW-" + conversionID.Replace("AW-", "") + "',")

        returnValue.AppendLine("'ecomm_pagetype': 'product',")
        returnValue.AppendLine("'user_id': '" + userID.ToString + "',")
        returnValue.AppendLine("'ecomm_prodid': '" + productId.Replace("'", "") + "',")
        returnValue.AppendLine("'ecomm_category': '" + category.Replace("'", "") + "',")
        returnValue.AppendLine("'ecomm_totalvalue': '" + ToPriceFormat(totalValue) + "',")
        ' Boolean.ToString gives "True" or "False", so the flag is sent as a capitalised string,
        ' not as a JavaScript boolean.
        returnValue.AppendLine("'isSaleItem': '" + isSaleItem.ToString + "',")

        returnValue.AppendLine("});")
        returnValue.AppendLine("</script>")

        Return returnValue.ToString
    End Function
    ''' <summary>
    ''' This returns a new list and does not change either input. The given templates are used if
    ''' present, with the defaults merged in when the neutral entry is missing. An empty given list
    ''' yields a copy of the defaults.
    ''' </summary>
    Public Function GetSeoTagTemplate(seoTagTemplate As SortedList(Of NSCore.Culture.Languages, String), defaultSeoTagTemplate As SortedList(Of NSCore.Culture.Languages, String)) As SortedList(Of NSCore.Culture.Languages, String)
        Dim returnValue As New SortedList(Of NSCore.Culture.Languages, String)
        ' seoTagTemplate must not be Nothing. With no entries, every default template is copied.
        If seoTagTemplate.Count = 0 Then
            For Each item In defaultSeoTagTemplate
                returnValue.Add(item.Key, item.Value)
            Next
        Else
            For Each item In seoTagTemplate
                returnValue.Add(item.Key, item.Value)
            Next
            ' The defaults are added only when no NeutralAndAgnostic entry exists. SortedList.Add
            ' throws an ArgumentException on a duplicate key, so a default for a language that is
            ' already present makes this throw. Example: given {cs} and defaults
            ' {NeutralAndAgnostic, en}, the result has all three.
            If Not returnValue.ContainsKey(NSCore.Culture.Languages.NeutralAndAgnostic) Then
                For Each item In defaultSeoTagTemplate
                    returnValue.Add(item.Key, item.Value)
                Next
            End If
        End If
        Return returnValue
    End Function
#End Region


End Class
End Namespace
