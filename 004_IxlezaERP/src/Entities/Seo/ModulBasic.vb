' Fills a Modul with default template text. Every template slot is keyed by language, and this
' code gives each one a single entry under the neutral language key. The constructor does nothing,
' so defaults only exist after GetBasic runs, which writes the Tags, Page, Action, Blog, Search,
' TecDoc, ACIEmbedded and UniversalParts groups in turn and then returns the same instance. Each
' slot is first replaced with a new SortedList and only then given its entry, so the order of the
' New and Add lines for a slot cannot be swapped. The templates mix literal spaces with %%name%%
' tokens, for example "%%page%% %%sep2%% %%eshop%%".
Imports Ixleza.ERP.Entities.Seo
Imports Ixleza.ElvaLia.Culture

Namespace Entities.Seo

    ''' <summary>
    ''' The Serializable attribute marks only this class. The runtime serializer also walks the
    ''' inherited Modul state and every nested list and group it reaches, so those types must be
    ''' serializable as well for a ModulBasic to serialize.
    ''' </summary>
    <Serializable()> _
    Public Class ModulBasic : Inherits Modul

        ''' <summary>
        ''' The constructor is intentionally empty and leaves every inherited slot as Modul left it.
        ''' A caller that wants the defaults must call GetBasic on the new instance, for example New
        ''' ModulBasic().GetBasic().
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Overwrites every slot it touches with a new one-entry list and returns Me typed as
        ''' Modul, not a new object. Calling it again resets those slots to the same defaults and
        ''' drops any language entries added since. The method never creates Tags, Page, Action,
        ''' Blog, Search, TecDoc, ACIEmbedded, UniversalParts or their nested groups. Each of them
        ''' must already be non-null, or the first assignment that reaches a missing one throws
        ''' NullReferenceException and leaves the earlier slots already reset.
        ''' </summary>
        Public Function GetBasic() As Modul


            ' A new list is assigned before the Add below, so each list holds exactly one key.
            ' Without this line, Add would throw ArgumentException if the neutral key were already
            ' present, or NullReferenceException if the slot were still Nothing. SortedList keeps
            ' its keys ordered by the Languages enum value, so any later per-language entries are
            ' held in enum order.
            Me.Tags.Sep = New SortedList(Of Languages, String)
            Me.Tags.Sep2 = New SortedList(Of Languages, String)
            Me.Tags.Email = New SortedList(Of Languages, String)
            Me.Tags.Email2 = New SortedList(Of Languages, String)
            Me.Tags.Phone = New SortedList(Of Languages, String)
            Me.Tags.Phone2 = New SortedList(Of Languages, String)
            Me.Tags.Street = New SortedList(Of Languages, String)
            Me.Tags.Street2 = New SortedList(Of Languages, String)
            Me.Tags.Address = New SortedList(Of Languages, String)
            Me.Tags.Address2 = New SortedList(Of Languages, String)
            Me.Tags.City = New SortedList(Of Languages, String)
            Me.Tags.City2 = New SortedList(Of Languages, String)
            Me.Tags.ZipCode = New SortedList(Of Languages, String)
            Me.Tags.Region = New SortedList(Of Languages, String)
            Me.Tags.Region2 = New SortedList(Of Languages, String)
            ' The custom variables sit one level deeper, under Tags.CustomVariable. That object is
            ' dereferenced here but not created here, so it must already exist, just like Tags
            ' itself.
            Me.Tags.CustomVariable.Variable1 = New SortedList(Of Languages, String)
            Me.Tags.CustomVariable.Variable2 = New SortedList(Of Languages, String)
            Me.Tags.CustomVariable.Variable3 = New SortedList(Of Languages, String)
            Me.Tags.CustomVariable.Variable4 = New SortedList(Of Languages, String)
            Me.Tags.CustomVariable.Variable5 = New SortedList(Of Languages, String)

            ' Only the two separator tags get non-empty defaults here: a hyphen for Sep and a
            ' vertical bar for Sep2. The page templates below use the tokens %%sep%% and %%sep2%%,
            ' and most of them use only the second.
            Me.Tags.Sep.Add(Languages.NeutralAndAgnostic, "-")
            Me.Tags.Sep2.Add(Languages.NeutralAndAgnostic, "|")
            ' Contact and address tags get an empty string rather than no entry. A lookup by
            ' NeutralAndAgnostic through the SortedList indexer therefore returns "" instead of
            ' throwing KeyNotFoundException. ContainsKey is true for every tag after this block,
            ' so it cannot tell set values from unset ones.
            Me.Tags.Email.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.Email2.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.Phone.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.Phone2.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.Street.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.Street2.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.Address.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.Address2.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.City.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.City2.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.ZipCode.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.Region.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.Region2.Add(Languages.NeutralAndAgnostic, "")
            ' The five custom variables follow the same rule: each gets one empty entry under the
            ' neutral key and nothing for any specific language.
            Me.Tags.CustomVariable.Variable1.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.CustomVariable.Variable2.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.CustomVariable.Variable3.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.CustomVariable.Variable4.Add(Languages.NeutralAndAgnostic, "")
            Me.Tags.CustomVariable.Variable5.Add(Languages.NeutralAndAgnostic, "")

            ' Page is written without Me. It is assigned the same way as the Me-qualified groups
            ' and has the same precondition: Page and each named sub-page must already be
            ' non-null. Each sub-page gets Title, ContentTitle and Description lists, and
            ' ProductDetail also gets a ContentTitleTecDoc list.
            Page.Home.Title = New SortedList(Of Languages, String)
            Page.Home.ContentTitle = New SortedList(Of Languages, String)
            Page.Home.Description = New SortedList(Of Languages, String)
            Page.ProductDetail.Title = New SortedList(Of Languages, String)
            Page.ProductDetail.ContentTitle = New SortedList(Of Languages, String)
            Page.ProductDetail.ContentTitleTecDoc = New SortedList(Of Languages, String)
            Page.ProductDetail.Description = New SortedList(Of Languages, String)
            Page.Registration.Title = New SortedList(Of Languages, String)
            Page.Registration.ContentTitle = New SortedList(Of Languages, String)
            Page.Registration.Description = New SortedList(Of Languages, String)
            Page.Basket.Title = New SortedList(Of Languages, String)
            Page.Basket.Description = New SortedList(Of Languages, String)
            Page.Basket.ContentTitle = New SortedList(Of Languages, String)
            Page.Login.Title = New SortedList(Of Languages, String)
            Page.Login.Description = New SortedList(Of Languages, String)
            Page.Login.ContentTitle = New SortedList(Of Languages, String)
            Page.Order.Title = New SortedList(Of Languages, String)
            Page.Order.Description = New SortedList(Of Languages, String)
            Page.Order.ContentTitle = New SortedList(Of Languages, String)
            Page.OrderRecapitulation.Title = New SortedList(Of Languages, String)
            Page.OrderRecapitulation.Description = New SortedList(Of Languages, String)
            Page.OrderRecapitulation.ContentTitle = New SortedList(Of Languages, String)
            Page.OrderSend.Title = New SortedList(Of Languages, String)
            Page.OrderSend.Description = New SortedList(Of Languages, String)
            Page.OrderSend.ContentTitle = New SortedList(Of Languages, String)
            Page.Contact.Title = New SortedList(Of Languages, String)
            Page.Contact.ContentTitle = New SortedList(Of Languages, String)
            Page.Contact.Description = New SortedList(Of Languages, String)
            Page.Dashboard.Title = New SortedList(Of Languages, String)
            Page.Dashboard.ContentTitle = New SortedList(Of Languages, String)
            Page.Dashboard.Description = New SortedList(Of Languages, String)
            Page.Information.Title = New SortedList(Of Languages, String)
            Page.Information.ContentTitle = New SortedList(Of Languages, String)
            Page.Information.Description = New SortedList(Of Languages, String)
            Page.ErrorPage.Title = New SortedList(Of Languages, String)
            Page.ErrorPage.ContentTitle = New SortedList(Of Languages, String)
            Page.ErrorPage.Description = New SortedList(Of Languages, String)
            Page.Article.Title = New SortedList(Of Languages, String)
            Page.Article.ContentTitle = New SortedList(Of Languages, String)
            Page.Article.Description = New SortedList(Of Languages, String)

            ' The Home title is the longest default, with five tokens and four spaces. It also is
            ' the only page template with both %%sep%% and %%sep2%%, and with %%title%% between
            ' them.
            Page.Home.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep%% %%title%% %%sep2%% %%eshop%%")
            Page.Home.ContentTitle.Add(Languages.NeutralAndAgnostic, "")
            ' Home is the only page whose Description starts with %%title%% instead of %%page%%.
            ' Its ContentTitle, set just above, is empty.
            Page.Home.Description.Add(Languages.NeutralAndAgnostic, "%%title%% %%eshop%%")
            ' ProductDetail Title and Description share one template, while its ContentTitle
            ' combines %%title%% and %%title2%% with a single space between them.
            Page.ProductDetail.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.ProductDetail.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%% %%title2%%")
            ' ContentTitleTecDoc exists only on ProductDetail-style groups and always gets the
            ' lone %%tecdoctitle%% token. The same pattern is repeated for Action, Search, the
            ' three TecDoc vehicle groups and UniversalParts further down.
            Page.ProductDetail.ContentTitleTecDoc.Add(Languages.NeutralAndAgnostic, "%%tecdoctitle%%")
            Page.ProductDetail.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.Registration.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.Registration.ContentTitle.Add(Languages.NeutralAndAgnostic, "")
            ' Registration Description uses %%sep%%, the hyphen-default tag, while its Title uses
            ' %%sep2%%. So the two Registration lines differ in exactly that one token.
            Page.Registration.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep%% %%eshop%%")
            ' Basket, Login, Order, OrderRecapitulation and OrderSend all follow one pattern:
            ' Title and ContentTitle get the same three-token template, and Description is empty.
            ' The lines are ordered Title, Description, ContentTitle, unlike the other pages, but
            ' the order of Add calls across different lists does not matter.
            Page.Basket.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.Basket.Description.Add(Languages.NeutralAndAgnostic, "")
            Page.Basket.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.Login.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.Login.Description.Add(Languages.NeutralAndAgnostic, "")
            Page.Login.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.Order.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.Order.Description.Add(Languages.NeutralAndAgnostic, "")
            Page.Order.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.OrderRecapitulation.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.OrderRecapitulation.Description.Add(Languages.NeutralAndAgnostic, "")
            Page.OrderRecapitulation.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.OrderSend.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.OrderSend.Description.Add(Languages.NeutralAndAgnostic, "")
            Page.OrderSend.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            ' Contact, Dashboard, Information and ErrorPage reverse the Basket pattern.
            ' ContentTitle is empty, and Title and Description share the three-token template.
            Page.Contact.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.Contact.ContentTitle.Add(Languages.NeutralAndAgnostic, "")
            Page.Contact.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.Dashboard.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.Dashboard.ContentTitle.Add(Languages.NeutralAndAgnostic, "")
            Page.Dashboard.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.Information.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.Information.ContentTitle.Add(Languages.NeutralAndAgnostic, "")
            Page.Information.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.ErrorPage.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.ErrorPage.ContentTitle.Add(Languages.NeutralAndAgnostic, "")
            Page.ErrorPage.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Page.Article.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            ' Article differs from the Contact pattern only in its ContentTitle, which is the
            ' single %%title%% token instead of empty.
            Page.Article.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Page.Article.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")

            ' Action has two groups, ActionDetail and ProductDetail. Only the ProductDetail group
            ' gets a ContentTitleTecDoc list. All seven lists are created before any of them is
            ' filled, which is fine because each Add targets a list created earlier in this block.
            Me.Action.ActionDetail.Title = New SortedList(Of Languages, String)
            Me.Action.ActionDetail.ContentTitle = New SortedList(Of Languages, String)
            Me.Action.ActionDetail.Description = New SortedList(Of Languages, String)
            Me.Action.ProductDetail.Title = New SortedList(Of Languages, String)
            Me.Action.ProductDetail.ContentTitle = New SortedList(Of Languages, String)
            Me.Action.ProductDetail.ContentTitleTecDoc = New SortedList(Of Languages, String)
            Me.Action.ProductDetail.Description = New SortedList(Of Languages, String)
            ' Action titles are the bare %%page%% token, with no separator or %%eshop%% suffix,
            ' and both Action descriptions are empty. This is shorter than the Page and Search
            ' defaults for the equivalent product detail.
            Me.Action.ActionDetail.Title.Add(Languages.NeutralAndAgnostic, "%%page%%")
            Me.Action.ActionDetail.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.Action.ActionDetail.Description.Add(Languages.NeutralAndAgnostic, "")
            Me.Action.ProductDetail.Title.Add(Languages.NeutralAndAgnostic, "%%page%%")
            Me.Action.ProductDetail.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%% %%title2%%")
            Me.Action.ProductDetail.ContentTitleTecDoc.Add(Languages.NeutralAndAgnostic, "%%tecdoctitle%%")
            Me.Action.ProductDetail.Description.Add(Languages.NeutralAndAgnostic, "")

            ' Every Blog template defaults to an empty string, so Home, Category and Post all have
            ' the neutral key but no token text.
            Me.Blog.Home.Title = New SortedList(Of Languages, String)
            Me.Blog.Home.ContentTitle = New SortedList(Of Languages, String)
            Me.Blog.Home.Description = New SortedList(Of Languages, String)
            Me.Blog.Category.Title = New SortedList(Of Languages, String)
            Me.Blog.Category.ContentTitle = New SortedList(Of Languages, String)
            Me.Blog.Category.Description = New SortedList(Of Languages, String)
            Me.Blog.Post.Title = New SortedList(Of Languages, String)
            Me.Blog.Post.ContentTitle = New SortedList(Of Languages, String)
            Me.Blog.Post.Description = New SortedList(Of Languages, String)
            Me.Blog.Home.Title.Add(Languages.NeutralAndAgnostic, "")
            Me.Blog.Home.ContentTitle.Add(Languages.NeutralAndAgnostic, "")
            Me.Blog.Home.Description.Add(Languages.NeutralAndAgnostic, "")
            Me.Blog.Category.Title.Add(Languages.NeutralAndAgnostic, "")
            Me.Blog.Category.ContentTitle.Add(Languages.NeutralAndAgnostic, "")
            Me.Blog.Category.Description.Add(Languages.NeutralAndAgnostic, "")
            Me.Blog.Post.Title.Add(Languages.NeutralAndAgnostic, "")
            Me.Blog.Post.ContentTitle.Add(Languages.NeutralAndAgnostic, "")
            Me.Blog.Post.Description.Add(Languages.NeutralAndAgnostic, "")

            ' Search has two groups: Products with three lists, and ProductDetail with four,
            ' including ContentTitleTecDoc.
            Me.Search.Products.Title = New SortedList(Of Languages, String)
            Me.Search.Products.ContentTitle = New SortedList(Of Languages, String)
            Me.Search.Products.Description = New SortedList(Of Languages, String)
            Me.Search.ProductDetail.Title = New SortedList(Of Languages, String)
            Me.Search.ProductDetail.ContentTitle = New SortedList(Of Languages, String)
            Me.Search.ProductDetail.ContentTitleTecDoc = New SortedList(Of Languages, String)
            Me.Search.ProductDetail.Description = New SortedList(Of Languages, String)
            ' Search Products uses the three-token template for Title and Description, and a lone
            ' %%title%% for ContentTitle.
            Me.Search.Products.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.Search.Products.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.Search.Products.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            ' Search ProductDetail matches Page.ProductDetail exactly: the three-token Title and
            ' Description, "%%title%% %%title2%%" for ContentTitle and %%tecdoctitle%% for the
            ' TecDoc variant.
            Me.Search.ProductDetail.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.Search.ProductDetail.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%% %%title2%%")
            Me.Search.ProductDetail.ContentTitleTecDoc.Add(Languages.NeutralAndAgnostic, "%%tecdoctitle%%")
            Me.Search.ProductDetail.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")

            ' ReverseTree has five levels (Manufacturer, Model, Engine, ConstructionGroup,
            ' Products) and, unlike the three vehicle groups below, no ProductDetail. That gives
            ' it fifteen lists, each with one neutral entry.
            Me.TecDoc.ReverseTree.Manufacturer.Title = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.Manufacturer.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.Manufacturer.Description = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.Model.Title = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.Model.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.Model.Description = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.Engine.Title = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.Engine.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.Engine.Description = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.ConstructionGroup.Title = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.ConstructionGroup.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.ConstructionGroup.Description = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.Products.Title = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.Products.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.Products.Description = New SortedList(Of Languages, String)
            Me.TecDoc.ReverseTree.Manufacturer.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            ' At every TecDoc level, Title and Description get the three-token template. Only the
            ' Manufacturer ContentTitle uses %%page%%, while Model, Engine, ConstructionGroup and
            ' Products use %%title%%.
            Me.TecDoc.ReverseTree.Manufacturer.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%page%%")
            Me.TecDoc.ReverseTree.Manufacturer.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.ReverseTree.Model.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.ReverseTree.Model.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.ReverseTree.Model.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.ReverseTree.Engine.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.ReverseTree.Engine.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.ReverseTree.Engine.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.ReverseTree.ConstructionGroup.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.ReverseTree.ConstructionGroup.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.ReverseTree.ConstructionGroup.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.ReverseTree.Products.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.ReverseTree.Products.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.ReverseTree.Products.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")

            ' PersonalVehicle repeats the five ReverseTree levels with identical templates and
            ' adds a ProductDetail level. That makes nineteen lists, created first and then filled
            ' in the same order.
            Me.TecDoc.PersonalVehicle.Manufacturer.Title = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.Manufacturer.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.Manufacturer.Description = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.Model.Title = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.Model.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.Model.Description = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.Engine.Title = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.Engine.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.Engine.Description = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.ConstructionGroup.Title = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.ConstructionGroup.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.ConstructionGroup.Description = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.Products.Title = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.Products.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.Products.Description = New SortedList(Of Languages, String)
            ' The vehicle ProductDetail lists mirror Page.ProductDetail: four lists, with
            ' ContentTitleTecDoc holding %%tecdoctitle%%.
            Me.TecDoc.PersonalVehicle.ProductDetail.Title = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.ProductDetail.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.ProductDetail.ContentTitleTecDoc = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.ProductDetail.Description = New SortedList(Of Languages, String)
            Me.TecDoc.PersonalVehicle.Manufacturer.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.PersonalVehicle.Manufacturer.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%page%%")
            Me.TecDoc.PersonalVehicle.Manufacturer.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.PersonalVehicle.Model.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.PersonalVehicle.Model.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.PersonalVehicle.Model.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.PersonalVehicle.Engine.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.PersonalVehicle.Engine.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.PersonalVehicle.Engine.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.PersonalVehicle.ConstructionGroup.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.PersonalVehicle.ConstructionGroup.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.PersonalVehicle.ConstructionGroup.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.PersonalVehicle.Products.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.PersonalVehicle.Products.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.PersonalVehicle.Products.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            ' The vehicle ProductDetail templates are the same as Search.ProductDetail and
            ' Page.ProductDetail. A change meant for every product page has to be made in each of
            ' those places, plus Action and UniversalParts.
            Me.TecDoc.PersonalVehicle.ProductDetail.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.PersonalVehicle.ProductDetail.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%% %%title2%%")
            Me.TecDoc.PersonalVehicle.ProductDetail.ContentTitleTecDoc.Add(Languages.NeutralAndAgnostic, "%%tecdoctitle%%")
            Me.TecDoc.PersonalVehicle.ProductDetail.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")

            ' CommercialVehicle gets exactly the same nineteen lists and templates as
            ' PersonalVehicle, level by level.
            Me.TecDoc.CommercialVehicle.Manufacturer.Title = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.Manufacturer.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.Manufacturer.Description = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.Model.Title = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.Model.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.Model.Description = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.Engine.Title = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.Engine.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.Engine.Description = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.ConstructionGroup.Title = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.ConstructionGroup.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.ConstructionGroup.Description = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.Products.Title = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.Products.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.Products.Description = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.ProductDetail.Title = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.ProductDetail.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.ProductDetail.ContentTitleTecDoc = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.ProductDetail.Description = New SortedList(Of Languages, String)
            Me.TecDoc.CommercialVehicle.Manufacturer.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.CommercialVehicle.Manufacturer.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%page%%")
            Me.TecDoc.CommercialVehicle.Manufacturer.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.CommercialVehicle.Model.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.CommercialVehicle.Model.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.CommercialVehicle.Model.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.CommercialVehicle.Engine.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.CommercialVehicle.Engine.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.CommercialVehicle.Engine.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.CommercialVehicle.ConstructionGroup.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.CommercialVehicle.ConstructionGroup.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.CommercialVehicle.ConstructionGroup.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.CommercialVehicle.Products.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.CommercialVehicle.Products.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.CommercialVehicle.Products.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.CommercialVehicle.ProductDetail.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.CommercialVehicle.ProductDetail.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%% %%title2%%")
            Me.TecDoc.CommercialVehicle.ProductDetail.ContentTitleTecDoc.Add(Languages.NeutralAndAgnostic, "%%tecdoctitle%%")
            Me.TecDoc.CommercialVehicle.ProductDetail.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")

            ' Motorcycle is the third identical copy of the PersonalVehicle block. Its sub-groups,
            ' like the others, must already exist before this method runs.
            Me.TecDoc.Motorcycle.Manufacturer.Title = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.Manufacturer.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.Manufacturer.Description = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.Model.Title = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.Model.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.Model.Description = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.Engine.Title = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.Engine.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.Engine.Description = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.ConstructionGroup.Title = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.ConstructionGroup.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.ConstructionGroup.Description = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.Products.Title = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.Products.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.Products.Description = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.ProductDetail.Title = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.ProductDetail.ContentTitle = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.ProductDetail.ContentTitleTecDoc = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.ProductDetail.Description = New SortedList(Of Languages, String)
            Me.TecDoc.Motorcycle.Manufacturer.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.Motorcycle.Manufacturer.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%page%%")
            Me.TecDoc.Motorcycle.Manufacturer.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.Motorcycle.Model.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.Motorcycle.Model.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.Motorcycle.Model.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.Motorcycle.Engine.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.Motorcycle.Engine.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.Motorcycle.Engine.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.Motorcycle.ConstructionGroup.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.Motorcycle.ConstructionGroup.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.Motorcycle.ConstructionGroup.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.Motorcycle.Products.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.Motorcycle.Products.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.TecDoc.Motorcycle.Products.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.Motorcycle.ProductDetail.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.TecDoc.Motorcycle.ProductDetail.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%% %%title2%%")
            Me.TecDoc.Motorcycle.ProductDetail.ContentTitleTecDoc.Add(Languages.NeutralAndAgnostic, "%%tecdoctitle%%")
            Me.TecDoc.Motorcycle.ProductDetail.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")

            ' ACIEmbedded is written without Me and is a single group rather than nested
            ' sub-pages. It is the only group where Title, ContentTitle and Description all get
            ' the same three-token template.
            ACIEmbedded.Title = New SortedList(Of Languages, String)
            ACIEmbedded.ContentTitle = New SortedList(Of Languages, String)
            ACIEmbedded.Description = New SortedList(Of Languages, String)
            ACIEmbedded.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            ACIEmbedded.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            ACIEmbedded.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            ' UniversalParts has Home, ConstructionGroup and ProductDetail. Only ProductDetail
            ' gets a ContentTitleTecDoc list, which gives ten lists in total.
            Me.UniversalParts.Home.Title = New SortedList(Of Languages, String)
            Me.UniversalParts.Home.ContentTitle = New SortedList(Of Languages, String)
            Me.UniversalParts.Home.Description = New SortedList(Of Languages, String)
            Me.UniversalParts.ConstructionGroup.Title = New SortedList(Of Languages, String)
            Me.UniversalParts.ConstructionGroup.ContentTitle = New SortedList(Of Languages, String)
            Me.UniversalParts.ConstructionGroup.Description = New SortedList(Of Languages, String)
            Me.UniversalParts.ProductDetail.Title = New SortedList(Of Languages, String)
            Me.UniversalParts.ProductDetail.ContentTitle = New SortedList(Of Languages, String)
            Me.UniversalParts.ProductDetail.ContentTitleTecDoc = New SortedList(Of Languages, String)
            Me.UniversalParts.ProductDetail.Description = New SortedList(Of Languages, String)
            Me.UniversalParts.Home.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            ' As with the TecDoc Manufacturer level, the UniversalParts Home ContentTitle uses
            ' %%page%%, while ConstructionGroup below uses %%title%%.
            Me.UniversalParts.Home.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%page%%")
            Me.UniversalParts.Home.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.UniversalParts.ConstructionGroup.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.UniversalParts.ConstructionGroup.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%%")
            Me.UniversalParts.ConstructionGroup.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            ' UniversalParts ProductDetail again repeats the shared product-detail templates, so
            ' all four of its lists hold the same text as the other ProductDetail groups.
            Me.UniversalParts.ProductDetail.Title.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")
            Me.UniversalParts.ProductDetail.ContentTitle.Add(Languages.NeutralAndAgnostic, "%%title%% %%title2%%")
            Me.UniversalParts.ProductDetail.ContentTitleTecDoc.Add(Languages.NeutralAndAgnostic, "%%tecdoctitle%%")
            Me.UniversalParts.ProductDetail.Description.Add(Languages.NeutralAndAgnostic, "%%page%% %%sep2%% %%eshop%%")

            ' Returns the same object that was mutated, typed as its base Modul. A caller holding
            ' the original ModulBasic reference sees the same defaults, and assigning the result
            ' elsewhere shares the instance rather than copying it.
            Return Me

        End Function

    End Class

End Namespace
